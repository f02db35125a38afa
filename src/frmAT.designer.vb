Partial Class frmAT
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAT))
        Me.SignalLabel = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStripTCP = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStripCSD = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CmdStartDisplaySignal = New System.Windows.Forms.Button()
        Me.CmdStopDisplaySignal = New System.Windows.Forms.Button()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.CmdLogIn = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtLoginUsername = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtLoginPassword = New System.Windows.Forms.TextBox()
        Me.txtOutput = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtSam_Dialno = New System.Windows.Forms.TextBox()
        Me.RadioButtonUDP = New System.Windows.Forms.RadioButton()
        Me.RadioButtonTCP = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCSD = New System.Windows.Forms.RadioButton()
        Me.LblPhone = New System.Windows.Forms.Label()
        Me.RadioButtonSMS = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCOM = New System.Windows.Forms.RadioButton()
        Me.TxtSam_Phoneno = New System.Windows.Forms.TextBox()
        Me.CmdDisconnectTCP = New System.Windows.Forms.Button()
        Me.CmdHangUp = New System.Windows.Forms.Button()
        Me.TxtSam_IP = New System.Windows.Forms.TextBox()
        Me.CmdDisconnect = New System.Windows.Forms.Button()
        Me.CmdConnectTCP = New System.Windows.Forms.Button()
        Me.CmdDialNo = New System.Windows.Forms.Button()
        Me.CmdSettings = New System.Windows.Forms.Button()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.CmdSend = New System.Windows.Forms.Button()
        Me.txtSend = New System.Windows.Forms.TextBox()
        Me.NetworkLabel = New System.Windows.Forms.Label()
        Me.CellIDLabel = New System.Windows.Forms.Label()
        Me.LACLabel = New System.Windows.Forms.Label()
        Me.SignalQualityLabel = New System.Windows.Forms.Label()
        Me.BandLabel = New System.Windows.Forms.Label()
        Me.LblRSSI = New System.Windows.Forms.Label()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.StatusStrip1.SuspendLayout
        Me.GroupBox10.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.SuspendLayout
        '
        'SignalLabel
        '
        Me.SignalLabel.AutoSize = true
        Me.SignalLabel.BackColor = System.Drawing.SystemColors.Control
        Me.SignalLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SignalLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SignalLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SignalLabel.Location = New System.Drawing.Point(14, 307)
        Me.SignalLabel.Name = "SignalLabel"
        Me.SignalLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SignalLabel.Size = New System.Drawing.Size(67, 24)
        Me.SignalLabel.TabIndex = 3
        Me.SignalLabel.Text = "Signal:"
        '
        'Timer1
        '
        Me.Timer1.Enabled = true
        Me.Timer1.Tag = "0"
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.StatusStripTCP, Me.ToolStripStatusLabel2, Me.StatusStripCSD})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 599)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(735, 25)
        Me.StatusStrip1.TabIndex = 89
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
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
        'CmdStartDisplaySignal
        '
        Me.CmdStartDisplaySignal.Location = New System.Drawing.Point(562, 102)
        Me.CmdStartDisplaySignal.Name = "CmdStartDisplaySignal"
        Me.CmdStartDisplaySignal.Size = New System.Drawing.Size(104, 22)
        Me.CmdStartDisplaySignal.TabIndex = 90
        Me.CmdStartDisplaySignal.Text = "Display Signal Bar"
        Me.CmdStartDisplaySignal.UseVisualStyleBackColor = true
        '
        'CmdStopDisplaySignal
        '
        Me.CmdStopDisplaySignal.Location = New System.Drawing.Point(562, 102)
        Me.CmdStopDisplaySignal.Name = "CmdStopDisplaySignal"
        Me.CmdStopDisplaySignal.Size = New System.Drawing.Size(104, 22)
        Me.CmdStopDisplaySignal.TabIndex = 92
        Me.CmdStopDisplaySignal.Text = "Clear Signal Bar"
        Me.CmdStopDisplaySignal.UseVisualStyleBackColor = true
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.CmdLogIn)
        Me.GroupBox10.Controls.Add(Me.Label19)
        Me.GroupBox10.Controls.Add(Me.TxtLoginUsername)
        Me.GroupBox10.Controls.Add(Me.Label21)
        Me.GroupBox10.Controls.Add(Me.TxtLoginPassword)
        Me.GroupBox10.Location = New System.Drawing.Point(399, 18)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(321, 78)
        Me.GroupBox10.TabIndex = 155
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
        'txtOutput
        '
        Me.txtOutput.AcceptsReturn = true
        Me.txtOutput.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutput.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOutput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOutput.Location = New System.Drawing.Point(3, 140)
        Me.txtOutput.MaxLength = 0
        Me.txtOutput.Multiline = true
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtOutput.Size = New System.Drawing.Size(708, 429)
        Me.txtOutput.TabIndex = 2
        Me.txtOutput.WordWrap = false
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtSam_Dialno)
        Me.GroupBox1.Controls.Add(Me.RadioButtonUDP)
        Me.GroupBox1.Controls.Add(Me.RadioButtonTCP)
        Me.GroupBox1.Controls.Add(Me.RadioButtonCSD)
        Me.GroupBox1.Controls.Add(Me.LblPhone)
        Me.GroupBox1.Controls.Add(Me.RadioButtonSMS)
        Me.GroupBox1.Controls.Add(Me.RadioButtonCOM)
        Me.GroupBox1.Controls.Add(Me.TxtSam_Phoneno)
        Me.GroupBox1.Controls.Add(Me.CmdDisconnectTCP)
        Me.GroupBox1.Controls.Add(Me.CmdHangUp)
        Me.GroupBox1.Controls.Add(Me.TxtSam_IP)
        Me.GroupBox1.Controls.Add(Me.CmdDisconnect)
        Me.GroupBox1.Controls.Add(Me.CmdConnectTCP)
        Me.GroupBox1.Controls.Add(Me.CmdDialNo)
        Me.GroupBox1.Controls.Add(Me.CmdSettings)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(381, 87)
        Me.GroupBox1.TabIndex = 157
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Tag = ""
        Me.GroupBox1.Text = "Access Method"
        '
        'TxtSam_Dialno
        '
        Me.TxtSam_Dialno.AcceptsReturn = true
        Me.TxtSam_Dialno.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSam_Dialno.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSam_Dialno.Enabled = false
        Me.TxtSam_Dialno.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtSam_Dialno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSam_Dialno.Location = New System.Drawing.Point(279, 57)
        Me.TxtSam_Dialno.MaxLength = 0
        Me.TxtSam_Dialno.Name = "TxtSam_Dialno"
        Me.TxtSam_Dialno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSam_Dialno.Size = New System.Drawing.Size(88, 20)
        Me.TxtSam_Dialno.TabIndex = 158
        Me.TxtSam_Dialno.Visible = false
        '
        'RadioButtonUDP
        '
        Me.RadioButtonUDP.AutoSize = true
        Me.RadioButtonUDP.Location = New System.Drawing.Point(97, 34)
        Me.RadioButtonUDP.Name = "RadioButtonUDP"
        Me.RadioButtonUDP.Size = new System.Drawing.Size(48, 17)
        Me.RadioButtonUDP.TabIndex = 90
        Me.RadioButtonUDP.TabStop = true
        Me.RadioButtonUDP.Text = "UDP"
        Me.RadioButtonUDP.UseVisualStyleBackColor = true
        '
        'RadioButtonTCP
        '
        Me.RadioButtonTCP.AutoSize = true
        Me.RadioButtonTCP.Location = New System.Drawing.Point(97, 15)
        Me.RadioButtonTCP.Name = "RadioButtonTCP"
        Me.RadioButtonTCP.Size = new System.Drawing.Size(46, 17)
        Me.RadioButtonTCP.TabIndex = 83
        Me.RadioButtonTCP.TabStop = true
        Me.RadioButtonTCP.Text = "TCP"
        Me.RadioButtonTCP.UseVisualStyleBackColor = true
        '
        'RadioButtonCSD
        '
        Me.RadioButtonCSD.AutoSize = true
        Me.RadioButtonCSD.Location = New System.Drawing.Point(192, 34)
        Me.RadioButtonCSD.Name = "RadioButtonCSD"
        Me.RadioButtonCSD.Size = new System.Drawing.Size(47, 17)
        Me.RadioButtonCSD.TabIndex = 72
        Me.RadioButtonCSD.TabStop = true
        Me.RadioButtonCSD.Text = "CSD"
        Me.RadioButtonCSD.UseVisualStyleBackColor = true
        '
        'LblPhone
        '
        Me.LblPhone.BackColor = System.Drawing.SystemColors.Control
        Me.LblPhone.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPhone.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.LblPhone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblPhone.Location = New System.Drawing.Point(7, 62)
        Me.LblPhone.Name = "LblPhone"
        Me.LblPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPhone.Size = New System.Drawing.Size(57, 17)
        Me.LblPhone.TabIndex = 74
        Me.LblPhone.Text = "Phone No"
        Me.LblPhone.Visible = false
        '
        'RadioButtonSMS
        '
        Me.RadioButtonSMS.AutoSize = true
        Me.RadioButtonSMS.Location = New System.Drawing.Point(10, 34)
        Me.RadioButtonSMS.Name = "RadioButtonSMS"
        Me.RadioButtonSMS.Size = new System.Drawing.Size(48, 17)
        Me.RadioButtonSMS.TabIndex = 70
        Me.RadioButtonSMS.TabStop = true
        Me.RadioButtonSMS.Text = "SMS"
        Me.RadioButtonSMS.UseVisualStyleBackColor = true
        '
        'RadioButtonCOM
        '
        Me.RadioButtonCOM.AutoSize = true
        Me.RadioButtonCOM.Location = New System.Drawing.Point(279, 34)
        Me.RadioButtonCOM.Name = "RadioButtonCOM"
        Me.RadioButtonCOM.Size = new System.Drawing.Size(71, 17)
        Me.RadioButtonCOM.TabIndex = 69
        Me.RadioButtonCOM.TabStop = true
        Me.RadioButtonCOM.Text = "COM Port"
        Me.RadioButtonCOM.UseVisualStyleBackColor = true
        '
        'TxtSam_Phoneno
        '
        Me.TxtSam_Phoneno.AcceptsReturn = true
        Me.TxtSam_Phoneno.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSam_Phoneno.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSam_Phoneno.Enabled = false
        Me.TxtSam_Phoneno.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtSam_Phoneno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSam_Phoneno.Location = New System.Drawing.Point(70, 59)
        Me.TxtSam_Phoneno.MaxLength = 0
        Me.TxtSam_Phoneno.Name = "TxtSam_Phoneno"
        Me.TxtSam_Phoneno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSam_Phoneno.Size = New System.Drawing.Size(88, 20)
        Me.TxtSam_Phoneno.TabIndex = 72
        Me.TxtSam_Phoneno.Visible = false
        '
        'CmdDisconnectTCP
        '
        Me.CmdDisconnectTCP.Enabled = false
        Me.CmdDisconnectTCP.Location = New System.Drawing.Point(6, 59)
        Me.CmdDisconnectTCP.Name = "CmdDisconnectTCP"
        Me.CmdDisconnectTCP.Size = New System.Drawing.Size(78, 19)
        Me.CmdDisconnectTCP.TabIndex = 89
        Me.CmdDisconnectTCP.Text = "Disconnect"
        Me.CmdDisconnectTCP.UseVisualStyleBackColor = true
        Me.CmdDisconnectTCP.Visible = false
        '
        'CmdHangUp
        '
        Me.CmdHangUp.Enabled = false
        Me.CmdHangUp.Location = New System.Drawing.Point(189, 60)
        Me.CmdHangUp.Name = "CmdHangUp"
        Me.CmdHangUp.Size = New System.Drawing.Size(78, 19)
        Me.CmdHangUp.TabIndex = 82
        Me.CmdHangUp.Text = "Hang Up"
        Me.CmdHangUp.UseVisualStyleBackColor = true
        Me.CmdHangUp.Visible = false
        '
        'TxtSam_IP
        '
        Me.TxtSam_IP.AcceptsReturn = true
        Me.TxtSam_IP.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSam_IP.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSam_IP.Enabled = false
        Me.TxtSam_IP.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtSam_IP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSam_IP.Location = New System.Drawing.Point(94, 61)
        Me.TxtSam_IP.MaxLength = 0
        Me.TxtSam_IP.Name = "TxtSam_IP"
        Me.TxtSam_IP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSam_IP.Size = New System.Drawing.Size(88, 20)
        Me.TxtSam_IP.TabIndex = 73
        Me.TxtSam_IP.Visible = false
        '
        'CmdDisconnect
        '
        Me.CmdDisconnect.Enabled = false
        Me.CmdDisconnect.Location = New System.Drawing.Point(189, 62)
        Me.CmdDisconnect.Name = "CmdDisconnect"
        Me.CmdDisconnect.Size = New System.Drawing.Size(78, 19)
        Me.CmdDisconnect.TabIndex = 81
        Me.CmdDisconnect.Text = "Disconnet"
        Me.CmdDisconnect.UseVisualStyleBackColor = true
        Me.CmdDisconnect.Visible = false
        '
        'CmdConnectTCP
        '
        Me.CmdConnectTCP.Enabled = false
        Me.CmdConnectTCP.Location = New System.Drawing.Point(6, 59)
        Me.CmdConnectTCP.Name = "CmdConnectTCP"
        Me.CmdConnectTCP.Size = New System.Drawing.Size(78, 21)
        Me.CmdConnectTCP.TabIndex = 88
        Me.CmdConnectTCP.Text = "Connect IP"
        Me.CmdConnectTCP.UseVisualStyleBackColor = true
        Me.CmdConnectTCP.Visible = false
        '
        'CmdDialNo
        '
        Me.CmdDialNo.Enabled = false
        Me.CmdDialNo.Location = New System.Drawing.Point(189, 60)
        Me.CmdDialNo.Name = "CmdDialNo"
        Me.CmdDialNo.Size = New System.Drawing.Size(78, 19)
        Me.CmdDialNo.TabIndex = 79
        Me.CmdDialNo.Text = "Dial Number"
        Me.CmdDialNo.UseVisualStyleBackColor = true
        Me.CmdDialNo.Visible = false
        '
        'CmdSettings
        '
        Me.CmdSettings.Enabled = false
        Me.CmdSettings.Location = New System.Drawing.Point(279, 58)
        Me.CmdSettings.Name = "CmdSettings"
        Me.CmdSettings.Size = New System.Drawing.Size(70, 21)
        Me.CmdSettings.TabIndex = 77
        Me.CmdSettings.Text = "PC Settings"
        Me.CmdSettings.UseVisualStyleBackColor = true
        Me.CmdSettings.Visible = false
        '
        'Timer3
        '
        Me.Timer3.Enabled = true
        Me.Timer3.Interval = 1000
        '
        'CmdSend
        '
        Me.CmdSend.BackColor = System.Drawing.SystemColors.Control
        Me.CmdSend.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdSend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdSend.Location = New System.Drawing.Point(12, 109)
        Me.CmdSend.Name = "CmdSend"
        Me.CmdSend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSend.Size = New System.Drawing.Size(114, 24)
        Me.CmdSend.TabIndex = 158
        Me.CmdSend.Text = "Send AT Command"
        Me.CmdSend.UseVisualStyleBackColor = false
        '
        'txtSend
        '
        Me.txtSend.AcceptsReturn = true
        Me.txtSend.BackColor = System.Drawing.SystemColors.Window
        Me.txtSend.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSend.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSend.Location = New System.Drawing.Point(132, 113)
        Me.txtSend.MaxLength = 0
        Me.txtSend.Name = "txtSend"
        Me.txtSend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSend.Size = New System.Drawing.Size(261, 20)
        Me.txtSend.TabIndex = 159
        '
        'NetworkLabel
        '
        Me.NetworkLabel.AutoSize = true
        Me.NetworkLabel.BackColor = System.Drawing.SystemColors.Control
        Me.NetworkLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.NetworkLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.NetworkLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NetworkLabel.Location = New System.Drawing.Point(12, 154)
        Me.NetworkLabel.Name = "NetworkLabel"
        Me.NetworkLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NetworkLabel.Size = New System.Drawing.Size(84, 24)
        Me.NetworkLabel.TabIndex = 160
        Me.NetworkLabel.Text = "Network:"
        '
        'CellIDLabel
        '
        Me.CellIDLabel.AutoSize = true
        Me.CellIDLabel.BackColor = System.Drawing.SystemColors.Control
        Me.CellIDLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CellIDLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CellIDLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CellIDLabel.Location = New System.Drawing.Point(14, 231)
        Me.CellIDLabel.Name = "CellIDLabel"
        Me.CellIDLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CellIDLabel.Size = New System.Drawing.Size(69, 24)
        Me.CellIDLabel.TabIndex = 161
        Me.CellIDLabel.Text = "Cell ID:"
        '
        'LACLabel
        '
        Me.LACLabel.AutoSize = true
        Me.LACLabel.BackColor = System.Drawing.SystemColors.Control
        Me.LACLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LACLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.LACLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LACLabel.Location = New System.Drawing.Point(14, 273)
        Me.LACLabel.Name = "LACLabel"
        Me.LACLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LACLabel.Size = New System.Drawing.Size(51, 24)
        Me.LACLabel.TabIndex = 162
        Me.LACLabel.Text = "LAC:"
        '
        'SignalQualityLabel
        '
        Me.SignalQualityLabel.AutoSize = true
        Me.SignalQualityLabel.BackColor = System.Drawing.SystemColors.Control
        Me.SignalQualityLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SignalQualityLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SignalQualityLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SignalQualityLabel.Location = New System.Drawing.Point(14, 348)
        Me.SignalQualityLabel.Name = "SignalQualityLabel"
        Me.SignalQualityLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SignalQualityLabel.Size = New System.Drawing.Size(129, 24)
        Me.SignalQualityLabel.TabIndex = 163
        Me.SignalQualityLabel.Text = "Signal Quality:"
        '
        'BandLabel
        '
        Me.BandLabel.AutoSize = true
        Me.BandLabel.BackColor = System.Drawing.SystemColors.Control
        Me.BandLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BandLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.BandLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BandLabel.Location = New System.Drawing.Point(12, 193)
        Me.BandLabel.Name = "BandLabel"
        Me.BandLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BandLabel.Size = New System.Drawing.Size(59, 24)
        Me.BandLabel.TabIndex = 164
        Me.BandLabel.Text = "Band:"
        '
        'LblRSSI
        '
        Me.LblRSSI.AutoSize = true
        Me.LblRSSI.BackColor = System.Drawing.SystemColors.Control
        Me.LblRSSI.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblRSSI.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.LblRSSI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblRSSI.Location = New System.Drawing.Point(18, 386)
        Me.LblRSSI.Name = "LblRSSI"
        Me.LblRSSI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblRSSI.Size = New System.Drawing.Size(56, 24)
        Me.LblRSSI.TabIndex = 165
        Me.LblRSSI.Text = "RSSI:"
        '
        'HScrollBar1
        '
        Me.HScrollBar1.LargeChange = 20
        Me.HScrollBar1.Location = New System.Drawing.Point(132, 137)
        Me.HScrollBar1.Maximum = 300
        Me.HScrollBar1.Minimum = -200
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(556, 17)
        Me.HScrollBar1.SmallChange = 20
        Me.HScrollBar1.TabIndex = 191
        Me.HScrollBar1.Value = 50
        Me.HScrollBar1.Visible = false
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.VScrollBar1.LargeChange = 20
        Me.VScrollBar1.Location = New System.Drawing.Point(688, 137)
        Me.VScrollBar1.Minimum = -200
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(17, 405)
        Me.VScrollBar1.SmallChange = 20
        Me.VScrollBar1.TabIndex = 192
        Me.VScrollBar1.Value = -50
        Me.VScrollBar1.Visible = false
        '
        'frmAT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(735, 624)
        Me.Controls.Add(Me.VScrollBar1)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Controls.Add(Me.LblRSSI)
        Me.Controls.Add(Me.BandLabel)
        Me.Controls.Add(Me.SignalQualityLabel)
        Me.Controls.Add(Me.LACLabel)
        Me.Controls.Add(Me.CellIDLabel)
        Me.Controls.Add(Me.NetworkLabel)
        Me.Controls.Add(Me.txtSend)
        Me.Controls.Add(Me.CmdSend)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtOutput)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.CmdStopDisplaySignal)
        Me.Controls.Add(Me.CmdStartDisplaySignal)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.SignalLabel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmAT"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "  "
        Me.StatusStrip1.ResumeLayout(false)
        Me.StatusStrip1.PerformLayout
        Me.GroupBox10.ResumeLayout(false)
        Me.GroupBox10.PerformLayout
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
End Class
