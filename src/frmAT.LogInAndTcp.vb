' Handles the device link from the form: a TCP connection to the device's command port, periodic
' signal polling, and a login exchange over TCP, UDP, CSD, serial or SMS. Connect, disconnect and
' receive run as socket async callbacks off the UI thread. They hand control changes back through
' Invoke into update_user_controls, which sets the buttons from TCPClientSocket.Connected. TCP and
' UDP commands go through the ask functions, which clear PSDInbuff, send one CRLF-terminated ASCII
' line, and pump Application.DoEvents until a matching line appears in PSDInbuff, an OK arrives,
' timer100ms reaches zero or CancelSend is set. Timer2 drives the signal display, and
' CmdLogIn_Click runs its challenge and reply through these same senders.
Imports System.Text
Imports System.Net
Imports System.Net.Sockets

Partial Public Class frmAT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Polls the modem details and signal once per tick and stops itself after a fixed number of
    ''' polls: three ticks 3000 ms apart over COM, or six ticks 6000 ms apart over TCP or UDP. The
    ''' interval set inside a tick only applies from the next tick, so the first poll comes after
    ''' whatever interval the timer already had. asksignalcount is reset only when the limit is
    ''' reached; stopping through CmdStopDisplaySignal_Click leaves it as it is, so a restart
    ''' carries on from that count.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' Any error during a poll is skipped, so one failed query neither stops the timer nor
        ' shows a dialog.
        On Error Resume Next

        If RadioButtonCOM.Checked Then

            If asksignalcount < 3 Then
                asksignalcount = asksignalcount + 1
                get_modem_info()
                ' The module type chooses which signal query runs; a type not listed here gets
                ' only the get_modem_info call.
                If (ModuleType = "HE910-EUD") Then
                    get_RSCP_sam3t()
                ElseIf (ModuleType = "EC21") Or (ModuleType = "BG96") Then
                    get_RSRP_sam4q()
                ElseIf (ModuleType = "ME910C1-AU") Or (ModuleType = "LE910C1-AP") Then
                    get_RSRP_sam4t()
                End If
                Timer2.Interval = 3000
            Else
                ' After the last poll the timer turns itself off and the start button comes back;
                ' unlike CmdStopDisplaySignal_Click, this path leaves txtOutput hidden.
                Timer2.Enabled = False
                asksignalcount = 0
                Me.Refresh()
                CmdStartDisplaySignal.Enabled = True
                CmdStopDisplaySignal.Enabled = False
                CmdStopDisplaySignal.Visible = False
                CmdStartDisplaySignal.Visible = True

            End If
        Else
            ' UDP has no connection state, so it polls whenever it is selected; TCP polls only
            ' while the socket reports connected.
            If (TCPClientSocket.Connected = True) Or RadioButtonUDP.Checked Then
                If asksignalcount < 6 Then
                    asksignalcount = asksignalcount + 1
                    get_modem_info()
                    If (ModuleType = "HE910-EUD") Then
                        get_RSCP_sam3t()
                    ElseIf (ModuleType = "EC21") Or (ModuleType = "BG96") Then
                        get_RSRP_sam4q()
                    ElseIf (ModuleType = "ME910C1-AU") Or (ModuleType = "LE910C1-AP") Then
                        get_RSRP_sam4t()
                    End If
                    Timer2.Interval = 6000
                Else
                    Timer2.Enabled = False
                    asksignalcount = 0
                    Me.Refresh()
                    CmdStartDisplaySignal.Enabled = True
                    CmdStopDisplaySignal.Enabled = False
                    CmdStopDisplaySignal.Visible = False
                    CmdStartDisplaySignal.Visible = True

                End If
            Else
                ' TCP is no longer connected: the display ends as Clear Signal Bar ends it.
                CmdStopDisplaySignal_Click(sender, e)

            End If
        End If


    End Sub

    ''' <summary>
    ''' Resolves the host text to an address if needed, then starts a non-blocking IPv4 TCP connect
    ''' to SamRTCPCmdPort; the outcome arrives in TCPConnectCallBack.
    ''' </summary>
    Private Sub CmdConnectTCP_Click(sender As Object, e As EventArgs) Handles CmdConnectTCP.Click

        Dim ipv_guessAddress As IPAddress = Nothing
        Dim str As String = TxtSam_IP.Text

        ' Text that is not already an IP address is replaced in the box by the result of
        ' resolvehostname, so the code after this reads an address from TxtSam_IP.
        If (IPAddress.TryParse(str, ipv_guessAddress) <> True) Then
            TxtSam_IP.Text = resolvehostname(TxtSam_IP.Text)
        End If

        If Len(TxtSam_IP.Text) < 7 Then
            MsgBox("Invalid IP addresss", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        TCPClientSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        RemoteTCPEndPoint = New IPEndPoint(System.Net.IPAddress.Parse(TxtSam_IP.Text), SamRTCPCmdPort)
        ' The address box and connect button stay disabled until a callback or the Catch below
        ' enables them again.
        TxtSam_IP.Enabled = False
        CmdConnectTCP.Enabled = False
        StatusStripTCP.Text = " Connecting to " + TxtSam_IP.Text + ":" + SamRTCPCmdPort.ToString
        Try
            TCPClientSocket.BeginConnect(RemoteTCPEndPoint, New AsyncCallback(AddressOf TCPConnectCallBack), Nothing)

        Catch ex As Exception
            ' Only a failure to start BeginConnect lands here; a refused or timed-out connect is
            ' raised later by EndConnect in the callback.
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, "Failed to connect " + TxtSam_IP.Text + " : " + SamRTCPCmdPort.ToString)
            TCPClientSocket.Close()
            TxtSam_IP.Enabled = True
            CmdConnectTCP.Enabled = True
        End Try

    End Sub
    ''' <summary>
    ''' Runs on a socket worker thread once the connect attempt ends. EndConnect raises any connect
    ''' failure, so the receive is armed only on a connected socket. Either way,
    ''' update_user_controls then sets the buttons from the socket's Connected state.
    ''' </summary>
    Private Sub TCPConnectCallBack(ByVal ar As IAsyncResult)
        Try
            TCPClientSocket.EndConnect(ar)
            TCPClientSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteTCPEndPoint, _
                                      New AsyncCallback(AddressOf TCPStreamReceiver), Nothing)
            ' Controls may only be changed on the thread that created them, so the update is
            ' marshalled through Invoke when this runs on the worker thread.
            If (CmdConnectTCP.InvokeRequired) Then
                CmdConnectTCP.Invoke(New update_user_controls_Delegate(AddressOf update_user_controls))
            Else
                update_user_controls()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            If (CmdConnectTCP.InvokeRequired) Then
                CmdConnectTCP.Invoke(New update_user_controls_Delegate(AddressOf update_user_controls))
            Else
                update_user_controls()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Finishes the disconnect started in CmdDisconnectTCP_Click. The controls are updated after
    ''' EndDisconnect, when Connected already reads False, so they show the not-connected state.
    ''' </summary>
    Private Sub TCPDisConnectCallBack(ByVal ar As IAsyncResult)
        Try
            TCPClientSocket.EndDisconnect(ar)
            If (CmdDisconnectTCP.InvokeRequired) Then
                CmdDisconnectTCP.Invoke(New update_user_controls_Delegate(AddressOf update_user_controls))
            Else
                update_user_controls()
            End If
            TCPClientSocket.Close()

        Catch ex As Exception
            MsgBox(ex.ToString)
            If (CmdDisconnectTCP.InvokeRequired) Then
                CmdDisconnectTCP.Invoke(New update_user_controls_Delegate(AddressOf update_user_controls))
            Else
                update_user_controls()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Receive loop for the TCP socket: each completed read is decoded as ASCII and passed on
    ''' through LineReceived, and then the next read is armed on the same readBuffer. A read of zero
    ''' bytes means the peer closed the stream, so LineReceived gets an empty string and no further
    ''' read is armed. Any exception ends the loop without notice.
    ''' </summary>
    Private Sub TCPStreamReceiver(ByVal ar As IAsyncResult)
        Try
            Dim data As String, numOfByteRecv As Integer
            numOfByteRecv = TCPClientSocket.EndReceiveFrom(ar, RemoteTCPEndPoint)
            If (numOfByteRecv > 0) Then
                ' A chunk may hold part of a line or several lines; nothing here splits on line
                ' ends.
                data = Encoding.ASCII.GetString(readBuffer, 0, numOfByteRecv)
                RaiseEvent LineReceived(data)
                TCPClientSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteTCPEndPoint, _
                                             New AsyncCallback(AddressOf TCPStreamReceiver), Nothing)
            Else
                data = ""
                RaiseEvent LineReceived(data)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Starts a non-blocking disconnect that TCPDisConnectCallBack completes; the False argument
    ''' means the socket is not kept for reuse.
    ''' </summary>
    Private Sub CmdDisconnectTCP_Click(sender As Object, e As EventArgs) Handles CmdDisconnectTCP.Click

        On Error GoTo OnError

        StatusStripTCP.Text = " Disconnecting... "
        TCPClientSocket.BeginDisconnect(False, New AsyncCallback(AddressOf TCPDisConnectCallBack), Nothing)
        Exit Sub
