''' <summary>
''' The main window. It owns the serial port to the unit (or to the local GSM modem for CSD and
''' SMS), shows everything read from it in TxtTerm and appends it to UARTInbuff, where the other
''' windows' wait loops look for their answers.
''' </summary>
Public Class frmSam

    ''' <summary>
    ''' A countdown in 100 ms ticks, decremented by Timer1, for this form's own waits.
    ''' </summary>
    Private timer100ms As ULong

    <STAThread()> _
    Shared Sub Main()
        Application.EnableVisualStyles()
        Application.Run(My.Forms.frmSam)
    End Sub

    Private Sub frmSam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GetValue only returns its default when the key exists.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\SAMTerminal").Close()
        SamRTCPCmdPort = CLng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "RTCPCmdPort", "11111"))
        SamRUDPCmdPort = CLng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "RUDPCmdPort", "22222"))
        SamLUDPCmdPort = CLng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LUDPCmdPort", "22222"))
        DOTABlockSize = CLng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DOTABlockSize", "1024"))
        TxtPort.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SerialPort", "COM1")
        ' Chr and the firmware frames use the ANSI code page; the port's default ASCII would turn
        ' every byte above 127 into "?".
        SamSerialPort.Encoding = System.Text.Encoding.Default
        UARTInbuff = ""
    End Sub

    Private Sub CmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOpen.Click
        Try
            SamSerialPort.PortName = TxtPort.Text
            SamSerialPort.Open()
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SerialPort", TxtPort.Text)
            TxtPort.Enabled = False
            CmdOpen.Enabled = False
            CmdClose.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APP)
        End Try
    End Sub

    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        SamSerialPort.Close()
        TxtPort.Enabled = True
        CmdOpen.Enabled = True
        CmdClose.Enabled = False
    End Sub

    ''' <summary>
    ''' Reads the serial port every 100 ms (DataReceived does not fire under Mono) and counts
    ''' timer100ms down.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If (timer100ms > 0) Then
            timer100ms -= 1UL
        End If
        Try
            If SamSerialPort.IsOpen AndAlso SamSerialPort.BytesToRead > 0 Then
                Dim data As String = SamSerialPort.ReadExisting()
                UARTInbuff = UARTInbuff & data
                TxtTerm.AppendText(data)
            End If
        Catch ex As Exception
            TxtTerm.AppendText(ex.Message & vbCrLf)
        End Try
    End Sub

    Private Sub CmdAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAT.Click
        frmAT.Show()
    End Sub

    Private Sub CmdDota_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDota.Click
        frmDota.Show()
    End Sub

    Private Sub CmdParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdParameters.Click
        frmFullParameters.Show()
    End Sub

    Private Sub CmdPoll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPoll.Click
        frmPoll.Show()
    End Sub

    Private Sub CmdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSetup.Click
        frmSystemSetup.Show()
    End Sub

    ''' <summary>
    ''' Sends the command with CR LF and reads UARTInbuff one line at a time for up to 10 s. A line
    ''' starting with response returns the rest up to CR. A line starting with OK ends the wait
    ''' and returns an empty string.
    ''' </summary>
    Public Function ask_string1(ByVal atcommand As String, ByVal response As String) As String
        Dim outbuff As String = ""
        Dim buff As String
        Dim flag As Boolean = False
        SamSerialPort.Write(atcommand & vbCrLf)
        timer100ms = 100
        UARTInbuff = ""
        While Not flag And timer100ms <> 0
            Application.DoEvents()
            If InStr(UARTInbuff, vbLf) <> 0 Then
                buff = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                If StrComp(Mid(buff, 1, Len(response)), response, CompareMethod.Text) = 0 Then
                    buff = Mid(buff, Len(response) + 1)
                    outbuff = Mid(buff, 1, InStr(buff, vbCr) - 1)
                    flag = True
                End If
                If StrComp(Mid(buff, 1, 2), "OK", CompareMethod.Text) = 0 Then
                    flag = True
                End If
            End If
        End While
        Return outbuff
    End Function

    ''' <summary>
    ''' Sends the command with CR LF and returns the last line of at least minimumlen characters
    ''' (CR LF counted) before OK or ERROR, or an empty string after 3 s.
    ''' </summary>
    Public Function ask_string2(ByVal atcommand As String, ByVal minimumlen As Integer) As String
        ask_string2 = ""
        Dim line As String
        Dim loopexit As Boolean = False
        SamSerialPort.Write(atcommand & vbCrLf)
        timer100ms = 30
        UARTInbuff = ""
        Do Until loopexit Or timer100ms = 0
            Application.DoEvents()
            If InStr(UARTInbuff, vbLf) Then
                line = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                If Len(line) >= minimumlen Then
                    ask_string2 = Mid(line, 1, InStr(line, vbCr) - 1)
                End If
                If StrComp(Mid(line, 1, 2), "OK", vbTextCompare) = 0 Then loopexit = True
                If StrComp(Mid(line, 1, 5), "ERROR", vbTextCompare) = 0 Then loopexit = True
            End If
        Loop
    End Function

End Class
