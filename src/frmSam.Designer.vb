<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSam
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSam))
        Me.SamSerialPort = New System.IO.Ports.SerialPort(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtPort = New System.Windows.Forms.TextBox()
        Me.CmdOpen = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.CmdAT = New System.Windows.Forms.Button()
        Me.CmdDota = New System.Windows.Forms.Button()
        Me.CmdParameters = New System.Windows.Forms.Button()
        Me.CmdPoll = New System.Windows.Forms.Button()
        Me.CmdSetup = New System.Windows.Forms.Button()
        Me.TxtTerm = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.Text = "Serial port"
        '
        'TxtPort
        '
        Me.TxtPort.Location = New System.Drawing.Point(80, 12)
        Me.TxtPort.Name = "TxtPort"
        Me.TxtPort.Size = New System.Drawing.Size(160, 20)
        Me.TxtPort.TabIndex = 0
        '
        'CmdOpen
        '
        Me.CmdOpen.Location = New System.Drawing.Point(248, 10)
        Me.CmdOpen.Name = "CmdOpen"
        Me.CmdOpen.Size = New System.Drawing.Size(70, 23)
        Me.CmdOpen.TabIndex = 1
        Me.CmdOpen.Text = "Open"
        '
        'CmdClose
        '
        Me.CmdClose.Enabled = False
        Me.CmdClose.Location = New System.Drawing.Point(324, 10)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(70, 23)
        Me.CmdClose.TabIndex = 2
        Me.CmdClose.Text = "Close"
        '
        'CmdAT
        '
        Me.CmdAT.Location = New System.Drawing.Point(12, 42)
        Me.CmdAT.Name = "CmdAT"
        Me.CmdAT.Size = New System.Drawing.Size(110, 23)
        Me.CmdAT.TabIndex = 3
        Me.CmdAT.Text = "AT Command"
        '
        'CmdDota
        '
        Me.CmdDota.Location = New System.Drawing.Point(128, 42)
        Me.CmdDota.Name = "CmdDota"
        Me.CmdDota.Size = New System.Drawing.Size(110, 23)
        Me.CmdDota.TabIndex = 4
        Me.CmdDota.Text = "Firmware update"
        '
        'CmdParameters
        '
        Me.CmdParameters.Location = New System.Drawing.Point(244, 42)
        Me.CmdParameters.Name = "CmdParameters"
        Me.CmdParameters.Size = New System.Drawing.Size(110, 23)
        Me.CmdParameters.TabIndex = 5
        Me.CmdParameters.Text = "Parameters"
        '
        'CmdPoll
        '
        Me.CmdPoll.Location = New System.Drawing.Point(360, 42)
        Me.CmdPoll.Name = "CmdPoll"
        Me.CmdPoll.Size = New System.Drawing.Size(110, 23)
        Me.CmdPoll.TabIndex = 6
        Me.CmdPoll.Text = "Poll"
        '
        'CmdSetup
        '
        Me.CmdSetup.Location = New System.Drawing.Point(476, 42)
        Me.CmdSetup.Name = "CmdSetup"
        Me.CmdSetup.Size = New System.Drawing.Size(110, 23)
        Me.CmdSetup.TabIndex = 7
        Me.CmdSetup.Text = "System Setup"
        '
        'TxtTerm
        '
        Me.TxtTerm.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.TxtTerm.Location = New System.Drawing.Point(12, 74)
        Me.TxtTerm.Multiline = True
        Me.TxtTerm.Name = "TxtTerm"
        Me.TxtTerm.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtTerm.Size = New System.Drawing.Size(600, 360)
        Me.TxtTerm.TabIndex = 8
        '
        'frmSam
        '
        Me.ClientSize = New System.Drawing.Size(624, 446)
        Me.Controls.Add(Me.TxtTerm)
        Me.Controls.Add(Me.CmdSetup)
        Me.Controls.Add(Me.CmdPoll)
        Me.Controls.Add(Me.CmdParameters)
        Me.Controls.Add(Me.CmdDota)
        Me.Controls.Add(Me.CmdAT)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.CmdOpen)
        Me.Controls.Add(Me.TxtPort)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSam"
        Me.Text = "SAM Terminal"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SamSerialPort As System.IO.Ports.SerialPort
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtPort As System.Windows.Forms.TextBox
    Friend WithEvents CmdOpen As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents CmdAT As System.Windows.Forms.Button
    Friend WithEvents CmdDota As System.Windows.Forms.Button
    Friend WithEvents CmdParameters As System.Windows.Forms.Button
    Friend WithEvents CmdPoll As System.Windows.Forms.Button
    Friend WithEvents CmdSetup As System.Windows.Forms.Button
    Friend WithEvents TxtTerm As System.Windows.Forms.TextBox
End Class
