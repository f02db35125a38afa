''' <summary>The main window's serial terminal and the login, against the unit stand-ins.</summary>
Public Class UnitLinkTests

    ''' <summary>
    ''' Every test closes leftover windows first.
    ''' </summary>
    Public Sub New()
        CloseAll()
    End Sub

    <Fact>
    Public Sub SerialTerminal_AskString1AndAskString2ThroughThePty()
        Dim sam = OpenMain(SERIAL3)
        ' ask_string1 returns the part of the reply after the given prefix.
        Assert.Equal("SUCCESSFUL", sam.ask_string1("AT$LOGIN=2,admin,secret", "$LOGIN: "))
        ' ask_string2 takes a character count, here 15, the length of the expected reply.
        Assert.Equal("356938035643803", sam.ask_string2("AT$CGSN", 15))
        Assert.Contains("$LOGIN: SUCCESSFUL", sam.TxtTerm.Text)
        ' The reply may still sit in UARTInbuff and not yet be on screen, so both places are
        ' searched.
        Assert.Contains("356938035643803", Global.SAMTERMINAL.module1.UARTInbuff & sam.TxtTerm.Text)
        Assert.Equal("FAILED", sam.ask_string1("AT$LOGIN=2,admin,wrong", "$LOGIN: "))
        LogOut(sam)
        sam.Close()
    End Sub

    <Fact>
    Public Sub FirmwareWindow_LoginOverComAndUdp()
        Dim sam = OpenMain(SERIAL3)
        Dim dota = Forms.frmDota
        dota.Show()
        dota.TxtLoginUsername.Text = "admin"
        dota.TxtLoginPassword.Text = "secret"
        dota.CmdLogIn.PerformClick()
        ' LogIn is disabled after a successful login and enabled again after a failed one.
        Assert.False(dota.CmdLogIn.Enabled)
        Assert.Contains("$LOGIN: SUCCESSFUL", sam.TxtTerm.Text)

        dota.RadioButtonUDP.Checked = True
        dota.TxtSam_IP.Text = "127.0.0.3"
        sam.TxtTerm.Text = ""
        dota.TxtLoginPassword.Text = "wrong"
        dota.CmdLogIn.PerformClick()
        Assert.True(dota.CmdLogIn.Enabled)
        ' UDP replies arrive asynchronously and so are polled, while the COM login result was
        ' already on screen.
        Assert.True(WaitFor(Function() sam.TxtTerm.Text.Contains("$LOGIN: FAILED")))
        dota.TxtLoginPassword.Text = "secret"
        dota.CmdLogIn.PerformClick()
        Assert.False(dota.CmdLogIn.Enabled)
        Assert.True(WaitFor(Function() sam.TxtTerm.Text.Contains("$LOGIN: SUCCESSFUL")))
        dota.Close()
        LogOut(sam)
        sam.Close()
    End Sub
End Class
