Partial Public Class frmFullParameters
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts timer100ms down every 100 ms. It is ULong, so it stops at 0.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If (timer100ms > 0) Then
            timer100ms -= 1UL
        End If
    End Sub

    ''' <summary>
    ''' Frees the window's sockets, so that the next window can bind the local UDP port again.
    ''' </summary>
    Private Sub frmFullParameters_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        On Error Resume Next
        UDPSocket.Close()
        TCPClientSocket.Close()
        RemoveHandler LineReceived, AddressOf OnLineReceived
    End Sub

    ''' <summary>
    ''' A pause of ms milliseconds that keeps the form responsive, as delay1 does in seconds.
    ''' </summary>
    Private Sub wait(ByVal ms As Integer)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do While Now < until
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Comparing lengths keeps this copy and TxtTerm_TextChanged from copying back and forth.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Try
            If Len(frmSam.TxtTerm.Text) <> Len(TxtTerm.Text) Then
                TxtTerm.Text = frmSam.TxtTerm.Text
                TxtTerm.SelectionStart = Len(TxtTerm.Text)
                TxtTerm.ScrollToCaret()
            End If
        Catch
        End Try
    End Sub

    Private Sub TxtTerm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTerm.TextChanged
        If Len(TxtTerm.Text) <> Len(frmSam.TxtTerm.Text) Then
            frmSam.TxtTerm.Text = TxtTerm.Text
            frmSam.TxtTerm.SelectionStart = Len(frmSam.TxtTerm.Text)
            frmSam.TxtTerm.ScrollToCaret()
        End If
    End Sub

    ''' <summary>
    ''' Sends the unit's reset command over the chosen method, as Send does.
    ''' </summary>
    Private Sub CmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReset.Click
        Dim typed As String = txtSend.Text
        txtSend.Text = "AT$RESET"
        CmdSend_Click(CmdSend, e)
        txtSend.Text = typed
    End Sub

    ''' <summary>
    ''' Dials and waits up to 60 s for CONNECT, BUSY, NO CARRIER or NO DIALTONE. After CONNECT,
    ''' when Switch AT Mode is checked, it tries up to four times to switch the remote unit into
    ''' AT command mode.
    ''' </summary>
    Private Sub CmdDialNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDialNo.Click
        CmdDialNo.Enabled = False
        CmdDialNo.Visible = False
        TxtSam_Dialno.Enabled = False
        CmdHangUp.Enabled = True
        CmdHangUp.Visible = True

        StatusStripCSD.Text = " Calling " & TxtSam_Dialno.Text & "... "
        frmSam.SamSerialPort.Write("ATD" & TxtSam_Dialno.Text & vbCrLf)

        timer100ms = 600
        UARTInbuff = ""
        Dim flag As Boolean = False
        Do While (Not flag) And (timer100ms <> 0)
            Application.DoEvents()
            If (InStr(UARTInbuff, vbLf) <> 0) Then
                Dim buff As String = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                If InStr(buff, "CONNECT") Then
                    CmdDisconnect.Enabled = True
                    CmdDisconnect.Visible = True
                    CmdHangUp.Enabled = False
                    CmdHangUp.Visible = False
                    CmdRead.Enabled = True
                    CmdUpdate.Enabled = True
                    StatusStripCSD.Text = " Connected"

                    Dim i As Integer = 0
                    flag = Not ChkATMode.Checked
                    Do While (i <= 3 And Not flag)
                        flag = Toggle_CSD_Mode("Switched Remote AT Command Mode")
                        i = i + 1
                    Loop
                    CmdLogIn.Enabled = True
                    Exit Sub
                End If
                If InStr(buff, "BUSY") Then flag = True
                If InStr(buff, "NO CARRIER") Then flag = True
                If InStr(buff, "NO DIALTONE") Then flag = True
            End If
        Loop
        hangup()

        CmdDialNo.Enabled = True
        CmdDialNo.Visible = True
        TxtSam_Dialno.Enabled = True
        CmdHangUp.Enabled = False
        CmdHangUp.Visible = False
    End Sub

    ''' <summary>
    ''' Three ESC characters after 1 s of silence; success is a line starting with response.
    ''' </summary>
    Private Function Toggle_CSD_Mode(ByVal response As String) As Boolean
        Dim buff As String
        timer100ms = 10
        Do While (timer100ms <> 0)
            Application.DoEvents()
        Loop
        frmSam.SamSerialPort.Write(Chr(27) & Chr(27) & Chr(27))
        timer100ms = 30
        UARTInbuff = ""
        Dim flag As Boolean = False
        Do While (Not flag) And (timer100ms <> 0)
            Application.DoEvents()
            If (InStr(UARTInbuff, vbLf) <> 0) Then
                buff = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                If StrComp(Mid(buff, 1, Len(response)), response, CompareMethod.Text) = 0 Then
                    flag = True
                End If
            End If
        Loop
        Return flag
    End Function

    ''' <summary>
    ''' Leaves the call's data mode with "+++" (1 s of silence on each side, then up to 3 s for OK
    ''' or NO CARRIER, up to four times) and hangs up.
    ''' </summary>
    Private Sub CmdDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDisconnect.Click
        Dim i As Integer = 0
        UARTInbuff = ""
        Dim flag As Boolean = False
        Do While (i <= 3 And Not flag)
            timer100ms = 10
            Do While (timer100ms <> 0)
                Application.DoEvents()
            Loop
            frmSam.SamSerialPort.Write("+++")
            timer100ms = 10
            Do While (timer100ms <> 0)
                Application.DoEvents()
            Loop
            timer100ms = 30
            Do While (Not flag) And (timer100ms <> 0)
                Application.DoEvents()
                If (InStr(UARTInbuff, vbLf) <> 0) Then
                    Dim buff As String = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                    UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                    If StrComp(Mid(buff, 1, 2), "OK", CompareMethod.Text) = 0 Or
                       StrComp(Mid(buff, 1, 10), "NO CARRIER", CompareMethod.Text) = 0 Then
                        flag = True
                    End If
                End If
            Loop
            i = i + 1
        Loop
        hangup()
    End Sub

    Private Sub CmdHangUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdHangUp.Click
        hangup()
    End Sub

    ''' <summary>
    ''' Sends ATH; on OK or NO CARRIER within 3 s the controls return to the dial state.
    ''' </summary>
    Private Sub hangup()
        CmdHangUp.Enabled = False
        frmSam.SamSerialPort.Write("ATH" & vbCr)
        timer100ms = 30
        UARTInbuff = ""
        Do While (timer100ms <> 0)
            Application.DoEvents()
            If (InStr(UARTInbuff, vbLf) <> 0) Then
                Dim buff As String = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                If StrComp(Mid(buff, 1, 2), "OK", CompareMethod.Text) = 0 Or
                   StrComp(Mid(buff, 1, 10), "NO CARRIER", CompareMethod.Text) = 0 Then
                    CmdDialNo.Enabled = True
                    CmdDialNo.Visible = True
                    TxtSam_Dialno.Enabled = True
                    TxtSam_Dialno.Visible = True
                    CmdDisconnect.Enabled = False
                    CmdDisconnect.Visible = False
                    CmdHangUp.Enabled = False
                    CmdHangUp.Visible = False
                    CmdRead.Enabled = False
                    CmdUpdate.Enabled = False
                    CmdLogIn.Enabled = False
                    StatusStripCSD.Text = " Not connect "
                    Exit Sub
                End If
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Ends a call or a TCP link that the newly chosen method leaves open.
    ''' </summary>
    Private Sub end_other_links()
        If CmdHangUp.Enabled Then CmdHangUp_Click(Me, Nothing)
        If CmdDisconnect.Enabled Then CmdDisconnect_Click(Me, Nothing)
        Try
            ' TCPClientSocket is Nothing until the first connect.
            If TCPClientSocket.Connected = True Then CmdDisconnectTCP_Click(Me, Nothing)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows and enables the controls of the chosen access method and hides the others'. Read,
    ''' Update and LogIn wait for the call or the TCP link where there is one.
    ''' </summary>
    Private Sub show_method_controls(ip As Boolean, dial As Boolean, phone As Boolean, connect As Boolean)
        TxtSam_IP.Enabled = ip
        TxtSam_IP.Visible = ip
        TxtSam_Dialno.Enabled = dial
        TxtSam_Dialno.Visible = dial
        CmdDialNo.Enabled = dial
        CmdDialNo.Visible = dial
        CmdHangUp.Visible = False
        CmdDisconnect.Visible = False
        TxtSam_Phoneno.Enabled = phone
        TxtSam_Phoneno.Visible = phone
        LblPhone.Visible = phone
        CmdConnectTCP.Enabled = connect
        CmdConnectTCP.Visible = connect
        CmdDisconnectTCP.Enabled = False
        CmdDisconnectTCP.Visible = False
        CmdRead.Enabled = Not (dial Or connect)
        CmdUpdate.Enabled = Not (dial Or connect)
        CmdLogIn.Enabled = Not (dial Or connect)
    End Sub

    Private Sub RadioButtonCOM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonCOM.CheckedChanged
        If RadioButtonCOM.Checked Then
            end_other_links()
            show_method_controls(False, False, False, False)
        End If
    End Sub

    Private Sub RadioButtonCSD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonCSD.CheckedChanged
        If RadioButtonCSD.Checked Then
            end_other_links()
            show_method_controls(False, True, False, False)
            frmSam.SamSerialPort.DtrEnable = True
        End If
    End Sub

    Private Sub RadioButtonSMS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonSMS.CheckedChanged
        If RadioButtonSMS.Checked Then
            end_other_links()
            show_method_controls(False, False, True, False)
        End If
    End Sub

    Private Sub RadioButtonTCP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonTCP.CheckedChanged
        If RadioButtonTCP.Checked Then
            end_other_links()
            show_method_controls(True, False, False, True)
        End If
    End Sub

    Private Sub RadioButtonUDP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonUDP.CheckedChanged
        If RadioButtonUDP.Checked Then
            end_other_links()
            show_method_controls(True, False, False, False)
        End If
    End Sub

End Class