' Reached when BeginDisconnect cannot start, for example when there is no connected socket; the
' controls go straight to the not-connected state with no callback.
OnError:
        CmdConnectTCP.Enabled = True
        CmdConnectTCP.Visible = True
        CmdDisconnectTCP.Enabled = False
        CmdDisconnectTCP.Visible = False
        TxtSam_IP.Enabled = True
        StatusStripTCP.Text = " Not Connect "
    End Sub

    ''' <summary>
    ''' Reads TCPClientSocket.Connected when called, so it must run after EndConnect or
    ''' EndDisconnect. The status text is set in every mode, but the buttons change only while the
    ''' TCP option is selected.
    ''' </summary>
    Private Sub update_user_controls()
        If TCPClientSocket.Connected Then
            StatusStripTCP.Text = " Connected "
            If RadioButtonTCP.Checked Then
                CmdConnectTCP.Enabled = False
                CmdConnectTCP.Visible = False
                CmdDisconnectTCP.Enabled = True
                CmdDisconnectTCP.Visible = True
                CmdStartDisplaySignal.Enabled = True
                CmdStopDisplaySignal.Enabled = False
                CmdStopDisplaySignal.Visible = False
                CmdStartDisplaySignal.Visible = True
                CmdLogIn.Enabled = True
            End If

        End If
        If TCPClientSocket.Connected = False Then
            StatusStripTCP.Text = " Not Connect "
            If RadioButtonTCP.Checked Then
                CmdConnectTCP.Enabled = True
                CmdConnectTCP.Visible = True
                CmdDisconnectTCP.Enabled = False
                CmdDisconnectTCP.Visible = False
                CmdStartDisplaySignal.Enabled = False
                CmdStopDisplaySignal.Enabled = False
                CmdStopDisplaySignal.Visible = False
                CmdStartDisplaySignal.Visible = False
                CmdLogIn.Enabled = False
                TxtSam_IP.Enabled = True
            End If
        End If

    End Sub

    Private Sub CmdSettings_Click(sender As Object, e As EventArgs) Handles CmdSettings.Click
    End Sub

    ''' <summary>
    ''' Starts Timer2 polling. Only UDP checks the address here; for TCP, Timer2 itself stops the
    ''' display once the socket is not connected. txtOutput stays hidden while signal data is shown.
    ''' </summary>
    Private Sub CmdStartDisplaySignal_Click(sender As Object, e As EventArgs) Handles CmdStartDisplaySignal.Click
        If (RadioButtonUDP.Checked) Then
            Dim ipv_guessAddress As IPAddress = Nothing, str As String = TxtSam_IP.Text

            If (IPAddress.TryParse(str, ipv_guessAddress) <> True) Then
                TxtSam_IP.Text = resolvehostname(TxtSam_IP.Text)
            End If

            If Len(TxtSam_IP.Text) < 7 Then
                MsgBox("Invalid IP addresss", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If

        Timer2.Enabled = True
        CmdStopDisplaySignal.Enabled = True
        CmdStopDisplaySignal.Visible = True
        CmdStartDisplaySignal.Visible = False
        txtOutput.Hide()

    End Sub

    ''' <summary>
    ''' Stops polling and restores the start button and the output box; Timer2_Tick also calls this
    ''' when the TCP link is down.
    ''' </summary>
    Private Sub CmdStopDisplaySignal_Click(sender As Object, e As EventArgs) Handles CmdStopDisplaySignal.Click
        Timer2.Enabled = False
        CmdStartDisplaySignal.Enabled = True
        CmdStopDisplaySignal.Enabled = False
        CmdStopDisplaySignal.Visible = False
        CmdStartDisplaySignal.Visible = True
        txtOutput.BringToFront()
        txtOutput.Show()
        Me.Refresh()


    End Sub


    ''' <summary>
    ''' Runs the login over whichever link is selected. TCP, UDP, CSD and SMS use two steps: an
    ''' empty AT$LOGIN request returns two numbers, K_encipher is applied to them with the password,
    ''' and the numbers go back with the username. COM sends the username and password directly in
    ''' one command. The button stays disabled for the whole run because the waits pump
    ''' Application.DoEvents, and a second click could otherwise start a second login.
    ''' </summary>
    Private Sub CmdLogIn_Click(sender As Object, e As EventArgs) Handles CmdLogIn.Click

        Dim response, command, lockword1, lockword2 As String
        Dim word1, word2 As UInt32
        Dim send_at_res, LoginComplete As Boolean, line As String
        CmdLogIn.Enabled = False
        ' An error (a closed port, a reply that does not parse) enables LogIn again at LogInError.
        On Error GoTo LogInError
        ' Empty credentials are filled only when DataBaseEnable is set: through
        ' Load_Credential_By_IMEI over COM, or through Load_Credential_By_IP with TxtSam_IP over
        ' TCP or UDP. CSD and SMS do no lookup.
        If (Len(TxtLoginUsername.Text) = 0 Or Len(TxtLoginPassword.Text) = 0) And RadioButtonCOM.Checked Then
            If DataBaseEnable Then
                Load_Credential_By_IMEI("", "", "", TxtLoginUsername.Text, TxtLoginPassword.Text)
            End If
        End If

        If (Len(TxtLoginUsername.Text) = 0 Or Len(TxtLoginPassword.Text) = 0) And (RadioButtonTCP.Checked Or RadioButtonUDP.Checked) Then
            If DataBaseEnable Then
                Load_Credential_By_IP(TxtSam_IP.Text, "", "", "", TxtLoginUsername.Text, TxtLoginPassword.Text)
            End If
        End If

        ' The first request carries empty fields and asks the device for a challenge. The reply
        ' has the form "<word1>,<word2>".
        command = "AT$LOGIN=2,,"
        If RadioButtonTCP.Checked Then
            If (TCPClientSocket.Connected) Then

                response = asktcp_string1(command, "$LOGIN: ")
                'login command
                If Len(response) > 0 Then
                    ' The challenge reply must hold a comma. With no comma InStr returns 0, Mid
                    ' gets length -1 and throws, which ends at LogInError.
                    lockword1 = Mid(response, 1, InStr(response, ",") - 1)
                    ' Only the last nine characters of the first number are kept, and any
                    ' nine-digit value fits a UInt32. For example, "1234567890123" has length 13,
                    ' so Mid starts at 13 - 9 + 1 = 5 and keeps "567890123".
                    If Len(lockword1) > 9 Then
                        lockword1 = Mid(lockword1, Len(lockword1) - 9 + 1)
                    End If
                    ' CLng parses the text, and CUInt raises an overflow for values below zero or
                    ' above 4294967295. The second number is not shortened, so a value out of
                    ' range ends at LogInError.
                    word1 = CUInt(CLng(lockword1))
                    response = Mid(response, InStr(response, ",") + 1)
                    lockword2 = Mid(response, 1)
                    ' Trailing CR and LF are removed because the second number runs to the end of
                    ' the reply.
                    lockword2 = lockword2.TrimEnd(ControlChars.Cr, ControlChars.Lf)
                    word2 = CUInt(CLng(lockword2))

                    K_encipher(word2, word1, TxtLoginPassword.Text)

                    ' The values go back in the order word2 then word1, which is the reverse of the
                    ' order they were parsed in.
                    command = "AT$LOGIN=2," + word2.ToString + "," + word1.ToString + "," + TxtLoginUsername.Text

                    response = asktcp_string1(command, "$LOGIN: ")
                    If StrComp(Mid(response, 1, 10), "SUCCESSFUL", CompareMethod.Text) = 0 Then
                    End If
                End If
            Else
                MsgBox("TCP is not connected", MsgBoxStyle.Exclamation)
            End If
        End If

        ' Over UDP the address is resolved here because askudp_string1 parses TxtSam_IP on every
        ' call.
        If RadioButtonUDP.Checked Then
            Dim ipv_guessAddress As IPAddress = Nothing, str As String = TxtSam_IP.Text

            If (IPAddress.TryParse(str, ipv_guessAddress) <> True) Then
                TxtSam_IP.Text = resolvehostname(TxtSam_IP.Text)
            End If

            If Len(TxtSam_IP.Text) < 7 Then
                MsgBox("Invalid IP addresss", MsgBoxStyle.Exclamation)
                ' This early exit skips the enable at the end of the method, so the button is
                ' enabled before leaving.
                CmdLogIn.Enabled = True
                Exit Sub
            End If

            response = askudp_string1(command, "$LOGIN: ")
            'login command
            If Len(response) > 0 Then
                lockword1 = Mid(response, 1, InStr(response, ",") - 1)
                If Len(lockword1) > 9 Then
                    lockword1 = Mid(lockword1, Len(lockword1) - 9 + 1)
                End If
                word1 = CUInt(CLng(lockword1))
                response = Mid(response, InStr(response, ",") + 1)
                lockword2 = Mid(response, 1)
                lockword2 = lockword2.TrimEnd(ControlChars.Cr, ControlChars.Lf)
                word2 = CUInt(CLng(lockword2))

                K_encipher(word2, word1, TxtLoginPassword.Text)
                command = "AT$LOGIN=2," + word2.ToString + "," + word1.ToString + "," + TxtLoginUsername.Text

                response = askudp_string1(command, "$LOGIN: ")
                If StrComp(Mid(response, 1, 10), "SUCCESSFUL", CompareMethod.Text) = 0 Then
                End If
            End If


        End If

        ' CSD sends through frmSam.ask_string1 and parses the challenge the same way as TCP and
        ' UDP.
        If RadioButtonCSD.Checked Then
            response = frmSam.ask_string1(command, "$LOGIN: ")
            'login command
            If Len(response) > 0 Then
                lockword1 = Mid(response, 1, InStr(response, ",") - 1)
                If Len(lockword1) > 9 Then
                    lockword1 = Mid(lockword1, Len(lockword1) - 9 + 1)
                End If
                word1 = CUInt(CLng(lockword1))
                response = Mid(response, InStr(response, ",") + 1)
                lockword2 = Mid(response, 1)
                lockword2 = lockword2.TrimEnd(ControlChars.Cr, ControlChars.Lf)
                word2 = CUInt(CLng(lockword2))

                K_encipher(word2, word1, TxtLoginPassword.Text)
                command = "AT$LOGIN=2," + word2.ToString + "," + word1.ToString + "," + TxtLoginUsername.Text

                response = frmSam.ask_string1(command, "$LOGIN: ")
                If StrComp(Mid(response, 1, 10), "SUCCESSFUL", CompareMethod.Text) = 0 Then
                End If
            End If
        End If

        ' COM skips the challenge: the username and password go out in a single command, and the
        ' wait ends on a line that starts "$LOGIN: SUCCESSFU".
        If RadioButtonCOM.Checked Then
            command = "AT$LOGIN=2," + TxtLoginUsername.Text + "," + TxtLoginPassword.Text
            response = frmSam.ask_string1(command, "$LOGIN: SUCCESSFU")
            If Len(response) > 0 Then
            End If
        End If
        ' Over SMS the serial port is first set to text mode with incoming message indications
        ' routed to the port. The challenge request then goes out by SMS to TxtSam_Phoneno, and
        ' the replies are read line by line from UARTInbuff.
        If RadioButtonSMS.Checked Then
            frmSam.SamSerialPort.Write("AT+CMGF=1;+CNMI=2,2" & vbCr & vbLf)
            delay1(1)

            send_at_res = send_sms(command, TxtSam_Phoneno.Text)
            If (send_at_res) Then
                ' A single countdown of 150 covers both the wait for the challenge and the wait
                ' for the result; it is not reset before the second send.
                timer100ms = 150
                UARTInbuff = ""
                LoginComplete = False
            End If
            ' Each pass takes the text up to and including the first LF out of UARTInbuff and
            ' drops lines that do not start with "$LOGIN: ". Setting cancelform ends the wait
            ' early.
            While (LoginComplete = False) And (timer100ms <> 0) And (cancelform = False)
                Application.DoEvents()
                If InStr(UARTInbuff, vbLf, CompareMethod.Binary) Then
                    line = Mid$(UARTInbuff, 1, InStr(UARTInbuff, vbLf, CompareMethod.Binary))
                    UARTInbuff = Mid$(UARTInbuff, InStr(UARTInbuff, vbLf, CompareMethod.Binary) + 1)

                    If StrComp(Mid$(line, 1, 8), "$LOGIN: ", CompareMethod.Text) = 0 Then
                        ' "$LOGIN: " is eight characters long, so the reply data starts at
                        ' position 9.
                        response = Mid$(line, 9)
                        If Len(response) > 0 Then
                            lockword1 = Mid(response, 1, InStr(response, ",") - 1)
                            If Len(lockword1) > 9 Then
                                lockword1 = Mid(lockword1, Len(lockword1) - 9 + 1)
                            End If
                            word1 = CUInt(CLng(lockword1))
                            response = Mid(response, InStr(response, ",") + 1)
                            lockword2 = Mid(response, 1)
                            lockword2 = lockword2.TrimEnd(ControlChars.Cr, ControlChars.Lf)
                            word2 = CUInt(CLng(lockword2))
                            K_encipher(word2, word1, TxtLoginPassword.Text)
                            command = "AT$LOGIN=2," + word2.ToString + "," + word1.ToString + "," + TxtLoginUsername.Text

                            ' If this send fails, the outer loop keeps waiting for another
                            ' "$LOGIN: " line until the countdown ends.
                            send_at_res = send_sms(command, TxtSam_Phoneno.Text)
                            If (send_at_res) Then
                                While (LoginComplete = False) And (timer100ms <> 0) And (cancelform = False)
                                    Application.DoEvents()
                                    If InStr(UARTInbuff, vbLf, CompareMethod.Binary) Then
                                        line = Mid$(UARTInbuff, 1, InStr(UARTInbuff, vbLf, CompareMethod.Binary))
                                        UARTInbuff = Mid$(UARTInbuff, InStr(UARTInbuff, vbLf, CompareMethod.Binary) + 1)

                                        ' Characters 9 to 18 of the line are compared, so the loop
                                        ' ends on a line such as "$LOGIN: SUCCESSFUL".
                                        If StrComp(Mid$(line, 9, 10), "SUCCESSFUL", CompareMethod.Text) = 0 Then
                                            LoginComplete = True
                                        End If
                                    End If
                                End While
                            End If
                        End If
                    End If
                End If
            End While


        End If

        CmdLogIn.Enabled = True
        Exit Sub
