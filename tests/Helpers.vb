<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: pump the message loop, and answer the message boxes a job shows.
''' </summary>
Module Helpers
    Public Const KEY As String = "HKEY_CURRENT_USER\Software\SAMTerminal"
    ' The stand-ins that stubs/env.sh starts: unit 2 (EC21, LTE, no login) and unit 3 (HE910-EUD,
    ' WCDMA, login admin/secret) have serial lines; unit 4 (EC21, WCDMA) has none.
    Public Const SERIAL2 As String = "/tmp/samterm/ttyUNIT2"
    Public Const SERIAL3 As String = "/tmp/samterm/ttyUNIT3"

    ''' <summary>
    ''' Resets unit 3 over its serial line, which logs that line out again (the line, like a
    ''' cable, stays up while the program closes and opens its port).
    ''' </summary>
    Public Sub LogOut(sam As Global.SAMTERMINAL.frmSam)
        sam.ask_string1("AT$RESET", "$RESET")
    End Sub

    ''' <summary>Shows the main window with its serial port open on the given line.</summary>
    Public Function OpenMain(port As String) As Global.SAMTERMINAL.frmSam
        Dim sam = Forms.frmSam
        sam.Show()
        sam.TxtPort.Text = port
        sam.CmdOpen.PerformClick()
        Assert.True(sam.SamSerialPort.IsOpen, "serial port " & port)
        Return sam
    End Function

    Public ReadOnly Property Forms As Global.SAMTERMINAL.My.MyProject.MyForms
        Get
            Return Global.SAMTERMINAL.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Runs the message loop until cond holds or ms pass; returns cond.</summary>
    Public Function WaitFor(cond As Func(Of Boolean), Optional ms As Integer = 10000) As Boolean
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Do Until cond() OrElse sw.ElapsedMilliseconds > ms
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return cond()
    End Function

    ''' <summary>
    ''' Closes every window a test before may have left open (an assertion that failed) and sets
    ''' the command ports back.
    ''' </summary>
    Public Sub CloseAll()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        ' A new registry, and the command ports as the start reads them from it.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\SAMTerminal", False)
        Global.SAMTERMINAL.module1.SamRTCPCmdPort = 11111
        Global.SAMTERMINAL.module1.SamRUDPCmdPort = 22222
        Global.SAMTERMINAL.module1.SamLUDPCmdPort = 22222
    End Sub

    Public Sub Pump(ms As Integer)
        WaitFor(Function() False, ms)
    End Sub

    ''' <summary>
    ''' Closes every message box that opens while it is alive and keeps their captions.
    ''' </summary>
    Public Class MessageBoxes
        Implements IDisposable
        Public ReadOnly Seen As New List(Of String)
        Private WithEvents Tick As New Timer With {.Interval = 100, .Enabled = True}

        ''' <summary>Runs on each tick, for a test to act while a click is still running.</summary>
        Public OnTick As Action

        Private Sub Tick_Tick(sender As Object, e As EventArgs) Handles Tick.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.GetType().Name.Contains("MessageBox") Then
                    Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Seen.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                    f.Close()
                End If
            Next
            If OnTick IsNot Nothing Then OnTick()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Tick.Dispose()
        End Sub
    End Class
End Module
