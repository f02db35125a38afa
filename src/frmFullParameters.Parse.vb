' Fills this settings form from a block of text made of "KEY: value" lines, clears the same
' controls on demand, turns an 8-digit hex IP into dotted form, and sends keys typed in the
' terminal box to a serial port. parse_parameters takes one newline-ended line at a time off the
' front of its ByRef string. It matches each line against fixed key prefixes and writes the value,
' minus its trailing CR/LF, into a text box or combo box, or turns it into a check box or radio
' button state. The form-level counter timer100ms decides how long the parse loop runs: some keys
' set it to 0 to end the loop, and +CMT: sets it to 200. CmdClear_Click resets the same controls,
' and TxtTerm_KeyPress writes each keystroke to frmSam.SamSerialPort.
Option Strict Off
Option Explicit On
Imports System
Partial Public Class frmFullParameters
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Because parameters is ByRef, each consumed line is cut from the caller's string, and any
    ''' text after the line that ended the loop stays there for the caller. A line whose key matches
    ''' no prefix is dropped without effect.
    ''' </summary>
    Private Sub parse_parameters(ByRef parameters As String)

        Dim TcpMode As String
        Dim SamMode As String
        Dim line As String

        ' Option Strict Off lets the number timer100ms stand as the loop condition: any nonzero
        ' value keeps looping, and zero ends it. Inside this method only the +CMT:, SAMMODE:,
        ' DNSTTL:, REMOTEDIAL4: and LGSMSNO: branches change it. Otherwise the loop ends only if
        ' code run during DoEvents changes it.
        While timer100ms
            ' DoEvents runs pending window messages on each pass, so the form stays responsive and
            ' other handlers can run while the loop waits for more text.
            System.Windows.Forms.Application.DoEvents()
            ' When parameters holds no line feed, only a partial line or nothing is there. The
            ' pass then does nothing but DoEvents, and the partial text is kept until a newline
            ' completes it.
            If InStr(parameters, vbLf) Then

                ' The line keeps its terminating LF, and its CR too if one came before it. For
                ' example, "APN: net\r\nPARITY: N\r\n" gives line "APN: net\r\n" here, and each
                ' branch below strips those characters with TrimEnd.
                line = Mid(parameters, 1, InStr(parameters, vbLf))
                ' Everything after the first LF stays in parameters for the next pass. In the
                ' example above that leaves "PARITY: N\r\n".
                parameters = Mid(parameters, InStr(parameters, vbLf) + 1)

                ' CompareMethod.Text makes all the prefix matches ignore case. Each prefix ends in
                ' ": ", so one line can match only one key. A +CMT: line sets the
                ' counter to 200, so the loop keeps running.
                If StrComp(Mid(line, 1, 5), "+CMT:", CompareMethod.Text) = 0 Then
                    timer100ms = 200
                End If

                ' Mid with a length longer than the line returns the shorter string, so a line
                ' shorter than the prefix simply fails the compare. The value starts one past the
                ' prefix length: "APN: " is 5 characters, so the value is taken from position 6.
                If StrComp(Mid(line, 1, 5), "APN: ", CompareMethod.Text) = 0 Then
                    TxtSam_APN.Text = Mid(line, 6).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 10), "USERNAME: ", CompareMethod.Text) = 0 Then
                    TxtSam_Username.Text = Mid(line, 11).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 10), "PASSWORD: ", CompareMethod.Text) = 0 Then
                    TxtSam_Password.Text = Mid(line, 11).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 10), "LTCPPORT: ", CompareMethod.Text) = 0 Then
                    TxtSam_LTCPPort.Text = Mid(line, 11).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 8), "RTCPIP: ", CompareMethod.Text) = 0 Then
                    TxtSam_RTCPIP.Text = Mid(line, 9).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 10), "RTCPPORT: ", CompareMethod.Text) = 0 Then
                    TxtSam_RTCPPort.Text = Mid(line, 11).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 9), "TCPMODE: ", CompareMethod.Text) = 0 Then
                    ' Only the exact values "0" (server) and "1" (client) change the radio
                    ' buttons. Any other value leaves the current choice as it is.
                    TcpMode = Mid(line, 10).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                    If TcpMode = "0" Then
                        RadioButtonTCPServer.Checked = True
                    End If
                    If TcpMode = "1" Then
                        RadioButtonTCPClient.Checked = True
                    End If
                End If

                If StrComp(Mid(line, 1, 10), "LUDPPORT: ", CompareMethod.Text) = 0 Then
                    TxtSam_LUDPPort.Text = Mid(line, 11).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 8), "RUDPIP: ", CompareMethod.Text) = 0 Then
                    TxtSam_RUDPIP.Text = Mid(line, 9).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 10), "RUDPPORT: ", CompareMethod.Text) = 0 Then
                    TxtSam_RUDPPort.Text = Mid(line, 11).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If

                If StrComp(Mid(line, 1, 10), "BAUDRATE: ", CompareMethod.Text) = 0 Then
                    CboSam_Baudrate.Text = Mid(line, 11).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If

                If StrComp(Mid(line, 1, 9), "DATALEN: ", CompareMethod.Text) = 0 Then
                    CboSam_Datalen.Text = Mid(line, 10).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If

                If StrComp(Mid(line, 1, 8), "PARITY: ", CompareMethod.Text) = 0 Then
                    CboSam_Parity.Text = Mid(line, 9).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If

                If StrComp(Mid(line, 1, 8), "PINGIP: ", CompareMethod.Text) = 0 Then
                    TxtSam_PingIP.Text = Mid(line, 9).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 12), "POLLPERIOD: ", CompareMethod.Text) = 0 Then
                    TxtSam_PingPeriod.Text = Mid(line, 13).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 13), "RESETPERIOD: ", CompareMethod.Text) = 0 Then
                    TxtSamPeriodicReset.Text = Mid(line, 14).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 12), "SBREAKTIME: ", CompareMethod.Text) = 0 Then
                    TxtSam_SerialBreakTime.Text = Mid(line, 13).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 12), "MBREAKTIME: ", CompareMethod.Text) = 0 Then
                    TxtSam_ModemBreakTime.Text = Mid(line, 13).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If

                If StrComp(Mid(line, 1, 9), "SAMMODE: ", CompareMethod.Text) = 0 Then
                    ' The four values 0 to 3 each select one radio button. Other values select
                    ' none but still end the loop below.
                    SamMode = Mid(line, 10).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                    If SamMode = "0" Then
                        RadioButtonModem.Checked = True
                    End If
                    If SamMode = "1" Then
                        RadioButtonGPRS.Checked = True
                    End If
                    If SamMode = "2" Then
                        RadioButtonGSM.Checked = True
                    End If
                    If SamMode = "3" Then
                        RadioButtonLanvevo.Checked = True
                    End If
                    ' Setting the counter to 0 means the While test fails before the next line is
                    ' taken. Lines already queued after SAMMODE: therefore stay in parameters
                    ' unparsed.
                    timer100ms = 0
                End If

                If StrComp(Mid(line, 1, 12), "DDNSENABLE: ", CompareMethod.Text) = 0 Then
                    ' Check box keys look only at the single character right after the prefix.
                    ' "DDNSENABLE: 1\r\n" gives "1" at position 13 and checks the box. Any
                    ' character other than 0 or 1 leaves the box unchanged.
                    If Mid(line, 13, 1) = "0" Then
                        ChkDDNS.Checked = False
                    End If
                    If Mid(line, 13, 1) = "1" Then
                        ChkDDNS.Checked = True
                    End If
                End If
                If StrComp(Mid(line, 1, 12), "DDNSSERVER: ", CompareMethod.Text) = 0 Then
                    CboDDNSServer.Text = Mid(line, 13).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 10), "DDNSHOST: ", CompareMethod.Text) = 0 Then
                    TxtSam_DDNSHost.Text = Mid(line, 11).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 14), "DDNSUSERNAME: ", CompareMethod.Text) = 0 Then
                    TxtSam_DDNSUsername.Text = Mid(line, 15).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 14), "DDNSPASSWORD: ", CompareMethod.Text) = 0 Then
                    TxtSam_DDNSPassword.Text = Mid(line, 15).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 12), "DDNSSTRING: ", CompareMethod.Text) = 0 Then
                    TxtSam_DDNSStr.Text = Mid(line, 13).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 10), "DDNSAUTH: ", CompareMethod.Text) = 0 Then
                    TxtSam_DDNSAuth.Text = Mid(line, 11).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 11), "DDNSAGENT: ", CompareMethod.Text) = 0 Then
                    TxtSam_DDNSAgent.Text = Mid(line, 12).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 8), "PDNSIP: ", CompareMethod.Text) = 0 Then
                    TxtSam_PDNSIP.Text = Mid(line, 9).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 8), "SDNSIP: ", CompareMethod.Text) = 0 Then
                    TxtSam_SDNSIP.Text = Mid(line, 9).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 8), "DNSTTL: ", CompareMethod.Text) = 0 Then
                    TxtSam_DNSTTL.Text = Mid(line, 9).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                    ' DNSTTL: is a second point where the loop ends, after the DNS TTL box has
                    ' been filled.
                    timer100ms = 0
                End If

                If StrComp(Mid(line, 1, 9), "IPBLOCK: ", CompareMethod.Text) = 0 Then
                    ' Same one-character rule as DDNSENABLE: position 10 is the first character
                    ' after the 9-character "IPBLOCK: " prefix.
                    If Mid(line, 10, 1) = "0" Then
                        ChkSenderIPs.Checked = False
                    End If
                    If Mid(line, 10, 1) = "1" Then
                        ChkSenderIPs.Checked = True
                    End If
                End If
                If StrComp(Mid(line, 1, 11), "REMOTEIP1: ", CompareMethod.Text) = 0 Then
                    TxtSam_SenderIP1.Text = Mid(line, 12).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 11), "REMOTEIP2: ", CompareMethod.Text) = 0 Then
                    TxtSam_SenderIP2.Text = Mid(line, 12).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 11), "REMOTEIP3: ", CompareMethod.Text) = 0 Then
                    TxtSam_SenderIP3.Text = Mid(line, 12).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 11), "REMOTEIP4: ", CompareMethod.Text) = 0 Then
                    TxtSam_SenderIP4.Text = Mid(line, 12).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If

                If StrComp(Mid(line, 1, 10), "SMSBLOCK: ", CompareMethod.Text) = 0 Then
                    ' Position 11 follows the 10-character "SMSBLOCK: " prefix.
                    If Mid(line, 11, 1) = "0" Then
                        ChkSMSSenders.Checked = False
                    End If
                    If Mid(line, 11, 1) = "1" Then
                        ChkSMSSenders.Checked = True
                    End If
                End If
                If StrComp(Mid(line, 1, 12), "REMOTESMS1: ", CompareMethod.Text) = 0 Then
                    TxtSam_SMS1.Text = Mid(line, 13).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 12), "REMOTESMS2: ", CompareMethod.Text) = 0 Then
                    TxtSam_SMS2.Text = Mid(line, 13).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 12), "REMOTESMS3: ", CompareMethod.Text) = 0 Then
                    TxtSam_SMS3.Text = Mid(line, 13).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 12), "REMOTESMS4: ", CompareMethod.Text) = 0 Then
                    TxtSam_SMS4.Text = Mid(line, 13).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If

                If StrComp(Mid(line, 1, 11), "DIALBLOCK: ", CompareMethod.Text) = 0 Then
                    ' Position 12 follows the 11-character "DIALBLOCK: " prefix.
                    If Mid(line, 12, 1) = "0" Then
                        ChkDialNumbers.Checked = False
                    End If
                    If Mid(line, 12, 1) = "1" Then
                        ChkDialNumbers.Checked = True
                    End If
                End If
                If StrComp(Mid(line, 1, 13), "REMOTEDIAL1: ", CompareMethod.Text) = 0 Then
                    TxtSam_Dial1.Text = Mid(line, 14).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 13), "REMOTEDIAL2: ", CompareMethod.Text) = 0 Then
                    TxtSam_Dial2.Text = Mid(line, 14).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 13), "REMOTEDIAL3: ", CompareMethod.Text) = 0 Then
                    TxtSam_Dial3.Text = Mid(line, 14).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 13), "REMOTEDIAL4: ", CompareMethod.Text) = 0 Then
                    TxtSam_Dial4.Text = Mid(line, 14).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                    ' REMOTEDIAL4: ends the loop once the last dial number box has been filled.
                    timer100ms = 0
                End If

                If StrComp(Mid(line, 1, 13), "LOGINENABLE: ", CompareMethod.Text) = 0 Then
                    If Mid(line, 14, 1) = "0" Then
                        ChkLogin.Checked = False
                    End If
                    If Mid(line, 14, 1) = "1" Then
                        ChkLogin.Checked = True
                    End If
                End If

                If StrComp(Mid(line, 1, 11), "LOGINNAME: ", CompareMethod.Text) = 0 Then
                    TxtNewLoginUsername.Text = Mid(line, 12).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                    ' The received login name goes into both the new-name box and the current-name
                    ' box, so both show the same value after a read.
                    TxtLoginUsername.Text = TxtNewLoginUsername.Text
                End If
                If StrComp(Mid(line, 1, 15), "LOGINPASSWORD: ", CompareMethod.Text) = 0 Then
                    TxtNewLoginPassword.Text = Mid(line, 16).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                    ' The password is mirrored the same way as the login name above.
                    TxtLoginPassword.Text = TxtNewLoginPassword.Text
                End If
                If StrComp(Mid(line, 1, 12), "SERIALLOCK: ", CompareMethod.Text) = 0 Then
                    If Mid(line, 13, 1) = "0" Then
                        ChkSerialLock.Checked = False
                    End If
                    If Mid(line, 13, 1) = "1" Then
                        ChkSerialLock.Checked = True
                    End If
                End If
                If StrComp(Mid(line, 1, 14), "LOGINTIMEOUT: ", CompareMethod.Text) = 0 Then
                    TxtSam_LoginTimeOut.Text = Mid(line, 15).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 17), "SESSIONIDLETIME: ", CompareMethod.Text) = 0 Then
                    TxtSam_SessionIdleTime.Text = Mid(line, 18).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If

                If StrComp(Mid(line, 1, 10), "LGSMSMSG: ", CompareMethod.Text) = 0 Then
                    TxtSamLGSMSMsg.Text = Mid(line, 11).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 9), "LGSMSNO: ", CompareMethod.Text) = 0 Then
                    TxtSamLGSMSNo.Text = Mid(line, 10).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                    ' LGSMSNO: ends the loop. An LGSMSDELAY: or PPPAUTH: line can still be parsed
                    ' here only if it arrives before LGSMSNO: or before another key ends the loop.
                    timer100ms = 0

                End If
                If StrComp(Mid(line, 1, 12), "LGSMSDELAY: ", CompareMethod.Text) = 0 Then
                    TxtSamLGSmsDelay.Text = Mid(line, 13).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                End If
                If StrComp(Mid(line, 1, 9), "PPPAUTH: ", CompareMethod.Text) = 0 Then

                    ' Only the exact strings PAP and CHAP choose a radio button, and any other
                    ' value leaves the selection unchanged. The value is trimmed twice, once for
                    ' each comparison.
                    If Mid(line, 10).TrimEnd(ControlChars.Cr, ControlChars.Lf) = "PAP" Then
                        RadioButtonPAP.Checked = True
                    End If

                    If Mid(line, 10).TrimEnd(ControlChars.Cr, ControlChars.Lf) = "CHAP" Then
                        RadioButtonCHAP.Checked = True
                    End If

                End If
            End If
        End While

    End Sub

    ''' <summary>
    ''' Asc reads only the first character of ASCIIByte. Codes 48 to 57 ("0" to "9") map to 0 to 9.
    ''' </summary>
    Private Function ASCIIToHex(ByRef ASCIIByte As String) As Short

        If Asc(ASCIIByte) >= 48 And Asc(ASCIIByte) <= 57 Then
            ASCIIToHex = CShort(Asc(ASCIIByte) - 48)
        Else
            ' Every other character is mapped as code minus 55, which turns "A" (65) to "F" (70)
            ' into 10 to 15.
            ASCIIToHex = CShort(Asc(ASCIIByte) - 55)
        End If

    End Function

    ''' <summary>
    ''' Empties every text field filled by parse_parameters and clears the check boxes. Each radio
    ''' group goes back to its first choice: TCP server, modem, PAP. ChkLogModem is cleared too,
    ''' although parse_parameters never sets it. CboSam_Baudrate, CboSam_Datalen and CboSam_Parity
    ''' are not touched, so they keep their text.
    ''' </summary>
    Private Sub CmdClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdClear.Click

        TxtSam_APN.Text = ""
        TxtSam_Username.Text = ""
        TxtSam_Password.Text = ""
        TxtSam_RTCPIP.Text = ""
        TxtSam_RTCPPort.Text = ""
        TxtSam_LTCPPort.Text = ""
        ChkLogModem.Checked = False
        ' Setting one radio button in a group clears its partner, so only the chosen default needs
        ' to be set.
        RadioButtonTCPServer.Checked = True
        TxtSam_RUDPIP.Text = ""
        TxtSam_RUDPPort.Text = ""
        TxtSam_LUDPPort.Text = ""
        TxtSam_PingPeriod.Text = ""
        TxtSam_PingIP.Text = ""
        ChkDDNS.Checked = False
        TxtSam_DDNSHost.Text = ""
        TxtSam_DDNSUsername.Text = ""
        TxtSam_DDNSPassword.Text = ""
        CboDDNSServer.Text = ""
        TxtSam_DDNSAuth.Text = ""
        TxtSam_DDNSStr.Text = ""
        TxtSam_DDNSAgent.Text = ""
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
        TxtSam_LoginTimeOut.Text = ""
        TxtSam_SessionIdleTime.Text = ""
        RadioButtonModem.Checked = True
        TxtSam_ModemBreakTime.Text = ""
        TxtSam_SerialBreakTime.Text = ""
        TxtSam_PDNSIP.Text = ""
        TxtSam_SDNSIP.Text = ""
        TxtSam_DNSTTL.Text = ""
        TxtSamLGSMSNo.Text = ""
        TxtSamLGSMSMsg.Text = ""
        TxtSamPeriodicReset.Text = ""
        TxtSamLGSmsDelay.Text = ""
        RadioButtonPAP.Checked = True

    End Sub

    'convert 8 character hex format IP to dotted IP
    Private Function Hex8toDotIP(ByRef Hex8IP As String) As String
        ' Dim dotted(6) gives seven slots, indexes 0 to 6. The even indexes hold the four octets
        ' and the odd ones hold the separating dots.
        Dim dotted(6) As String
        Dim highdigit As String

        highdigit = Mid(Hex8IP, 1, 1)
        ' Each octet is high digit * 16 + low digit. Str puts a leading space before a
        ' non-negative number, and Trim removes it. For "C0A80001": C0 gives 12*16+0 = 192, A8
        ' gives 10*16+8 = 168, 00 gives 0, and 01 gives 1.
        dotted(0) = Trim(Str((ASCIIToHex(highdigit) * 16) + ASCIIToHex(Mid(Hex8IP, 2, 1))))
        dotted(1) = "."
        highdigit = Mid(Hex8IP, 3, 1)
        dotted(2) = Trim(Str((ASCIIToHex(highdigit) * 16) + ASCIIToHex(Mid(Hex8IP, 4, 1))))
        dotted(3) = "."
        highdigit = Mid(Hex8IP, 5, 1)
        dotted(4) = Trim(Str((ASCIIToHex(highdigit) * 16) + ASCIIToHex(Mid(Hex8IP, 6, 1))))
        dotted(5) = "."
        highdigit = Mid(Hex8IP, 7, 1)
        dotted(6) = Trim(Str((ASCIIToHex(highdigit) * 16) + ASCIIToHex(Mid(Hex8IP, 8, 1))))
        Hex8toDotIP = dotted(0) & dotted(1) & dotted(2) & dotted(3) & dotted(4) & dotted(5) & dotted(6)

    End Function

    ''' <summary>
    ''' Makes TxtTerm act as a terminal: a typed key is sent to the serial port instead of being
    ''' inserted, so the box shows only text placed in it in other ways.
    ''' </summary>
    Private Sub TxtTerm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTerm.KeyPress

        ' When the port is closed, the key is not sent and not suppressed, so it is typed into the
        ' box as usual.
        If frmSam.SamSerialPort.IsOpen Then
            ' Each key goes out alone as a one-character string, using the port's own encoding.
            frmSam.SamSerialPort.Write(CStr(e.KeyChar))
            ' The caret moves to the end of the box, so text added there later goes after what is
            ' already shown.
            TxtTerm.SelectionStart = TxtTerm.TextLength
            ' Setting KeyChar to NullChar stops the text box from inserting the typed character.
            ' Only text put in the box some other way appears there.
            e.KeyChar = ControlChars.NullChar
        End If

    End Sub

End Class
