<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDota
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents Timer2 As System.Windows.Forms.Timer
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public OpenFileOpen As System.Windows.Forms.OpenFileDialog
    Public WithEvents CmdBrowse As System.Windows.Forms.Button
    Public WithEvents CmdUpdate As System.Windows.Forms.Button
    Public WithEvents CmdCancel As System.Windows.Forms.Button
    Public WithEvents TxtRemain As System.Windows.Forms.TextBox
    Public WithEvents TxtElapse As System.Windows.Forms.TextBox
    Public WithEvents TxtProgress As System.Windows.Forms.TextBox
    Public WithEvents txtfilename As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents LblFile1 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDota))
		Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.OpenFileOpen = New System.Windows.Forms.OpenFileDialog()
		Me.CmdBrowse = New System.Windows.Forms.Button()
		Me.CmdUpdate = New System.Windows.Forms.Button()
		Me.CmdCancel = New System.Windows.Forms.Button()
		Me.TxtRemain = New System.Windows.Forms.TextBox()
		Me.TxtElapse = New System.Windows.Forms.TextBox()
		Me.TxtProgress = New System.Windows.Forms.TextBox()
		Me.txtfilename = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.LblFile1 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.TxtTerm = New System.Windows.Forms.TextBox()
		Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
		Me.CmdExit = New System.Windows.Forms.Button()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.TxtSoftwareVersion = New System.Windows.Forms.TextBox()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.RadioButtonTCP = New System.Windows.Forms.RadioButton()
		Me.RadioButtonCSD = New System.Windows.Forms.RadioButton()
		Me.RadioButtonUDP = New System.Windows.Forms.RadioButton()
		Me.RadioButtonCOM = New System.Windows.Forms.RadioButton()
		Me.CmdDisconnect = New System.Windows.Forms.Button()
		Me.CmdHangUp = New System.Windows.Forms.Button()
		Me.LblRemoteIP = New System.Windows.Forms.Label()
		Me.CmdConnectTCP = New System.Windows.Forms.Button()
		Me.CmdDisconnectTCP = New System.Windows.Forms.Button()
		Me.CmdDialNo = New System.Windows.Forms.Button()
		Me.TxtSam_Dialno = New System.Windows.Forms.TextBox()
		Me.CmdSettings = New System.Windows.Forms.Button()
		Me.TxtServerIP = New System.Windows.Forms.TextBox()
		Me.TxtSam_IP = New System.Windows.Forms.TextBox()
		Me.CmdDisconnecTCP = New System.Windows.Forms.Button()
		Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
		Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusStripTCP = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusStripCSD = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
		Me.GroupBox10 = New System.Windows.Forms.GroupBox()
		Me.CmdLogIn = New System.Windows.Forms.Button()
		Me.Label19 = New System.Windows.Forms.Label()
		Me.TxtLoginUsername = New System.Windows.Forms.TextBox()
		Me.Label21 = New System.Windows.Forms.Label()
		Me.TxtLoginPassword = New System.Windows.Forms.TextBox()
		Me.GroupBox1.SuspendLayout
		Me.StatusStrip1.SuspendLayout
		Me.GroupBox10.SuspendLayout
		Me.SuspendLayout
		'
		'Timer2
		'
		Me.Timer2.Enabled = true
		'
		'Timer1
		'
		Me.Timer1.Enabled = true
		Me.Timer1.Tag = "0"
		'
		'CmdBrowse
		'
		Me.CmdBrowse.BackColor = System.Drawing.SystemColors.Control
		Me.CmdBrowse.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdBrowse.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdBrowse.Location = New System.Drawing.Point(687, 123)
		Me.CmdBrowse.Name = "CmdBrowse"
		Me.CmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdBrowse.Size = New System.Drawing.Size(73, 23)
		Me.CmdBrowse.TabIndex = 11
		Me.CmdBrowse.Text = "Browse..."
		Me.CmdBrowse.UseVisualStyleBackColor = false
		'
		'CmdUpdate
		'
		Me.CmdUpdate.BackColor = System.Drawing.SystemColors.Control
		Me.CmdUpdate.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdUpdate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdUpdate.Location = New System.Drawing.Point(688, 318)
		Me.CmdUpdate.Name = "CmdUpdate"
		Me.CmdUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdUpdate.Size = New System.Drawing.Size(73, 25)
		Me.CmdUpdate.TabIndex = 10
		Me.CmdUpdate.Text = "Update"
		Me.CmdUpdate.UseVisualStyleBackColor = false
		'
		'CmdCancel
		'
		Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdCancel.Location = New System.Drawing.Point(595, 318)
		Me.CmdCancel.Name = "CmdCancel"
		Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdCancel.Size = New System.Drawing.Size(73, 25)
		Me.CmdCancel.TabIndex = 9
		Me.CmdCancel.Text = "Cancel"
		Me.CmdCancel.UseVisualStyleBackColor = false
		'
		'TxtRemain
		'
		Me.TxtRemain.AcceptsReturn = true
		Me.TxtRemain.BackColor = System.Drawing.SystemColors.Window
		Me.TxtRemain.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtRemain.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtRemain.Location = New System.Drawing.Point(206, 272)
		Me.TxtRemain.MaxLength = 0
		Me.TxtRemain.Name = "TxtRemain"
		Me.TxtRemain.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtRemain.Size = New System.Drawing.Size(59, 20)
		Me.TxtRemain.TabIndex = 8
		Me.TxtRemain.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'TxtElapse
		'
		Me.TxtElapse.AcceptsReturn = true
		Me.TxtElapse.BackColor = System.Drawing.SystemColors.Window
		Me.TxtElapse.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtElapse.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtElapse.Location = New System.Drawing.Point(55, 272)
		Me.TxtElapse.MaxLength = 10
		Me.TxtElapse.Name = "TxtElapse"
		Me.TxtElapse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtElapse.Size = New System.Drawing.Size(49, 20)
		Me.TxtElapse.TabIndex = 6
		Me.TxtElapse.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'TxtProgress
		'
		Me.TxtProgress.AcceptsReturn = true
		Me.TxtProgress.BackColor = System.Drawing.SystemColors.Window
		Me.TxtProgress.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtProgress.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtProgress.Location = New System.Drawing.Point(688, 231)
		Me.TxtProgress.MaxLength = 0
		Me.TxtProgress.Name = "TxtProgress"
		Me.TxtProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtProgress.Size = New System.Drawing.Size(72, 20)
		Me.TxtProgress.TabIndex = 4
		Me.TxtProgress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtfilename
		'
		Me.txtfilename.AcceptsReturn = true
		Me.txtfilename.BackColor = System.Drawing.SystemColors.Window
		Me.txtfilename.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtfilename.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtfilename.Location = New System.Drawing.Point(105, 124)
		Me.txtfilename.MaxLength = 0
		Me.txtfilename.Name = "txtfilename"
		Me.txtfilename.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtfilename.Size = New System.Drawing.Size(563, 20)
		Me.txtfilename.TabIndex = 3
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(135, 275)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(65, 17)
		Me.Label4.TabIndex = 7
		Me.Label4.Text = "Remaining:"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(8, 275)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(50, 17)
		Me.Label3.TabIndex = 5
		Me.Label3.Text = "Elapsed:"
		'
		'LblFile1
		'
		Me.LblFile1.BackColor = System.Drawing.SystemColors.Control
		Me.LblFile1.Cursor = System.Windows.Forms.Cursors.Default
		Me.LblFile1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LblFile1.Location = New System.Drawing.Point(8, 128)
		Me.LblFile1.Name = "LblFile1"
		Me.LblFile1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LblFile1.Size = New System.Drawing.Size(96, 17)
		Me.LblFile1.TabIndex = 2
		Me.LblFile1.Text = "Firmware File"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(8, 238)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(96, 27)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "Update  Progress"
		'
		'Label8
		'
		Me.Label8.AutoSize = true
		Me.Label8.Location = New System.Drawing.Point(8, 302)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(81, 13)
		Me.Label8.TabIndex = 18
		Me.Label8.Text = "SAM Response"
		'
		'TxtTerm
		'
		Me.TxtTerm.Location = New System.Drawing.Point(11, 338)
		Me.TxtTerm.Multiline = true
		Me.TxtTerm.Name = "TxtTerm"
		Me.TxtTerm.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.TxtTerm.Size = New System.Drawing.Size(549, 207)
		Me.TxtTerm.TabIndex = 19
		'
		'Timer3
		'
		Me.Timer3.Enabled = true
		Me.Timer3.Interval = 1000
		'
		'CmdExit
		'
		Me.CmdExit.Location = New System.Drawing.Point(687, 422)
		Me.CmdExit.Name = "CmdExit"
		Me.CmdExit.Size = New System.Drawing.Size(73, 26)
		Me.CmdExit.TabIndex = 21
		Me.CmdExit.Text = "Exit"
		Me.CmdExit.UseVisualStyleBackColor = true
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(9, 156)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(83, 30)
		Me.Label6.TabIndex = 27
		Me.Label6.Text = "Software Version Check"
		'
		'TxtSoftwareVersion
		'
		Me.TxtSoftwareVersion.AcceptsReturn = true
		Me.TxtSoftwareVersion.BackColor = System.Drawing.SystemColors.Window
		Me.TxtSoftwareVersion.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtSoftwareVersion.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtSoftwareVersion.Location = New System.Drawing.Point(104, 156)
		Me.TxtSoftwareVersion.MaxLength = 0
		Me.TxtSoftwareVersion.Name = "TxtSoftwareVersion"
		Me.TxtSoftwareVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtSoftwareVersion.Size = New System.Drawing.Size(564, 20)
		Me.TxtSoftwareVersion.TabIndex = 28
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.RadioButtonTCP)
		Me.GroupBox1.Controls.Add(Me.RadioButtonCSD)
		Me.GroupBox1.Controls.Add(Me.RadioButtonUDP)
		Me.GroupBox1.Controls.Add(Me.RadioButtonCOM)
		Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(355, 48)
		Me.GroupBox1.TabIndex = 77
		Me.GroupBox1.TabStop = false
		Me.GroupBox1.Tag = ""
		Me.GroupBox1.Text = "Access Method"
		'
		'RadioButtonTCP
		'
		Me.RadioButtonTCP.AutoSize = true
		Me.RadioButtonTCP.Location = New System.Drawing.Point(6, 30)
		Me.RadioButtonTCP.Name = "RadioButtonTCP"
		Me.RadioButtonTCP.Size = New System.Drawing.Size(46, 17)
		Me.RadioButtonTCP.TabIndex = 83
		Me.RadioButtonTCP.TabStop = true
		Me.RadioButtonTCP.Text = "TCP"
		Me.RadioButtonTCP.UseVisualStyleBackColor = true
		'
		'RadioButtonCSD
		'
		Me.RadioButtonCSD.AutoSize = true
		Me.RadioButtonCSD.Location = New System.Drawing.Point(186, 30)
		Me.RadioButtonCSD.Name = "RadioButtonCSD"
		Me.RadioButtonCSD.Size = New System.Drawing.Size(47, 17)
		Me.RadioButtonCSD.TabIndex = 72
		Me.RadioButtonCSD.TabStop = true
		Me.RadioButtonCSD.Text = "CSD"
		Me.RadioButtonCSD.UseVisualStyleBackColor = true
		'
		'RadioButtonUDP
		'
		Me.RadioButtonUDP.AutoSize = true
		Me.RadioButtonUDP.Location = New System.Drawing.Point(93, 30)
		Me.RadioButtonUDP.Name = "RadioButtonUDP"
		Me.RadioButtonUDP.Size = New System.Drawing.Size(48, 17)
		Me.RadioButtonUDP.TabIndex = 71
		Me.RadioButtonUDP.TabStop = true
		Me.RadioButtonUDP.Text = "UDP"
		Me.RadioButtonUDP.UseVisualStyleBackColor = true
		'
		'RadioButtonCOM
		'
		Me.RadioButtonCOM.AutoSize = true
		Me.RadioButtonCOM.Location = New System.Drawing.Point(277, 30)
		Me.RadioButtonCOM.Name = "RadioButtonCOM"
		Me.RadioButtonCOM.Size = New System.Drawing.Size(71, 17)
		Me.RadioButtonCOM.TabIndex = 69
		Me.RadioButtonCOM.TabStop = true
		Me.RadioButtonCOM.Text = "COM Port"
		Me.RadioButtonCOM.UseVisualStyleBackColor = true
		'
		'CmdDisconnect
		'
		Me.CmdDisconnect.Enabled = false
		Me.CmdDisconnect.Location = New System.Drawing.Point(198, 59)
		Me.CmdDisconnect.Name = "CmdDisconnect"
		Me.CmdDisconnect.Size = New System.Drawing.Size(78, 19)
		Me.CmdDisconnect.TabIndex = 93
		Me.CmdDisconnect.Text = "Disconnet"
		Me.CmdDisconnect.UseVisualStyleBackColor = true
		Me.CmdDisconnect.Visible = false
		'
		'CmdHangUp
		'
		Me.CmdHangUp.Enabled = false
		Me.CmdHangUp.Location = New System.Drawing.Point(198, 60)
		Me.CmdHangUp.Name = "CmdHangUp"
		Me.CmdHangUp.Size = New System.Drawing.Size(78, 19)
		Me.CmdHangUp.TabIndex = 94
		Me.CmdHangUp.Text = "Hang Up"
		Me.CmdHangUp.UseVisualStyleBackColor = true
		Me.CmdHangUp.Visible = false
		'
		'LblRemoteIP
		'
		Me.LblRemoteIP.BackColor = System.Drawing.SystemColors.Control
		Me.LblRemoteIP.Cursor = System.Windows.Forms.Cursors.Default
		Me.LblRemoteIP.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.LblRemoteIP.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LblRemoteIP.Location = New System.Drawing.Point(104, 63)
		Me.LblRemoteIP.Name = "LblRemoteIP"
		Me.LblRemoteIP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LblRemoteIP.Size = New System.Drawing.Size(57, 17)
		Me.LblRemoteIP.TabIndex = 78
		Me.LblRemoteIP.Text = "Remote IP"
		Me.LblRemoteIP.Visible = false
		'
		'CmdConnectTCP
		'
		Me.CmdConnectTCP.Enabled = false
		Me.CmdConnectTCP.Location = New System.Drawing.Point(18, 61)
		Me.CmdConnectTCP.Name = "CmdConnectTCP"
		Me.CmdConnectTCP.Size = New System.Drawing.Size(78, 19)
		Me.CmdConnectTCP.TabIndex = 89
		Me.CmdConnectTCP.Text = "Connect IP"
		Me.CmdConnectTCP.UseVisualStyleBackColor = true
		Me.CmdConnectTCP.Visible = false
		'
		'CmdDisconnectTCP
		'
		Me.CmdDisconnectTCP.Location = New System.Drawing.Point(0, 0)
		Me.CmdDisconnectTCP.Name = "CmdDisconnectTCP"
		Me.CmdDisconnectTCP.Size = New System.Drawing.Size(75, 23)
		Me.CmdDisconnectTCP.TabIndex = 0
		'
		'CmdDialNo
		'
		Me.CmdDialNo.Enabled = false
		Me.CmdDialNo.Location = New System.Drawing.Point(198, 60)
		Me.CmdDialNo.Name = "CmdDialNo"
		Me.CmdDialNo.Size = New System.Drawing.Size(78, 19)
		Me.CmdDialNo.TabIndex = 91
		Me.CmdDialNo.Text = "Dial Number"
		Me.CmdDialNo.UseVisualStyleBackColor = true
		Me.CmdDialNo.Visible = false
		'
		'TxtSam_Dialno
		'
		Me.TxtSam_Dialno.AcceptsReturn = true
		Me.TxtSam_Dialno.BackColor = System.Drawing.SystemColors.Window
		Me.TxtSam_Dialno.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtSam_Dialno.Enabled = false
		Me.TxtSam_Dialno.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.TxtSam_Dialno.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtSam_Dialno.Location = New System.Drawing.Point(198, 80)
		Me.TxtSam_Dialno.MaxLength = 0
		Me.TxtSam_Dialno.Name = "TxtSam_Dialno"
		Me.TxtSam_Dialno.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtSam_Dialno.Size = New System.Drawing.Size(88, 20)
		Me.TxtSam_Dialno.TabIndex = 92
		Me.TxtSam_Dialno.Visible = false
		'
		'CmdSettings
		'
		Me.CmdSettings.Enabled = false
		Me.CmdSettings.Location = New System.Drawing.Point(289, 58)
		Me.CmdSettings.Name = "CmdSettings"
		Me.CmdSettings.Size = New System.Drawing.Size(78, 21)
		Me.CmdSettings.TabIndex = 95
		Me.CmdSettings.Text = "PC Settings"
		Me.CmdSettings.UseVisualStyleBackColor = true
		Me.CmdSettings.Visible = false
		'
		'TxtServerIP
		'
		Me.TxtServerIP.AcceptsReturn = true
		Me.TxtServerIP.BackColor = System.Drawing.SystemColors.Window
		Me.TxtServerIP.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtServerIP.Enabled = false
		Me.TxtServerIP.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.TxtServerIP.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtServerIP.Location = New System.Drawing.Point(18, 80)
		Me.TxtServerIP.MaxLength = 0
		Me.TxtServerIP.Name = "TxtServerIP"
		Me.TxtServerIP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtServerIP.Size = New System.Drawing.Size(88, 20)
		Me.TxtServerIP.TabIndex = 96
		Me.TxtServerIP.Visible = false
		'
		'TxtSam_IP
		'
		Me.TxtSam_IP.AcceptsReturn = true
		Me.TxtSam_IP.BackColor = System.Drawing.SystemColors.Window
		Me.TxtSam_IP.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtSam_IP.Enabled = false
		Me.TxtSam_IP.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.TxtSam_IP.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtSam_IP.Location = New System.Drawing.Point(105, 79)
		Me.TxtSam_IP.MaxLength = 0
		Me.TxtSam_IP.Name = "TxtSam_IP"
		Me.TxtSam_IP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtSam_IP.Size = New System.Drawing.Size(88, 20)
		Me.TxtSam_IP.TabIndex = 97
		Me.TxtSam_IP.Visible = false
		'
		'CmdDisconnecTCP
		'
		Me.CmdDisconnecTCP.Enabled = false
		Me.CmdDisconnecTCP.Location = New System.Drawing.Point(18, 61)
		Me.CmdDisconnecTCP.Name = "CmdDisconnecTCP"
		Me.CmdDisconnecTCP.Size = New System.Drawing.Size(78, 19)
		Me.CmdDisconnecTCP.TabIndex = 98
		Me.CmdDisconnecTCP.Text = "Disconnect"
		Me.CmdDisconnecTCP.UseVisualStyleBackColor = true
		Me.CmdDisconnecTCP.Visible = false
		'
		'StatusStrip1
		'
		Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.StatusStripTCP, Me.ToolStripStatusLabel2, Me.StatusStripCSD})
		Me.StatusStrip1.Location = New System.Drawing.Point(0, 557)
		Me.StatusStrip1.Name = "StatusStrip1"
		Me.StatusStrip1.Size = New System.Drawing.Size(803, 25)
		Me.StatusStrip1.TabIndex = 99
		Me.StatusStrip1.Text = "StatusStrip1"
		'
		'ToolStripStatusLabel1
		'
		Me.ToolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
		Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.ToolStripStatusLabel1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
		Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(120, 20)
		Me.ToolStripStatusLabel1.Text = "TCP Connection:"
		'
		'StatusStripTCP
		'
		Me.StatusStripTCP.Name = "StatusStripTCP"
		Me.StatusStripTCP.Size = New System.Drawing.Size(0, 20)
		'
		'ToolStripStatusLabel2
		'
		Me.ToolStripStatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
		Me.ToolStripStatusLabel2.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
		Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(115, 20)
		Me.ToolStripStatusLabel2.Text = "CSD Call Status:"
		'
		'StatusStripCSD
		'
		Me.StatusStripCSD.Name = "StatusStripCSD"
		Me.StatusStripCSD.Size = New System.Drawing.Size(0, 20)
		'
		'ProgressBar2
		'
		Me.ProgressBar2.Location = New System.Drawing.Point(107, 231)
		Me.ProgressBar2.Name = "ProgressBar2"
		Me.ProgressBar2.Size = New System.Drawing.Size(564, 20)
		Me.ProgressBar2.TabIndex = 100
		'
		'GroupBox10
		'
		Me.GroupBox10.Controls.Add(Me.CmdLogIn)
		Me.GroupBox10.Controls.Add(Me.Label19)
		Me.GroupBox10.Controls.Add(Me.TxtLoginUsername)
		Me.GroupBox10.Controls.Add(Me.Label21)
		Me.GroupBox10.Controls.Add(Me.TxtLoginPassword)
		Me.GroupBox10.Location = New System.Drawing.Point(439, 11)
		Me.GroupBox10.Name = "GroupBox10"
		Me.GroupBox10.Size = New System.Drawing.Size(321, 49)
		Me.GroupBox10.TabIndex = 154
		Me.GroupBox10.TabStop = false
		Me.GroupBox10.Text = "Modem Login"
		'
		'CmdLogIn
		'
		Me.CmdLogIn.Enabled = false
		Me.CmdLogIn.Location = New System.Drawing.Point(18, 18)
		Me.CmdLogIn.Name = "CmdLogIn"
		Me.CmdLogIn.Size = New System.Drawing.Size(47, 23)
		Me.CmdLogIn.TabIndex = 141
		Me.CmdLogIn.Text = "LogIn"
		Me.CmdLogIn.UseVisualStyleBackColor = true
		'
		'Label19
		'
		Me.Label19.BackColor = System.Drawing.SystemColors.Control
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label19.Location = New System.Drawing.Point(86, 4)
		Me.Label19.Name = "Label19"
		Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label19.Size = New System.Drawing.Size(64, 15)
		Me.Label19.TabIndex = 114
		Me.Label19.Text = "Username"
		'
		'TxtLoginUsername
		'
		Me.TxtLoginUsername.AcceptsReturn = true
		Me.TxtLoginUsername.BackColor = System.Drawing.SystemColors.Window
		Me.TxtLoginUsername.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtLoginUsername.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.TxtLoginUsername.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtLoginUsername.Location = New System.Drawing.Point(89, 22)
		Me.TxtLoginUsername.MaxLength = 0
		Me.TxtLoginUsername.Name = "TxtLoginUsername"
		Me.TxtLoginUsername.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtLoginUsername.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
		Me.TxtLoginUsername.Size = New System.Drawing.Size(114, 20)
		Me.TxtLoginUsername.TabIndex = 115
		'
		'Label21
		'
		Me.Label21.BackColor = System.Drawing.SystemColors.Control
		Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label21.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label21.Location = New System.Drawing.Point(209, 4)
		Me.Label21.Name = "Label21"
		Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label21.Size = New System.Drawing.Size(58, 15)
		Me.Label21.TabIndex = 116
		Me.Label21.Text = "Password"
		'
		'TxtLoginPassword
		'
		Me.TxtLoginPassword.AcceptsReturn = true
		Me.TxtLoginPassword.BackColor = System.Drawing.SystemColors.Window
		Me.TxtLoginPassword.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtLoginPassword.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.TxtLoginPassword.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtLoginPassword.Location = New System.Drawing.Point(209, 22)
		Me.TxtLoginPassword.MaxLength = 0
		Me.TxtLoginPassword.Name = "TxtLoginPassword"
		Me.TxtLoginPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtLoginPassword.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
		Me.TxtLoginPassword.Size = New System.Drawing.Size(103, 20)
		Me.TxtLoginPassword.TabIndex = 117
		'
		'frmDota
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(803, 582)
		Me.Controls.Add(Me.GroupBox10)
		Me.Controls.Add(Me.ProgressBar2)
		Me.Controls.Add(Me.StatusStrip1)
		Me.Controls.Add(Me.CmdDisconnecTCP)
		Me.Controls.Add(Me.TxtSam_IP)
		Me.Controls.Add(Me.TxtServerIP)
		Me.Controls.Add(Me.CmdDisconnect)
		Me.Controls.Add(Me.CmdSettings)
		Me.Controls.Add(Me.CmdHangUp)
		Me.Controls.Add(Me.CmdConnectTCP)
		Me.Controls.Add(Me.TxtSam_Dialno)
		Me.Controls.Add(Me.CmdDialNo)
		Me.Controls.Add(Me.LblRemoteIP)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.TxtSoftwareVersion)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.CmdExit)
		Me.Controls.Add(Me.TxtTerm)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.CmdBrowse)
		Me.Controls.Add(Me.CmdUpdate)
		Me.Controls.Add(Me.CmdCancel)
		Me.Controls.Add(Me.TxtRemain)
		Me.Controls.Add(Me.TxtElapse)
		Me.Controls.Add(Me.TxtProgress)
		Me.Controls.Add(Me.txtfilename)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.LblFile1)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 30)
		Me.Name = "frmDota"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "SAM Firmware Update"
		Me.GroupBox1.ResumeLayout(false)
		Me.GroupBox1.PerformLayout
		Me.StatusStrip1.ResumeLayout(false)
		Me.StatusStrip1.PerformLayout
		Me.GroupBox10.ResumeLayout(false)
		Me.GroupBox10.PerformLayout
		Me.ResumeLayout(false)
		Me.PerformLayout
		
End Sub
#End Region
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtTerm As System.Windows.Forms.TextBox
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents TxtSoftwareVersion As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonTCP As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCSD As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonUDP As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCOM As System.Windows.Forms.RadioButton
    Public WithEvents LblRemoteIP As System.Windows.Forms.Label
    Friend WithEvents CmdConnectTCP As System.Windows.Forms.Button
    Friend WithEvents CmdDisconnectTCP As System.Windows.Forms.Button
    Friend WithEvents CmdDialNo As System.Windows.Forms.Button
    Public WithEvents TxtSam_Dialno As System.Windows.Forms.TextBox
    Friend WithEvents CmdDisconnect As System.Windows.Forms.Button
    Friend WithEvents CmdHangUp As System.Windows.Forms.Button
    Friend WithEvents CmdSettings As System.Windows.Forms.Button
    Public WithEvents TxtServerIP As System.Windows.Forms.TextBox
    Public WithEvents TxtSam_IP As System.Windows.Forms.TextBox
    Friend WithEvents CmdDisconnecTCP As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStripTCP As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStripCSD As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdLogIn As System.Windows.Forms.Button
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents TxtLoginUsername As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents TxtLoginPassword As System.Windows.Forms.TextBox
End Class
