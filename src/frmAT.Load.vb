' Prepares the AT-command form when it loads. It binds a UDP socket to a local address and routes
' LineReceived events to OnLineReceived. It then resets the connection state and the PSD buffers,
' and restores the login fields, the database flag and the scroll positions from
' HKCU\Software\SAMTerminal.
Imports System.Net
Imports System.Net.Sockets

Partial Public Class frmAT
    Inherits System.Windows.Forms.Form

    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents TxtLoginUsername As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents TxtLoginPassword As System.Windows.Forms.TextBox
    Public WithEvents txtOutput As System.Windows.Forms.TextBox
    Public WithEvents LblPhone As System.Windows.Forms.Label
    Public WithEvents TxtSam_Phoneno As System.Windows.Forms.TextBox
    Public WithEvents TxtSam_IP As System.Windows.Forms.TextBox
    Public WithEvents TxtSam_Dialno As System.Windows.Forms.TextBox
    Public WithEvents CmdSend As System.Windows.Forms.Button
    Public WithEvents txtSend As System.Windows.Forms.TextBox
    Public WithEvents NetworkLabel As System.Windows.Forms.Label
    Public WithEvents CellIDLabel As System.Windows.Forms.Label
    Public WithEvents LACLabel As System.Windows.Forms.Label
    Public WithEvents SignalQualityLabel As System.Windows.Forms.Label
    Public WithEvents BandLabel As System.Windows.Forms.Label
    Public WithEvents LblRSSI As System.Windows.Forms.Label

    Public Event LineReceived As LineReceivedEventHandler

    Private Sub frmAT_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' On Error Resume Next
        Me.Text = "AT Command"

        TxtLoginPassword.PasswordChar = "*"c
        TxtLoginPassword.MaxLength = 16

        ' Bind raises SocketException if another socket already holds this address and
        ' SamLUDPCmdPort, so the load fails at this point.
        LocalUDPEndPoint = New IPEndPoint(GetLocalIP(), SamLUDPCmdPort)
        UDPSocket = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
        UDPSocket.Bind(LocalUDPEndPoint)

        ' AddHandler runs on every Load, and each attachment makes OnLineReceived run once for
        ' every LineReceived raised.
        AddHandler LineReceived, AddressOf OnLineReceived

        RadioButtonCOM.Select()
        Timer2.Enabled = False

        PSDInbuff = ""
        PSDClonebuff = ""

        StatusStripCSD.Text = " Not connect"
        StatusStripTCP.Text = " Not connect"

        TxtLoginUsername.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LoginUsername", Nothing))
        ' The username is read first because its text is passed as the second argument to
        ' decrypt_datalen16, so the stored password can only be recovered after the username is
        ' loaded.
        TxtLoginPassword.Text = CStr(decrypt_datalen16(CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LoginPassword", Nothing)), TxtLoginUsername.Text))
        DataBaseEnable = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ChkBoxAccessDataBase", False))
        ' The default of 50 applies only when the value is absent, and a stored value outside the
        ' scroll bar's Minimum..Maximum makes the Value setter throw ArgumentOutOfRangeException.
        HScrollBar1.Value = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "HScrollBar", 50))
        VScrollBar1.Value = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "VScrollBar", 50))

        txtOutput.BringToFront()
    End Sub

End Class
