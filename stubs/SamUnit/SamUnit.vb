' Stand-in for a SAM field unit, for running and testing SAM Terminal on a machine with no unit,
' no GSM modem and no serial port. It is not the unit's firmware: it keeps its state in memory for
' the run and answers each command the program sends the way the program's parsers expect.
'
' One process serves one unit:
'  - TCP on --ip:--tcp (the RTCP command port), one session per connection;
'  - UDP on --ip:--udp (the RUDP command port), answering the sender's address and port;
'  - the serial line on 127.0.0.1:--serial (TCP), which socat joins to a pseudo-terminal. That
'    line also plays the local GSM modem: ATD gives CONNECT, ESC ESC ESC switches the call to the
'    unit's remote AT command mode, +++ and ATH end it, and AT+CMGS sends an SMS whose answer comes
'    back as a +CMT: message.
' Options: --imei, --model (HE910-EUD, ME910C1-AU, LE910C1-AP, EC21, BG96), --radio (LTE, WCDMA,
' GSM), --operator, --reg (+CREG state), --user and --password (login on), --version, --image (file that receives each
' installed firmware image).
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports SAMTERMINAL

Public Module SamUnit
    Public ReadOnly Latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)
    Public Opt As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"ip", "127.0.0.1"}, {"tcp", "11111"}, {"udp", "22222"}, {"serial", "0"},
        {"imei", "356938035643809"}, {"model", "EC21"}, {"radio", "LTE"}, {"operator", "Telstra"},
        {"user", ""}, {"password", ""}, {"version", "SAM4Q V1.00"}, {"reg", "1"}}
    Public ReadOnly Unit As New UnitState
    Public ReadOnly Gate As New Object

    Sub Main(args As String())
        For i As Integer = 0 To args.Length - 2 Step 2
            Opt(args(i).TrimStart("-"c)) = args(i + 1)
        Next
        Unit.Init()
        Dim ip As IPAddress = IPAddress.Parse(Opt("ip"))
        Dim tcp As New TcpListener(ip, CInt(Opt("tcp")))
        tcp.Start()
        Start(Sub() Serve(tcp, False))
        If CInt(Opt("serial")) <> 0 Then
            Dim serial As New TcpListener(IPAddress.Loopback, CInt(Opt("serial")))
            serial.Start()
            Start(Sub() Serve(serial, True))
        End If
        Dim udp As New UdpClient(New IPEndPoint(ip, CInt(Opt("udp"))))
        Console.WriteLine("SAM unit stand-in " & Opt("model") & " " & Opt("radio") & " on " & ip.ToString & " tcp " & Opt("tcp") & " udp " & Opt("udp") & " serial " & Opt("serial"))
        Dim sessions As New Dictionary(Of String, Session)
        Do
            Dim from As New IPEndPoint(IPAddress.Any, 0)
            Dim data As Byte() = udp.Receive(from)
            Dim key As String = from.ToString
            If Not sessions.ContainsKey(key) Then
                Dim target As IPEndPoint = from
                sessions(key) = New Session(Sub(s) udp.Send(Latin1.GetBytes(s), Latin1.GetByteCount(s), target), False)
            End If
            Try
                sessions(key).Feed(Latin1.GetString(data))
            Catch ex As Exception
                Console.WriteLine(ex.ToString)
            End Try
        Loop
    End Sub

    Private Sub Start(work As ThreadStart)
        Dim t As New Thread(work)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub Serve(listener As TcpListener, serialLine As Boolean)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Start(Sub()
                      Dim stream As NetworkStream = client.GetStream()
                      Dim s As New Session(Sub(t)
                                               Dim b As Byte() = Latin1.GetBytes(t)
                                               stream.Write(b, 0, b.Length)
                                           End Sub, serialLine)
                      Dim buffer(4095) As Byte
                      Try
                          Do
                              Dim n As Integer = stream.Read(buffer, 0, buffer.Length)
                              If n <= 0 Then Exit Do
                              s.Feed(Latin1.GetString(buffer, 0, n))
                          Loop
                      Catch ex As Exception
                      End Try
                      client.Close()
                  End Sub)
        Loop
    End Sub
