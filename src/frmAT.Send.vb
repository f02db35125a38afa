Imports System.Net.Sockets
Partial Public Class frmAT
    Inherits Form

    ''' <summary>
    ''' Sends the command with CR LF over UDP and waits for the reply. Each complete line at least
    ''' minimumlen characters long replaces the result with its text up to the first CR, so the last
    ''' such line wins. For example, the reply "+CSQ: 20,0" CR LF, CR LF, "OK" CR LF with minimumlen
    ''' 5 returns "+CSQ: 20,0", because the blank line (2 characters) and "OK" (4 characters) are
    ''' too short.
    ''' </summary>
    Public Function askudp_string2(atcommand As String, minimumlen As Integer) As String
        askudp_string2 = ""
        Dim line As String
        Dim loopexit As Boolean
        Dim askbuffer As Byte()
        askbuffer = System.Text.Encoding.ASCII.GetBytes(atcommand & vbCrLf)

        RemoteUDPEndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)
        ' Only one asynchronous receive is started. The UDPReceiving flag stops later calls from
        ' stacking further BeginReceiveFrom requests on the same buffer.
        If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteUDPEndPoint, AddressOf UDPStreamReceiver, Nothing) : UDPReceiving = True
        ' The buffer is cleared before sending, so leftover text from an earlier reply is not
        ' parsed as this answer.
        PSDInbuff = ""
        UDPSocket.SendTo(askbuffer, 0, askbuffer.Length, SocketFlags.None, RemoteUDPEndPoint)
        timer100ms = 100
        line = ""
        loopexit = False
        ' The wait ends on an OK or ERROR line, when the shared timer100ms counter reaches exactly
        ' zero, or when CancelSend is set. DoEvents lets the timer tick and the receive data
        ' arrive during the wait.
        Do Until loopexit Or timer100ms = 0 Or CancelSend
            Application.DoEvents()
            ' InStr returns 0 when there is no LF yet. An incomplete line therefore stays in the
            ' buffer until its LF arrives.
            If InStr(PSDInbuff, vbLf) Then
                line = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)
                If Len(line) >= minimumlen Then
                    askudp_string2 = Mid(line, 1, InStr(line, vbCr) - 1)
                End If
                ' Only the start of the line is compared, ignoring case. A line such as "OK" or
                ' "ERROR: x" ends the wait even when it was also taken as the result.
                If StrComp(Mid(line, 1, 2), "OK", vbTextCompare) = 0 Then loopexit = True
                If StrComp(Mid(line, 1, 5), "ERROR", vbTextCompare) = 0 Then loopexit = True
            End If
        Loop
    End Function


    ''' <summary>
    ''' This is the serial-port counterpart of askudp_string2 and uses the same line rules. It
    ''' starts the wait at 30 ticks and does not check CancelSend.
    ''' </summary>
    Public Function ask_string2(atcommand As String, minimumlen As Integer) As String
        ask_string2 = ""
        Dim line As String
        Dim loopexit As Boolean

        frmSam.SamSerialPort.Write(atcommand & vbCr & vbLf)

        timer100ms = 30 '3 seconds extended 2015.01.07 for longer connect time
        UARTInbuff = ""
        line = ""
        loopexit = False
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


    ''' <summary>
    ''' Copies the main terminal text into txtOutput and scrolls to the end. A change is detected
    ''' only by a difference in length. Any exception is ignored, so a failure in one tick does not
    ''' stop later ticks.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        Try
            If Len(frmSam.TxtTerm.Text) <> Len(txtOutput.Text) Then
                txtOutput.Text = frmSam.TxtTerm.Text
                txtOutput.SelectionStart = Len(txtOutput.Text)
                txtOutput.ScrollToCaret()
            End If
        Catch ex As Exception
        End Try
    End Sub


    Private Sub CmdSend_Click(sender As Object, e As EventArgs) Handles CmdSend.Click
        ' Sending stays disabled while the wait loops call DoEvents, so a second click cannot
        ' start another send. Every exit path must enable it again, an error (a closed port, a
        ' failed socket send) through SendError.
        CmdSend.Enabled = False
        On Error GoTo SendError

        Dim loopexit As Boolean

        Dim line As String
        Dim txbuff As String = txtSend.Text
        ' CSD and COM both go through the serial port with only a CR appended. In this method only
        ' an OK line ends a wait early; otherwise each wait runs until the 50 ticks expire.
        If RadioButtonCSD.Checked Or RadioButtonCOM.Checked Then

            frmSam.SamSerialPort.Write(txbuff & vbCr)

            timer100ms = 50
            UARTInbuff = ""
            loopexit = False
            Do Until loopexit Or timer100ms = 0
                Application.DoEvents()
                If InStr(UARTInbuff, vbLf) Then
                    line = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                    UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                    If StrComp(Mid(line, 1, 2), "OK", vbTextCompare) = 0 Then loopexit = True
                End If
            Loop
        End If

        ' Text that does not parse as an IP address is passed to resolvehostname, and the result
        ' is written back into the box.
        If RadioButtonUDP.Checked Then
            Dim IAddr As System.Net.IPAddress = Nothing
            If System.Net.IPAddress.TryParse(TxtSam_IP.Text, IAddr) = False Then
                TxtSam_IP.Text = resolvehostname(TxtSam_IP.Text)
            End If
            If Len(TxtSam_IP.Text) < 7 Then
                MsgBox("Invalid IP addresss", MsgBoxStyle.Exclamation)
                CmdSend.Enabled = True
                Exit Sub
            End If
            Dim askbuffer As Byte()
            askbuffer = System.Text.Encoding.ASCII.GetBytes(txbuff & vbCr)
            ' If the text is still not a valid address, Parse throws and control goes to
            ' SendError.
            RemoteUDPEndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)
            If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteUDPEndPoint, AddressOf UDPStreamReceiver, Nothing) : UDPReceiving = True
            PSDInbuff = ""
            UDPSocket.SendTo(askbuffer, 0, askbuffer.Length, SocketFlags.None, RemoteUDPEndPoint)


            timer100ms = 50
            loopexit = False
            Do Until loopexit Or timer100ms = 0
                Application.DoEvents()
                If InStr(PSDInbuff, vbLf) Then
                    line = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                    PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)
                    If StrComp(Mid(line, 1, 2), "OK", vbTextCompare) = 0 Then loopexit = True
                End If
            Loop
        End If

        If RadioButtonTCP.Checked Then

            ' TCP sends CR LF, unlike the CR used for serial and UDP. It sends nothing if the
            ' socket is not connected.
            If TCPClientSocket.Connected Then
                Dim WRBuffer As Byte()
                WRBuffer = System.Text.Encoding.ASCII.GetBytes(txbuff & vbCrLf)
                PSDInbuff = ""
                TCPClientSocket.Send(WRBuffer, 0, WRBuffer.Length, SocketFlags.None)

                timer100ms = 50
                loopexit = False
                Do Until loopexit Or timer100ms = 0
                    Application.DoEvents()
                    If InStr(PSDInbuff, vbLf) Then
                        line = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                        PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)
                        If StrComp(Mid(line, 1, 2), "OK", vbTextCompare) = 0 Then loopexit = True
                    End If
                Loop
            Else
                MsgBox("TCP is not connected", MsgBoxStyle.Exclamation)
            End If

        End If
        ' Switches the modem to text mode and asks for new messages to be delivered directly, then
        ' pauses before sending.
        If RadioButtonSMS.Checked Then
            'SMS at+cmgf=1
            frmSam.SamSerialPort.Write("AT+CMGF=1;+CNMI=2,2" & vbCrLf)
            delay1(1)

            If send_sms(txbuff, TxtSam_Phoneno.Text) Then

                ' Waits up to 150 ticks for an incoming "+CMT:" line. Setting the counter to zero
                ' is what ends the loop.
                timer100ms = 150
                UARTInbuff = ""
                Do Until timer100ms = 0
                    Application.DoEvents()

                    If InStr(UARTInbuff, vbLf) Then
                        line = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                        UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                        If StrComp(Mid(line, 1, 5), "+CMT:", vbTextCompare) = 0 Then
                            timer100ms = 0
                        End If

                    End If
                Loop

            End If
        End If

        CmdSend.Enabled = True
        Exit Sub
' Every runtime error after On Error lands here. The message is shown with the APP caption and
' sending is enabled again.
SendError:
        MsgBox(ErrorToString(), MsgBoxStyle.Exclamation, APP)
        CmdSend.Enabled = True
    End Sub


    Private Sub frmAT_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Errors are ignored so that each later cleanup step still runs, even if an earlier one
        ' fails.
        On Error Resume Next

        UDPSocket.Close()
        TCPClientSocket.Close()
        ' The Enabled state of the hang-up and disconnect buttons is used as the sign that a call
        ' or connection is still open.
        If (Me.CmdHangUp.Enabled = True) Then CmdHangUp_Click(Me, Nothing)
        If (Me.CmdDisconnect.Enabled = True) Then CmdDisconnect_Click(Me, Nothing)
        RemoveHandler LineReceived, AddressOf OnLineReceived
    End Sub


    Private Sub frmAT_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub


    ''' <summary>
    ''' Redraws the form and stores the scroll position under the SAMTerminal key of the current
    ''' user's registry.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar1.Scroll
        Me.Refresh()
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "HScrollBar", HScrollBar1.Value)
    End Sub


    Private Sub VScrollBar1_Scroll(sender As Object, e As ScrollEventArgs) Handles VScrollBar1.Scroll
        Me.Refresh()
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "VScrollBar", VScrollBar1.Value)
    End Sub

    ''' <summary>
    ''' These delegate types give the signatures used for line events and for marshalling data and
    ''' control updates.
    ''' </summary>
    Public Delegate Sub LineReceivedEventHandler(ByVal Data As String)
    Public Delegate Sub show_rx_data_Delegate(ByVal data As String)
    Public Delegate Sub update_user_controls_Delegate()

End Class
