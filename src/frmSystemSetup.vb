' Edits terminal settings kept under the current user's SAMTerminal registry key. Load copies
' stored values into the controls. OK parses the port and block-size fields into shared variables
' and saves them. The two checkboxes save their state as soon as they change. Browsing for a
' database file saves the file name together with a fixed provider and fixed modem table names.
' Option Strict Off lets the Object values from the registry be assigned straight to Text and
' Checked.
Option Strict Off
Option Explicit On

Partial Public Class frmSystemSetup
	Inherits System.Windows.Forms.Form


	Private Sub frmSystemSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		
		TxtSam_RTCPCmdPort.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "RTCPCmdPort", "11111")
		TxtSam_RUDPCmdPort.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "RUDPCmdPort", "22222")
		TxtSam_LUDPCmdPort.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LUDPCmdPort", "22222")
        ' The list offers two block sizes, and the stored value is then assigned as text.
        CboDOTABlockSize.Items.Add("128")
        CboDOTABlockSize.Items.Add("1024")
		CboDOTABlockSize.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DOTABlockSize", "1024")
        ' SetValue saves these flags as text, and late binding converts that text back to Boolean
        ' here.
        ChkBoxMode3.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ChkBoxMode3", False)
        ChkBoxAccessDataBase.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ChkBoxAccessDataBase", False)
        ' If the stored flag is True, the line above changes Checked from its initial False and
        ' raises ChkBoxAccessDataBase_CheckedChanged. That handler also sets DataBaseEnable, so
        ' the shared flag is set on Load only in the True case.
        If ChkBoxAccessDataBase.Checked Then
            GroupBoxDataBase.Visible = True
            GroupBoxDataBase.Enabled = True
        Else
            GroupBoxDataBase.Visible = False
            GroupBoxDataBase.Enabled = False
        End If

            TxtDataSource.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBaseFileName", "")

        TxtProvider.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBaseProvider", "")
        TxtFixedSettings.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ModemConfiguration", "")
        TxtVariableSettings.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ModemCredential", "")
        TxtPollTable.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ModemPollTable", "") 
    End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
            ' If a conversion fails, the error is recorded in Err and the remaining lines still
            ' run. For example, with "abc" as the RUDP port, SamRTCPCmdPort still gets its new
            ' value. The registry is not written, and the form stays open.
            On Error Resume Next
            SamRTCPCmdPort = CLng(TxtSam_RTCPCmdPort.Text)
            SamRUDPCmdPort = CLng(TxtSam_RUDPCmdPort.Text)
            SamLUDPCmdPort = CLng(TxtSam_LUDPCmdPort.Text)
            DOTABlockSize = CLng(CboDOTABlockSize.Text)
        ' Any conversion error leaves Err.Number non-zero, so all four registry writes are skipped
        ' together.
        If Err.Number <> 0 Then
            MsgBox(ErrorToString, MsgBoxStyle.Exclamation)
        Else
            ' The raw text is stored, not the parsed number, so Load shows exactly what was typed.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "RTCPCmdPort", TxtSam_RTCPCmdPort.Text)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "RUDPCmdPort", TxtSam_RUDPCmdPort.Text)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LUDPCmdPort", TxtSam_LUDPCmdPort.Text)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DOTABlockSize", CboDOTABlockSize.Text)

            Me.Close()
        End If
	End Sub
	
	Private Sub frmSystemSetup_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		' The form disposes itself once closed, so it cannot be shown again after OK or Cancel.
		Me.Dispose()
	End Sub
	
	Private Sub ChkBoxMode3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBoxMode3.CheckedChanged
		
		' This is saved immediately, so it persists even if the dialog is then cancelled.
		My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ChkBoxMode3", ChkBoxMode3.Checked)
		
	End Sub

    Private Sub CmdBrowseDataSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBrowseDataSource.Click
        On Error Resume Next
        OpenFileOpen.Title = "Access DataBase File"
        ' The dialog starts in the folder of the stored database file. Any error from this lookup
        ' is left in Err by On Error Resume Next.
        OpenFileOpen.InitialDirectory = IO.Path.GetDirectoryName(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBaseFileName", Nothing))
        OpenFileOpen.Filter = "Access files (*.accdb)|*.accdb|Old Access (*.mdb)|*.mdb|All Files (*.*)|*.*"
        ' The dialog reopens until the user cancels, an error occurs, or the chosen file exists.
        Do
            OpenFileOpen.FileName = ""
            ' A cancelled dialog leaves the stored database settings as they are.
            If OpenFileOpen.ShowDialog() <> DialogResult.OK Then Exit Do
            If Err.Number = 2 Then
                MsgBox(ErrorToString, MsgBoxStyle.Exclamation)
                Err.Clear()
                'if returns an error, file dialog is possible being closed.
                Exit Do
            Else
                Dim tempFileName As String = OpenFileOpen.FileName
                Dim FileExist As Short
                TxtDataSource.Text = OpenFileOpen.FileName
                ' The settings are written before the existence check, so a missing file's name is
                ' stored until a later pass or cancel replaces it. The fixed provider and table
                ' names overwrite any earlier values.
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBaseFileName", OpenFileOpen.FileName)
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBaseProvider", "Microsoft.ACE.OLEDB.12.0")
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ModemConfiguration", "modem configuration")
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ModemCredential", "modem credential")
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ModemPollTable", "sam4q poll")
                ' Reading the values back keeps the text boxes identical to what is now stored.
                TxtProvider.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBaseProvider", "")
                TxtFixedSettings.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ModemConfiguration", "")
                TxtVariableSettings.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ModemCredential", "")
                TxtPollTable.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ModemPollTable", "")

                ' Dir returns an empty string when nothing matches, so a length of 0 means the
                ' file was not found.
                FileExist = Len(Dir(tempFileName))
                If Err.Number <> 0 Then
                    MsgBox(ErrorToString, MsgBoxStyle.Exclamation)
                    Err.Clear()
                    Exit Do
                ElseIf FileExist <> 0 Then
                    Exit Do
                Else
                    ' Falling through to Loop shows the dialog again with an empty file name.
                    MsgBox(tempFileName & " not found!", MsgBoxStyle.Exclamation)
                End If
            End If

        Loop

    End Sub

    Private Sub ChkBoxAccessDataBase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBoxAccessDataBase.CheckedChanged

        ' This is persisted immediately. DataBaseEnable follows the checkbox, and so does the
        ' database group's visibility.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ChkBoxAccessDataBase", ChkBoxAccessDataBase.Checked)
        If ChkBoxAccessDataBase.Checked Then
            GroupBoxDataBase.Visible = True
            GroupBoxDataBase.Enabled = True
            DataBaseEnable = True

        Else
            GroupBoxDataBase.Visible = False
            GroupBoxDataBase.Enabled = False
            DataBaseEnable = False
        End If
    End Sub

    Private Sub OpenFileOpen_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileOpen.FileOk

    End Sub
End Class
