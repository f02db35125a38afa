' Sends a full parameter set to the remote end over serial, UDP, TCP or SMS, then copies the same
' values into the current user's registry. It also keeps the TCP link that one of those routes
' uses. The connect and disconnect callbacks finish the socket operations and pass
' update_user_controls to the UI thread. The connect callback also starts TCPStreamReceiver, which
' re-arms itself after each chunk it receives. CmdUpdate_Click builds one AT$PARAMETERS= command
' and sends it, then polls a shared inbox string (UARTInbuff or PSDInbuff) until the reply line
' "Saved parameters to flash..." arrives, timer100ms reaches zero or cancelform is set.
Option Explicit On

Imports System
Imports System.Data
Imports System.IO.Ports
Imports System.Math
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Timers

Partial Public Class frmFullParameters
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when BeginConnect completes, on a thread that may not be the UI thread. It ends the
    ''' connect, arms the first receive and refreshes the buttons from TCPClientSocket.Connected.
    ''' </summary>
    Private Sub TCPConnectCallBack(ByVal ar As System.IAsyncResult)
        Try
            ' EndConnect throws if the connection could not be made, so a failed attempt goes
            ' straight to the Catch and no receive is started.
            Call TCPClientSocket.EndConnect(ar)
            ' Starts the receive chain that TCPStreamReceiver keeps going. Bytes land in
            ' readBuffer, which the UDP receive in CmdUpdate_Click also uses.
            Call TCPClientSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteTCPEndPoint, New AsyncCallback(AddressOf TCPStreamReceiver), Nothing)
            ' Controls may only be touched on the thread that created them, so the refresh is
            ' marshalled with Invoke when this callback runs elsewhere.
            If CmdConnectTCP.InvokeRequired = True Then
                CmdConnectTCP.Invoke(New update_user_controls_Delegate(AddressOf update_user_controls))
            Else
                Call update_user_controls()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' The refresh also runs after a failure, so the form shows the disconnected layout and
            ' the Connect button is usable again.
            If CmdConnectTCP.InvokeRequired = True Then
                CmdConnectTCP.Invoke(New update_user_controls_Delegate(AddressOf update_user_controls))
            Else
                Call update_user_controls()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Completes the BeginDisconnect started by CmdDisconnectTCP_Click. It refreshes the controls
    ''' first and closes the socket afterwards.
    ''' </summary>
    Private Sub TCPDisConnectCallBack(ByVal ar As System.IAsyncResult)
        Try
            Call TCPClientSocket.EndDisconnect(ar)
            ' After EndDisconnect, Connected is False, so update_user_controls switches to the
            ' disconnected layout.
            If CmdDisconnectTCP.InvokeRequired = True Then
                CmdDisconnectTCP.Invoke(New update_user_controls_Delegate(AddressOf update_user_controls))
            Else
                Call update_user_controls()
            End If
            ' The disconnect was begun with reuseSocket False, so the socket cannot serve another
            ' connection and is released here.
            Call TCPClientSocket.Close()
        Catch ex As Exception
            MsgBox(ex.ToString)
            If CmdDisconnectTCP.InvokeRequired = True Then
                CmdDisconnectTCP.Invoke(New update_user_controls_Delegate(AddressOf update_user_controls))
            Else
                Call update_user_controls()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles one completed receive. Data comes as raw chunks, so a chunk may hold part of a line
    ''' or several lines. Any exception is swallowed, and because no new receive is then armed,
    ''' reception stops without notice.
    ''' </summary>
    Private Sub TCPStreamReceiver(ByVal ar As System.IAsyncResult)
        Try
            ' The return value is the number of bytes placed in readBuffer. Only that many bytes
            ' are decoded.
            Dim rxBytes As Integer = TCPClientSocket.EndReceiveFrom(ar, RemoteTCPEndPoint)
            If rxBytes > 0 Then
                ' Decodes only the first rxBytes bytes as ASCII. The string is built before the
                ' next receive can overwrite readBuffer.
                Dim rxString As String = Encoding.ASCII.GetString(readBuffer, 0, rxBytes)
                RaiseEvent LineReceived(rxString)
                ' Re-arms with the same buffer and callback, so the chain continues for as long as
                ' each receive returns data.
                Call TCPClientSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteTCPEndPoint, New AsyncCallback(AddressOf TCPStreamReceiver), Nothing)
            Else
                ' A zero-byte receive means the peer closed its side. An empty string is raised
                ' and the chain is not re-armed.
                Dim rxString As String = ""
                RaiseEvent LineReceived(rxString)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Starts an asynchronous disconnect. The final UI state is set by TCPDisConnectCallBack once
    ''' it completes.
    ''' </summary>
    Private Sub CmdDisconnectTCP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdDisconnectTCP.Click
        On Error GoTo CmdDisconnectTCPErr
        StatusStripTCP.Text = " Disconnecting... "
        ' If BeginDisconnect throws at once, for example when there is no connection, control
        ' jumps to the label below instead.
        Call TCPClientSocket.BeginDisconnect(False, New AsyncCallback(AddressOf TCPDisConnectCallBack), Nothing)
        Exit Sub
' Error path: resets the controls directly to the disconnected layout, because no callback will
' run.
CmdDisconnectTCPErr:
        CmdConnectTCP.Enabled = True
        CmdConnectTCP.Visible = True
        CmdDisconnectTCP.Enabled = False
        CmdDisconnectTCP.Visible = False
        CmdRead.Enabled = False
        CmdUpdate.Enabled = False
        CmdLogIn.Enabled = False
        TxtSam_IP.Enabled = True
        StatusStripTCP.Text = " Not connect "
    End Sub

    ''' <summary>
    ''' Drives the layout from TCPClientSocket.Connected. The status text always changes, but the
    ''' buttons change only while RadioButtonTCP is selected.
    ''' </summary>
    Private Sub update_user_controls()
        If TCPClientSocket.Connected = True Then
            StatusStripTCP.Text = " Connected "
            If RadioButtonTCP.Checked = True Then
                CmdConnectTCP.Enabled = False
                CmdConnectTCP.Visible = False
                CmdDisconnectTCP.Enabled = True
                CmdDisconnectTCP.Visible = True
                CmdRead.Enabled = True
                CmdUpdate.Enabled = True
                CmdLogIn.Enabled = True
            End If
        End If
        ' Uses a separate If rather than Else, so Connected is read a second time.
        If TCPClientSocket.Connected = False Then
            StatusStripTCP.Text = " Not Connect "
            If RadioButtonTCP.Checked = True Then
                CmdConnectTCP.Enabled = True
                CmdConnectTCP.Visible = True
                CmdDisconnectTCP.Enabled = False
                CmdDisconnectTCP.Visible = False
                CmdRead.Enabled = False
                CmdUpdate.Enabled = False
                CmdLogIn.Enabled = False
                ' The address box is re-enabled only here. The connected branch leaves it as it
                ' was.
                TxtSam_IP.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends the text exactly as given, with no line splitting, to the terminal box on frmSam.
    ''' </summary>
    Private Sub show_rx_data(ByVal data As String)
        frmSam.TxtTerm.AppendText(data)
    End Sub

    ''' <summary>
    ''' Writes all parameters. It builds one comma-separated KEY=value command, sends it by each
    ''' selected route, waits for the confirmation line, then saves the values to the registry.
    ''' </summary>
    Private Sub CmdUpdate_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CmdUpdate.Click
        ' With Resume Next, a failing statement is skipped and execution moves on. For example, a
        ' failed send still leads into the wait loop and the registry save.
        On Error Resume Next
        Dim DialogAnswer As Object
        Dim TCPModeString As String
        Dim SamModeString As String
        Dim DDNSModeString As String
        Dim SMSModeString As String
        Dim result As Boolean
        Dim dList As String
        Dim buffer As String
        Dim LogMode As String
        Dim IPMode As String
        Dim DialMode As String
        Dim PPPAuth As String
        Dim LoginMode As String
        Dim SerialMode As String
        Dim NewLoginPassword As String

        ' Only non-COM routes ask for confirmation. Answering No leaves before any buttons are
        ' disabled.
        If RadioButtonCOM.Checked = False Then
            DialogAnswer = MessageBox.Show("Confirm write parameters?", "Write Parameters", MessageBoxButtons.YesNo)
            If DialogAnswer = DialogResult.No Then
                Exit Sub
            End If
            If DialogAnswer = DialogResult.Yes Then
            End If
        End If

        ' Read and Update stay disabled while the write runs. Every later exit, early or at the
        ' end, re-enables them.
        CmdUpdate.Enabled = False
        CmdRead.Enabled = False
        ' Each checkbox becomes the text "1" or "0". The same strings go into the command and into
        ' the registry.
        If ChkLogModem.Checked = True Then LogMode = "1" Else LogMode = "0"
        If RadioButtonTCPClient.Checked = True Then TCPModeString = "1" Else TCPModeString = "0"
        SamModeString = "0" 'default modem mode operation

        ' Starts from "0". Each later matching check overwrites the earlier one, so with no option
        ' checked the value stays "0".
        If RadioButtonModem.Checked = True Then SamModeString = "0"
        If RadioButtonGPRS.Checked = True Then SamModeString = "1"
        If RadioButtonGSM.Checked = True Then SamModeString = "2"
        If RadioButtonLanvevo.Checked = True Then SamModeString = "3"

        If ChkDDNS.Checked = True Then DDNSModeString = "1" Else DDNSModeString = "0"
        If ChkSMSSenders.Checked = True Then SMSModeString = "1" Else SMSModeString = "0"
        If ChkDialNumbers.Checked = True Then DialMode = "1" Else DialMode = "0"
        If ChkSenderIPs.Checked = True Then IPMode = "1" Else IPMode = "0"
        If ChkLogin.Checked = True Then LoginMode = "1" Else LoginMode = "0"
        If ChkSerialLock.Checked = True Then SerialMode = "1" Else SerialMode = "0"
        ' With neither PAP nor CHAP checked, "PAP" is sent.
        PPPAuth = "PAP"
        If RadioButtonPAP.Checked = True Then PPPAuth = "PAP"
        If RadioButtonCHAP.Checked = True Then PPPAuth = "CHAP"

        buffer = "AT$PARAMETERS="
        ' Fields are joined in this fixed order as KEY=value, separated by commas with no trailing
        ' comma. Text box contents go in exactly as typed.
        dList = "APN=" & TxtSam_APN.Text & "," & "USERNAME=" & TxtSam_Username.Text & "," & _
            "PASSWORD=" & TxtSam_Password.Text & "," & "LTCPPORT=" & _
            TxtSam_LTCPPort.Text & "," & "RTCPIP=" & _
            TxtSam_RTCPIP.Text & "," & "RTCPPORT=" & _
            TxtSam_RTCPPort.Text & "," & "TCPMODE=" & TCPModeString & "," & _
            "LOGENABLE=" & LogMode & "," & "LUDPPORT=" & TxtSam_LUDPPort.Text & "," & "RUDPIP=" & _
            TxtSam_RUDPIP.Text & "," & "RUDPPORT=" & TxtSam_RUDPPort.Text & "," & _
            "POLLPERIOD=" & TxtSam_PingPeriod.Text & "," & "RESETPERIOD=" & _
            TxtSamPeriodicReset.Text & "," & "PINGIP=" & TxtSam_PingIP.Text & "," & _
            "SBREAKTIME=" & TxtSam_SerialBreakTime.Text & "," & "MBREAKTIME=" & _
            TxtSam_ModemBreakTime.Text & "," & "BAUDRATE=" & CboSam_Baudrate.Text & "," & _
            "DATALEN=" & CboSam_Datalen.Text & "," & "PARITY=" & CboSam_Parity.Text & "," & _
            "SAMMODE=" & SamModeString & "," & "PDNSIP=" & TxtSam_PDNSIP.Text & "," & _
            "SDNSIP=" & TxtSam_SDNSIP.Text & "," & "DNSTTL=" & TxtSam_DNSTTL.Text & "," & _
            "DDNSENABLE=" & DDNSModeString & "," & "DDNSHOST=" & TxtSam_DDNSHost.Text & "," & _
            "DDNSUSERNAME=" & TxtSam_DDNSUsername.Text & "," & "DDNSPASSWORD=" & _
            TxtSam_DDNSPassword.Text & "," & "DDNSSERVER=" & CboDDNSServer.Text & "," & _
            "IPBLOCK=" & IPMode & "," & "REMOTEIP1=" & _
            TxtSam_SenderIP1.Text & "," & "REMOTEIP2=" & TxtSam_SenderIP2.Text & "," & _
            "REMOTEIP3=" & TxtSam_SenderIP3.Text & "," & "REMOTEIP4=" & TxtSam_SenderIP4.Text & "," & _
            "SMSBLOCK=" & SMSModeString & "," & "REMOTESMS1=" & _
            TxtSam_SMS1.Text & "," & "REMOTESMS2=" & TxtSam_SMS2.Text & "," & _
            "REMOTESMS3=" & TxtSam_SMS3.Text & "," & "REMOTESMS4=" & _
            TxtSam_SMS4.Text & "," & "DIALBLOCK=" & DialMode & "," & _
            "REMOTEDIAL1=" & TxtSam_Dial1.Text & "," & "REMOTEDIAL2=" & _
            TxtSam_Dial2.Text & "," & "REMOTEDIAL3=" & TxtSam_Dial3.Text & "," & _
            "REMOTEDIAL4=" & TxtSam_Dial4.Text & "," & "LGSMSNO=" & _
            TxtSamLGSMSNo.Text & "," & "LGSMSMSG=" & TxtSamLGSMSMsg.Text & "," & _
            "LGSMSDELAY=" & TxtSamLGSmsDelay.Text & "," & "SERIALLOCK=" & SerialMode & "," & _
            "LOGINTIMEOUT=" & TxtSam_LoginTimeOut.Text & "," & "SESSIONIDLETIME=" & _
            TxtSam_SessionIdleTime.Text & "," & "PPPAUTH=" & PPPAuth

        buffer = buffer & dList
        ' The routes are independent If blocks, each tested on its own radio button. COM and CSD
        ' share this serial branch.
        If RadioButtonCOM.Checked = True Or _
            RadioButtonCSD.Checked = True Then

            frmSam.SamSerialPort.Write(buffer & vbCrLf) 'send

            ' The loop ends when this count reaches zero, so the serial route uses half the limit
            ' of UDP and TCP (100) and a third of SMS (150).
            timer100ms = 50

            'wait and check reply from sam
            UARTInbuff = ""
            ' result becomes True only when the confirmation line is seen.
            result = False
            ' Application.DoEvents keeps the form responsive during the wait, which also lets
            ' cancelform be set from the UI.
            Do Until result = True Or timer100ms = 0 Or cancelform = True
                Application.DoEvents()
                If InStr(UARTInbuff, vbLf) <> 0 Then
                    Dim tbuff As String = ""
                    ' Takes text up to and including the first LF and keeps the rest for the next
                    ' pass. For example, "OK" CR LF "Saved parameters to flash..." CR LF gives
                    ' "OK" CR LF first, and the next pass sees the saved line.
                    tbuff = Mid(UARTInbuff, 1, (InStr(UARTInbuff, vbLf)))
                    UARTInbuff = Mid(UARTInbuff, (InStr(UARTInbuff, vbLf) + 1))
                    ' The literal is 28 characters long, so trailing CR/LF or extra text does not
                    ' matter. Text compare also ignores case. Lines that do not match are dropped.
                    If StrComp(Mid(tbuff, 1, 28), "Saved parameters to flash...", CompareMethod.Text) = 0 Then result = True
                End If
            Loop

            ' Runs whether the loop ended on confirmation, timeout or cancel, because result is
            ' not checked afterwards.
            Call wait(1000)


            UpdateLogin()

        End If

        ' UDP route: sends the same command as one datagram to the address in TxtSam_IP.
        If RadioButtonUDP.Checked = True Then

            Dim ipword As String
            Dim CMD() As Byte

            ipword = TxtSam_IP.Text
            Dim parsedAddress As System.Net.IPAddress = Nothing

            ' Text that does not parse as an address is replaced in the box by the result of
            ' resolvehostname.
            If Not System.Net.IPAddress.TryParse(ipword, parsedAddress) Then
                'resolve hostname
                TxtSam_IP.Text = resolvehostname(TxtSam_IP.Text)
            End If

            If Len(TxtSam_IP.Text) < 7 Then
                MsgBox("Invalid IP addresss", vbExclamation)
                CmdUpdate.Enabled = True
                CmdRead.Enabled = True
                Exit Sub
            End If

            CMD = System.Text.Encoding.ASCII.GetBytes(buffer & vbCrLf)

            ' The destination port is SamRUDPCmdPort, not the port typed in any text box.
            RemoteUDPEndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)
            ' The UDPReceiving flag means only one receive is armed for the socket, so repeated
            ' writes do not stack callbacks.
            If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteUDPEndPoint, New AsyncCallback(AddressOf UDPStreamReceiver), Nothing) : UDPReceiving = True
            ' Cleared before sending, so the wait loop only looks at text added after the send.
            PSDInbuff = ""
            UDPSocket.SendTo(CMD, 0, CMD.Length, SocketFlags.None, RemoteUDPEndPoint)

            timer100ms = 100

            'wait and check reply from sam
            result = False
            Do Until result = True Or timer100ms = 0 Or cancelform = True
                Application.DoEvents()
                If InStr(PSDInbuff, vbLf) <> 0 Then
                    Dim tbuff As String = ""
                    tbuff = Mid(PSDInbuff, 1, (InStr(PSDInbuff, vbLf)))
                    PSDInbuff = Mid(PSDInbuff, (InStr(PSDInbuff, vbLf) + 1))
                    If StrComp(Mid(tbuff, 1, 28), "Saved parameters to flash...", CompareMethod.Text) = 0 Then result = True
                End If
            Loop

            Call wait(1000)


            UpdateLogin()

        End If

        ' TCP route: needs the link opened through the Connect button.
        If RadioButtonTCP.Checked = True Then

            Dim CMD() As Byte
            ' If there is no link, only a message is shown. Execution still falls through to the
            ' registry save.
            If TCPClientSocket.Connected = True Then

                ' Sends the same full command as the serial and UDP routes, as ASCII followed by
                ' CR LF.
                CMD = Encoding.ASCII.GetBytes(buffer & vbCrLf)
                PSDInbuff = ""
                TCPClientSocket.Send(CMD, 0, CMD.Length, SocketFlags.None)

                timer100ms = 100

                'wait and check reply from sam
                result = False
                Do Until result = True Or timer100ms = 0 Or cancelform = True
                    Application.DoEvents()
                    If InStr(PSDInbuff, vbLf) <> 0 Then
                        Dim tbuff As String = ""
                        tbuff = Mid(PSDInbuff, 1, (InStr(PSDInbuff, vbLf)))
                        PSDInbuff = Mid(PSDInbuff, (InStr(PSDInbuff, vbLf) + 1))
                        If StrComp(Mid(tbuff, 1, 28), "Saved parameters to flash...", CompareMethod.Text) = 0 Then result = True
                    End If
                Loop

                Call wait(1000)


                UpdateLogin()

            Else

                MsgBox("TCP is not connected", vbExclamation)
            End If

        End If

        ' SMS route: one text message carries a shortened command instead of the full list.
        If RadioButtonSMS.Checked = True Then

            ' Rebuilds the buffer from scratch. APN, USERNAME and PASSWORD are added only when not
            ' empty, each followed by a comma.
            buffer = "AT$PARAMETERS="

            If Len(TxtSam_APN.Text) > 0 Then buffer = buffer & "APN=" & TxtSam_APN.Text & ","
            If Len(TxtSam_Username.Text) > 0 Then buffer = buffer & "USERNAME=" & TxtSam_Username.Text & ","
            If Len(TxtSam_Password.Text) > 0 Then buffer = buffer & "PASSWORD=" & TxtSam_Password.Text & ","
            ' SAMMODE always comes last, so the command never ends with a comma.
            buffer = buffer & "SAMMODE=" & SamModeString

            ' Numbers shorter than 10 characters are rejected before any length check or modem
            ' traffic.
            If Len(TxtSam_Phoneno.Text) < 10 Then
                DialogAnswer = MessageBox.Show("Invalid phone number!", "Write Parameters", MessageBoxButtons.OK)
                CmdUpdate.Enabled = True
                CmdRead.Enabled = True

                Exit Sub
            End If

            ' The fixed parts "AT$PARAMETERS=" (14) and "SAMMODE=n" (9) take 23 characters. If all
            ' three labels and their commas are present they add 25 more, leaving 92 characters
            ' for the APN, username and password values together.
            If Len(buffer) > 140 Then
                DialogAnswer = MessageBox.Show("Parameters too long! [over 140 bytes limit]", "Write Parameters", MessageBoxButtons.OK)
                CmdUpdate.Enabled = True
                CmdRead.Enabled = True
                Exit Sub
            End If

            ' AT+CMGF=1 selects text-mode SMS, and +CNMI=2,2 asks the modem to pass new incoming
            ' messages straight to the host. Both are sent on the serial port before the message
            ' itself.
            frmSam.SamSerialPort.Write("AT+CMGF=1;+CNMI=2,2" & vbCrLf)
            delay1(1)

            ' The wait for a reply happens only when send_sms returns True. Otherwise execution
            ' goes straight to the registry save.
            If send_sms(buffer, TxtSam_Phoneno.Text) = True Then

                ' The longest wait of all routes.
                timer100ms = 150

                'wait and check reply from sam
                UARTInbuff = ""
                result = False
                Do Until result = True Or timer100ms = 0 Or cancelform = True
                    Application.DoEvents()
                    If InStr(UARTInbuff, vbLf) <> 0 Then
                        Dim tbuff As String = ""
                        tbuff = Mid(UARTInbuff, 1, (InStr(UARTInbuff, vbLf)))
                        UARTInbuff = Mid(UARTInbuff, (InStr(UARTInbuff, vbLf) + 1))
                        If StrComp(Mid(tbuff, 1, 28), "Saved parameters to flash...", CompareMethod.Text) = 0 Then result = True
                    End If
                Loop


            End If

        End If

        ' Every value is stored as a string under HKEY_CURRENT_USER\Software\SAMTerminal. SetValue
        ' creates the key if it is missing. This runs after all routes, whether or not a
        ' confirmation arrived.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "APN", TxtSam_APN.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "Username", TxtSam_Username.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "Password", TxtSam_Password.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "RTCPIP", TxtSam_RTCPIP.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "RTCPPort", TxtSam_RTCPPort.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "LTCPPort", TxtSam_LTCPPort.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "TCPMode", TCPModeString)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "LogMode", LogMode)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "RUDPIP", TxtSam_RUDPIP.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "RUDPPort", TxtSam_RUDPPort.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "LUDPPort", TxtSam_LUDPPort.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "PingIP", TxtSam_PingIP.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "PingPeriod", TxtSam_PingPeriod.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "ResetPeriod", TxtSamPeriodicReset.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "SerialBreakTime", TxtSam_SerialBreakTime.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "ModemBreakTime", TxtSam_ModemBreakTime.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "BaudRate", CboSam_Baudrate.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "DataLen", CboSam_Datalen.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "Parity", CboSam_Parity.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "SAMMode", SamModeString)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                     "DDNSMode", DDNSModeString)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "DDNSHost", TxtSam_DDNSHost.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "DDNSUsername", TxtSam_DDNSUsername.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "DDNSPassword", TxtSam_DDNSPassword.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "DDNSServer", CboDDNSServer.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "PDNS", TxtSam_PDNSIP.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "SDNS", TxtSam_SDNSIP.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "DNSTTL", TxtSam_DNSTTL.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "SMSMode", SMSModeString)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "SMSSender1", TxtSam_SMS1.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "SMSSender2", TxtSam_SMS2.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "SMSSender3", TxtSam_SMS3.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                     "SMSSender4", TxtSam_SMS4.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "DialMode", DialMode)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "DialNumber1", TxtSam_Dial1.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "DialNumber2", TxtSam_Dial2.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "DialNumber3", TxtSam_Dial3.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "DialNumber4", TxtSam_Dial4.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "IPMode", IPMode)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "SenderIP1", TxtSam_SenderIP1.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "SenderIP2", TxtSam_SenderIP2.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "SenderIP3", TxtSam_SenderIP3.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "SenderIP4", TxtSam_SenderIP4.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "LoginMode", LoginMode)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "LoginUsername", TxtLoginUsername.Text)

        ' The stored LoginPassword comes from encrypt_datalen16, applied to the new password with
        ' the new username as its second argument. LoginUsername above is taken from a different
        ' box, TxtLoginUsername.
        NewLoginPassword = encrypt_datalen16(TxtNewLoginPassword.Text, TxtNewLoginUsername.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "LoginPassword", NewLoginPassword)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "LGSMSNo", TxtSamLGSMSNo.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "LGSMSMsg", TxtSamLGSMSMsg.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "LGSMSDelay", TxtSamLGSmsDelay.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "SerialLockMode", SerialMode)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "LoginTimeOut", TxtSam_LoginTimeOut.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "SessionIdleTime", TxtSam_SessionIdleTime.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", _
                                      "PPPAuth", PPPAuth)

        ' Re-enables the buttons disabled at the start. This is the normal end of every route.
        CmdUpdate.Enabled = True
        CmdRead.Enabled = True

    End Sub

End Class
