<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPoll
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPoll))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PollStatusStrip = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.NextPollStatusStrip = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.TxtSamIP = New System.Windows.Forms.TextBox()
        Me.CmdPollModem = New System.Windows.Forms.Button()
        Me.txtOutput = New System.Windows.Forms.TextBox()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.CmdStartPoll = New System.Windows.Forms.Button()
        Me.CmdStopPoll = New System.Windows.Forms.Button()
        Me.OpenFileOpen = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtPollAttempt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProgressBarPoll = New System.Windows.Forms.ProgressBar()
        Me.TxtPollPeriod = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Tag = "0"
        '
        'Timer2
        '
        Me.Timer2.Interval = 60000
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.PollStatusStrip, Me.ToolStripStatusLabel2, Me.NextPollStatusStrip})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 532)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(944, 25)
        Me.StatusStrip1.TabIndex = 89
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(83, 20)
        Me.ToolStripStatusLabel1.Text = "Poll Status:"
        '
        'PollStatusStrip
        '
        Me.PollStatusStrip.Name = "PollStatusStrip"
        Me.PollStatusStrip.Size = New System.Drawing.Size(0, 20)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.ToolStripStatusLabel2.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(115, 20)
        Me.ToolStripStatusLabel2.Text = "Next Poll Cycle:"
        '
        'NextPollStatusStrip
        '
        Me.NextPollStatusStrip.Name = "NextPollStatusStrip"
        Me.NextPollStatusStrip.Size = New System.Drawing.Size(0, 20)
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.TxtSamIP)
        Me.GroupBox10.Controls.Add(Me.CmdPollModem)
        Me.GroupBox10.Location = New System.Drawing.Point(737, 14)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(195, 60)
        Me.GroupBox10.TabIndex = 155
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Manual Polling"
        '
        'TxtSamIP
        '
        Me.TxtSamIP.AcceptsReturn = True
        Me.TxtSamIP.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSamIP.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSamIP.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSamIP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSamIP.Location = New System.Drawing.Point(86, 22)
        Me.TxtSamIP.MaxLength = 0
        Me.TxtSamIP.Name = "TxtSamIP"
        Me.TxtSamIP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSamIP.Size = New System.Drawing.Size(88, 20)
        Me.TxtSamIP.TabIndex = 168
        '
        'CmdPollModem
        '
        Me.CmdPollModem.BackColor = System.Drawing.SystemColors.Control
        Me.CmdPollModem.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdPollModem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdPollModem.Location = New System.Drawing.Point(6, 19)
        Me.CmdPollModem.Name = "CmdPollModem"
        Me.CmdPollModem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdPollModem.Size = New System.Drawing.Size(59, 24)
        Me.CmdPollModem.TabIndex = 159
        Me.CmdPollModem.Text = "Poll IP"
        Me.CmdPollModem.UseVisualStyleBackColor = False
        '
        'txtOutput
        '
        Me.txtOutput.AcceptsReturn = True
        Me.txtOutput.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutput.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOutput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOutput.Location = New System.Drawing.Point(12, 90)
        Me.txtOutput.MaxLength = 0
        Me.txtOutput.Multiline = True
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtOutput.Size = New System.Drawing.Size(931, 435)
        Me.txtOutput.TabIndex = 156
        Me.txtOutput.WordWrap = False
        '
        'Timer3
        '
        Me.Timer3.Enabled = True
        Me.Timer3.Interval = 1000
        '
        'CmdStartPoll
        '
        Me.CmdStartPoll.BackColor = System.Drawing.SystemColors.Control
        Me.CmdStartPoll.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdStartPoll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdStartPoll.Location = New System.Drawing.Point(6, 32)
        Me.CmdStartPoll.Name = "CmdStartPoll"
        Me.CmdStartPoll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdStartPoll.Size = New System.Drawing.Size(85, 24)
        Me.CmdStartPoll.TabIndex = 158
        Me.CmdStartPoll.Text = "Start Poll"
        Me.CmdStartPoll.UseVisualStyleBackColor = False
        '
        'CmdStopPoll
        '
        Me.CmdStopPoll.BackColor = System.Drawing.SystemColors.Control
        Me.CmdStopPoll.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdStopPoll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdStopPoll.Location = New System.Drawing.Point(6, 34)
        Me.CmdStopPoll.Name = "CmdStopPoll"
        Me.CmdStopPoll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdStopPoll.Size = New System.Drawing.Size(73, 20)
        Me.CmdStopPoll.TabIndex = 167
        Me.CmdStopPoll.Text = "Stop Poll"
        Me.CmdStopPoll.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtPollAttempt)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ProgressBarPoll)
        Me.GroupBox1.Controls.Add(Me.TxtPollPeriod)
        Me.GroupBox1.Controls.Add(Me.CmdStartPoll)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CmdStopPoll)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(701, 62)
        Me.GroupBox1.TabIndex = 170
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "DataBase Polling"
        '
        'TxtPollAttempt
        '
        Me.TxtPollAttempt.AcceptsReturn = True
        Me.TxtPollAttempt.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPollAttempt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPollAttempt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPollAttempt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPollAttempt.Location = New System.Drawing.Point(448, 11)
        Me.TxtPollAttempt.MaxLength = 0
        Me.TxtPollAttempt.Name = "TxtPollAttempt"
        Me.TxtPollAttempt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPollAttempt.Size = New System.Drawing.Size(33, 20)
        Me.TxtPollAttempt.TabIndex = 172
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(287, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(154, 15)
        Me.Label2.TabIndex = 171
        Me.Label2.Text = "Max Poll Attempts Per Modem"
        '
        'ProgressBarPoll
        '
        Me.ProgressBarPoll.Location = New System.Drawing.Point(97, 37)
        Me.ProgressBarPoll.Name = "ProgressBarPoll"
        Me.ProgressBarPoll.Size = New System.Drawing.Size(598, 17)
        Me.ProgressBarPoll.TabIndex = 170
        Me.ProgressBarPoll.Visible = False
        '
        'TxtPollPeriod
        '
        Me.TxtPollPeriod.AcceptsReturn = True
        Me.TxtPollPeriod.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPollPeriod.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPollPeriod.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPollPeriod.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPollPeriod.Location = New System.Drawing.Point(185, 11)
        Me.TxtPollPeriod.MaxLength = 0
        Me.TxtPollPeriod.Name = "TxtPollPeriod"
        Me.TxtPollPeriod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPollPeriod.Size = New System.Drawing.Size(79, 20)
        Me.TxtPollPeriod.TabIndex = 169
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(94, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(85, 15)
        Me.Label1.TabIndex = 168
        Me.Label1.Text = "Poll Period (min)"
        '
        'frmPoll
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(944, 557)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtOutput)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmPoll"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "  "
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PollStatusStrip As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents NextPollStatusStrip As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Public WithEvents txtOutput As System.Windows.Forms.TextBox
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Public WithEvents CmdStartPoll As System.Windows.Forms.Button
    Public WithEvents CmdPollModem As System.Windows.Forms.Button
    Public WithEvents CmdStopPoll As System.Windows.Forms.Button
    Public WithEvents TxtSamIP As System.Windows.Forms.TextBox
    Public WithEvents OpenFileOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents TxtPollPeriod As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ProgressBarPoll As System.Windows.Forms.ProgressBar
    Public WithEvents TxtPollAttempt As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
End Class
