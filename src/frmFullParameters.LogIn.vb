Partial Public Class frmFullParameters
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its Enabled state is switched by the TCP client and server radio handlers below: enabled in
    ''' client mode, disabled in server mode, always opposite to TxtSam_LTCPPort.
    ''' </summary>
    Public WithEvents TxtSam_RTCPPort As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Logs in to the unit over whichever link radio button is checked. TCP, UDP, CSD and SMS use a
    ''' two-step challenge: send "AT$LOGIN=2,,", parse the two comma-separated lock words from the
    ''' "$LOGIN: " reply, pass them through K_encipher with the password, then send them back with
    ''' the username. A reply starting "SUCCESSFUL" sets LoginComplete. COM instead sends the
    ''' username and password as plain text in a single command.
    ''' </summary>
    Private Sub CmdLogIn_Click(sender As System.Object, e As System.EventArgs) Handles CmdLogIn.Click
        Dim LoginComplete As Boolean
        Dim RXstring As String
        Dim line As String
        Dim command As String
        Dim lockword1 As String
        Dim lockword2 As String
        Dim word1 As UInt32
        Dim word2 As UInt32

        Dim DBIPURL As String
        Dim DBUsername As String
        Dim DBPassword As String

        ' Any runtime error, such as CLng failing on a non-numeric lock word, moves on to the next
        ' statement, so the steps below continue with whatever values the variables already hold.
        On Error Resume Next
        ' The button stays disabled for the whole exchange and is re-enabled at the end and on the
        ' invalid-address exit, so any new early exit has to re-enable it too.
        CmdLogIn.Enabled = False

        ' The database is consulted only when the username or password box is blank, so typed
        ' credentials take precedence; for a COM link the lookup is Load_Credential_By_IMEI, given
        ' the login text boxes.
        If ((Len(TxtLoginUsername.Text) = 0) Or (Len(TxtLoginPassword.Text) = 0)) And (RadioButtonCOM.Checked = True) Then
            If DataBaseEnable = True Then
                Call Load_Credential_By_IMEI(DBIPURL, DBUsername, DBPassword, TxtLoginUsername.Text, TxtLoginPassword.Text)
            End If
        End If
        'Get Login Username and password from database if sam is connected by TCP/IP or UDP
        If ((Len(TxtLoginUsername.Text) = 0) Or (Len(TxtLoginPassword.Text) = 0)) And ((RadioButtonTCP.Checked = True) Or (RadioButtonUDP.Checked = True)) Then
            ' Same rule for TCP and UDP, except the lookup is keyed on the address in TxtSam_IP.
            If DataBaseEnable = True Then
                Call Load_Credential_By_IP(TxtSam_IP.Text, DBIPURL, DBUsername, DBPassword, TxtLoginUsername.Text, TxtLoginPassword.Text)
            End If
        End If
        'AT$LOGIN=0 - Disable Login
        'AT$LOGIN=1,"Username","Password" -Set Login. Username,Password
        'AT$LOGIN=2 Login
        command = "AT$LOGIN=2,,"
        ' Each link is a separate If block rather than ElseIf, so every checked option runs its
        ' own block in turn.
        If RadioButtonTCP.Checked = True Then
            If TCPClientSocket.Connected = True Then
                RXstring = asktcp_string1(command, "$LOGIN: ")
                If Len(RXstring) > 0 Then
                    ' Lock word 1 is everything before the first comma, cut to its last 9 digits
                    ' so it fits CLng and then UInt32; e.g. a reply "1234567890123,456" gives
                    ' lockword1 "567890123" and lockword2 "456".
                    lockword1 = Mid(RXstring, 1, InStr(RXstring, ",") - 1)
                    If Len(lockword1) > 9 Then lockword1 = Mid(lockword1, Len(lockword1) - 9 + 1)
                    word1 = CUInt(CLng(lockword1))
                    RXstring = Mid(RXstring, InStr(RXstring, ",") + 1)
                    ' Lock word 2 is the rest after the comma, with trailing CR and LF stripped
                    ' before conversion.
                    lockword2 = Mid(RXstring, 1).TrimEnd(vbCr, vbLf)
                    word2 = CUInt(CLng(lockword2))

                    ' The words go to K_encipher as (word2, word1), the reverse of their order in
                    ' the reply, and are sent back in that same reversed order.
                    Call K_encipher(word2, word1, TxtLoginPassword.Text)

                    ' The answer has the form "AT$LOGIN=2,<word2>,<word1>,<username>"; on this
                    ' path the password text itself is used only as the K_encipher input and is
                    ' never sent.
                    command = "AT$LOGIN=2," & word2.ToString & "," & word1.ToString & "," & TxtLoginUsername.Text
                    RXstring = asktcp_string1(command, "$LOGIN: ")
                    ' Only the first 10 characters are compared, case-insensitively, so any text
                    ' after "SUCCESSFUL" is ignored.
                    If (StrComp(Mid(RXstring, 1, 10), "SUCCESSFUL", vbTextCompare) = 0) Then
                        LoginComplete = True
                    End If
                End If
            Else
                MsgBox("TCP is not connected", MsgBoxStyle.Exclamation, APP)
            End If
        End If
        '========================================================================UDP
        If RadioButtonUDP.Checked = True Then

            ' An entry that is not a valid address is treated as a host name and replaced in the
            ' text box by its resolved address.
            If IsAddressValid(TxtSam_IP.Text) = False Then TxtSam_IP.Text = resolvehostname(TxtSam_IP.Text)
            If Len(TxtSam_IP.Text) < 7 Then
                MsgBox("Invalid IP addresss", MsgBoxStyle.Exclamation, APP)
                CmdLogIn.Enabled = True
                Exit Sub
            End If
            ' Same challenge steps as TCP through askudp_string1, with no connection check first.
            RXstring = askudp_string1(command, "$LOGIN: ")
            If Len(RXstring) > 0 Then
                lockword1 = Mid(RXstring, 1, InStr(RXstring, ",") - 1)
                If Len(lockword1) > 9 Then lockword1 = Mid(lockword1, Len(lockword1) - 9 + 1)
                word1 = CUInt(CLng(lockword1))
                RXstring = Mid(RXstring, InStr(RXstring, ",") + 1)
                lockword2 = Mid(RXstring, 1).TrimEnd(vbCr, vbLf)
                word2 = CUInt(CLng(lockword2))
                Call K_encipher(word2, word1, TxtLoginPassword.Text)
                command = "AT$LOGIN=2," & word2.ToString & "," & word1.ToString & "," & TxtLoginUsername.Text
                RXstring = askudp_string1(command, "$LOGIN: ")
                If (StrComp(Mid(RXstring, 1, 10), "SUCCESSFUL", vbTextCompare) = 0) Then
                    LoginComplete = True
                End If
            End If
        End If
        '========================================================================CSD
        If RadioButtonCSD.Checked = True Then

            ' CSD runs the same challenge steps through frmSam.ask_string1, the sender the COM
            ' branch also uses.
            RXstring = frmSam.ask_string1(command, "$LOGIN: ")
            If Len(RXstring) > 0 Then
                lockword1 = Mid(RXstring, 1, InStr(RXstring, ",") - 1)
                If Len(lockword1) > 9 Then lockword1 = Mid(lockword1, Len(lockword1) - 9 + 1)
                word1 = CUInt(CLng(lockword1))
                RXstring = Mid(RXstring, InStr(RXstring, ",") + 1)
                lockword2 = Mid(RXstring, 1).TrimEnd(vbCr, vbLf)
                word2 = CUInt(CLng(lockword2))
                Call K_encipher(word2, word1, TxtLoginPassword.Text)

                command = "AT$LOGIN=2," & word2.ToString & "," & word1.ToString & "," & TxtLoginUsername.Text
                RXstring = frmSam.ask_string1(command, "$LOGIN: ")
                If (StrComp(Mid(RXstring, 1, 10), "SUCCESSFUL", vbTextCompare) = 0) Then
                    LoginComplete = True
                End If
            End If
        End If
        '=========================================================================COM
        If RadioButtonCOM.Checked = True Then

            ' COM puts the username and password in clear in one command; success is any non-empty
            ' result from ask_string1 when it is told to wait for "$LOGIN: SUCCESSFU".
            command = "AT$LOGIN=2," & TxtLoginUsername.Text & "," & TxtLoginPassword.Text
            RXstring = frmSam.ask_string1(command, "$LOGIN: SUCCESSFU")
            If Len(RXstring) > 0 Then
                LoginComplete = True
            End If
        End If
        '=============================================================================

        If RadioButtonSMS.Checked = True Then
            ' In the standard GSM AT command set, AT+CMGF=1 selects text-mode SMS and +CNMI=2,2
            ' forwards incoming messages to the serial line; delay1(1) gives the modem time before
            ' the SMS goes out.
            frmSam.SamSerialPort.Write("AT+CMGF=1;+CNMI=2,2" & vbCrLf)
            'AT+CMGF=1
            '+CNMI=2,2
            '>AT$LOGIN=2,username,password
            delay1(1)
            ' The first SMS carries the same "AT$LOGIN=2,," challenge request; the timer and
            ' UARTInbuff are reset only when it is sent.
            If send_sms(command, TxtSam_Phoneno.Text) = True Then
                timer100ms = 150  '15s timer for receiving reply
                UARTInbuff = ""
                LoginComplete = False
            End If
            ' Polls UARTInbuff while DoEvents keeps the form responsive; the loop ends on success,
            ' when timer100ms reaches 0, or when cancelform is set.
            Do Until LoginComplete = True Or timer100ms = 0 Or cancelform = True
                Application.DoEvents()
                If InStr(UARTInbuff, vbLf) <> 0 Then
                    ' Takes one line up to and including its LF and removes it from the buffer; a
                    ' partial line stays buffered until its LF arrives.
                    line = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                    UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                    ' Only lines starting "$LOGIN: " are handled; Mid(line, 9) drops that
                    ' 8-character prefix before the lock words are parsed as on the other links.
                    If StrComp(Mid(line, 1, 8), "$LOGIN: ", vbTextCompare) = 0 Then
                        RXstring = Mid(line, 9)
                        If Len(RXstring) > 0 Then
                            lockword1 = Mid(RXstring, 1, InStr(RXstring, ",") - 1)
                            If Len(lockword1) > 9 Then lockword1 = Mid(lockword1, Len(lockword1) - 9 + 1)
                            word1 = CUInt(CLng(lockword1))
                            RXstring = Mid(RXstring, InStr(RXstring, ",") + 1)
                            lockword2 = Mid(RXstring, 1).TrimEnd(vbCr, vbLf)
                            word2 = CUInt(CLng(lockword2))
                            Call K_encipher(word2, word1, TxtLoginPassword.Text)
                            command = "AT$LOGIN=2," & word2.ToString & "," & word1.ToString & "," & TxtLoginUsername.Text
                            '========================================================================================SMS Loop
                            If send_sms(command, TxtSam_Phoneno.Text) = True Then
                                ' Reads further lines looking for "SUCCESSFUL" and drops the rest;
                                ' once LoginComplete is set, the outer loop ends as well.
                                Do Until LoginComplete = True Or timer100ms = 0 Or cancelform = True
                                    Application.DoEvents()
                                    If InStr(UARTInbuff, vbLf) <> 0 Then
                                        line = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                                        UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                                        If StrComp(Mid(line, 1, 8), "$LOGIN: ", vbTextCompare) = 0 Then
                                            RXstring = Mid(line, 9)
                                            If Len(RXstring) > 0 Then
                                                If StrComp(Mid(RXstring, 1, 10), "SUCCESSFUL", vbTextCompare) = 0 Then
                                                    LoginComplete = True
                                                End If
                                            End If
                                        End If
                                    End If
                                Loop

                            End If
                        End If
                        '======================================================================================
                    End If
                End If
            Loop
        End If
        CmdLogIn.Enabled = True

    End Sub


    ''' <summary>
    ''' Sets or clears the unit's login. ChkLogin picks mode 1 (set username and password) or 0
    ''' (disable). On COM the new credentials go in clear; on other links the new password is padded
    ''' to 16 characters, enciphered with the current password and sent as hex with a CRC. A "Saved
    ''' login settings to flash..." reply copies the new password into TxtLoginPassword so later
    ''' logins use it.
    ''' </summary>
    Private Sub UpdateLogin()
        'AT$LOGIN=0 - Disable Login
        'AT$LOGIN=1,"Username","Password" -Set Login. Username,Password
        'AT$LOGIN=2 Login

        Dim LoginComplete As Boolean
        Dim RXstring As String
        Dim line As String
        Dim LoginMode As String
        Dim Password16 As String
        Dim command As String
        Dim hexstr As String

        Dim CRCHigh As Byte
        Dim CRCLow As Byte
        Dim StrLen1 As Byte
        Dim i As Byte
        Dim crctemp As Integer
        Dim w1 As UInt32
        Dim x1 As UInt32
        Dim y1 As UInt32
        Dim z1 As UInt32

        On Error Resume Next
        ' Only non-COM links ask for confirmation; choosing No leaves before anything is sent.
        If RadioButtonCOM.Checked = False Then
            Select Case MessageBox.Show("Confirm change of login settings", "Change Login", MessageBoxButtons.YesNo)

                Case Windows.Forms.DialogResult.No
                    Exit Sub

                Case Windows.Forms.DialogResult.Yes


            End Select
        End If

        ' Enabling login needs both new fields filled in; disabling it (mode 0) allows them to be
        ' blank.
        If ChkLogin.Checked = True And (TxtNewLoginUsername.Text = "" Or TxtNewLoginPassword.Text = "") Then
            Select Case MessageBox.Show("Username and Password must not be blank", "Change Login", MessageBoxButtons.OK)
            End Select
            Exit Sub
        End If
        'AT$LOGIN=0 - Disable Login
        'AT$LOGIN=1,"Username","Password" -Set Login. Username,Password
        'AT$LOGIN=2 Login
        If ChkLogin.Checked = True Then LoginMode = "1" Else LoginMode = "0"
        If RadioButtonCOM.Checked = True Then
            command = "AT$LOGIN=" & LoginMode & "," & TxtNewLoginUsername.Text & "," & TxtNewLoginPassword.Text
        Else
            ' Longer passwords are cut to 16 characters and shorter ones padded with vbNullChar,
            ' so exactly 16 characters are encoded; e.g. "abc" becomes "abc" plus 13 nulls.
            StrLen1 = CByte(Len(TxtNewLoginPassword.Text))
            If StrLen1 >= 16 Then
                Password16 = Mid(TxtNewLoginPassword.Text, 1, 16)
            Else
                Password16 = TxtNewLoginPassword.Text
                StrLen1 = CByte(16 - StrLen1)
                For i = 1 To StrLen1
                    Password16 = Password16 & vbNullChar
                Next
            End If
            ' The CRC of the padded password is split into bytes; e.g. 4660 (hex 1234) gives
            ' CRCLow 52 (hex 34) and CRCHigh 18 (hex 12).
            crctemp = CInt(CRC16B(Password16))
            CRCLow = CByte(crctemp Mod 256)
            CRCHigh = CByte(crctemp \ 256 Mod 256)
            ' Each group of four characters is packed big-endian into one UInt32, first character
            ' in the top byte; w1, x1, y1 and z1 cover characters 1–4, 5–8, 9–12 and 13–16.
            w1 = CUInt(Asc(Mid(Password16, 1, 1)) * 16777216L + Asc(Mid(Password16, 2, 1)) * 65536 + Asc(Mid(Password16, 3, 1)) * 256 + Asc(Mid(Password16, 4, 1)))
            x1 = CUInt(Asc(Mid(Password16, 5, 1)) * 16777216L + Asc(Mid(Password16, 6, 1)) * 65536 + Asc(Mid(Password16, 7, 1)) * 256 + Asc(Mid(Password16, 8, 1)))
            y1 = CUInt(Asc(Mid(Password16, 9, 1)) * 16777216L + Asc(Mid(Password16, 10, 1)) * 65536 + Asc(Mid(Password16, 11, 1)) * 256 + Asc(Mid(Password16, 12, 1)))
            z1 = CUInt(Asc(Mid(Password16, 13, 1)) * 16777216L + Asc(Mid(Password16, 14, 1)) * 65536 + Asc(Mid(Password16, 15, 1)) * 256 + Asc(Mid(Password16, 16, 1)))
            ' Both pairs are enciphered with the current login password, not the new one, so
            ' TxtLoginPassword must hold the password the unit accepts now.
            Call K_encipher(w1, x1, TxtLoginPassword.Text)
            Call K_encipher(y1, z1, TxtLoginPassword.Text)

            ' Each word is written as 8 hex digits with leading zeros, e.g. Hex of 255 "FF"
            ' becomes "000000FF", so every field keeps a fixed width.
            hexstr = Hex(w1)
            Do Until Len(hexstr) >= 8
                hexstr = "0" & hexstr
            Loop
            Password16 = hexstr

            hexstr = Hex(x1)
            Do Until Len(hexstr) >= 8
                hexstr = "0" & hexstr
            Loop
            Password16 = Password16 & hexstr

            hexstr = Hex(y1)
            Do Until Len(hexstr) >= 8
                hexstr = "0" & hexstr
            Loop
            Password16 = Password16 & hexstr

            hexstr = Hex(z1)
            Do Until Len(hexstr) >= 8
                hexstr = "0" & hexstr
            Loop
            Password16 = Password16 & hexstr

            ' CRC bytes are appended high then low, each as two hex digits.
            hexstr = Hex(CRCHigh)
            Do Until Len(hexstr) >= 2
                hexstr = "0" & hexstr
            Loop
            Password16 = Password16 & hexstr

            hexstr = Hex(CRCLow)
            Do Until Len(hexstr) >= 2
                hexstr = "0" & hexstr
            Loop

            ' The encoded password totals 40 characters: 32 for the four words, 4 for the CRC, and
            ' a fixed "0000" tail.
            Password16 = Password16 & hexstr & "0000"
            command = "AT$LOGIN=" & LoginMode & "," & TxtNewLoginUsername.Text & "," & Password16
        End If
        If RadioButtonTCP.Checked = True Then
            If TCPClientSocket.Connected = True Then
                RXstring = asktcp_string1(command, "$LOGIN: ")
                If Len(RXstring) > 0 Then
                    ' Success is the 32-character text "Saved login settings to flash..." at the
                    ' start of the reply, compared case-insensitively; only then does the new
                    ' password become the current one.
                    If StrComp(Mid(RXstring, 1, 32), "Saved login settings to flash...", vbTextCompare) = 0 Then
                        TxtLoginPassword.Text = TxtNewLoginPassword.Text
                    End If
                End If
            Else
                MsgBox("TCP is not connected", MsgBoxStyle.Exclamation, APP)
            End If
        End If
        '========================================================================UDP
        If RadioButtonUDP.Checked = True Then

            ' As in CmdLogIn_Click, a host name is resolved and an address shorter than 7
            ' characters stops the update.
            If IsAddressValid(TxtSam_IP.Text) = False Then TxtSam_IP.Text = resolvehostname(TxtSam_IP.Text)
            If Len(TxtSam_IP.Text) < 7 Then
                MsgBox("Invalid IP addresss", MsgBoxStyle.Exclamation, APP)
                Exit Sub
            End If
            RXstring = askudp_string1(command, "$LOGIN: ")
            If Len(RXstring) > 0 Then
                If StrComp(Mid(RXstring, 1, 32), "Saved login settings to flash...", vbTextCompare) = 0 Then
                    TxtLoginPassword.Text = TxtNewLoginPassword.Text
                End If
            End If
        End If
        '========================================================================CSD/UART
        If RadioButtonCSD.Checked = True Or RadioButtonCOM.Checked = True Then
            ' CSD and COM share frmSam.ask_string1; for COM the command sent is the plain-text
            ' form built above.
            RXstring = frmSam.ask_string1(command, "$LOGIN: ")
            If Len(RXstring) > 0 Then
                If StrComp(Mid(RXstring, 1, 32), "Saved login settings to flash...", vbTextCompare) = 0 Then
                    TxtLoginPassword.Text = TxtNewLoginPassword.Text
                End If
            End If
        End If

        If RadioButtonSMS.Checked = True Then
            ' Same SMS setup as for login, but the message carries the new-login command instead
            ' of a challenge request.
            frmSam.SamSerialPort.Write("AT+CMGF=1;+CNMI=2,2" & vbCrLf)
            'AT+CMGF=1
            '+CNMI=2,2
            '>AT$LOGIN=2,username,password
            delay1(1)
            If send_sms(command, TxtSam_Phoneno.Text) = True Then
                timer100ms = 150  '15s timer for receiving reply
                UARTInbuff = ""
                LoginComplete = False
            End If
            ' Waits up to 15 s for a "$LOGIN: " line whose text starts with the save confirmation;
            ' all other lines are dropped.
            Do Until LoginComplete = True Or timer100ms = 0 Or cancelform = True
                Application.DoEvents()
                If InStr(UARTInbuff, vbLf) <> 0 Then
                    line = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                    UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                    If StrComp(Mid(line, 1, 8), "$LOGIN: ", vbTextCompare) = 0 Then
                        RXstring = Mid(line, 9)
                        If StrComp(Mid(RXstring, 1, 32), "Saved login settings to flash...", vbTextCompare) = 0 Then
                            TxtLoginPassword.Text = TxtNewLoginPassword.Text
                            LoginComplete = True
                        End If
                    End If
                End If
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Turns 32 hex characters in enstring into 16 bytes, runs them through DB_decipher with
    ''' passkey as two pairs of UInt32, and returns the 16 resulting characters in string16. The
    ''' parameters have no declared type, so they are Object values.
    ''' </summary>
    Private Sub Decrypt_String_Len16(ByRef enstring, ByRef string16, ByRef passkey)
        'OUtput from SAM EEPROM is the original encrypted string into AES, therefore simply decrypt it without appending of 0000
        Dim ByteX As Byte 'ASCII value from 0 (Hex 30( to F (Hex 46)
        Dim ByteY As Byte
        ' Declared with upper bound 16, so it holds 17 bytes; only indexes 0 to 15 are used.
        Dim ByteArray0(16) As Byte 'A 16 byte array for holding data to be encipher or to be deciphered.
        Dim LenB As Byte
        Dim MyNumber As UInt32
        Dim KeyNumberA As UInt32
        Dim KeyNumberB As UInt32
        Dim MyNumberL As UInt32
        Dim KeyNumberAL As UInt32
        Dim KeyNumberBL As UInt32

        On Error Resume Next

        ' Each byte comes from two characters, the first giving the high nibble and the second the
        ' low; only '0'–'9' and 'A'–'F' are mapped, e.g. "3F" gives 3*16+15 = 63.
        For LenB = 0 To 15
            ByteY = Asc(Mid(enstring, (2 * LenB) + 1, 1))
            ByteX = Asc(Mid(enstring, (2 * LenB) + 2, 1))
            If ByteX >= 48 And ByteX <= 57 Then
                ByteX = ByteX - 48
            End If
            If ByteX >= 65 And ByteX <= 70 Then
                ByteX = ByteX - 55
            End If
            If ByteY >= 48 And ByteY <= 57 Then
                ByteY = ByteY - 48
            End If
            If ByteY >= 65 And ByteY <= 70 Then
                ByteY = ByteY - 55
            End If
            ByteArray0(LenB) = ByteY * 16 + ByteX
        Next
        'String convert to 16 bytes done:

        MyNumber = CUInt(CLng(ByteArray0(0)) * 16777216 + CLng(ByteArray0(1)) * 65536 + CLng(ByteArray0(2)) * 256 + CLng(ByteArray0(3)) And 4294967295)
        ' Bytes 0–3, 4–7, 8–11 and 12–15 are packed big-endian into MyNumber, KeyNumberA,
        ' MyNumberL and KeyNumberAL; the mask keeps each sum within 32 bits before CUInt.
        KeyNumberA = CUInt(CLng(ByteArray0(4)) * 16777216 + CLng(ByteArray0(5)) * 65536 + CLng(ByteArray0(6)) * 256 + CLng(ByteArray0(7)) And 4294967295)
        MyNumberL = CUInt(CLng(ByteArray0(8)) * 16777216 + CLng(ByteArray0(9)) * 65536 + CLng(ByteArray0(10)) * 256 + CLng(ByteArray0(11)) And 4294967295)
        KeyNumberAL = CUInt(CLng(ByteArray0(12)) * 16777216 + CLng(ByteArray0(13)) * 65536 + CLng(ByteArray0(14)) * 256 + CLng(ByteArray0(15)) And 4294967295)

        'reverse of AES Encipher using a Weaker 32 bit encryption the Linear transformation of TEA.
        Call DB_decipher(MyNumber, KeyNumberA, passkey)
        ' Bytes 0–7 and 8–15 are deciphered as two independent pairs with the same passkey.
        Call DB_decipher(MyNumberL, KeyNumberAL, passkey)

        ' The deciphered first words are copied to KeyNumberB and KeyNumberBL and written to bytes
        ' 0–3 and 8–11; bytes 4–7 and 12–15 come from KeyNumberA and KeyNumberAL.
        KeyNumberB = MyNumber
        KeyNumberBL = MyNumberL
        'Transfer result back to ByteArray0
        ByteArray0(0) = CByte(KeyNumberB \ 16777216)
        ' Words are unpacked big-endian by masking and integer division; e.g. &H12345678 gives
        ' bytes &H12, &H34, &H56 and &H78.
        ByteArray0(1) = CByte((KeyNumberB And &HFF0000) \ 65536)
        ByteArray0(2) = CByte((KeyNumberB And &HFF00) \ 256)
        ByteArray0(3) = CByte(KeyNumberB And &HFF)

        ByteArray0(4) = CByte(KeyNumberA \ 16777216)
        ByteArray0(5) = CByte((KeyNumberA And &HFF0000) \ 65536)
        ByteArray0(6) = CByte((KeyNumberA And &HFF00) \ 256)
        ByteArray0(7) = CByte(KeyNumberA And &HFF)

        ByteArray0(8) = CByte(KeyNumberBL \ 16777216)
        ByteArray0(9) = CByte((KeyNumberBL And &HFF0000) \ 65536)
        ByteArray0(10) = CByte((KeyNumberBL And &HFF00) \ 256)
        ByteArray0(11) = CByte(KeyNumberBL And &HFF)

        ByteArray0(12) = CByte(KeyNumberAL \ 16777216)
        ByteArray0(13) = CByte((KeyNumberAL And &HFF0000) \ 65536)
        ByteArray0(14) = CByte((KeyNumberAL And &HFF00) \ 256)
        ByteArray0(15) = CByte(KeyNumberAL And &HFF)

        '------------------------ String convert back from 16 bytes  :
        string16 = ""
        ' Every byte, zero bytes included, becomes one character through Chr, so string16 is
        ' always 16 characters long.
        For LenB = 0 To 15
            string16 = string16 & Chr(ByteArray0(LenB))
        Next
    End Sub

    Private Sub TxtSam_RTCPPort_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub RadioButtonTCPClient_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonTCPClient.CheckedChanged
        ' Client mode uses the remote TCP port field and locks the local one; server mode below
        ' does the opposite.
        TxtSam_RTCPPort.Enabled = True
        TxtSam_LTCPPort.Enabled = False
    End Sub

    Private Sub RadioButtonTCPServer_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonTCPServer.CheckedChanged
        TxtSam_RTCPPort.Enabled = False
        TxtSam_LTCPPort.Enabled = True
    End Sub

    Private Sub RadioButtonModem_CheckedChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub RadioButtonLanvevo_CheckedChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub RadioButtonGSM_CheckedChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TxtSam_LUDPPort_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub RadioButtonTCPServer_CheckedChanged_1(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TxtSam_APN_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtSam_APN.TextChanged

    End Sub

    Private Sub RadioButtonLanvevo_CheckedChanged_1(sender As System.Object, e As System.EventArgs) Handles RadioButtonLanvevo.CheckedChanged

    End Sub

    Private Sub RadioButtonGSM_CheckedChanged_1(sender As System.Object, e As System.EventArgs) Handles RadioButtonGSM.CheckedChanged

    End Sub

    Private Sub RadioButtonModem_CheckedChanged_1(sender As System.Object, e As System.EventArgs) Handles RadioButtonModem.CheckedChanged

    End Sub

    Private Sub ChkLogModem_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkLogModem.CheckedChanged

    End Sub

    Private Sub TxtSam_DDNSAgent_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtSam_DDNSAgent.TextChanged

    End Sub

    Private Sub Label24_Click(sender As System.Object, e As System.EventArgs) Handles Label24.Click

    End Sub

End Class