' Any runtime error raised after On Error GoTo lands here, including parse and overflow errors
' from the replies. The message is shown with APP as its title, and the button is enabled again.
LogInError:
        MsgBox(ErrorToString(), MsgBoxStyle.Exclamation, APP)
        CmdLogIn.Enabled = True
    End Sub

    ''' <summary>
    ''' Sends one AT command over TCP and returns the text that follows the given prefix on the
    ''' first reply line starting with it, up to that line's CR. For example, with prefix "$LOGIN: "
    ''' and the line "$LOGIN: 123,456" CR LF, the text after the prefix has its CR at position 8, so
    ''' "123,456" is returned. An OK line arriving first, CancelSend, or the countdown reaching zero
    ''' returns an empty string.
    ''' </summary>
    Function asktcp_string1(ByVal atcommand As String, ByVal response As String) As String

        Dim asktemp, atline As String, atcomplete As Boolean
        Dim datatosend() As Byte = System.Text.Encoding.ASCII.GetBytes(atcommand + vbCrLf)
        ' Clearing the buffer before sending keeps a leftover line from an earlier command from
        ' being taken as this reply.
        PSDInbuff = ""
        TCPClientSocket.Send(datatosend, 0, datatosend.Length, SocketFlags.None)
        timer100ms = 100
        'check for response back
        asktemp = ""
        atcomplete = False
        While (atcomplete = False) And (timer100ms <> 0) And (CancelSend = False)
            Application.DoEvents()
            ' InStr returns 0 when there is no LF, which VB treats as False, so a partial line
            ' stays in PSDInbuff until the rest arrives.
            If InStr(PSDInbuff, vbLf, CompareMethod.Binary) Then
                atline = Mid$(PSDInbuff, 1, InStr(PSDInbuff, vbLf, CompareMethod.Binary))
                PSDInbuff = Mid$(PSDInbuff, InStr(PSDInbuff, vbLf, CompareMethod.Binary) + 1)
                If StrComp(Mid$(atline, 1, Len(response)), response, CompareMethod.Text) = 0 Then
                    atline = Mid$(atline, Len(response) + 1)
                    ' The matching line must end in CR LF. With no CR, InStr gives 0, the length
                    ' becomes -1, and Mid raises an error to the caller.
                    asktemp = Mid$(atline, 1, InStr(atline, vbCr, CompareMethod.Binary) - 1)
                    atcomplete = True
                End If
                If StrComp(Mid$(atline, 1, 2), "OK", CompareMethod.Text) = 0 Then
                    atcomplete = True
                End If

            End If
        End While
        asktcp_string1 = asktemp

    End Function
    ''' <summary>
    ''' Sends one AT command over TCP and returns the last reply line, without its CR LF, whose full
    ''' length including CR LF is at least minimumlen; the wait stops at OK or ERROR. The length
    ''' test also counts the OK line itself: "OK" CR LF is four characters, so with minimumlen 4 or
    ''' less the result is "OK". An empty string comes back if no line qualifies before the end,
    ''' CancelSend or the countdown.
    ''' </summary>
    Function asktcp_string2(ByVal atcommand As String, ByVal minimumlen As Integer) As String

        Dim asktemp, atline As String, atcomplete As Boolean
        Dim datatosend() As Byte = System.Text.Encoding.ASCII.GetBytes(atcommand + vbCrLf)
        PSDInbuff = ""
        TCPClientSocket.Send(datatosend, 0, datatosend.Length, SocketFlags.None)
        timer100ms = 100
        'check for response back
        asktemp = ""
        atcomplete = False
        While (atcomplete = False) And (timer100ms <> 0) And (CancelSend = False)
            Application.DoEvents()
            If InStr(PSDInbuff, vbLf, CompareMethod.Binary) Then
                atline = Mid$(PSDInbuff, 1, InStr(PSDInbuff, vbLf, CompareMethod.Binary))
                PSDInbuff = Mid$(PSDInbuff, InStr(PSDInbuff, vbLf, CompareMethod.Binary) + 1)
                If Len(atline) >= minimumlen Then
                    asktemp = Mid$(atline, 1, InStr(atline, vbCr, CompareMethod.Binary) - 1)
                End If
                If StrComp(Mid$(atline, 1, 2), "OK", CompareMethod.Text) = 0 Then
                    atcomplete = True
                End If
                If StrComp(Mid$(atline, 1, 5), "ERROR", CompareMethod.Text) = 0 Then
                    atcomplete = True
                End If

            End If
        End While
        asktcp_string2 = asktemp

    End Function

    ''' <summary>
    ''' UDP counterpart of asktcp_string1, with the same matching and return rules. The endpoint is
    ''' rebuilt from TxtSam_IP on every call, so the box must hold a literal IP address. The receive
    ''' on UDPSocket is started only once, as recorded by UDPReceiving.
    ''' </summary>
    Function askudp_string1(ByVal atcommand As String, ByVal response As String) As String

        Dim asktemp, atline As String, atcomplete As Boolean
        Dim datatosend() As Byte = System.Text.Encoding.ASCII.GetBytes(atcommand + vbCrLf)
        RemoteUDPEndPoint = New IPEndPoint(System.Net.IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)
        ' In a single-line If, every statement after the colon belongs to Then, so UDPReceiving is
        ' set only when the receive actually starts. This receive fills the same readBuffer that
        ' the TCP receive loop uses.
        If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteUDPEndPoint, _
                                        New AsyncCallback(AddressOf UDPStreamReceiver), Nothing) : UDPReceiving = True
        PSDInbuff = ""
        ' UDP does not guarantee delivery, so a lost datagram leaves the loop waiting until the
        ' countdown reaches zero.
        UDPSocket.SendTo(datatosend, 0, datatosend.Length, SocketFlags.None, RemoteUDPEndPoint)
        timer100ms = 100
        'check for response back
        asktemp = ""
        atcomplete = False
        While (atcomplete = False) And (timer100ms <> 0) And (CancelSend = False)
            Application.DoEvents()
            If InStr(PSDInbuff, vbLf, CompareMethod.Binary) Then
                atline = Mid$(PSDInbuff, 1, InStr(PSDInbuff, vbLf, CompareMethod.Binary))
                PSDInbuff = Mid$(PSDInbuff, InStr(PSDInbuff, vbLf, CompareMethod.Binary) + 1)
                If StrComp(Mid$(atline, 1, Len(response)), response, CompareMethod.Text) = 0 Then
                    atline = Mid$(atline, Len(response) + 1)
                    asktemp = Mid$(atline, 1, InStr(atline, vbCr, CompareMethod.Binary) - 1)
                    atcomplete = True
                End If
                If StrComp(Mid$(atline, 1, 2), "OK", CompareMethod.Text) = 0 Then
                    atcomplete = True
                End If
            End If
        End While
        askudp_string1 = asktemp

    End Function


End Class
