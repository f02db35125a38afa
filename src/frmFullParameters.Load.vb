' Fills the form's controls from the saved settings under HKCU\Software\SAMTerminal when the form
' opens, then binds a UDP socket for incoming data. Mode settings are read as strings such as
' "0"/"1" or "PAP"/"CHAP" and applied to check boxes and radio buttons only after every text field
' is filled. Received datagrams pass from UDPStreamReceiver through the LineReceived event to
' OnLineReceived, which appends them to PSDInbuff and PSDClonebuff and shows them in TxtTerm on
' the UI thread. CmdDefault refills the controls with fixed values without writing the registry,
' CmdConnectTCP starts an asynchronous TCP connect, and CmdExit closes open links before closing
' the form. Option Strict Off lets the Object results of Registry.GetValue be assigned directly to
' String and Boolean variables.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Net
Imports System.Net.Sockets

Partial Public Class frmFullParameters
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs once as the form loads. Each GetValue call returns its third argument when the value
    ''' name is absent, so a first run shows those fallbacks, e.g. 9600 baud, 8 data bits, no
    ''' parity, TCP ports 10000 and UDP ports 20000.
    ''' </summary>
    Private Sub frmFullParameters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failing statement is skipped and the next one runs. A registry read or conversion
        ' that throws leaves that control at its designer state, and a failed Bind still lets the
        ' handler be attached and the buffers be reset.
        On Error Resume Next

        'Set the form starting position.
        Me.CenterToScreen()

        'login password type of mask character
        TxtLoginPassword.PasswordChar = "*"
        ' The 16-character limit matches the length that decrypt_datalen16 works with for the
        ' stored login password.
        TxtLoginPassword.MaxLength = 16
        'new login password type of mask character
        TxtNewLoginPassword.PasswordChar = "*"
        TxtNewLoginPassword.MaxLength = 16
        'DDNS server
        CboDDNSServer.Items.Add("dynupdate.no-ip.com")
        ' These are only list entries; the saved DDNSServer value is assigned to Text later, so a
        ' server not in this list still shows.
        CboDDNSServer.Items.Add("members.dyndns.org")

        'Set the baudrates.
        CboSam_Baudrate.Items.Add("2400")
        CboSam_Baudrate.Items.Add("4800")
        CboSam_Baudrate.Items.Add("9600")
        CboSam_Baudrate.Items.Add("14400")
        CboSam_Baudrate.Items.Add("19200")
        CboSam_Baudrate.Items.Add("28800")
        CboSam_Baudrate.Items.Add("38400")
        CboSam_Baudrate.Items.Add("57600")
        CboSam_Baudrate.Items.Add("115200")
        'Read the value from the registry and set it.
        CboSam_Baudrate.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "BaudRate", "9600")

        'Set the data bits
        CboSam_Datalen.Items.Add("8")
        CboSam_Datalen.Items.Add("7")
        'Read the value from the registry and set it.
        CboSam_Datalen.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataLen", "8")

        'Set the Parity item
        CboSam_Parity.Items.Add("NONE")
        CboSam_Parity.Items.Add("EVEN")
        CboSam_Parity.Items.Add("ODD")
        'Read the value from the registry and set it.
        CboSam_Parity.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "Parity", "NONE")

        'APN
        TxtSam_APN.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "APN", Nothing)

        'GPRS username
        TxtSam_Username.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "Username", Nothing)

        'GPRS password
        TxtSam_Password.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "Password", Nothing)

        'RTCPIP
        TxtSam_RTCPIP.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "RTCPIP", Nothing)

        'RTCPPort
        TxtSam_RTCPPort.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "RTCPPort", "10000")

        'LTCPPort
        TxtSam_LTCPPort.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LTCPPort", "10000")

        'TCP Mode
        Dim tmpTcpMode As String
        ' Mode values go into String locals first and are applied to controls in one block further
        ' down.
        tmpTcpMode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "TCPMode", "0")

        'RUDPIP
        TxtSam_RUDPIP.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "RUDPIP", Nothing)

        'RUDPPort
        TxtSam_RUDPPort.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "RUDPPort", "20000")

        'LUDPPort
        TxtSam_LUDPPort.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LUDPPort", "20000")

        'Ping IP
        TxtSam_PingIP.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "PingIP", Nothing)

        'Ping Period
        TxtSam_PingPeriod.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "PingPeriod", "1441")

        'Serial Break Time
        TxtSam_SerialBreakTime.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SerialBreakTime", "100")
        'Modem Break Time
        TxtSam_ModemBreakTime.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ModemBreakTime", "5")

        'SAM Mode
        Dim tmpSAMMode As String
        ' Expected values are "0" to "3"; any other stored value checks none of the four mode
        ' buttons in the block below.
        tmpSAMMode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SAMMode", "0")

        'DDNS Mode
        Dim tmpDDNSMode As String
        tmpDDNSMode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DDNSMode", "0")

        'DDNS Host
        TxtSam_DDNSHost.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DDNSHost", Nothing)

        'DDNS username
        TxtSam_DDNSUsername.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DDNSUsername", Nothing)

        'DDNS password
        TxtSam_DDNSPassword.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DDNSPassword", Nothing)

        'DDNS Server
        CboDDNSServer.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DDNSServer", Nothing)

        'PDNS
        TxtSam_PDNSIP.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "PDNS", Nothing)

        'SDNS
        TxtSam_SDNSIP.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SDNS", Nothing)

        'DNS TTL
        TxtSam_DNSTTL.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DNSTTL", Nothing)

        'SMS Mode
        Dim tmpSMSMode As String
        tmpSMSMode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SMSMode", "0")

        'SMS Sender 1
        TxtSam_SMS1.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SMSSender1", Nothing)

        'SMS Sender 2
        TxtSam_SMS2.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SMSSender2", Nothing)

        'SMS Sender 3
        TxtSam_SMS3.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SMSSender3", Nothing)

        'SMS Sender 4
        TxtSam_SMS4.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SMSSender4", Nothing)

        'Dial Mode
        Dim tmpDialMode As String
        tmpDialMode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DialMode", "0")

        'Dial Number 1
        TxtSam_Dial1.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DialNumber1", Nothing)

        'Dial Number 2
        TxtSam_Dial2.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DialNumber2", Nothing)

        'Dial Number 3
        TxtSam_Dial3.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DialNumber3", Nothing)

        'Dial Number 4
        TxtSam_Dial4.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DialNumber4", Nothing)

        'IP Mode
        Dim tmpIPMode As String
        tmpIPMode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "IPMode", "0")

        'Sender IP 1
        TxtSam_SenderIP1.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SenderIP1", Nothing)

        'Sender IP 2
        TxtSam_SenderIP2.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SenderIP2", Nothing)

        'Sender IP 3
        TxtSam_SenderIP3.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SenderIP3", Nothing)

        'Sender IP 4
        TxtSam_SenderIP4.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SenderIP4", Nothing)

        'Login Mode
        Dim tmpLoginMode As String
        ' Read before the password because the username is the second argument of the decryption
        ' call.
        tmpLoginMode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LoginMode", "0")

        'Login username
        TxtLoginUsername.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LoginUsername", Nothing)

        'New login username
        TxtNewLoginUsername.Text = TxtLoginUsername.Text

        'Login password
        Dim tmpEncrytedStrPassword As String 'read from register

        'Read the value from the register
        tmpEncrytedStrPassword = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LoginPassword", Nothing)
        'Decrypt tmpEncrytedStrPassword
        TxtLoginPassword.Text = decrypt_datalen16(tmpEncrytedStrPassword, TxtLoginUsername.Text)

        'New Login password
        TxtNewLoginPassword.Text = TxtLoginPassword.Text

        'Login GSM number
        TxtSamLGSMSNo.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LGSMSNo", Nothing)

        'Login GSM Message
        TxtSamLGSMSMsg.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LGSMSMsg", Nothing)

        'Report logmode
        Dim tmpReportLogMode As String
        ' The registry value name is "LogMode", not "ReportLogMode".
        tmpReportLogMode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LogMode", "0")

        'SysLogMode
        Dim tmpSysLogMode As String
        ' This mode defaults to "1", unlike the other modes, which default to "0". The shown code
        ' never applies tmpSysLogMode to a control.
        tmpSysLogMode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SysLogMode", "1")

        'SerialLockMode
        Dim tmpSerialLockMode As String
        tmpSerialLockMode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SerialLockMode", "0")

        'Login TimeOut
        TxtSam_LoginTimeOut.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LoginTimeOut", "300")

        'Session IdleTime
        TxtSam_SessionIdleTime.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "SessionIdleTime", "120")

        'PPP authentication mode
        Dim tmpPppAuthenMode As String
        ' Stored as the text "PAP" or "CHAP" rather than a number; any other text leaves both
        ' buttons at their designer state.
        tmpPppAuthenMode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "PPPAuth", "PAP")

        'Periodic reset
        TxtSamPeriodicReset.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ResetPeriod", "1440")

        'Login GSM message delay time
        TxtSamLGSmsDelay.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LGSMSDelay", "60")

        ' Moves focus to RadioButtonCOM before the saved modes are applied.
        RadioButtonCOM.Select()
        ' Each mode uses two independent If lines, so a stored value other than "0" or "1" (e.g.
        ' "2") changes nothing and the check box keeps its designer state.
        If tmpReportLogMode = "0" Then ChkLogModem.Checked = False
        If tmpReportLogMode = "1" Then ChkLogModem.Checked = True

        ' Setting one radio button to True clears the others in its group, so only the "1" branch
        ' has to switch away from the server choice.
        If tmpTcpMode = "0" Then RadioButtonTCPServer.Checked = True
        If tmpTcpMode = "1" Then RadioButtonTCPClient.Checked = True
        ' Mapping of tmpSAMMode: "0" selects RadioButtonModem, "1" RadioButtonGPRS, "2"
        ' RadioButtonGSM and "3" RadioButtonLanvevo.
        If tmpSAMMode = "0" Then RadioButtonModem.Checked = True
        If tmpSAMMode = "1" Then RadioButtonGPRS.Checked = True
        If tmpSAMMode = "2" Then RadioButtonGSM.Checked = True
        If tmpSAMMode = "3" Then RadioButtonLanvevo.Checked = True
        ' The same "0"/"1" pattern follows for DDNS, SMS senders, dial numbers, sender IPs, login
        ' and serial lock.
        If tmpDDNSMode = "0" Then ChkDDNS.Checked = False
        If tmpDDNSMode = "1" Then ChkDDNS.Checked = True

        If tmpSMSMode = "0" Then ChkSMSSenders.Checked = False
        If tmpSMSMode = "1" Then ChkSMSSenders.Checked = True

        If tmpDialMode = "0" Then ChkDialNumbers.Checked = False
        If tmpDialMode = "1" Then ChkDialNumbers.Checked = True

        If tmpIPMode = "0" Then ChkSenderIPs.Checked = False
        If tmpIPMode = "1" Then ChkSenderIPs.Checked = True

        If tmpLoginMode = "0" Then ChkLogin.Checked = False
        If tmpLoginMode = "1" Then ChkLogin.Checked = True

        If tmpSerialLockMode = "0" Then ChkSerialLock.Checked = False
        If tmpSerialLockMode = "1" Then ChkSerialLock.Checked = True

        ' The comparison is case-sensitive, so a stored "pap" selects neither button.
        If tmpPppAuthenMode = "PAP" Then RadioButtonPAP.Checked = True
        If tmpPppAuthenMode = "CHAP" Then RadioButtonCHAP.Checked = True

        ' Declared Boolean, so Option Strict Off converts the registry value; a missing value
        ' yields the False default.
        Dim tmpChkMode3 As Boolean
        tmpChkMode3 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ChkBoxMode3", False)
        ' When the flag is off, RadioButtonLanvevo is both hidden and disabled. A saved SAMMode of
        ' "3" can still have checked it above, because the check runs before it is hidden.
        If tmpChkMode3 = False Then
            RadioButtonLanvevo.Enabled = False
            RadioButtonLanvevo.Visible = False
        Else
            RadioButtonLanvevo.Enabled = True
            RadioButtonLanvevo.Visible = True
        End If


        ' Read into the DataBaseEnable field for use elsewhere in the class; the shown code
        ' changes no control with it.
        DataBaseEnable = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ChkBoxAccessDataBase", False)


        ' Scrolls the terminal box to its caret position before any received text is added.
        TxtTerm.ScrollToCaret()

        ' The local endpoint is the address from GetLocalIP with SamLUDPCmdPort as the port. If
        ' GetLocalIP throws, On Error Resume Next skips this statement and the socket below is
        ' bound with whatever LocalUDPEndPoint already held.
        LocalUDPEndPoint = New System.Net.IPEndPoint( _
                           GetLocalIP(), _
                           SamLUDPCmdPort)

        ' An IPv4 datagram socket. Binding it here means later BeginReceiveFrom calls in
        ' UDPStreamReceiver receive on this local port.
        UDPSocket = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)

        ' Bind throws if the port is already in use; that error is skipped, and the socket stays
        ' unbound.
        UDPSocket.Bind(LocalUDPEndPoint)

        ' Connects the LineReceived event raised in UDPStreamReceiver to OnLineReceived; the
        ' handler is attached once per form load.
        AddHandler LineReceived, AddressOf OnLineReceived

        ' Both receive buffers start empty for each load, because OnLineReceived only ever appends
        ' to them.
        PSDInbuff = ""
        PSDClonebuff = ""
        ' CmdExit sets cancelform to True just before Close; it is cleared here for each new load.
        cancelform = False

        StatusStripCSD.Text = " Not connect"

        StatusStripTCP.Text = " Not connect"

    End Sub
    ''' <summary>
    ''' Closes the serial link and then the TCP link before closing the form. Disconnecting first
    ''' stops later callbacks from updating controls while the form is closing.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' An enabled Disconnect button is the only sign of an open serial link that this method
        ' checks.
        If CmdDisconnect.Enabled = True Then
            CmdDisconnect_Click(Me, Nothing)
        End If
        ' TCPClientSocket is Nothing until CmdConnectTCP has run, and reading Connected then
        ' throws a NullReferenceException. The empty Catch lets Exit go on to close the form in
        ' that case.
        Try
            If TCPClientSocket.Connected = True Then
                CmdDisconnectTCP_Click(Me, Nothing)
            End If
        Catch ex As Exception

        End Try

        ' Set before Close so that code running during the close can tell a close from this button
        ' apart from other closes.
        cancelform = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Puts fixed default values into the controls only. Nothing is written to the registry here,
    ''' so the values the next Load reads stay unchanged until the settings are saved.
    ''' </summary>
    Private Sub CmdDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDefault.Click
        ' Several defaults match Load's registry fallbacks (ports 10000/20000, ping period 1441,
        ' break times 5 and 100, login timeout 300, idle time 120, reset 1440, SMS delay 60). The
        ' APN, the remote IPs and the DNS fields get values here that Load does not use as
        ' fallbacks.
        TxtSam_APN.Text = "telstra.extranet"
        TxtSam_Username.Text = ""
        TxtSam_Password.Text = ""
        TxtSam_RTCPIP.Text = "0.0.0.0"
        TxtSam_RTCPPort.Text = "10000"
        TxtSam_LTCPPort.Text = "10000"
        TxtSam_RUDPIP.Text = "0.0.0.0"
        TxtSam_RUDPPort.Text = "20000"
        TxtSam_LUDPPort.Text = "20000"
        TxtSam_PingPeriod.Text = "1441"
        TxtSam_PingIP.Text = ""
        TxtSam_ModemBreakTime.Text = "5"
        TxtSam_SerialBreakTime.Text = "100"
        ChkDDNS.Checked = False

        TxtSam_DDNSHost.Text = ""
        TxtSam_DDNSUsername.Text = ""
        TxtSam_DDNSPassword.Text = ""
        CboDDNSServer.Text = "members.dyndns.org"
        ' The request template has two %s slots in order, hostname then IP; the auth line has one
        ' slot for the Basic credentials.
        TxtSam_DDNSStr.Text = "GET /nic/update?hostname=%s&myip=%s HTTP/1.0"
        TxtSam_DDNSAuth.Text = "Authorization: Basic %s"
        TxtSam_DDNSAgent.Text = "User-Agent: SAM3S/1.0 support@vendor.example"

        ChkSMSSenders.Checked = False
        TxtSam_SMS1.Text = ""
        TxtSam_SMS2.Text = ""
        TxtSam_SMS3.Text = ""
        TxtSam_SMS4.Text = ""

        ChkDialNumbers.Checked = False
        TxtSam_Dial1.Text = ""
        TxtSam_Dial2.Text = ""
        TxtSam_Dial3.Text = ""
        TxtSam_Dial4.Text = ""

        ChkSenderIPs.Checked = False
        TxtSam_SenderIP1.Text = ""
        TxtSam_SenderIP2.Text = ""
        TxtSam_SenderIP3.Text = ""
        TxtSam_SenderIP4.Text = ""

        ChkLogin.Checked = False
        TxtLoginUsername.Text = ""
        TxtLoginPassword.Text = ""
        TxtNewLoginUsername.Text = ""
        TxtNewLoginPassword.Text = ""

        ChkSerialLock.Checked = False

        TxtSam_LoginTimeOut.Text = "300"
        TxtSam_SessionIdleTime.Text = "120"

        CboSam_Baudrate.Text = "9600"
        CboSam_Datalen.Text = "8"
        CboSam_Parity.Text = "NONE"
        ChkLogModem.Checked = False
        ' Checking a radio button also clears the other buttons in its group.
        RadioButtonTCPServer.Checked = True
        RadioButtonModem.Checked = True

        TxtSam_PDNSIP.Text = "8.8.8.8"
        TxtSam_SDNSIP.Text = "8.8.4.4"
        TxtSam_DNSTTL.Text = "240"

        TxtSamLGSMSNo.Text = ""
        TxtSamLGSMSMsg.Text = ""

        TxtSamPeriodicReset.Text = "1440"
        TxtSamLGSmsDelay.Text = "60"

        ' Checking PAP clears RadioButtonCHAP, because both are in the same group.
        RadioButtonPAP.Checked = True

    End Sub

    ''' <summary>
    ''' AsyncCallback for BeginReceiveFrom; it runs on a thread-pool thread, not the UI thread. Each
    ''' call handles one datagram and then arms the next receive.
    ''' </summary>
    Private Sub UDPStreamReceiver(ByVal ar As IAsyncResult)
        Try
            ' EndReceiveFrom returns the datagram's byte count and writes the sender's address
            ' into RemoteUDPEndPoint.
            Dim bytesReceived As Integer = UDPSocket.EndReceiveFrom(ar, RemoteUDPEndPoint)
            ' Only the first bytesReceived bytes of readBuffer are decoded, so data left over from
            ' a longer earlier datagram is ignored. ASCII turns any byte above 127 into "?".
            Dim message As String = System.Text.Encoding.ASCII.GetString(readBuffer, 0, bytesReceived)
            ' RaiseEvent runs OnLineReceived synchronously on this same worker thread.
            RaiseEvent LineReceived(message)

            ' The next receive is armed only after the event handlers return. An exception before
            ' this point ends the receive loop, and the next command arms a new one.
            UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteUDPEndPoint, AddressOf UDPStreamReceiver, Nothing)

        Catch ex As Exception
            ' Cleared so that code elsewhere can tell that no receive is pending any more.
            UDPReceiving = False
        End Try
    End Sub

    ''' <summary>
    ''' Handler for LineReceived, called on the socket's worker thread with one decoded datagram.
    ''' </summary>
    Private Sub OnLineReceived(ByVal data As String)
        Try
            ' Both buffers get the same data; consumers read and clear each of them separately.
            PSDInbuff += data
            PSDClonebuff += data


            ' Controls may only be touched on the thread that created them. From the socket
            ' thread, InvokeRequired is True, and Invoke runs show_rx_data on the UI thread and
            ' blocks until it returns.
            If TxtTerm.InvokeRequired = True Then
                TxtTerm.Invoke(New show_rx_data_Delegate(AddressOf show_rx_data), data)
            Else
                show_rx_data(data)
            End If

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Starts a non-blocking TCP connect to the address in TxtSam_IP on SamRTCPCmdPort;
    ''' TCPConnectCallBack completes the connection.
    ''' </summary>
    Private Sub CmdConnectTCP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdConnectTCP.Click
        Dim strInput As String = TxtSam_IP.Text
        Dim ResultAddr As IPAddress = Nothing

        ' Text that is not a literal IP address is treated as a host name, and the resolved result
        ' replaces the text in the box.
        If Not IPAddress.TryParse(strInput, ResultAddr) Then
            TxtSam_IP.Text = resolvehostname(TxtSam_IP.Text)
        End If


        If Len(TxtSam_IP.Text) < 7 Then

            MsgBox("Invalid IP addresss", MsgBoxStyle.Exclamation)

        Else

            ' A new socket is created for each attempt, so a socket closed by an earlier
            ' disconnect is never reused.
            TCPClientSocket = New Socket(AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, ProtocolType.Tcp)
            RemoteTCPEndPoint = New System.Net.IPEndPoint(IPAddress.Parse(TxtSam_IP.Text), SamRTCPCmdPort)
            StatusStripTCP.Text = " Connecting to " & TxtSam_IP.Text & ":" & SamRTCPCmdPort.ToString()
            ' The address box and Connect button are disabled so that a second connect cannot
            ' start while this one is pending.
            TxtSam_IP.Enabled = False
            CmdConnectTCP.Enabled = False

            Try
                ' BeginConnect returns at once. Errors that happen later come through
                ' TCPConnectCallBack, and only errors thrown synchronously here reach the Catch.
                TCPClientSocket.BeginConnect(RemoteTCPEndPoint, AddressOf TCPConnectCallBack, Nothing)
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Exclamation, "Failed to connect " & TxtSam_IP.Text & " : " & SamRTCPCmdPort.ToString())
                ' On a synchronous failure the new socket is closed and both controls are enabled
                ' again so the user can retry.
                TCPClientSocket.Close()
                TxtSam_IP.Enabled = True
                CmdConnectTCP.Enabled = True
            End Try

        End If

    End Sub


End Class
