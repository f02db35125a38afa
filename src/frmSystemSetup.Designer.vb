<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSystemSetup
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents TxtSam_RTCPCmdPort As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents TxtSam_RUDPCmdPort As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents TxtSam_LUDPCmdPort As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents CboDOTABlockSize As System.Windows.Forms.ComboBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents ChkBoxMode3 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkBoxAccessDataBase As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxDataBase As System.Windows.Forms.GroupBox
    Public WithEvents CmdBrowseDataSource As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents TxtFixedSettings As System.Windows.Forms.TextBox
    Public WithEvents TxtProvider As System.Windows.Forms.TextBox
    Public WithEvents TxtDataSource As System.Windows.Forms.TextBox
    Public WithEvents TxtVariableSettings As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents OpenFileOpen As System.Windows.Forms.OpenFileDialog
    Public WithEvents TxtPollTable As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSystemSetup))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtSam_RTCPCmdPort = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtSam_RUDPCmdPort = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtSam_LUDPCmdPort = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboDOTABlockSize = New System.Windows.Forms.ComboBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.ChkBoxMode3 = New System.Windows.Forms.CheckBox()
        Me.ChkBoxAccessDataBase = New System.Windows.Forms.CheckBox()
        Me.GroupBoxDataBase = New System.Windows.Forms.GroupBox()
        Me.TxtPollTable = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtVariableSettings = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtFixedSettings = New System.Windows.Forms.TextBox()
        Me.TxtProvider = New System.Windows.Forms.TextBox()
        Me.TxtDataSource = New System.Windows.Forms.TextBox()
        Me.CmdBrowseDataSource = New System.Windows.Forms.Button()
        Me.OpenFileOpen = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBoxDataBase.SuspendLayout
        Me.SuspendLayout
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(144, 17)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Remote TCP Command Port"
        '
        'TxtSam_RTCPCmdPort
        '
        Me.TxtSam_RTCPCmdPort.AcceptsReturn = true
        Me.TxtSam_RTCPCmdPort.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSam_RTCPCmdPort.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSam_RTCPCmdPort.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtSam_RTCPCmdPort.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSam_RTCPCmdPort.Location = New System.Drawing.Point(162, 24)
        Me.TxtSam_RTCPCmdPort.MaxLength = 0
        Me.TxtSam_RTCPCmdPort.Name = "TxtSam_RTCPCmdPort"
        Me.TxtSam_RTCPCmdPort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSam_RTCPCmdPort.Size = New System.Drawing.Size(71, 20)
        Me.TxtSam_RTCPCmdPort.TabIndex = 59
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(12, 119)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(144, 17)
        Me.Label8.TabIndex = 63
        Me.Label8.Text = "DOTA Data Block Size"
        '
        'TxtSam_RUDPCmdPort
        '
        Me.TxtSam_RUDPCmdPort.AcceptsReturn = true
        Me.TxtSam_RUDPCmdPort.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSam_RUDPCmdPort.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSam_RUDPCmdPort.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtSam_RUDPCmdPort.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSam_RUDPCmdPort.Location = New System.Drawing.Point(162, 52)
        Me.TxtSam_RUDPCmdPort.MaxLength = 0
        Me.TxtSam_RUDPCmdPort.Name = "TxtSam_RUDPCmdPort"
        Me.TxtSam_RUDPCmdPort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSam_RUDPCmdPort.Size = New System.Drawing.Size(71, 20)
        Me.TxtSam_RUDPCmdPort.TabIndex = 68
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(12, 86)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(144, 17)
        Me.Label12.TabIndex = 67
        Me.Label12.Text = "Local UDP Command Port"
        '
        'TxtSam_LUDPCmdPort
        '
        Me.TxtSam_LUDPCmdPort.AcceptsReturn = true
        Me.TxtSam_LUDPCmdPort.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSam_LUDPCmdPort.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSam_LUDPCmdPort.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtSam_LUDPCmdPort.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSam_LUDPCmdPort.Location = New System.Drawing.Point(162, 83)
        Me.TxtSam_LUDPCmdPort.MaxLength = 0
        Me.TxtSam_LUDPCmdPort.Name = "TxtSam_LUDPCmdPort"
        Me.TxtSam_LUDPCmdPort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSam_LUDPCmdPort.Size = New System.Drawing.Size(71, 20)
        Me.TxtSam_LUDPCmdPort.TabIndex = 69
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(12, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(144, 17)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "Remote UDP Command Port"
        '
        'CboDOTABlockSize
        '
        Me.CboDOTABlockSize.BackColor = System.Drawing.SystemColors.Window
        Me.CboDOTABlockSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboDOTABlockSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDOTABlockSize.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CboDOTABlockSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboDOTABlockSize.Location = New System.Drawing.Point(162, 116)
        Me.CboDOTABlockSize.Name = "CboDOTABlockSize"
        Me.CboDOTABlockSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboDOTABlockSize.Size = New System.Drawing.Size(71, 22)
        Me.CboDOTABlockSize.TabIndex = 71
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(264, 78)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 72
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = false
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(264, 111)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 73
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = false
        '
        'ChkBoxMode3
        '
        Me.ChkBoxMode3.AutoSize = true
        Me.ChkBoxMode3.Location = New System.Drawing.Point(15, 152)
        Me.ChkBoxMode3.Name = "ChkBoxMode3"
        Me.ChkBoxMode3.Size = New System.Drawing.Size(134, 17)
        Me.ChkBoxMode3.TabIndex = 174
        Me.ChkBoxMode3.Text = "Enable modem mode 3"
        Me.ChkBoxMode3.UseVisualStyleBackColor = true
        Me.ChkBoxMode3.Visible = false
        '
        'ChkBoxAccessDataBase
        '
        Me.ChkBoxAccessDataBase.AutoSize = true
        Me.ChkBoxAccessDataBase.Location = New System.Drawing.Point(15, 183)
        Me.ChkBoxAccessDataBase.Name = "ChkBoxAccessDataBase"
        Me.ChkBoxAccessDataBase.Size = New System.Drawing.Size(109, 17)
        Me.ChkBoxAccessDataBase.TabIndex = 175
        Me.ChkBoxAccessDataBase.Text = "Enable DataBase"
        Me.ChkBoxAccessDataBase.UseVisualStyleBackColor = true
        Me.ChkBoxAccessDataBase.Visible = false
        '
        'GroupBoxDataBase
        '
        Me.GroupBoxDataBase.Controls.Add(Me.TxtPollTable)
        Me.GroupBoxDataBase.Controls.Add(Me.Label9)
        Me.GroupBoxDataBase.Controls.Add(Me.TxtVariableSettings)
        Me.GroupBoxDataBase.Controls.Add(Me.Label7)
        Me.GroupBoxDataBase.Controls.Add(Me.Label6)
        Me.GroupBoxDataBase.Controls.Add(Me.Label5)
        Me.GroupBoxDataBase.Controls.Add(Me.Label4)
        Me.GroupBoxDataBase.Controls.Add(Me.Label3)
        Me.GroupBoxDataBase.Controls.Add(Me.TxtFixedSettings)
        Me.GroupBoxDataBase.Controls.Add(Me.TxtProvider)
        Me.GroupBoxDataBase.Controls.Add(Me.TxtDataSource)
        Me.GroupBoxDataBase.Controls.Add(Me.CmdBrowseDataSource)
        Me.GroupBoxDataBase.Location = New System.Drawing.Point(15, 206)
        Me.GroupBoxDataBase.Name = "GroupBoxDataBase"
        Me.GroupBoxDataBase.Size = New System.Drawing.Size(515, 142)
        Me.GroupBoxDataBase.TabIndex = 176
        Me.GroupBoxDataBase.TabStop = false
        Me.GroupBoxDataBase.Text = "Access DataBase"
        '
        'TxtPollTable
        '
        Me.TxtPollTable.AcceptsReturn = true
        Me.TxtPollTable.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPollTable.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPollTable.Enabled = false
        Me.TxtPollTable.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtPollTable.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPollTable.Location = New System.Drawing.Point(79, 114)
        Me.TxtPollTable.MaxLength = 0
        Me.TxtPollTable.Name = "TxtPollTable"
        Me.TxtPollTable.ReadOnly = true
        Me.TxtPollTable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPollTable.Size = New System.Drawing.Size(122, 20)
        Me.TxtPollTable.TabIndex = 187
        '
        'Label9
        '
        Me.Label9.AutoSize = true
        Me.Label9.Location = New System.Drawing.Point(6, 121)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(54, 13)
        Me.Label9.TabIndex = 186
        Me.Label9.Text = "Poll Table"
        '
        'TxtVariableSettings
        '
        Me.TxtVariableSettings.AcceptsReturn = true
        Me.TxtVariableSettings.BackColor = System.Drawing.SystemColors.Window
        Me.TxtVariableSettings.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtVariableSettings.Enabled = false
        Me.TxtVariableSettings.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtVariableSettings.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtVariableSettings.Location = New System.Drawing.Point(295, 89)
        Me.TxtVariableSettings.MaxLength = 0
        Me.TxtVariableSettings.Name = "TxtVariableSettings"
        Me.TxtVariableSettings.ReadOnly = true
        Me.TxtVariableSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtVariableSettings.Size = New System.Drawing.Size(145, 20)
        Me.TxtVariableSettings.TabIndex = 185
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(207, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 13)
        Me.Label7.TabIndex = 184
        Me.Label7.Text = "Variable Settings "
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(6, 121)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(0, 13)
        Me.Label6.TabIndex = 183
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(6, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 13)
        Me.Label5.TabIndex = 182
        Me.Label5.Text = "Fixed Settings"
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(6, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 181
        Me.Label4.Text = "Data Source"
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(6, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 180
        Me.Label3.Text = "Provider"
        '
        'TxtFixedSettings
        '
        Me.TxtFixedSettings.AcceptsReturn = true
        Me.TxtFixedSettings.BackColor = System.Drawing.SystemColors.Window
        Me.TxtFixedSettings.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtFixedSettings.Enabled = false
        Me.TxtFixedSettings.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtFixedSettings.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtFixedSettings.Location = New System.Drawing.Point(79, 89)
        Me.TxtFixedSettings.MaxLength = 0
        Me.TxtFixedSettings.Name = "TxtFixedSettings"
        Me.TxtFixedSettings.ReadOnly = true
        Me.TxtFixedSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtFixedSettings.Size = New System.Drawing.Size(122, 20)
        Me.TxtFixedSettings.TabIndex = 179
        '
        'TxtProvider
        '
        Me.TxtProvider.AcceptsReturn = true
        Me.TxtProvider.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProvider.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtProvider.Enabled = false
        Me.TxtProvider.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtProvider.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtProvider.Location = New System.Drawing.Point(79, 37)
        Me.TxtProvider.MaxLength = 0
        Me.TxtProvider.Name = "TxtProvider"
        Me.TxtProvider.ReadOnly = true
        Me.TxtProvider.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtProvider.Size = New System.Drawing.Size(430, 20)
        Me.TxtProvider.TabIndex = 178
        '
        'TxtDataSource
        '
        Me.TxtDataSource.AcceptsReturn = true
        Me.TxtDataSource.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDataSource.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDataSource.Enabled = false
        Me.TxtDataSource.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtDataSource.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDataSource.Location = New System.Drawing.Point(79, 63)
        Me.TxtDataSource.MaxLength = 0
        Me.TxtDataSource.Name = "TxtDataSource"
        Me.TxtDataSource.ReadOnly = true
        Me.TxtDataSource.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDataSource.Size = New System.Drawing.Size(361, 20)
        Me.TxtDataSource.TabIndex = 177
        '
        'CmdBrowseDataSource
        '
        Me.CmdBrowseDataSource.BackColor = System.Drawing.SystemColors.Control
        Me.CmdBrowseDataSource.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdBrowseDataSource.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdBrowseDataSource.Location = New System.Drawing.Point(446, 63)
        Me.CmdBrowseDataSource.Name = "CmdBrowseDataSource"
        Me.CmdBrowseDataSource.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdBrowseDataSource.Size = New System.Drawing.Size(63, 23)
        Me.CmdBrowseDataSource.TabIndex = 176
        Me.CmdBrowseDataSource.Text = "Browser..."
        Me.CmdBrowseDataSource.UseVisualStyleBackColor = false
        '
        'OpenFileOpen
        '
        '
        'frmSystemSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(351, 148)
        Me.Controls.Add(Me.GroupBoxDataBase)
        Me.Controls.Add(Me.ChkBoxMode3)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.CboDOTABlockSize)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtSam_RTCPCmdPort)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxtSam_RUDPCmdPort)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TxtSam_LUDPCmdPort)
        Me.Controls.Add(Me.ChkBoxAccessDataBase)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "frmSystemSetup"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "System Setup"
        Me.GroupBoxDataBase.ResumeLayout(false)
        Me.GroupBoxDataBase.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
#End Region 
End Class
