''' <summary>The AT Command window (frmAT) against the unit stand-ins.</summary>
Public Class ATCommandTests

    Public Sub New()
        ' xUnit builds a new instance of the class for each Fact, so every test starts with all
        ' forms closed.
        CloseAll()
    End Sub

    Private Shared Function OpenAT() As Global.SAMTERMINAL.frmAT
        Dim at = Forms.frmAT
        at.Show()
        Return at
    End Function

    Private Shared Function Send(at As Global.SAMTERMINAL.frmAT, command As String) As String
        Forms.frmSam.TxtTerm.Text = ""
        at.txtSend.Text = command
        at.CmdSend.PerformClick()
        ' The terminal is cleared first so the wait only matches this command's OK; the result of
        ' WaitFor is ignored, so after 3 s the text is returned anyway and the caller's assertion
        ' decides.
        WaitFor(Function() Forms.frmSam.TxtTerm.Text.Contains("OK"), 3000)
        Return Forms.frmSam.TxtTerm.Text
    End Function

    <Fact>
    Public Sub AccessMethod_ShowsTheControlsOfTheChosenMethod()
        Dim at = OpenAT()
        Assert.True(at.CmdLogIn.Enabled)
        at.RadioButtonTCP.Checked = True
        Assert.True(at.TxtSam_IP.Visible AndAlso at.CmdConnectTCP.Visible AndAlso at.CmdConnectTCP.Enabled)
        Assert.False(at.CmdLogIn.Enabled)
        Assert.False(at.CmdStartDisplaySignal.Enabled)
        at.RadioButtonUDP.Checked = True
        Assert.True(at.TxtSam_IP.Visible AndAlso at.CmdLogIn.Enabled AndAlso at.CmdStartDisplaySignal.Enabled)
        Assert.False(at.CmdConnectTCP.Visible)
        at.RadioButtonCSD.Checked = True
        Assert.True(at.TxtSam_Dialno.Visible AndAlso at.CmdDialNo.Visible AndAlso at.CmdDialNo.Enabled)
        Assert.False(at.TxtSam_IP.Visible OrElse at.CmdLogIn.Enabled OrElse at.CmdStartDisplaySignal.Enabled)
        at.RadioButtonSMS.Checked = True
        Assert.True(at.TxtSam_Phoneno.Visible AndAlso at.LblPhone.Visible AndAlso at.CmdLogIn.Enabled)
        Assert.False(at.TxtSam_Dialno.Visible OrElse at.CmdDialNo.Visible)
        at.RadioButtonCOM.Checked = True
        Assert.False(at.TxtSam_Phoneno.Visible OrElse at.TxtSam_IP.Visible)
        at.Close()
    End Sub

    <Fact>
    Public Sub Send_OverComUdpAndTcp_ShowsTheReply()
        Dim sam = OpenMain(SERIAL2)
        Dim at = OpenAT()
        Assert.Contains("EC21", Send(at, "AT+CGMM"))
        at.RadioButtonUDP.Checked = True
        at.TxtSam_IP.Text = "127.0.0.4"
        Assert.Contains("356938035643804", Send(at, "AT$CGSN"))
        at.RadioButtonTCP.Checked = True
        at.TxtSam_IP.Text = "127.0.0.3"
        at.CmdConnectTCP.PerformClick()
        Assert.True(WaitFor(Function() at.CmdDisconnectTCP.Visible))
        Assert.Equal(" Connected ", at.StatusStripTCP.Text)
        Assert.Contains("+CSQ: 19,0", Send(at, "AT+CSQ"))
        at.CmdDisconnectTCP.PerformClick()
        Assert.True(WaitFor(Function() at.CmdConnectTCP.Visible))
        Assert.Equal(" Not Connect ", at.StatusStripTCP.Text)

        ' A send that fails (the port is closed) is reported, and Send can be used again.
        sam.CmdClose.PerformClick()
        at.RadioButtonCOM.Checked = True
        Using boxes As New MessageBoxes
            at.CmdSend.PerformClick()
            ' With the serial port closed, one failed send shows exactly one message box, and the
            ' button must come back enabled.
            Assert.True(WaitFor(Function() boxes.Seen.Count = 1))
        End Using
        Assert.True(at.CmdSend.Enabled)
        at.Close()
        sam.Close()
    End Sub

    <Fact>
    Public Sub Csd_DialSendLoginAndDisconnect()
        Dim sam = OpenMain(SERIAL3)
        Dim at = OpenAT()
        at.RadioButtonCSD.Checked = True
        at.TxtSam_Dialno.Text = "0412345678"
        at.CmdDialNo.PerformClick()
        ' This is checked straight after the click, so the dial (ATD, then ESC ESC ESC) has
        ' finished by the time PerformClick returns.
        Assert.Contains("Switched Remote AT Command Mode", sam.TxtTerm.Text)
        Assert.True(at.CmdDisconnect.Visible AndAlso at.CmdLogIn.Enabled)
        ' The unit answers unlogged AT$ commands with "Required Login" and no OK, so this Send
        ' waits its full 3 s.
        Assert.Contains("Required Login", Send(at, "AT$PARAMETERS?"))
        at.TxtLoginUsername.Text = "admin"
        at.TxtLoginPassword.Text = "secret"
        sam.TxtTerm.Text = ""
        at.CmdLogIn.PerformClick()
        Assert.Contains("$LOGIN: SUCCESSFUL", sam.TxtTerm.Text)
        Assert.Contains("SAMMODE: 1", Send(at, "AT$PARAMETERS?"))
        at.CmdDisconnect.PerformClick()
        Assert.True(at.CmdDialNo.Visible AndAlso at.CmdDialNo.Enabled)
        Assert.Equal(" Not connect ", at.StatusStripCSD.Text)
        ' A call that does not connect is hung up (ATH) and the controls return to dialling.
        at.TxtSam_Dialno.Text = ""
        at.CmdDialNo.PerformClick()
        Assert.True(at.CmdDialNo.Enabled AndAlso Not at.CmdHangUp.Visible)
        Assert.Equal(" Not connect ", at.StatusStripCSD.Text)
        at.Close()
        sam.Close()
    End Sub

    <Fact>
    Public Sub Login_OverComTcpUdpAndSms()
        Dim sam = OpenMain(SERIAL3)
        Dim at = OpenAT()
        at.TxtLoginUsername.Text = "admin"
        at.TxtLoginPassword.Text = "secret"
        at.CmdLogIn.PerformClick()
        Assert.Contains("$LOGIN: SUCCESSFUL", sam.TxtTerm.Text)

        at.RadioButtonUDP.Checked = True
        at.TxtSam_IP.Text = "127.0.0.3"
        sam.TxtTerm.Text = ""
        ' Over UDP, the wrong password must give FAILED before the right one is tried on the same
        ' unit.
        at.TxtLoginPassword.Text = "wrong"
        at.CmdLogIn.PerformClick()
        Assert.True(WaitFor(Function() sam.TxtTerm.Text.Contains("$LOGIN: FAILED")))
        at.TxtLoginPassword.Text = "secret"
        at.CmdLogIn.PerformClick()
        Assert.True(WaitFor(Function() sam.TxtTerm.Text.Contains("$LOGIN: SUCCESSFUL")))

        at.RadioButtonTCP.Checked = True
        at.CmdConnectTCP.PerformClick()
        Assert.True(WaitFor(Function() at.CmdLogIn.Enabled))
        sam.TxtTerm.Text = ""
        at.CmdLogIn.PerformClick()
        Assert.True(WaitFor(Function() sam.TxtTerm.Text.Contains("$LOGIN: SUCCESSFUL")))

        at.RadioButtonSMS.Checked = True
        at.TxtSam_Phoneno.Text = "0412345678"
        sam.TxtTerm.Text = ""
        Dim sw = Diagnostics.Stopwatch.StartNew()
        ' The SMS session is not a serial line either, so login takes the challenge and its reply,
        ' each answered about 500 ms later as a +CMT; the click returns only after that, within 10
        ' s.
        at.CmdLogIn.PerformClick()
        Assert.Contains("$LOGIN: SUCCESSFUL", sam.TxtTerm.Text)
        Assert.InRange(sw.ElapsedMilliseconds, 0, 10000)
        at.Close()
        LogOut(sam)
        sam.Close()
    End Sub

    <Fact>
    Public Sub Sms_SendShowsTheUnitsAnswer()
        Dim sam = OpenMain(SERIAL2)
        Dim at = OpenAT()
        at.RadioButtonSMS.Checked = True
        at.TxtSam_Phoneno.Text = "0412345678"
        at.txtSend.Text = "AT$CGSN"
        at.CmdSend.PerformClick()
        ' The +CMT header carries back the number given to AT+CMGS, and the IMEI shows which unit
        ' answered.
        Assert.Contains("+CMT: ""0412345678""", sam.TxtTerm.Text)
        Assert.True(WaitFor(Function() sam.TxtTerm.Text.Contains("356938035643802")))
        at.Close()
        sam.Close()
    End Sub

    Private Shared Sub DisplaySignal(at As Global.SAMTERMINAL.frmAT)
        at.BandLabel.Text = ""
        at.NetworkLabel.Text = ""
        at.CmdStartDisplaySignal.PerformClick()
        ' BandLabel and NetworkLabel are cleared first, so the wait only passes on values from
        ' this run.
        Assert.True(WaitFor(Function() at.BandLabel.Text <> "" AndAlso at.NetworkLabel.Text <> "" AndAlso at.LblRSSI.Text.Contains("dBm"), 15000))
    End Sub

    <Fact>
    Public Sub SignalBar_QengLteOverCom_MoniWcdmaOverUdp_QengWcdmaRoamingOverTcp()
        Dim sam = OpenMain(SERIAL2)
        Dim at = OpenAT()
        DisplaySignal(at)
        Assert.Equal("Telstra - Home Network", at.NetworkLabel.Text)
        Assert.Contains("2600MHz", at.BandLabel.Text)
        Assert.Contains("0A1B2C3", at.CellIDLabel.Text)
        Assert.Contains("-95", at.SignalLabel.Text)
        Assert.Contains("-65dBm", at.LblRSSI.Text)
        Assert.False(at.txtOutput.Visible)
        at.CmdStopDisplaySignal.PerformClick()
        Assert.True(at.txtOutput.Visible AndAlso at.CmdStartDisplaySignal.Visible)

        at.RadioButtonUDP.Checked = True
        at.TxtSam_IP.Text = "127.0.0.3"
        DisplaySignal(at)
        Assert.Contains("3G 2100MHz", at.BandLabel.Text)
        Assert.Contains("RSCP Signal: -85dBm", at.SignalLabel.Text)
        Assert.Contains("1A2B", at.LACLabel.Text)
        Assert.Contains("-75dBm", at.LblRSSI.Text)
        at.CmdStopDisplaySignal.PerformClick()

        at.RadioButtonTCP.Checked = True
        at.TxtSam_IP.Text = "127.0.0.4"
        at.CmdConnectTCP.PerformClick()
        Assert.True(WaitFor(Function() at.CmdStartDisplaySignal.Enabled))
        DisplaySignal(at)
        Assert.Contains("Roam Network", at.NetworkLabel.Text)
        Assert.Contains("4C5D", at.CellIDLabel.Text)
        ' Another access method ends the display as Clear Signal Bar does.
        at.RadioButtonSMS.Checked = True
        ' Switching method must stop Timer2 and restore the output box, as Stop does in the first
        ' part of the test.
        Assert.False(at.Timer2.Enabled)
        Assert.True(at.txtOutput.Visible AndAlso at.CmdStartDisplaySignal.Visible AndAlso Not at.CmdStopDisplaySignal.Visible)
        at.Close()
        sam.Close()
    End Sub
End Class
