''' <summary>The Parameters window (frmFullParameters) against the unit stand-ins.</summary>
Public Class ParametersTests

    ''' <summary>
    ''' CloseAll runs before every test, so windows left open by an earlier test do not carry over.
    ''' </summary>
    Public Sub New()
        CloseAll()
    End Sub

    Private Shared Function OpenParameters() As Global.SAMTERMINAL.frmFullParameters
        Dim p = Forms.frmFullParameters
        p.Show()
        Return p
    End Function

    ''' <summary>
    ''' Clicks inside a MessageBoxes scope and pumps for 300 ms so the click's work can finish. It
    ''' returns the text of every message box seen in that time, which lets tests require exactly
    ''' one box or a given message.
    ''' </summary>
    Private Shared Function Click(button As Button) As List(Of String)
        Using boxes As New MessageBoxes
            button.PerformClick()
            Pump(300)
            Return boxes.Seen
        End Using
    End Function

    <Fact>
    Public Sub Read_OverCom_FillsTheFormAndDecryptsTheLoginPassword()
        Dim sam = OpenMain(SERIAL3)
        Dim p = OpenParameters()
        ' Logs in first so that the Read that follows also returns the login fields.
        Assert.Equal("SUCCESSFUL", sam.ask_string1("AT$LOGIN=2,admin,secret", "$LOGIN: "))
        ' Modes other than the form's: Read checks their radio buttons, and Write sends them back.
        sam.ask_string1("AT$PARAMETERS=TCPMODE=1,SAMMODE=2", "Saved")
        Click(p.CmdRead)
        Assert.True(p.RadioButtonTCPClient.Checked AndAlso p.RadioButtonGSM.Checked)
        Assert.False(p.RadioButtonTCPServer.Checked OrElse p.RadioButtonModem.Checked)
        Assert.Equal("telstra.internet", p.TxtSam_APN.Text)
        Assert.Equal("11111", p.TxtSam_LTCPPort.Text)
        Assert.Equal("60", p.TxtSam_DNSTTL.Text)
        Assert.True(p.ChkLogin.Checked)
        Assert.Equal("admin", p.TxtNewLoginUsername.Text)
        ' The decrypted password is padded with Chr(0) characters, as in the datalen16 round trip,
        ' so they are trimmed before comparing.
        Assert.Equal("secret", p.TxtNewLoginPassword.Text.TrimEnd(Chr(0)))
        ' The window's terminal mirrors the main one.
        Assert.True(WaitFor(Function() p.TxtTerm.Text = sam.TxtTerm.Text AndAlso p.TxtTerm.Text.Contains("$LOGIN: 1,admin,")))
        Click(p.CmdUpdate)
        ' Update wrote back the modes that Read picked up from the radio buttons, so the unit
        ' still reports 1 and 2.
        Assert.Equal("1", sam.ask_string1("AT$PARAMETERS?", "TCPMODE: "))
        Assert.Equal("2", sam.ask_string1("AT$PARAMETERS?", "SAMMODE: "))
        ' Puts the modes back to 0 and 1 so that the tests that follow start from the same unit
        ' state.
        sam.ask_string1("AT$PARAMETERS=TCPMODE=0,SAMMODE=1", "Saved")
        LogOut(sam)
        p.Close()
        sam.Close()
    End Sub

    <Fact>
    Public Sub Write_OverUdp_ThenReadBack_AndTheLoginChangeTakesEffect()
        Dim p = OpenParameters()
        p.RadioButtonUDP.Checked = True
        p.TxtSam_IP.Text = "127.0.0.5"
        Click(p.CmdRead)
        Assert.Equal("telstra.internet", p.TxtSam_APN.Text)
        p.TxtSam_APN.Text = "test.apn"
        p.TxtSam_PDNSIP.Text = "10.1.2.3"
        p.TxtSam_Dial2.Text = "0398765432"
        Click(p.CmdUpdate)
        ' The parameter save is already shown when Click returns, but the login save can arrive
        ' later, so it is polled.
        Assert.Contains("Saved parameters to flash...", Forms.frmSam.TxtTerm.Text)
        Assert.True(WaitFor(Function() Forms.frmSam.TxtTerm.Text.Contains("$LOGIN: Saved login settings to flash...")))
        ' Emptying the fields first proves that the values after the next Read come from the unit.
        p.CmdClear.PerformClick()
        Assert.Equal("", p.TxtSam_APN.Text)
        Click(p.CmdRead)
        Assert.Equal("test.apn", p.TxtSam_APN.Text)
        Assert.Equal("10.1.2.3", p.TxtSam_PDNSIP.Text)
        Assert.Equal("0398765432", p.TxtSam_Dial2.Text)

        ' A login change: the unit then asks for the new password, and LogIn with it works.
        p.ChkLogin.Checked = True
        p.TxtNewLoginUsername.Text = "tech"
        p.TxtNewLoginPassword.Text = Chr(233) & "pw1"
        p.TxtLoginPassword.Text = ""
        Click(p.CmdUpdate)
        ' The terminal is cleared so that "Required Login" can only come from this Read.
        Forms.frmSam.TxtTerm.Text = ""
        Click(p.CmdRead)
        Assert.Contains("Required Login", Forms.frmSam.TxtTerm.Text)
        p.TabControl1.SelectedTab = p.TabPage2
        p.TxtLoginUsername.Text = "tech"
        ' Chr(233) is a character of code 128 or more, the same case Datalen16_RoundTrip covers
        ' for the password encryption.
        p.TxtLoginPassword.Text = Chr(233) & "pw1"
        Click(p.CmdLogIn)
        Assert.True(WaitFor(Function() Forms.frmSam.TxtTerm.Text.Contains("$LOGIN: SUCCESSFUL")))
        ' The APN is emptied so that only a successful Read after the new login can refill it.
        p.TxtSam_APN.Text = ""
        Click(p.CmdRead)
        Assert.Equal("test.apn", p.TxtSam_APN.Text)
        p.Close()
    End Sub

    <Fact>
    Public Sub TcpAndCsd_ConnectReadResetAndDisconnect()
        Dim sam = OpenMain(SERIAL2)
        Dim p = OpenParameters()
        p.RadioButtonTCP.Checked = True
        ' In TCP mode Read stays disabled until CmdConnectTCP has made a connection.
        Assert.False(p.CmdRead.Enabled)
        p.TxtSam_IP.Text = "127.0.0.2"
        p.CmdConnectTCP.PerformClick()
        ' Connecting completes asynchronously, and CmdDisconnectTCP becoming visible is the sign
        ' that it has.
        Assert.True(WaitFor(Function() p.CmdDisconnectTCP.Visible), "connected")
        Assert.True(p.CmdRead.Enabled)
        Click(p.CmdRead)
        Assert.Equal("22222", p.TxtSam_RUDPPort.Text)
        sam.TxtTerm.Text = ""
        p.txtSend.Text = "AT"
        ' Reset leaves txtSend unchanged, and the OK it produces is shown in the main window's
        ' terminal.
        p.CmdReset.PerformClick()
        Assert.Equal("AT", p.txtSend.Text)
        Assert.True(WaitFor(Function() sam.TxtTerm.Text.Contains("OK")))

        p.RadioButtonCSD.Checked = True
        ' Choosing CSD drops the TCP link. The TCP and CSD status strips use differently cased
        ' texts, and each assert matches its own exactly.
        Assert.True(WaitFor(Function() p.StatusStripTCP.Text = " Not Connect "))
        Assert.True(p.CmdDialNo.Visible AndAlso Not p.CmdRead.Enabled)
        p.TxtSam_Dialno.Text = "0412345678"
        p.CmdDialNo.PerformClick()
        ' Dialling switches the unit into remote AT mode, which is what lets the Read below return
        ' an APN.
        Assert.Contains("Switched Remote AT Command Mode", sam.TxtTerm.Text)
        p.TxtSam_APN.Text = ""
        Click(p.CmdRead)
        Assert.NotEqual("", p.TxtSam_APN.Text)
        p.CmdDisconnect.PerformClick()
        Assert.True(p.CmdDialNo.Visible AndAlso Not p.CmdRead.Enabled)
        Assert.Equal(" Not connect ", p.StatusStripCSD.Text)
        p.CmdExit.PerformClick()
        ' Exit disposes the window rather than only hiding it.
        Assert.True(p.IsDisposed)
        sam.Close()
    End Sub

    <Fact>
    Public Sub Sms_ReadsParametersAndChecksNumberAndLength()
        Dim sam = OpenMain(SERIAL2)
        Dim p = OpenParameters()
        ' A send that fails (the port is closed) is reported, and Send can be used again.
        sam.CmdClose.PerformClick()
        p.txtSend.Text = "AT"
        Assert.Single(Click(p.CmdSend))
        Assert.True(p.CmdSend.Enabled)
        sam.CmdOpen.PerformClick()

        p.RadioButtonSMS.Checked = True
        p.TxtSam_Phoneno.Text = "041234"
        ' A 6-digit number is rejected with this one message.
        Assert.Equal({"Invalid phone number!"}, Click(p.CmdRead))
        p.TxtSam_Phoneno.Text = "0412345678"
        ' The defaults carry a different APN from the unit's, which shows the field was filled
        ' locally.
        p.CmdDefault.PerformClick()
        Assert.Equal("telstra.extranet", p.TxtSam_APN.Text)
        p.TxtSam_APN.Text = New String("a"c, 120)
        ' The 120-character APN together with the other parameters goes past the 140-byte limit of
        ' one message.
        Assert.Contains("Parameters too long! [over 140 bytes limit]", Click(p.CmdUpdate))
        p.TxtSam_APN.Text = "sms.apn"
        Click(p.CmdUpdate)
        Assert.True(WaitFor(Function() sam.TxtTerm.Text.Contains("Saved parameters to flash...")))
        p.TxtSam_APN.Text = ""
        Click(p.CmdRead)
        Assert.Equal("sms.apn", p.TxtSam_APN.Text)

        ' Exit pressed before the message goes out (the modem has answered AT+CMGF): no SMS is sent.
        sam.TxtTerm.Text = ""
        ' OnTick runs while the scope pumps. As soon as the modem's OK appears, it presses Exit
        ' partway through the send.
        Using boxes As New MessageBoxes With {.OnTick = Sub()
                                                             If Not p.IsDisposed AndAlso sam.TxtTerm.Text.Contains("OK") Then p.CmdExit.PerformClick()
                                                         End Sub}
            p.CmdUpdate.PerformClick()
            Pump(1500)
        End Using
        Assert.True(p.IsDisposed)
        ' With no +CMGS reply, the message was never submitted.
        Assert.DoesNotContain("+CMGS:", sam.TxtTerm.Text)
        ' Ends the message the modem still waits for, and takes its answer off the line.
        sam.SamSerialPort.Write(ChrW(26))
        Assert.True(WaitFor(Function() sam.TxtTerm.Text.Contains("+CMT:")))
        sam.Close()
    End Sub
End Class
