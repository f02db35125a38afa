Imports Microsoft.Win32

Public Class MainWindowTests

    ''' <summary>
    ''' CloseAll deletes the registry key, so the start finds no saved settings.
    ''' </summary>
    Public Sub New()
        CloseAll()
    End Sub

    <Fact>
    Public Sub Start_ReadsSetupDefaultsAndOpensWindows()
        Dim sam = Forms.frmSam
        ' Zeroing it first shows that Show itself sets the block size to 1024; the ports already
        ' hold CloseAll's values.
        Global.SAMTERMINAL.module1.DOTABlockSize = 0
        sam.Show()
        Assert.Equal(11111L, Global.SAMTERMINAL.module1.SamRTCPCmdPort)
        Assert.Equal(22222L, Global.SAMTERMINAL.module1.SamRUDPCmdPort)
        Assert.Equal(22222L, Global.SAMTERMINAL.module1.SamLUDPCmdPort)
        Assert.Equal(1024L, Global.SAMTERMINAL.module1.DOTABlockSize)

        ' Setup shows the stored TCP port back as text.
        sam.CmdSetup.PerformClick()
        Assert.True(WaitFor(Function() Forms.frmSystemSetup.Visible))
        Assert.Equal("11111", Forms.frmSystemSetup.TxtSam_RTCPCmdPort.Text)
        Forms.frmSystemSetup.Close()

        sam.CmdDota.PerformClick()
        Assert.True(WaitFor(Function() Forms.frmDota.Visible))
        Forms.frmDota.Close()
        sam.Close()
    End Sub

    <Fact>
    Public Sub SystemSetup_OkStoresPortsAndBlockSize_NonNumberStoresNothing()
        Dim setup = Forms.frmSystemSetup
        setup.Show()
        setup.TxtSam_RTCPCmdPort.Text = "1234"
        setup.TxtSam_RUDPCmdPort.Text = "2345"
        setup.TxtSam_LUDPCmdPort.Text = "3456"
        setup.CboDOTABlockSize.Text = "128"
        ' OK stores each value as a string in the registry and updates the module globals.
        setup.cmdOK.PerformClick()
        Assert.Equal("1234", Registry.GetValue(KEY, "RTCPCmdPort", ""))
        Assert.Equal("3456", Registry.GetValue(KEY, "LUDPCmdPort", ""))
        Assert.Equal("128", Registry.GetValue(KEY, "DOTABlockSize", ""))
        Assert.Equal(2345L, Global.SAMTERMINAL.module1.SamRUDPCmdPort)
        Assert.Equal(128L, Global.SAMTERMINAL.module1.DOTABlockSize)

        ' The form is read again because OK closed the first instance.
        setup = Forms.frmSystemSetup
        setup.Show()
        ' A non-number makes OK show one box, keep the window open and store nothing, so 1234
        ' stays.
        setup.TxtSam_RTCPCmdPort.Text = "port"
        Using boxes As New MessageBoxes
            setup.cmdOK.PerformClick()
            Assert.Single(boxes.Seen)
        End Using
        Assert.True(setup.Visible)
        Assert.Equal("1234", Registry.GetValue(KEY, "RTCPCmdPort", ""))
        setup.Close()
    End Sub

    <Fact>
    Public Sub SystemSetup_DatabaseCheckBoxSetsGlobalAndShowsGroup()
        Dim setup = Forms.frmSystemSetup
        setup.Show()
        ' Ticking the box alone, without OK, sets the global and shows the group; unticking stores
        ' "False" at once.
        setup.ChkBoxAccessDataBase.Checked = True
        Assert.True(Global.SAMTERMINAL.module1.DataBaseEnable)
        Assert.True(setup.GroupBoxDataBase.Visible)
        setup.ChkBoxAccessDataBase.Checked = False
        Assert.False(Global.SAMTERMINAL.module1.DataBaseEnable)
        Assert.Equal("False", Registry.GetValue(KEY, "ChkBoxAccessDataBase", ""))
        setup.Close()
    End Sub

    <Fact>
    Public Sub SystemSetup_BrowseCancelledKeepsTheDatabaseSettings()
        Registry.SetValue(KEY, "ChkBoxAccessDataBase", "True")
        Registry.SetValue(KEY, "DataBaseFileName", "/tmp/samterm/units.db")
        Registry.SetValue(KEY, "ModemPollTable", "depot poll")
        Dim setup = Forms.frmSystemSetup
        setup.Show()
        ' Closing the file dialog acts like Cancel, after which the saved file name and table name
        ' must be unchanged.
        Using dialogs As New MessageBoxes With {.OnTick = Sub()
                                                              For Each f In Application.OpenForms.Cast(Of Form).Where(Function(d) d.GetType().Name = "DialogForm").ToList()
                                                                  f.Close()
                                                              Next
                                                          End Sub}
            setup.CmdBrowseDataSource.PerformClick()
        End Using
        Assert.Equal("/tmp/samterm/units.db", Registry.GetValue(KEY, "DataBaseFileName", ""))
        Assert.Equal("depot poll", Registry.GetValue(KEY, "ModemPollTable", ""))
        setup.Close()
        ' DataBaseEnable is shared module state that CloseAll does not reset, so it is turned off
        ' here for the tests that follow.
        Global.SAMTERMINAL.module1.DataBaseEnable = False
    End Sub
End Class
