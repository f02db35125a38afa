Imports System.Net
Imports System.Net.Sockets

Partial Public Class frmAT
    Inherits System.Windows.Forms.Form

    Private Const CR As String = vbCr
    Private Const LF As String = vbLf

    ''' <summary>
    ''' Counts timer100ms down every 100 ms. It is ULong, so it stops at 0.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If (timer100ms > 0) Then
            timer100ms -= 1UL
        End If
    End Sub

    ''' <summary>
    ''' Runs on a socket worker thread. Any exception, including one from closing the socket, ends
    ''' the receive chain, and the next command posts a new one.
    ''' </summary>
    Private Sub UDPStreamReceiver(ByVal ar As System.IAsyncResult)
        Try
            Dim NumIPBytes As Integer = UDPSocket.EndReceiveFrom(ar, RemoteUDPEndPoint)
            RaiseEvent LineReceived(System.Text.Encoding.ASCII.GetString(readBuffer, 0, NumIPBytes))
            UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteUDPEndPoint, AddressOf UDPStreamReceiver, Nothing)
        Catch ex As Exception
            UDPReceiving = False
        End Try
    End Sub

    ''' <summary>
    ''' Appends received data to PSDInbuff for the wait loops and shows it in the main window's
    ''' terminal, on the UI thread.
    ''' </summary>
    Private Sub OnLineReceived(ByVal data As String)
        Try
            PSDInbuff = PSDInbuff & data
            PSDClonebuff = PSDClonebuff & data
            If txtOutput.InvokeRequired Then
                txtOutput.Invoke(New show_rx_data_Delegate(AddressOf show_rx_data), data)
            Else
                show_rx_data(data)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub show_rx_data(ByVal data As String)
        frmSam.TxtTerm.AppendText(data)
    End Sub

    ''' <summary>
    ''' Asks the module over the selected method for its model (ModuleType), its registration
    ''' state (roamstatus, 0 to 5) and the access technology of its operator (AccessTech,
    ''' AccessTechStr).
    ''' </summary>
    Private Sub get_modem_info()
        Dim answer As String
        If RadioButtonCOM.Checked Or RadioButtonCSD.Checked Then
            ModuleType = ask_string2("AT+CGMM", 5)
        ElseIf RadioButtonUDP.Checked Then
            ModuleType = askudp_string2("AT+CGMM", 5)
        Else
            ModuleType = asktcp_string2("AT+CGMM", 5)
        End If
        ModuleType = Trim(ModuleType)

        If RadioButtonCOM.Checked Or RadioButtonCSD.Checked Then
            answer = ask_string2("AT+CREG?", 8)
        ElseIf RadioButtonUDP.Checked Then
            answer = askudp_string2("AT+CREG?", 8)
        Else
            answer = asktcp_string2("AT+CREG?", 8)
        End If
        ' "+CREG: <n>,<stat>"
        If InStr(answer, ",") <> 0 Then roamstatus = CInt(Val(Mid(answer, InStr(answer, ",") + 1)))

        If RadioButtonCOM.Checked Or RadioButtonCSD.Checked Then
            answer = ask_string2("AT+COPS?", 8)
        ElseIf RadioButtonUDP.Checked Then
            answer = askudp_string2("AT+COPS?", 8)
        Else
            answer = asktcp_string2("AT+COPS?", 8)
        End If
        ' "+COPS: <mode>,<format>,"<operator>",<AcT>"
        If InStrRev(answer, ",") <> 0 Then
            AccessTech = CInt(Val(Mid(answer, InStrRev(answer, ",") + 1)))
            Select Case AccessTech
                Case 0
                    AccessTechStr = "GSM"
                Case 2
                    AccessTechStr = "WCDMA"
                Case 7
                    AccessTechStr = "LTE"
                Case 8
                    AccessTechStr = "CAT-M1"
                Case 9
                    AccessTechStr = "NB-IoT"
                Case Else
                    AccessTechStr = ""
            End Select
        End If
    End Sub

    Public Function send_sms(ByVal sms As String, ByVal phoneno As String) As Boolean
        frmSam.SamSerialPort.Write("AT+CMGS=" & phoneno & vbCr)
        ' About one second for the ">" prompt.
        timer100ms = 10
        UARTInbuff = ""
        Dim lineuart As String
        Dim atcomplete As Boolean = False
        Do Until atcomplete Or timer100ms = 0 Or cancelform
            Application.DoEvents()
            If InStr(UARTInbuff, ">") Then
                atcomplete = True
            End If
        Loop
        If timer100ms = 0 Then
            Return (False)
        End If
        ' ChrW(26) is Ctrl-Z, which ends the message body.
        frmSam.SamSerialPort.Write(sms & ChrW(26))
        ' About fifteen seconds for the modem to confirm sending.
        timer100ms = 150
        UARTInbuff = ""
        atcomplete = False
        Do Until atcomplete Or timer100ms = 0 Or cancelform
            Application.DoEvents()
            If InStr(UARTInbuff, vbLf) Then
                lineuart = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                If StrComp(Mid(lineuart, 1, 6), "+CMGS:", vbTextCompare) = 0 Then
                    Return (True)
                End If
                If StrComp(Mid(lineuart, 1, 5), "ERROR", vbTextCompare) = 0 Then
                    Return (False)
                End If
            End If
        Loop
        Return (False)
    End Function

    ''' <summary>
    ''' Dials and waits up to 60 s for CONNECT, BUSY, NO CARRIER or NO DIALTONE. After CONNECT it
    ''' tries up to four times to switch the remote unit into AT command mode.
    ''' </summary>
    Private Sub CmdDialNo_Click(sender As Object, e As EventArgs) Handles CmdDialNo.Click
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
                    StatusStripCSD.Text = " Connected"

                    Dim i As Integer = 0
                    flag = False
                    Do While (i <= 3 And Not flag)
                        If Toggle_CSD_Mode("Switched Remote AT Command Mode") Then
                            flag = True
                            CmdLogIn.Enabled = True
                        End If
                        i = i + 1
                    Loop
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
    Private Sub CmdDisconnect_Click(sender As Object, e As EventArgs) Handles CmdDisconnect.Click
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

    Private Sub CmdHangUp_Click(sender As Object, e As EventArgs) Handles CmdHangUp.Click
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
    ''' Shows and enables the controls of the chosen access method and hides the others'.
    ''' </summary>
    Private Sub show_method_controls(ip As Boolean, dial As Boolean, phone As Boolean, connect As Boolean)
        ' A signal display that is running is ended as Clear Signal Bar ends it.
        If Timer2.Enabled Then CmdStopDisplaySignal_Click(Me, Nothing)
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
        CmdSettings.Visible = Not (ip Or dial Or phone)
        ' The signal bar works over COM, TCP (once connected) and UDP; the call and SMS wait.
        CmdLogIn.Enabled = Not (dial Or connect)
        CmdStartDisplaySignal.Enabled = Not (dial Or phone Or connect)
        CmdStartDisplaySignal.Visible = True
        CmdStopDisplaySignal.Visible = False
        HScrollBar1.Visible = Not (dial Or phone)
        VScrollBar1.Visible = Not (dial Or phone)
    End Sub

    Private Sub RadioButtonCOM_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonCOM.CheckedChanged
        If RadioButtonCOM.Checked Then
            end_other_links()
            show_method_controls(False, False, False, False)
        End If
    End Sub

    Private Sub RadioButtonCSD_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonCSD.CheckedChanged
        If RadioButtonCSD.Checked Then
            end_other_links()
            show_method_controls(False, True, False, False)
            frmSam.SamSerialPort.DtrEnable = True
        End If
    End Sub

    Private Sub RadioButtonSMS_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonSMS.CheckedChanged
        If RadioButtonSMS.Checked Then
            end_other_links()
            show_method_controls(False, False, True, False)
        End If
    End Sub

    Private Sub RadioButtonTCP_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonTCP.CheckedChanged
        If RadioButtonTCP.Checked Then
            end_other_links()
            show_method_controls(True, False, False, True)
        End If
    End Sub

    Private Sub RadioButtonUDP_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonUDP.CheckedChanged
        If RadioButtonUDP.Checked Then
            end_other_links()
            show_method_controls(True, False, False, False)
        End If
    End Sub

End Class
