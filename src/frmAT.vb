' Declares the controls and shared state of a Windows form that keeps separate socket handles and
' endpoints for UDP and TCP links, a byte read buffer, two string buffers and several status
' counters. The constructor builds the controls through InitializeComponent, and Dispose releases
' the designer's component container before handing cleanup to the base form. Every member
' declared here can be reached from any other part of this partial class.
Imports System.Net.Sockets
Imports System.Net
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAT
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStripTCP As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStripCSD As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CmdStartDisplaySignal As System.Windows.Forms.Button
    Friend WithEvents CmdStopDisplaySignal As System.Windows.Forms.Button
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdLogIn As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonUDP As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonTCP As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCSD As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSMS As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCOM As System.Windows.Forms.RadioButton
    Friend WithEvents CmdConnectTCP As System.Windows.Forms.Button
    Friend WithEvents CmdDisconnectTCP As System.Windows.Forms.Button
    Friend WithEvents CmdHangUp As System.Windows.Forms.Button
    Friend WithEvents CmdDisconnect As System.Windows.Forms.Button
    Friend WithEvents CmdDialNo As System.Windows.Forms.Button
    Friend WithEvents CmdSettings As System.Windows.Forms.Button
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar

    Dim cancelform As Boolean
    '   Graphics GDI+ objects for drawing
    Dim myPen As New Pen(System.Drawing.Color.Red)
    Dim formGraphics As System.Drawing.Graphics
    ''' <summary>
    ''' Visual Basic array bounds are upper indices, so this buffer holds READ_BUFFER_SIZE + 1
    ''' bytes; for example, a size of 1024 gives indices 0 through 1024.
    ''' </summary>
    Dim readBuffer(READ_BUFFER_SIZE) As Byte
    ''' <summary>
    ''' This is an unsigned 64-bit field, so it can only hold non-negative values.
    ''' </summary>
    Dim timer100ms As UInt64
    Dim PSDInbuff As String
    Dim PSDClonebuff As String

    Dim UDPSocket As Socket
    ''' <summary>
    ''' True while a receive is posted on UDPSocket. UDPStreamReceiver posts the next one itself,
    ''' so a command posts one only when none is pending.
    ''' </summary>
    Dim UDPReceiving As Boolean
    ''' <summary>
    ''' The TCP client socket is a separate field from UDPSocket, so the form can hold both kinds of
    ''' link at the same time.
    ''' </summary>
    Dim TCPClientSocket As Socket

    Dim ModuleType As String
    Dim roamstatus As Integer
    Dim asksignalcount As Integer

    Dim AccessTech As Integer
    Dim AccessTechStr As String

    Private RemoteUDPEndPoint As IPEndPoint
    Private LocalUDPEndPoint As IPEndPoint
    Private RemoteTCPEndPoint As IPEndPoint
    Private LocalTCPPEndPoint As IPEndPoint

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' The component container is disposed only on an explicit Dispose call, when Disposing is
        ' True, and only if the designer created one; MyBase.Dispose runs in every case.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

End Class
