Imports System.Convert
Imports System.Net.Sockets
Imports System.Net
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFullParameters
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' ToolTip1 is Public while the other controls are Friend, so code outside this assembly can
    ''' reach it.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Friend WithEvents fields let Handles clauses bind event handlers. Assigning another control
    ''' to one of these fields moves those handlers to the new control, and setting the field to
    ''' Nothing detaches them.
    ''' </summary>
    Friend WithEvents TxtSam_PingIP As System.Windows.Forms.TextBox
    Friend WithEvents TxtSam_PingPeriod As System.Windows.Forms.TextBox
    Friend WithEvents CmdDefault As System.Windows.Forms.Button
    Friend WithEvents CmdClear As System.Windows.Forms.Button
    Friend WithEvents CmdRead As System.Windows.Forms.Button
    Friend WithEvents CmdUpdate As System.Windows.Forms.Button
    Friend WithEvents TxtSam_Username As System.Windows.Forms.TextBox
    Friend WithEvents TxtSam_Password As System.Windows.Forms.TextBox
    Friend WithEvents TxtSam_RTCPIP As System.Windows.Forms.TextBox
    Friend WithEvents TxtSam_APN As System.Windows.Forms.TextBox
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

    ''' <summary>
    ''' This flag is private to the form. Only code in this class can set or test it.
    ''' </summary>
    Private cancelform As Boolean
    ''' <summary>
    ''' ULong counters cannot go negative. Incrementing one past its maximum throws an overflow
    ''' exception under default checked arithmetic rather than wrapping to zero.
    ''' </summary>
    Private timer50ms As ULong
    Private timer100ms As ULong

    Dim PSDInbuff As String
    Dim PSDClonebuff As String

    ''' <summary>
    ''' The array bound makes READ_BUFFER_SIZE + 1 bytes, and the receives request at most
    ''' READ_BUFFER_SIZE.
    ''' </summary>
    Dim readBuffer(READ_BUFFER_SIZE) As Byte        'Receive buffer

    'Client UDP and TCP Sockets
    Dim UDPSocket As System.Net.Sockets.Socket
    ''' <summary>
    ''' True while a receive is posted on UDPSocket. UDPStreamReceiver posts the next one itself,
    ''' so a command posts one only when none is pending.
    ''' </summary>
    Dim UDPReceiving As Boolean
    ''' <summary>
    ''' The TCP socket and its remote endpoint are Public, unlike the UDP socket and the local
    ''' endpoints. Code outside this form can therefore read, replace or close them. Any code here
    ''' that uses the socket should not assume it is still the same open instance.
    ''' </summary>
    Public TCPClientSocket As System.Net.Sockets.Socket
    ''' <summary>
    ''' Remote and local endpoints are kept apart for each protocol. UDP sends go to
    ''' RemoteUDPEndPoint while the socket is bound on LocalUDPEndPoint, so either one can change
    ''' without touching the other.
    ''' </summary>
    Dim RemoteUDPEndPoint As System.Net.IPEndPoint
    Dim LocalUDPEndPoint As System.Net.IPEndPoint

    Public RemoteTCPEndPoint As System.Net.IPEndPoint
    Dim LocalTCPPEndPoint As System.Net.IPEndPoint

    ''' <summary>
    ''' Handlers of this event run synchronously on whichever thread raises it. If it is raised from
    ''' a socket callback rather than the UI thread, any handler that updates controls such as
    ''' TxtTerm must marshal the call to the form's thread first.
    ''' </summary>
    Public Event LineReceived As LineReceivedEventHandler

End Class