End Module

''' <summary>The unit's state, shared by every session.</summary>
Public Class UnitState
    ' Keys in the order each query reports them; the last key of a group ends the program's parse.
    Public Shared ReadOnly Groups As New Dictionary(Of String, String()) From {
        {"$PARAMETERS:", {"APN", "USERNAME", "PASSWORD", "PPPAUTH", "LTCPPORT", "RTCPIP", "RTCPPORT", "TCPMODE", "LUDPPORT", "RUDPIP", "RUDPPORT", "BAUDRATE", "DATALEN", "PARITY", "PINGIP", "POLLPERIOD", "RESETPERIOD", "SBREAKTIME", "MBREAKTIME", "SERIALLOCK", "LOGINTIMEOUT", "SESSIONIDLETIME", "SAMMODE"}},
        {"$DDNS:", {"DDNSENABLE", "DDNSSERVER", "DDNSHOST", "DDNSUSERNAME", "DDNSPASSWORD", "DDNSSTRING", "DDNSAUTH", "DDNSAGENT", "PDNSIP", "SDNSIP", "DNSTTL"}},
        {"$LGSMS:", {"LGSMSMSG", "LGSMSDELAY", "LGSMSNO"}},
        {"$ACCESS:", {"IPBLOCK", "REMOTEIP1", "REMOTEIP2", "REMOTEIP3", "REMOTEIP4", "SMSBLOCK", "REMOTESMS1", "REMOTESMS2", "REMOTESMS3", "REMOTESMS4", "DIALBLOCK", "REMOTEDIAL1", "REMOTEDIAL2", "REMOTEDIAL3", "REMOTEDIAL4"}}}
    Public ReadOnly Params As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public LoginEnabled As Boolean
    Public LoginUser As String
    Public LoginPassword As String
    Public Version As String
    Public DownloadLength As Long = -1
    Public Download As New Text.StringBuilder
    Public NextBlock As Integer

    Public Sub Init()
        For Each keys As String() In Groups.Values
            For Each k As String In keys
                Params(k) = ""
            Next
        Next
        For Each kv As String In {"APN=telstra.internet", "PPPAUTH=PAP", "LTCPPORT=11111", "TCPMODE=0", "LUDPPORT=22222", "RUDPPORT=22222", "BAUDRATE=9600", "DATALEN=8", "PARITY=None", "POLLPERIOD=0", "RESETPERIOD=0", "SAMMODE=1", "DDNSENABLE=0", "DNSTTL=60", "IPBLOCK=0", "SMSBLOCK=0", "DIALBLOCK=0", "SERIALLOCK=0", "LOGENABLE=0"}
            Params(kv.Split("="c)(0)) = kv.Split("="c)(1)
        Next
        LoginUser = Opt("user")
        LoginPassword = Opt("password")
        LoginEnabled = LoginUser <> ""
        Version = Opt("version")
    End Sub
End Class

''' <summary>
''' One conversation with the unit: a TCP connection, a UDP sender, or the serial line (which also
''' plays the local modem, and holds the CSD and SMS channels behind it).
''' </summary>
Public Class Session
    Private ReadOnly Send As Action(Of String)
    Private ReadOnly SerialLine As Boolean
    Private Buffer As String = ""
    Private FrameLength As Integer
    Private LoggedIn As Boolean
    Private Challenge As UInteger()
    ' Serial line only: the modem's call state, and the unit's session behind a call or an SMS.
    Private InCall As Boolean
    Private RemoteMode As Boolean
    Private SmsNumber As String
    Private Remote As Session
    Private Sms As Session
    Private ReadOnly Rng As New Random

    Public Sub New(send As Action(Of String), serialLine As Boolean)
        Me.Send = send
        Me.SerialLine = serialLine
    End Sub

    Public Sub Feed(data As String)
        SyncLock Gate
            Buffer &= data
            Do
                If FrameLength > 0 Then
                    If Buffer.Length < FrameLength Then Exit Do
                    Dim frame As String = Buffer.Substring(0, FrameLength)
                    Buffer = Buffer.Substring(FrameLength)
                    FrameLength = 0
                    Send(If(SerialLine AndAlso RemoteMode, Remote, Me).ProgramData(frame))
                    Continue Do
                End If
                ' While an AT+CMGS prompt is open, everything up to Ctrl-Z (26) becomes the
                ' message text, and an ESC in it is kept as text; under 3GPP TS 27.005 ESC instead
                ' abandons the message without sending it.
                If SerialLine AndAlso SmsNumber IsNot Nothing Then
                    Dim z As Integer = Buffer.IndexOf(ChrW(26))
                    If z < 0 Then Exit Do
                    Dim text As String = Buffer.Substring(0, z)
                    Buffer = Buffer.Substring(z + 1)
                    SendSms(text)
                    Continue Do
                End If
                If SerialLine AndAlso InCall AndAlso Buffer.StartsWith(New String(ChrW(27), 3)) Then
                    Buffer = Buffer.Substring(3)
                    RemoteMode = True
                    Send("Switched Remote AT Command Mode" & vbCrLf)
                    Continue Do
                End If
                ' The +++ escape is taken as soon as it leads the buffer, with no guard time; a
                ' Hayes-style modem only honours +++ with a pause of silence before and after it.
                If SerialLine AndAlso InCall AndAlso Buffer.StartsWith("+++") Then
                    Buffer = Buffer.Substring(3)
                    RemoteMode = False
                    Send("OK" & vbCrLf)
                    Continue Do
                End If
                Dim e As Integer = Buffer.IndexOfAny({ChrW(13), ChrW(10)})
                If e < 0 Then Exit Do
                Dim line As String = Buffer.Substring(0, e)
                Buffer = Buffer.Substring(e + 1)
                If line.Trim() = "" Then Continue Do
                Dim answer As String = Command(line.Trim())
                Console.WriteLine("< " & line.Trim() & vbLf & "> " & answer.TrimEnd())
                Send(answer)
            Loop
        End SyncLock
    End Sub

    ''' <summary>The serial line: the local modem's own commands, else the unit (or the call).</summary>
    Private Function Command(line As String) As String
        If Not SerialLine Then Return Execute(line)
        Dim u As String = line.ToUpperInvariant()
        If RemoteMode Then
            If Remote Is Nothing Then Remote = New Session(Send, False)
            Dim answer As String = Remote.Execute(line)
            FrameLength = Remote.FrameLength
            Remote.FrameLength = 0
            Return answer
        End If
        If u.StartsWith("ATD") Then
            If line.Length <= 3 Then Return "NO CARRIER" & vbCrLf
            InCall = True
            Remote = Nothing
            Return "CONNECT 9600" & vbCrLf
        End If
        If u = "ATH" OrElse u = "ATH0" Then
            InCall = False
            RemoteMode = False
            Return "OK" & vbCrLf
        End If
        ' The argument is ignored and OK is always returned, so this stub always behaves as
        ' text-mode SMS; a 27.005 modem would switch to PDU mode on AT+CMGF=0.
        If u.StartsWith("AT+CMGF=") OrElse u.StartsWith("AT+CNMI=") Then Return "OK" & vbCrLf
        If u.StartsWith("AT+CMGS=") Then
            SmsNumber = line.Substring(8).Trim(""""c)
            Return vbCrLf & "> "
        End If
        Return Execute(line)
    End Function

    ''' <summary>An SMS to the unit: the modem confirms it, then the unit's answer arrives.</summary>
    Private Sub SendSms(text As String)
        Dim number As String = SmsNumber
        SmsNumber = Nothing
        Send("+CMGS: " & Rng.Next(1, 255) & vbCrLf & vbCrLf & "OK" & vbCrLf)
        If Sms Is Nothing Then Sms = New Session(Send, False)
        Dim answer As String = Sms.Execute(text.Trim())
        Sms.FrameLength = 0
        Threading.Tasks.Task.Delay(500).ContinueWith(
            Sub() Send("+CMT: """ & number & """,,""" & Now.ToString("yy/MM/dd,HH:mm:ss") & "+40""" & vbCrLf & answer))
    End Sub

    ''' <summary>One command to the unit (and its cellular module); returns every answer line.</summary>
    Public Function Execute(line As String) As String
        If line.StartsWith("<") AndAlso line.IndexOf(">"c) > 0 Then line = line.Substring(line.IndexOf(">"c) + 1)
        Dim u As String = line.ToUpperInvariant()
        Dim arg As String = If(line.Contains("="), line.Substring(line.IndexOf("="c) + 1), "")
        Const OK As String = vbCrLf & "OK" & vbCrLf
        If u.StartsWith("AT$PROGRAMDATA=") Then FrameLength = CInt(Val(arg))
        If Unit.LoginEnabled AndAlso Not LoggedIn AndAlso u.StartsWith("AT$") AndAlso
           Not u.StartsWith("AT$LOGIN=2") AndAlso Not u.StartsWith("AT$CGSN") Then
            Return "Required Login" & vbCrLf
        End If
        Select Case True
            Case u = "AT"
                Return "OK" & vbCrLf
            Case u = "AT$CGSN", u = "AT+CGSN"
                Return Opt("imei") & OK
            Case u = "AT+CGMM"
                Return Opt("model") & OK
            Case u = "AT+CSQ"
                Return "+CSQ: " & ((Rssi() + 113) \ 2) & ",0" & OK
            Case u = "AT+CREG?"
                Return "+CREG: 0," & Opt("reg") & OK
            Case u = "AT+COPS?"
                Return "+COPS: 0,0,""" & Opt("operator") & """," & If(Radio() = "LTE", 7, If(Radio() = "WCDMA", 2, 0)) & OK
            Case u = "AT#MONI=0;#MONI"
                If Opt("model").StartsWith("EC") OrElse Opt("model").StartsWith("BG") Then Return "ERROR" & vbCrLf
                Return Moni() & OK
            Case u = "AT+QENG=""SERVINGCELL"""
                If Not (Opt("model").StartsWith("EC") OrElse Opt("model").StartsWith("BG")) Then Return "ERROR" & vbCrLf
                Return Qeng() & OK
            Case u.StartsWith("AT$LOGIN=2")
                Return Login(arg)
            Case u.StartsWith("AT$LOGIN=")
                Return SetLogin(arg)
            Case u = "AT$LOGIN?"
                Return "$LOGIN: " & If(Unit.LoginEnabled, "1", "0") & "," & Unit.LoginUser & "," &
                    Left(encrypt_datalen16(Unit.LoginPassword, Unit.LoginUser), 32) & OK
            Case u.StartsWith("AT$PARAMETERS=")
                For Each pair As String In arg.Split(","c)
                    If pair.Contains("=") Then Unit.Params(pair.Substring(0, pair.IndexOf("="c))) = pair.Substring(pair.IndexOf("="c) + 1)
                Next
                Return "Saved parameters to flash..." & OK
            Case u = "AT$MODEMLOG?"
                Return "$MODEMLOG: " & Unit.Params("LOGENABLE") & OK
            Case u.StartsWith("AT$") AndAlso u.EndsWith("?") AndAlso UnitState.Groups.ContainsKey(u.Substring(2, u.Length - 3) & ":")
                Dim tag As String = u.Substring(2, u.Length - 3) & ":"
                Dim report As String = tag & vbCrLf
                For Each k As String In UnitState.Groups(tag)
                    report &= k & ": " & Unit.Params(k) & vbCrLf
                Next
                Return report & OK
            Case u = "AT$RESET"
                LoggedIn = False
                Return "OK" & vbCrLf
            Case u = "AT$GETSAMMEMMAP"
                Return "$SAM4QMEMMAP: " & "00040000" & "00010000" & "00000100" & "00000000" & "00038000" & "00008000" & Unit.Version & OK
            Case u.StartsWith("AT$DOWNLOADPROGRAM=")
                Dim length As Long = CLng(Val(arg.Split(","c)(0)))
                If length <= 0 OrElse length >= &H38000 Then Return "$CAN" & vbCrLf
                Unit.DownloadLength = length
                Unit.Download.Clear()
                Unit.NextBlock = 1
                Return "$FLASH SPACE OK" & vbCrLf
            Case u.StartsWith("AT$PROGRAMDATA=")
                Return ""
            Case u = "AT$INSTALLDOWNLOAD"
                If Unit.DownloadLength < 0 OrElse Unit.Download.Length <> Unit.DownloadLength Then Return "$CAN" & vbCrLf
                Dim image As String = Unit.Download.ToString()
                Unit.Version = NextVersion(Unit.Version)
                Console.WriteLine("installed " & image.Length & " bytes, version " & Unit.Version)
                If Opt.ContainsKey("image") Then IO.File.WriteAllBytes(Opt("image"), Latin1.GetBytes(image))
                Unit.DownloadLength = -1
                Return "$INSTALLED DOWNLOAD" & vbCrLf
        End Select
        Return "ERROR" & vbCrLf
    End Function

    ''' <summary>Checks one firmware frame (length, block number and complement, checksum).</summary>
    Public Function ProgramData(frame As String) As String
        If Unit.LoginEnabled AndAlso Not LoggedIn Then Return ""
        Dim data As String = Mid(frame, 4, frame.Length - 4)
        Dim blockno As Integer = AscW(frame(1))
        Dim sum As Integer = 0
        For Each c As Char In data
            sum = (sum + AscW(c)) Mod 256
        Next
        Dim kind As Integer = If(data.Length = 128, 1, 2)
        If Unit.DownloadLength < 0 OrElse AscW(frame(0)) <> kind OrElse blockno <> (Unit.NextBlock And 255) OrElse
           AscW(frame(2)) <> 255 - blockno OrElse AscW(frame(frame.Length - 1)) <> sum Then
            Console.WriteLine("NACK block " & blockno)
            Return "$NACK: " & blockno & vbCrLf
        End If
        Unit.Download.Append(data)
        Unit.NextBlock += 1
        Return "$ACK: " & blockno & vbCrLf
    End Function

    Private Function Login(arg As String) As String
        Dim p As String() = arg.Split(","c)
        If p.Length = 3 AndAlso p(1) = "" AndAlso p(2) = "" Then
            Challenge = {CUInt(Rng.Next(1, 999999999)), CUInt(Rng.Next(1, 999999999))}
            Return "$LOGIN: " & Challenge(0) & "," & Challenge(1) & vbCrLf & "OK" & vbCrLf
        End If
        Dim good As Boolean
        If p.Length = 4 AndAlso Challenge IsNot Nothing Then
            ' The program enciphers (second word, first word) with the password.
            Dim y As UInteger = Challenge(1), z As UInteger = Challenge(0)
            K_encipher(y, z, Unit.LoginPassword)
            good = p(1) = y.ToString AndAlso p(2) = z.ToString AndAlso p(3) = Unit.LoginUser
            Challenge = Nothing
        ElseIf p.Length = 3 Then
            good = SerialLine AndAlso p(1) = Unit.LoginUser AndAlso p(2) = Unit.LoginPassword
        End If
        LoggedIn = good
        Return "$LOGIN: " & If(good, "SUCCESSFUL", "FAILED") & vbCrLf & "OK" & vbCrLf
    End Function

    ''' <summary>
    ''' AT$LOGIN=0|1,user,password. Over the serial line the password is plain; otherwise it comes
    ''' enciphered with the current password: 32 hex digits, the CRC16B (high byte first), 0000.
    ''' </summary>
    Private Function SetLogin(arg As String) As String
        Dim p As String() = arg.Split(","c)
        If p.Length < 3 Then Return "ERROR" & vbCrLf
        Dim password As String = p(2)
        If Not SerialLine Then
            If password.Length <> 40 Then Return "$LOGIN: ERROR" & vbCrLf
            Dim padded As String = decrypt_datalen16(password.Substring(0, 32), Unit.LoginPassword)
            If Hex(CRC16B(padded)).PadLeft(4, "0"c) <> password.Substring(32, 4) Then Return "$LOGIN: ERROR" & vbCrLf
            password = padded.TrimEnd(ChrW(0))
        End If
        Unit.LoginEnabled = p(0) = "1"
        Unit.LoginUser = p(1)
        Unit.LoginPassword = password
        Console.WriteLine("login " & If(Unit.LoginEnabled, "on", "off") & " for " & p(1))
        Return "$LOGIN: Saved login settings to flash..." & vbCrLf & "OK" & vbCrLf
    End Function

    Private Shared Function Radio() As String
        Return Opt("radio").ToUpperInvariant()
    End Function

    Private Shared Function Rssi() As Integer
        Return If(Radio() = "LTE", -65, If(Radio() = "WCDMA", -75, -81))
    End Function

    ''' <summary>Telit #MONI for the serving cell of the chosen radio.</summary>
    Private Shared Function Moni() As String
        Select Case Radio()
            Case "LTE"
                Return "#MONI: " & Opt("operator") & " RSRP:-95 RSRQ:-9 TAC:3A2F Id:0A1B2C3 EARFCN:3050 PWR:" & Rssi() & "dbm DRX:128 pci:271"
            Case "WCDMA"
                Return "#MONI: " & Opt("operator") & " PSC:123 RSCP:-85 LAC:1A2B Id:4C5D EcIo:-5.5 UARFCN:10700 PWR:" & Rssi() & "dbm DRX:64 SCR:1968 URA:0"
            Case Else
                Return "#MONI: " & Opt("operator") & " BSIC:3F RxQual:0 LAC:1A2B Id:4C5D ARFCN:600 PWR:" & Rssi() & "dbm TA:1"
        End Select
    End Function

    ''' <summary>Quectel AT+QENG="servingcell" for the chosen radio.</summary>
    Private Shared Function Qeng() As String
        Select Case Radio()
            Case "LTE"
                Return "+QENG: ""servingcell"",""NOCONN"",""LTE"",""FDD"",505,01,0A1B2C3,271,3050,7,5,5,3A2F,-95,-9," & Rssi() & ",12,40"
            Case "WCDMA"
                Return "+QENG: ""servingcell"",""NOCONN"",""WCDMA"",505,01,1A2B,4C5D,10700,123,1,-85,-5,-,-,-,-,-"
            Case Else
                Return "+QENG: ""servingcell"",""NOCONN"",""GSM"",505,01,1A2B,4C5D,63,600,3," & Rssi() & ",0,0,0,30,30,1,-,-,1,-,-,-,-,-,-,-"
        End Select
    End Function

    Private Shared Function NextVersion(v As String) As String
        Dim i As Integer = v.Length
        Do While i > 0 AndAlso Char.IsDigit(v(i - 1))
            i -= 1
        Loop
        If i = v.Length Then Return v & "1"
        Return v.Substring(0, i) & (CLng(v.Substring(i)) + 1).ToString.PadLeft(v.Length - i, "0"c)
    End Function
End Class
