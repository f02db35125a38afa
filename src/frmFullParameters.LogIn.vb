Partial Public Class frmFullParameters
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtSam_RTCPPort As System.Windows.Forms.TextBox

    Private Sub CmdLogIn_Click(sender As System.Object, e As System.EventArgs) Handles CmdLogIn.Click
        Dim RecData(200) As Byte 'UDP Server Socket Receive Buffer

        Dim LoginComplete As Boolean
        Dim RXstring As String
        Dim StrValue As String
        Dim UDPString As String
        Dim ks1 As String
        Dim ks2 As String
        Dim Loginvar1 As String
        Dim Loginvar2 As String
        Dim Loginvar2b As String
        Dim Loginvar3 As Long
        Dim Loginvar3b As Long
        Dim Loginvar2c As UInt32
        Dim Loginvar3c As UInt32

        Dim DBIPURL As String
        Dim DBUsername As String
        Dim DBPassword As String

        On Error Resume Next
        CmdLogIn.Enabled = False

        If ((Len(TxtLoginUsername.Text) = 0) Or (Len(TxtLoginPassword.Text) = 0)) And (RadioButtonCOM.Checked = True) Then
            If DataBaseEnable = True Then
                Call Load_Credential_By_IMEI(DBIPURL, DBUsername, DBPassword, TxtLoginUsername.Text, TxtLoginPassword.Text)
            End If
        End If
        'Get Login Username and password from database if sam is connected by TCP/IP or UDP
        If ((Len(TxtLoginUsername.Text) = 0) Or (Len(TxtLoginPassword.Text) = 0)) And ((RadioButtonTCP.Checked = True) Or (RadioButtonUDP.Checked = True)) Then
            If DataBaseEnable = True Then
                Call Load_Credential_By_IP(TxtSam_IP.Text, DBIPURL, DBUsername, DBPassword, TxtLoginUsername.Text, TxtLoginPassword.Text)
            End If
        End If
        'AT$LOGIN=0 - Disable Login
        'AT$LOGIN=1,"Username","Password" -Set Login. Username,Password
        'AT$LOGIN=2 Login
        Loginvar1 = "AT$LOGIN=2,,"
        If RadioButtonTCP.Checked = True Then
            If TCPClientSocket.Connected = True Then
                RXstring = asktcp_string1(Loginvar1, "$LOGIN: ")
                If Len(RXstring) > 0 Then
                    Loginvar2 = Mid(RXstring, 1, InStr(RXstring, ",") - 1)
                    If Len(Loginvar2) > 9 Then Loginvar2 = Mid(Loginvar2, Len(Loginvar2) - 9 + 1)
                    Loginvar2b = CLng(Loginvar2)
                    Loginvar2c = CUInt(Loginvar2b)
                    RXstring = Mid(RXstring, InStr(RXstring, ",") + 1)
                    Loginvar3 = Mid(RXstring, 1).TrimEnd(vbCr, vbLf)
                    Loginvar3b = CLng(Loginvar3)
                    Loginvar3c = CUInt(Loginvar3b)

                    Call K_encipher(Loginvar3c, Loginvar2c, TxtLoginPassword.Text)

                    Loginvar1 = "AT$LOGIN=2," & Loginvar3c.ToString & "," & Loginvar2c.ToString & "," & TxtLoginUsername.Text
                    RXstring = asktcp_string1(Loginvar1, "$LOGIN: ")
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

            If IsAddressValid(TxtSam_IP.Text) = False Then TxtSam_IP.Text = resolvehostname(TxtSam_IP.Text)
            If Len(TxtSam_IP.Text) < 7 Then
                MsgBox("Invalid IP addresss", MsgBoxStyle.Exclamation, APP)
                CmdLogIn.Enabled = True
                Exit Sub
            End If
            RXstring = askudp_string1(Loginvar1, "$LOGIN: ")
            If Len(RXstring) > 0 Then
                Loginvar2 = Mid(RXstring, 1, InStr(RXstring, ",") - 1)
                If Len(Loginvar2) > 9 Then Loginvar2 = Mid(Loginvar2, Len(Loginvar2) - 9 + 1)
                Loginvar2b = CLng(Loginvar2)
                Loginvar2c = CUInt(Loginvar2b)
                RXstring = Mid(RXstring, InStr(RXstring, ",") + 1)
                Loginvar3 = Mid(RXstring, 1).TrimEnd(vbCr, vbLf)
                Loginvar3b = CLng(Loginvar3)
                Loginvar3c = CUInt(Loginvar3b)
                Call K_encipher(Loginvar3c, Loginvar2c, TxtLoginPassword.Text)
                Loginvar1 = "AT$LOGIN=2," & Loginvar3c.ToString & "," & Loginvar2c.ToString & "," & TxtLoginUsername.Text
                RXstring = askudp_string1(Loginvar1, "$LOGIN: ")
                If (StrComp(Mid(RXstring, 1, 10), "SUCCESSFUL", vbTextCompare) = 0) Then
                    LoginComplete = True
                End If
            End If
        End If
        '========================================================================CSD
        If RadioButtonCSD.Checked = True Then

            RXstring = frmSam.ask_string1(Loginvar1, "$LOGIN: ")
            If Len(RXstring) > 0 Then
                Loginvar2 = Mid(RXstring, 1, InStr(RXstring, ",") - 1)
                If Len(Loginvar2) > 9 Then Loginvar2 = Mid(Loginvar2, Len(Loginvar2) - 9 + 1)
                Loginvar2b = CLng(Loginvar2)
                Loginvar2c = CUInt(Loginvar2b)
                RXstring = Mid(RXstring, InStr(RXstring, ",") + 1)
                Loginvar3 = Mid(RXstring, 1).TrimEnd(vbCr, vbLf)
                Loginvar3b = CLng(Loginvar3)
                Loginvar3c = CUInt(Loginvar3b)
                Call K_encipher(Loginvar3c, Loginvar2c, TxtLoginPassword.Text)

                Loginvar1 = "AT$LOGIN=2," & Loginvar3c.ToString & "," & Loginvar2c.ToString & "," & TxtLoginUsername.Text
                RXstring = frmSam.ask_string1(Loginvar1, "$LOGIN: ")
                If (StrComp(Mid(RXstring, 1, 10), "SUCCESSFUL", vbTextCompare) = 0) Then
                    LoginComplete = True
                End If
            End If
        End If
        '=========================================================================COM
        If RadioButtonCOM.Checked = True Then

            Loginvar1 = "AT$LOGIN=2," & TxtLoginUsername.Text & "," & TxtLoginPassword.Text
            RXstring = frmSam.ask_string1(Loginvar1, "$LOGIN: SUCCESSFU")
            If Len(RXstring) > 0 Then
                LoginComplete = True
            End If
        End If
        '=============================================================================

        If RadioButtonSMS.Checked = True Then
            frmSam.SamSerialPort.Write("AT+CMGF=1;+CNMI=2,2" & vbCrLf)
            'AT+CMGF=1
            '+CNMI=2,2
            '>AT$LOGIN=2,username,password
            delay1(1)
            If send_sms(Loginvar1, TxtSam_Phoneno.Text) = True Then
                timer100ms = 150  '15s timer for receiving reply
                UARTInbuff = ""
                LoginComplete = False
            End If
            Do Until LoginComplete = True Or timer100ms = 0 Or cancelform = True
                Application.DoEvents()
                If InStr(UARTInbuff, vbLf) <> 0 Then
                    UDPString = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                    UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                    If StrComp(Mid(UDPString, 1, 8), "$LOGIN: ", vbTextCompare) = 0 Then
                        RXstring = Mid(UDPString, 9)
                        If Len(RXstring) > 0 Then
                            Loginvar2 = Mid(RXstring, 1, InStr(RXstring, ",") - 1)
                            If Len(Loginvar2) > 9 Then Loginvar2 = Mid(Loginvar2, Len(Loginvar2) - 9 + 1)
                            Loginvar2b = CLng(Loginvar2)
                            Loginvar2c = CUInt(Loginvar2b)
                            RXstring = Mid(RXstring, InStr(RXstring, ",") + 1)
                            Loginvar3 = Mid(RXstring, 1).TrimEnd(vbCr, vbLf)
                            Loginvar3b = CLng(Loginvar3)
                            Loginvar3c = CUInt(Loginvar3b)
                            Call K_encipher(Loginvar3c, Loginvar2c, TxtLoginPassword.Text)
                            Loginvar1 = "AT$LOGIN=2," & Loginvar3c.ToString & "," & Loginvar2c.ToString & "," & TxtLoginUsername.Text
                            '========================================================================================SMS Loop
                            If send_sms(Loginvar1, TxtSam_Phoneno.Text) = True Then
                                Do Until LoginComplete = True Or timer100ms = 0 Or cancelform = True
                                    Application.DoEvents()
                                    If InStr(UARTInbuff, vbLf) <> 0 Then
                                        UDPString = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                                        UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                                        If StrComp(Mid(UDPString, 1, 8), "$LOGIN: ", vbTextCompare) = 0 Then
                                            RXstring = Mid(UDPString, 9)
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


    Private Sub UpdateLogin()
        'AT$LOGIN=0 - Disable Login
        'AT$LOGIN=1,"Username","Password" -Set Login. Username,Password
        'AT$LOGIN=2 Login

        Dim RecData(200) As Byte 'UDP Server Socket Receive Buffer

        Dim LoginComplete As Boolean
        Dim RXstring As String
        Dim StrValue As String
        Dim UDPString As String
        Dim ks1 As String
        Dim loginvar3 As String
        Dim Loginvar4 As String
        Dim loginvar5 As String
        Dim Loginvar6 As String

        Dim loginvar7(16) As Byte
        Dim Byte1 As Byte
        Dim Byte2 As Byte
        Dim StrLen1 As Byte
        Dim Hex1 As String
        Dim Hex2 As String
        Dim bTen1 As Byte
        Dim bOne1 As Byte
        Dim i1 As Integer
        Dim w1 As UInt32
        Dim x1 As UInt32
        Dim y1 As UInt32
        Dim z1 As UInt32

        On Error Resume Next
        If RadioButtonCOM.Checked = False Then
            Select Case MessageBox.Show("Confirm change of login settings", "Change Login", MessageBoxButtons.YesNo)

                Case Windows.Forms.DialogResult.No
                    Exit Sub

                Case Windows.Forms.DialogResult.Yes


            End Select
        End If

        If ChkLogin.Checked = True And (TxtNewLoginUsername.Text = "" Or TxtNewLoginPassword.Text = "") Then
            Select Case MessageBox.Show("Username and Password must not be blank", "Change Login", MessageBoxButtons.OK)
            End Select
            Exit Sub
        End If
        'AT$LOGIN=0 - Disable Login
        'AT$LOGIN=1,"Username","Password" -Set Login. Username,Password
        'AT$LOGIN=2 Login
        If ChkLogin.Checked = True Then loginvar3 = "1" Else loginvar3 = "0"
        If RadioButtonCOM.Checked = True Then
            loginvar5 = "AT$LOGIN=" & loginvar3 & "," & TxtNewLoginUsername.Text & "," & TxtNewLoginPassword.Text
        Else
            StrLen1 = CByte(Len(TxtNewLoginPassword.Text))
            If StrLen1 >= 16 Then
                Loginvar4 = Mid(TxtNewLoginPassword.Text, 1, 16)
            Else
                Loginvar4 = TxtNewLoginPassword.Text
                StrLen1 = CByte(16 - StrLen1)
                For bOne1 = 1 To StrLen1
                    Loginvar4 = Loginvar4 & vbNullChar
                Next
            End If
            i1 = CInt(CRC16B(Loginvar4))
            Byte2 = CByte(i1 Mod 256)
            Byte1 = CByte(i1 \ 256 Mod 256)
            w1 = CUInt(Asc(Mid(Loginvar4, 1, 1)) * 16777216L + Asc(Mid(Loginvar4, 2, 1)) * 65536 + Asc(Mid(Loginvar4, 3, 1)) * 256 + Asc(Mid(Loginvar4, 4, 1)))
            x1 = CUInt(Asc(Mid(Loginvar4, 5, 1)) * 16777216L + Asc(Mid(Loginvar4, 6, 1)) * 65536 + Asc(Mid(Loginvar4, 7, 1)) * 256 + Asc(Mid(Loginvar4, 8, 1)))
            y1 = CUInt(Asc(Mid(Loginvar4, 9, 1)) * 16777216L + Asc(Mid(Loginvar4, 10, 1)) * 65536 + Asc(Mid(Loginvar4, 11, 1)) * 256 + Asc(Mid(Loginvar4, 12, 1)))
            z1 = CUInt(Asc(Mid(Loginvar4, 13, 1)) * 16777216L + Asc(Mid(Loginvar4, 14, 1)) * 65536 + Asc(Mid(Loginvar4, 15, 1)) * 256 + Asc(Mid(Loginvar4, 16, 1)))
            Call K_encipher(w1, x1, TxtLoginPassword.Text)
            Call K_encipher(y1, z1, TxtLoginPassword.Text)

            Loginvar6 = Hex(w1)
            Do Until Len(loginvar6) >= 8
                loginvar6 = "0" & loginvar6
            Loop
            Loginvar4 = loginvar6

            loginvar6 = Hex(x1)
            Do Until Len(loginvar6) >= 8
                loginvar6 = "0" & loginvar6
            Loop
            Loginvar4 = Loginvar4 & loginvar6

            loginvar6 = Hex(y1)
            Do Until Len(loginvar6) >= 8
                loginvar6 = "0" & loginvar6
            Loop
            Loginvar4 = Loginvar4 & loginvar6

            loginvar6 = Hex(z1)
            Do Until Len(loginvar6) >= 8
                loginvar6 = "0" & loginvar6
            Loop
            Loginvar4 = Loginvar4 & loginvar6

            loginvar6 = Hex(Byte1)
            Do Until Len(loginvar6) >= 2
                loginvar6 = "0" & loginvar6
            Loop
            Loginvar4 = Loginvar4 & loginvar6

            loginvar6 = Hex(Byte2)
            Do Until Len(loginvar6) >= 2
                loginvar6 = "0" & loginvar6
            Loop

            Loginvar4 = Loginvar4 & loginvar6 & "0000"
            loginvar5 = "AT$LOGIN=" & loginvar3 & "," & TxtNewLoginUsername.Text & "," & Loginvar4
        End If
        If RadioButtonTCP.Checked = True Then
            If TCPClientSocket.Connected = True Then
                RXstring = asktcp_string1(loginvar5, "$LOGIN: ")
                If Len(RXstring) > 0 Then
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

            If IsAddressValid(TxtSam_IP.Text) = False Then TxtSam_IP.Text = resolvehostname(TxtSam_IP.Text)
            If Len(TxtSam_IP.Text) < 7 Then
                MsgBox("Invalid IP addresss", MsgBoxStyle.Exclamation, APP)
                Exit Sub
            End If
            RXstring = askudp_string1(loginvar5, "$LOGIN: ")
            If Len(RXstring) > 0 Then
                If StrComp(Mid(RXstring, 1, 32), "Saved login settings to flash...", vbTextCompare) = 0 Then
                    TxtLoginPassword.Text = TxtNewLoginPassword.Text
                End If
            End If
        End If
        '========================================================================CSD/UART
        If RadioButtonCSD.Checked = True Or RadioButtonCOM.Checked = True Then
            RXstring = frmSam.ask_string1(loginvar5, "$LOGIN: ")
            If Len(RXstring) > 0 Then
                If StrComp(Mid(RXstring, 1, 32), "Saved login settings to flash...", vbTextCompare) = 0 Then
                    TxtLoginPassword.Text = TxtNewLoginPassword.Text
                End If
            End If
        End If

        If RadioButtonSMS.Checked = True Then
            frmSam.SamSerialPort.Write("AT+CMGF=1;+CNMI=2,2" & vbCrLf)
            'AT+CMGF=1
            '+CNMI=2,2
            '>AT$LOGIN=2,username,password
            delay1(1)
            If send_sms(loginvar5, TxtSam_Phoneno.Text) = True Then
                timer100ms = 150  '15s timer for receiving reply
                UARTInbuff = ""
                LoginComplete = False
            End If
            Do Until LoginComplete = True Or timer100ms = 0 Or cancelform = True
                Application.DoEvents()
                If InStr(UARTInbuff, vbLf) <> 0 Then
                    UDPString = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                    UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                    If StrComp(Mid(UDPString, 1, 8), "$LOGIN: ", vbTextCompare) = 0 Then
                        RXstring = Mid(UDPString, 9)
                        If StrComp(Mid(RXstring, 1, 32), "Saved login settings to flash...", vbTextCompare) = 0 Then
                            TxtLoginPassword.Text = TxtNewLoginPassword.Text
                            LoginComplete = True
                        End If
                    End If
                End If
            Loop
        End If

    End Sub

    Private Sub Decrypt_String_Len16(ByRef enstring, ByRef string16, ByRef passkey)
        'OUtput from SAM EEPROM is the original encrypted string into AES, therefore simply decrypt it without appending of 0000
        Dim Data16(16) As Byte 'Inputbytes 1-16 of a string
        Dim ByteX As Byte 'ASCII value from 0 (Hex 30( to F (Hex 46)
        Dim ByteY As Byte
        Dim ByteArray0(16) As Byte 'A 16 byte array for holding data to be encipher or to be deciphered.
        Dim LenB As Byte
        Dim MyNumber As UInt32
        Dim KeyNumberA As UInt32
        Dim KeyNumberB As UInt32
        Dim DataX As UInt32
        Dim DataY As UInt32 'Used in K_Encipher
        Dim MyNumberL As UInt32
        Dim MyNumberH As UInt32
        Dim KeyNumberAL As UInt32
        Dim KeyNumberBL As UInt32
        Dim KeyNumberAH As UInt32
        Dim KeyNumberBH As UInt32

        On Error Resume Next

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
        KeyNumberA = CUInt(CLng(ByteArray0(4)) * 16777216 + CLng(ByteArray0(5)) * 65536 + CLng(ByteArray0(6)) * 256 + CLng(ByteArray0(7)) And 4294967295)
        MyNumberL = CUInt(CLng(ByteArray0(8)) * 16777216 + CLng(ByteArray0(9)) * 65536 + CLng(ByteArray0(10)) * 256 + CLng(ByteArray0(11)) And 4294967295)
        KeyNumberAL = CUInt(CLng(ByteArray0(12)) * 16777216 + CLng(ByteArray0(13)) * 65536 + CLng(ByteArray0(14)) * 256 + CLng(ByteArray0(15)) And 4294967295)

        'reverse of AES Encipher using a Weaker 32 bit encryption the Linear transformation of TEA.
        Call DB_decipher(MyNumber, KeyNumberA, passkey)
        Call DB_decipher(MyNumberL, KeyNumberAL, passkey)

        KeyNumberB = MyNumber
        KeyNumberBL = MyNumberL
        'Transfer result back to ByteArray0
        ByteArray0(0) = CByte(KeyNumberB \ 16777216)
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
        For LenB = 0 To 15
            string16 = string16 & Chr(ByteArray0(LenB))
        Next
    End Sub

    Private Sub TxtSam_RTCPPort_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub RadioButtonTCPClient_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonTCPClient.CheckedChanged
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
