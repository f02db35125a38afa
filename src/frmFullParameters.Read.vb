' Reads a device's configuration by sending six queries in a fixed order (AT$PARAMETERS?,
' AT$DDNS?, AT$LGSMS?, AT$MODEMLOG?, AT$ACCESS? and AT$LOGIN?) over the transport whose radio
' button is checked: the frmSam serial port for COM or CSD, UDP, TCP or SMS. After each send the
' handler sets timer100ms and runs a DoEvents loop. The loop pulls newline-terminated lines from
' the shared UARTInbuff and PSDInbuff strings, which are filled outside this handler, and either
' hands matching replies to parse_parameters or fills the modem-log and login controls directly. A
' "Required Login" line at any step jumps to end_loop and skips the remaining queries. CmdRead and
' CmdUpdate stay disabled for the whole sequence and are re-enabled on every exit path.
Partial Public Class frmFullParameters
    Inherits System.Windows.Forms.Form

    Private Sub CmdRead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdRead.Click

        ' From here on On Error Resume Next skips any runtime error, such as a failed socket call,
        ' address parse or Mid, and execution resumes at the next statement. The sequence
        ' therefore keeps going and still reaches the button re-enable at end_loop.
        On Error Resume Next

        Dim bytesToSend() As Byte
        Dim line As String
        Dim ValueString As String
        Dim conv_IP As Net.IPAddress
        Dim CMDString As String

        ' Both buttons are turned off so that a second read or an update cannot be clicked while
        ' this handler pumps messages with DoEvents.
        CmdUpdate.Enabled = False
        CmdRead.Enabled = False

        'read parameters

        CMDString = "AT$PARAMETERS?"

        ' COM and CSD share the frmSam serial port. The query goes out with CR LF and the wait
        ' budget is set to 50.
        If RadioButtonCOM.Checked = True Or RadioButtonCSD.Checked = True Then

            frmSam.SamSerialPort.Write(CMDString & vbCrLf)
            timer100ms = 50

        End If
        ' PSDInbuff is emptied before the network send, so only text arriving after this query is
        ' scanned. UARTInbuff is emptied later, just before the wait loop.
        PSDInbuff = ""
        If RadioButtonUDP.Checked = True Then

            conv_IP = Nothing
            ' An entry that is not a numeric address is treated as a host name and replaced in the
            ' text box by the result of module1.resolvehostname, so later steps reuse the resolved
            ' text.
            If Net.IPAddress.TryParse(TxtSam_IP.Text, conv_IP) = False Then

                TxtSam_IP.Text = module1.resolvehostname(TxtSam_IP.Text)

            End If

            If Len(TxtSam_IP.Text) < 7 Then
                MsgBox("Invalid IP addresss", vbExclamation)
                CmdUpdate.Enabled = True
                CmdRead.Enabled = True
                Exit Sub
            End If

            ' The same text written to the serial port is sent as ASCII bytes, CR LF included.
            bytesToSend = System.Text.Encoding.ASCII.GetBytes(CMDString & vbCrLf)

            RemoteUDPEndPoint = New Net.IPEndPoint(Net.IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)

            ' A receive is started only when none is pending, which UDPReceiving tracks. It is
            ' posted before SendTo so that a buffer is already waiting when a quick reply arrives,
            ' and UDPStreamReceiver is its callback.
            If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, Net.Sockets.SocketFlags.None, RemoteUDPEndPoint, New AsyncCallback(AddressOf UDPStreamReceiver), Nothing) : UDPReceiving = True
            UDPSocket.SendTo(bytesToSend, 0, bytesToSend.Length, Net.Sockets.SocketFlags.None, RemoteUDPEndPoint)

            timer100ms = 50

        End If

        If RadioButtonTCP.Checked = True Then

            ' If the socket is not connected, only a message is shown. Nothing in this branch sets
            ' timer100ms, so the wait below uses whatever value it already holds.
            If TCPClientSocket.Connected = True Then

                bytesToSend = System.Text.Encoding.ASCII.GetBytes(CMDString & vbCrLf)

                TCPClientSocket.Send(bytesToSend, 0, bytesToSend.Length, Net.Sockets.SocketFlags.None)

                ' Budgets differ by transport: 50 for serial and UDP, 80 for TCP, 200 for SMS.
                timer100ms = 80

            Else
                MsgBox("TCP is not connected", vbExclamation)
            End If

        End If

        ' SMS needs at least ten characters in the phone box. A shorter entry aborts the whole
        ' read, not just this step.
        If RadioButtonSMS.Checked = True Then

            'send sms

            If Len(TxtSam_Phoneno.Text) < 10 Then
                MessageBox.Show("Invalid phone number!", "Read Parameters", MessageBoxButtons.OK)
                CmdUpdate.Enabled = True
                CmdRead.Enabled = True
                Exit Sub
            End If

            ' In standard GSM AT commands, +CMGF=1 selects text mode and +CNMI=2,2 has incoming
            ' messages forwarded to the port as +CMT: lines, which the loop below watches for.
            ' delay1(1) runs between this setup and send_sms.
            frmSam.SamSerialPort.Write("AT+CMGF=1;+CNMI=2,2" & vbCrLf)
            delay1(1)

            ' A failed send sets the budget to 0, so the wait loop is skipped entirely.
            If send_sms(CMDString, TxtSam_Phoneno.Text) = True Then
                timer100ms = 200
            Else
                timer100ms = 0
            End If

        End If

        'clear data in buffer
        UARTInbuff = ""

        ' Inside this loop the budget is zeroed only by a Required Login line. Otherwise the wait
        ' lasts until timer100ms is lowered outside the loop. Each pass takes at most one line
        ' from each buffer.
        Do While (timer100ms <> 0)
            Application.DoEvents()
            If InStr(UARTInbuff, vbLf) Then
                ' A line keeps its LF. For example, with UARTInbuff = "AB" & vbCrLf & "CD", InStr
                ' gives 4, line is "AB" plus CR LF, and the buffer becomes "CD".
                line = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)

                ' An incoming SMS header resets the budget to 200, so each arrival extends the
                ' wait. This check is made only on UARTInbuff.
                If StrComp(Mid(line, 1, 5), "+CMT:", CompareMethod.Text) = 0 Then timer100ms = 200
                ' Prefixes are compared with CompareMethod.Text, so case is ignored. The header
                ' line itself is dropped, and parse_parameters receives the rest of UARTInbuff
                ' that follows it.
                If StrComp(Mid(line, 1, 12), "$PARAMETERS:", CompareMethod.Text) = 0 Then
                    'parse console parameters
                    parse_parameters(UARTInbuff)
                End If
                ' Required Login jumps straight to end_loop, abandoning this query and every later
                ' one.
                If StrComp(Mid(line, 1, 14), "Required Login", CompareMethod.Text) = 0 Then
                    timer100ms = 0
                    GoTo end_loop
                End If
            End If

            ' Network replies in PSDInbuff are split the same way, one line per pass.
            If InStr(PSDInbuff, vbLf) Then

                line = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)

                If StrComp(Mid(line, 1, 12), "$PARAMETERS:", CompareMethod.Text) = 0 Then
                    'parse console parameters
                    parse_parameters(PSDInbuff)
                End If
                If StrComp(Mid(line, 1, 14), "Required Login", CompareMethod.Text) = 0 Then
                    timer100ms = 0
                    GoTo end_loop
                End If

            End If

        Loop

        ' A wait(500) pause separates each query from the next.
        wait(500)

        'read DDNS

        CMDString = "AT$DDNS?"

        If RadioButtonCOM.Checked = True Or RadioButtonCSD.Checked = True Then

            frmSam.SamSerialPort.Write(CMDString & vbCrLf)
            timer100ms = 50

        End If

        PSDInbuff = ""
        If RadioButtonUDP.Checked = True Then

            bytesToSend = System.Text.Encoding.ASCII.GetBytes(CMDString & vbCrLf)

            ' This step and the later ones parse TxtSam_IP.Text as the first step left it, without
            ' repeating the length check or the host-name lookup.
            RemoteUDPEndPoint = New Net.IPEndPoint(Net.IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)

            If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, Net.Sockets.SocketFlags.None, RemoteUDPEndPoint, New AsyncCallback(AddressOf UDPStreamReceiver), Nothing) : UDPReceiving = True
            UDPSocket.SendTo(bytesToSend, 0, bytesToSend.Length, Net.Sockets.SocketFlags.None, RemoteUDPEndPoint)

            timer100ms = 50

        End If

        If RadioButtonTCP.Checked = True Then

            If TCPClientSocket.Connected = True Then

                bytesToSend = System.Text.Encoding.ASCII.GetBytes(CMDString & vbCrLf)

                TCPClientSocket.Send(bytesToSend, 0, bytesToSend.Length, Net.Sockets.SocketFlags.None)

                timer100ms = 80

            Else
                MsgBox("TCP is not connected", vbExclamation)
            End If

        End If

        ' DDNS is not queried over SMS. A budget of 0 means the wait loop below does not run.
        If RadioButtonSMS.Checked = True Then

            'send sms
            timer100ms = 0

        End If

        'clear data in buffer
        UARTInbuff = ""

        Do While (timer100ms <> 0)

            Application.DoEvents()

            If InStr(UARTInbuff, vbLf) Then
                line = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)

                ' "$DDNS:" is six characters, so Mid(line, 1, 6) takes exactly the prefix. As
                ' before, parse_parameters gets the buffer text after the header line, and the
                ' wait is not ended here.
                If StrComp(Mid(line, 1, 6), "$DDNS:", CompareMethod.Text) = 0 Then
                    'parse DDNS parameters
                    parse_parameters(UARTInbuff)
                End If
                If StrComp(Mid(line, 1, 14), "Required Login", CompareMethod.Text) = 0 Then
                    timer100ms = 0
                    GoTo end_loop
                End If
            End If

            If InStr(PSDInbuff, vbLf) Then

                line = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)

                If StrComp(Mid(line, 1, 6), "$DDNS:", CompareMethod.Text) = 0 Then
                    'parse DDNS parameters
                    parse_parameters(PSDInbuff)
                End If
                If StrComp(Mid(line, 1, 14), "Required Login", CompareMethod.Text) = 0 Then
                    timer100ms = 0
                    GoTo end_loop
                End If

            End If

        Loop


        wait(500)

        'read log sms

        CMDString = "AT$LGSMS?"

        If RadioButtonCOM.Checked = True Or RadioButtonCSD.Checked = True Then

            frmSam.SamSerialPort.Write(CMDString & vbCrLf)
            timer100ms = 50

        End If
        PSDInbuff = ""
        If RadioButtonUDP.Checked = True Then

            bytesToSend = System.Text.Encoding.ASCII.GetBytes(CMDString & vbCrLf)

            RemoteUDPEndPoint = New Net.IPEndPoint(Net.IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)

            If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, Net.Sockets.SocketFlags.None, RemoteUDPEndPoint, New AsyncCallback(AddressOf UDPStreamReceiver), Nothing) : UDPReceiving = True
            UDPSocket.SendTo(bytesToSend, 0, bytesToSend.Length, Net.Sockets.SocketFlags.None, RemoteUDPEndPoint)

            timer100ms = 50

        End If

        If RadioButtonTCP.Checked = True Then

            If TCPClientSocket.Connected = True Then

                bytesToSend = System.Text.Encoding.ASCII.GetBytes(CMDString & vbCrLf)

                TCPClientSocket.Send(bytesToSend, 0, bytesToSend.Length, Net.Sockets.SocketFlags.None)

                timer100ms = 80

            Else
                MsgBox("TCP is not connected", vbExclamation)
            End If

        End If

        ' Log-SMS settings can be read over SMS, so the phone check and modem setup from the first
        ' step are repeated.
        If RadioButtonSMS.Checked = True Then

            'send sms

            If Len(TxtSam_Phoneno.Text) < 10 Then
                MessageBox.Show("Invalid phone number!", "Read Parameters", MessageBoxButtons.OK)
                CmdUpdate.Enabled = True
                CmdRead.Enabled = True
                Exit Sub
            End If

            frmSam.SamSerialPort.Write("AT+CMGF=1;+CNMI=2,2" & vbCrLf)
            delay1(1)

            If send_sms(CMDString, TxtSam_Phoneno.Text) = True Then
                timer100ms = 200
            Else
                timer100ms = 0
            End If

        End If

        'clear data in buffer
        UARTInbuff = ""

        Do While (timer100ms <> 0)

            Application.DoEvents()

            If InStr(UARTInbuff, vbLf) Then
                line = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)

                If StrComp(Mid(line, 1, 5), "+CMT:", CompareMethod.Text) = 0 Then timer100ms = 200
                ' "$LGSMS:" is seven characters long. A match leaves the budget running, as with
                ' parameters.
                If StrComp(Mid(line, 1, 7), "$LGSMS:", CompareMethod.Text) = 0 Then

                    'parse console parameters
                    parse_parameters(UARTInbuff)

                End If
                If StrComp(Mid(line, 1, 14), "Required Login", CompareMethod.Text) = 0 Then
                    timer100ms = 0
                    GoTo end_loop
                End If
            End If

            If InStr(PSDInbuff, vbLf) Then

                line = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)

                If StrComp(Mid(line, 1, 7), "$LGSMS:", CompareMethod.Text) = 0 Then
                    'parse console parameters
                    parse_parameters(PSDInbuff)
                End If
                If StrComp(Mid(line, 1, 14), "Required Login", CompareMethod.Text) = 0 Then
                    timer100ms = 0
                    GoTo end_loop
                End If

            End If

        Loop

        wait(500)

        'read modem log

        CMDString = "AT$MODEMLOG?"

        If RadioButtonCOM.Checked = True Or RadioButtonCSD.Checked = True Then

            frmSam.SamSerialPort.Write(CMDString & vbCrLf)
            timer100ms = 50

        End If

        PSDInbuff = ""
        If RadioButtonUDP.Checked = True Then

            bytesToSend = System.Text.Encoding.ASCII.GetBytes(CMDString & vbCrLf)

            RemoteUDPEndPoint = New Net.IPEndPoint(Net.IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)

            If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, Net.Sockets.SocketFlags.None, RemoteUDPEndPoint, New AsyncCallback(AddressOf UDPStreamReceiver), Nothing) : UDPReceiving = True
            UDPSocket.SendTo(bytesToSend, 0, bytesToSend.Length, Net.Sockets.SocketFlags.None, RemoteUDPEndPoint)

            timer100ms = 50

        End If

        If RadioButtonTCP.Checked = True Then

            If TCPClientSocket.Connected = True Then

                bytesToSend = System.Text.Encoding.ASCII.GetBytes(CMDString & vbCrLf)

                TCPClientSocket.Send(bytesToSend, 0, bytesToSend.Length, Net.Sockets.SocketFlags.None)

                timer100ms = 80

            Else
                MsgBox("TCP is not connected", vbExclamation)
            End If

        End If

        If RadioButtonSMS.Checked = True Then

            'send sms

            If Len(TxtSam_Phoneno.Text) < 10 Then
                MessageBox.Show("Invalid phone number!", "Read Parameters", MessageBoxButtons.OK)
                CmdUpdate.Enabled = True
                CmdRead.Enabled = True
                Exit Sub
            End If

            frmSam.SamSerialPort.Write("AT+CMGF=1;+CNMI=2,2" & vbCrLf)
            delay1(1)

            If send_sms(CMDString, TxtSam_Phoneno.Text) = True Then
                timer100ms = 200
            Else
                timer100ms = 0
            End If

        End If

        'clear data in buffer
        UARTInbuff = ""

        Do While (timer100ms <> 0)

            Application.DoEvents()

            If InStr(UARTInbuff, vbLf) Then
                line = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)

                If StrComp(Mid(line, 1, 5), "+CMT:", CompareMethod.Text) = 0 Then timer100ms = 200
                ' The prefix includes the trailing space, making 11 characters, so the flag is
                ' character 12. For "$MODEMLOG: 1", Mid(line, 12, 1) is "1" and ChkLogModem is
                ' ticked. Any character other than 0 or 1 leaves the box unchanged.
                If StrComp(Mid(line, 1, 11), "$MODEMLOG: ", CompareMethod.Text) = 0 Then

                    If Mid(line, 12, 1) = "0" Then ChkLogModem.Checked = False
                    If Mid(line, 12, 1) = "1" Then ChkLogModem.Checked = True

                    ' Unlike the earlier queries, a recognised reply ends the wait at once.
                    timer100ms = 0
                End If
                If StrComp(Mid(line, 1, 14), "Required Login", CompareMethod.Text) = 0 Then
                    timer100ms = 0
                    GoTo end_loop
                End If
            End If

            If InStr(PSDInbuff, vbLf) Then

                line = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)

                If StrComp(Mid(line, 1, 11), "$MODEMLOG: ", CompareMethod.Text) = 0 Then

                    If Mid(line, 12, 1) = "0" Then ChkLogModem.Checked = False
                    If Mid(line, 12, 1) = "1" Then ChkLogModem.Checked = True

                    timer100ms = 0
                End If
                If StrComp(Mid(line, 1, 14), "Required Login", CompareMethod.Text) = 0 Then
                    timer100ms = 0
                    GoTo end_loop
                End If

            End If

        Loop

        wait(500)

        'read allowed user
        CMDString = "AT$ACCESS?"

        If RadioButtonCOM.Checked = True Or RadioButtonCSD.Checked = True Then

            frmSam.SamSerialPort.Write(CMDString & vbCrLf)
            timer100ms = 50

        End If

        PSDInbuff = ""
        If RadioButtonUDP.Checked = True Then

            bytesToSend = System.Text.Encoding.ASCII.GetBytes(CMDString & vbCrLf)

            RemoteUDPEndPoint = New Net.IPEndPoint(Net.IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)

            If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, Net.Sockets.SocketFlags.None, RemoteUDPEndPoint, New AsyncCallback(AddressOf UDPStreamReceiver), Nothing) : UDPReceiving = True
            UDPSocket.SendTo(bytesToSend, 0, bytesToSend.Length, Net.Sockets.SocketFlags.None, RemoteUDPEndPoint)

            timer100ms = 50

        End If

        If RadioButtonTCP.Checked = True Then

            If TCPClientSocket.Connected = True Then

                bytesToSend = System.Text.Encoding.ASCII.GetBytes(CMDString & vbCrLf)

                TCPClientSocket.Send(bytesToSend, 0, bytesToSend.Length, Net.Sockets.SocketFlags.None)

                timer100ms = 80

            Else
                MsgBox("TCP is not connected", vbExclamation)
            End If

        End If

        ' Access settings are not read over SMS, so this wait is skipped.
        If RadioButtonSMS.Checked = True Then

            'send sms
            timer100ms = 0

        End If

        'clear data in buffer
        UARTInbuff = ""

        Do While (timer100ms <> 0)
            Application.DoEvents()
            If InStr(UARTInbuff, vbLf) Then
                line = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)

                ' "$ACCESS:" is eight characters. parse_parameters receives the buffer after the
                ' header line, and the wait keeps running.
                If StrComp(Mid(line, 1, 8), "$ACCESS:", CompareMethod.Text) = 0 Then

                    parse_parameters(UARTInbuff)

                End If
                If StrComp(Mid(line, 1, 14), "Required Login", CompareMethod.Text) = 0 Then
                    timer100ms = 0
                    GoTo end_loop
                End If
            End If

            If InStr(PSDInbuff, vbLf) Then

                line = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)

                If StrComp(Mid(line, 1, 8), "$ACCESS:", CompareMethod.Text) = 0 Then

                    parse_parameters(PSDInbuff)

                End If
                If StrComp(Mid(line, 1, 14), "Required Login", CompareMethod.Text) = 0 Then
                    timer100ms = 0
                    GoTo end_loop
                End If

            End If

        Loop

        wait(500)

        'read login

        CMDString = "AT$LOGIN?"

        If RadioButtonCOM.Checked = True Or RadioButtonCSD.Checked = True Then

            frmSam.SamSerialPort.Write(CMDString & vbCrLf)
            timer100ms = 50

        End If

        PSDInbuff = ""
        If RadioButtonUDP.Checked = True Then

            bytesToSend = System.Text.Encoding.ASCII.GetBytes(CMDString & vbCrLf)

            RemoteUDPEndPoint = New Net.IPEndPoint(Net.IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)

            If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, Net.Sockets.SocketFlags.None, RemoteUDPEndPoint, New AsyncCallback(AddressOf UDPStreamReceiver), Nothing) : UDPReceiving = True
            UDPSocket.SendTo(bytesToSend, 0, bytesToSend.Length, Net.Sockets.SocketFlags.None, RemoteUDPEndPoint)

            timer100ms = 50

        End If

        If RadioButtonTCP.Checked = True Then

            If TCPClientSocket.Connected = True Then

                bytesToSend = System.Text.Encoding.ASCII.GetBytes(CMDString & vbCrLf)

                TCPClientSocket.Send(bytesToSend, 0, bytesToSend.Length, Net.Sockets.SocketFlags.None)

                ' This is the only step where TCP waits 50 instead of 80.
                timer100ms = 50

            Else
                MsgBox("TCP is not connected", vbExclamation)
            End If

        End If

        ' Login is not read over SMS, so this wait is skipped.
        If RadioButtonSMS.Checked = True Then

            'send sms
            timer100ms = 0

        End If

        'clear data in buffer
        UARTInbuff = ""

        Do While (timer100ms <> 0)

            Application.DoEvents()

            If InStr(UARTInbuff, vbLf) Then
                line = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)

                ' The reply has the shape "$LOGIN: f,name,value": character 9 is the flag,
                ' character 10 a comma, and Mid(line, 11) starts the user name. For "$LOGIN:
                ' 1,abc," followed by 32 characters, ChkLogin is ticked, both user-name boxes get
                ' "abc", and line becomes the 32 characters plus CR LF.
                If StrComp(Mid(line, 1, 8), "$LOGIN: ", CompareMethod.Text) = 0 Then
                    If Mid(line, 9, 1) = "0" Then ChkLogin.Checked = False
                    If Mid(line, 9, 1) = "1" Then ChkLogin.Checked = True
                    line = Mid(line, 11)
                    ' If no comma follows, InStr returns 0 and Mid gets a length of -1. The
                    ' resulting error is skipped by On Error Resume Next, leaving the box
                    ' unchanged before it is copied.
                    TxtNewLoginUsername.Text = Mid(line, 1, InStr(line, ",") - 1)
                    TxtLoginUsername.Text = TxtNewLoginUsername.Text

                    line = Mid(line, InStr(line, ",") + 1)

                    ' Trailing CR and LF are stripped so that the length test sees only the value.
                    ValueString = Mid(line, 1).TrimEnd(vbCr, vbLf)

                    ' Only a value of exactly 32 characters is passed to Decrypt_String_Len16,
                    ' with the just-read user name as its third argument. Any other length leaves
                    ' both password boxes as they were.
                    If Len(ValueString) = 32 Then
                        Dim password As String = ""

                        Decrypt_String_Len16(ValueString, password, TxtLoginUsername.Text)
                        TxtNewLoginPassword.Text = password
                        TxtLoginPassword.Text = TxtNewLoginPassword.Text
                    End If

                    ' A parsed login reply ends the wait.
                    timer100ms = 0
                End If
                ' If the line was a $LOGIN reply, line has already been cut down, so this only
                ' matches a raw line. This is the last read, so Exit Do reaches end_loop the same
                ' way the GoTo does in earlier steps.
                If StrComp(Mid(line, 1, 14), "Required Login", CompareMethod.Text) = 0 Then
                    timer100ms = 0
                    Exit Do

                End If

            End If

            If InStr(PSDInbuff, vbLf) Then

                line = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)

                ' The network branch applies the same field positions and the same 32-character
                ' rule as the serial branch.
                If StrComp(Mid(line, 1, 8), "$LOGIN: ", CompareMethod.Text) = 0 Then


                    If Mid(line, 9, 1) = "0" Then ChkLogin.Checked = False
                    If Mid(line, 9, 1) = "1" Then ChkLogin.Checked = True
                    line = Mid(line, 11)
                    TxtNewLoginUsername.Text = Mid(line, 1, InStr(line, ",") - 1)
                    TxtLoginUsername.Text = TxtNewLoginUsername.Text

                    line = Mid(line, InStr(line, ",") + 1)

                    ValueString = Mid(line, 1).TrimEnd(vbCr, vbLf)

                    If Len(ValueString) = 32 Then
                        Dim password As String = ""

                        Decrypt_String_Len16(ValueString, password, TxtLoginUsername.Text)
                        TxtNewLoginPassword.Text = password
                        TxtLoginPassword.Text = TxtNewLoginPassword.Text
                    End If

                    timer100ms = 0
                End If
                If StrComp(Mid(line, 1, 14), "Required Login", CompareMethod.Text) = 0 Then
                    timer100ms = 0
                    Exit Do

                End If

            End If

        Loop

' This label is reached after the login step, or directly by GoTo from any Required Login line.
' Both buttons are restored here.
end_loop:

        CmdUpdate.Enabled = True
        CmdRead.Enabled = True

    End Sub


End Class
