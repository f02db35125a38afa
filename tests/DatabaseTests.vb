Imports Microsoft.Win32

''' <summary>The database jobs (credentials, Poll window) on a SQLite file made from src/samterminal.sql.</summary>
Public Class DatabaseTests
    Private Const DB As String = "/tmp/samterm/test.db"

    ''' <summary>
    ''' Each test starts from a fresh database. CloseAll clears windows and the registry key, then
    ''' the schema script goes to sqlite3 with three poll rows and two credential rows. Last, the
    ''' registry values are set so the program finds the file, its provider name and both table
    ''' names.
    ''' </summary>
    Public Sub New()
        CloseAll()
        IO.File.Delete(DB)
        ' sqlite3 reads its SQL from standard input, and redirecting that input needs
        ' UseShellExecute set to False.
        Dim make = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("sqlite3", DB) With {.RedirectStandardInput = True, .UseShellExecute = False})
        make.StandardInput.Write(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../src/samterminal.sql")) &
            "INSERT INTO [sam4q poll]([IP Address]) VALUES ('127.0.0.2'),('127.0.0.4'),('127.0.0.9');" &
            "INSERT INTO [modem credential] VALUES ('356938035643803','127.0.0.1','','','','admin','secret'),('','127.0.0.3','','','','admin','secret');")
        ' Closing stdin ends sqlite3's input so it exits, and WaitForExit keeps any test from
        ' reading the file before it is complete.
        make.StandardInput.Close()
        make.WaitForExit()
        ' Settings are stored as strings, and "True" switches database use on.
        Registry.SetValue(KEY, "ChkBoxAccessDataBase", "True")
        Registry.SetValue(KEY, "DataBaseFileName", DB)
        Registry.SetValue(KEY, "DataBaseProvider", "Microsoft.ACE.OLEDB.12.0")
        Registry.SetValue(KEY, "ModemCredential", "modem credential")
        Registry.SetValue(KEY, "ModemPollTable", "sam4q poll")
    End Sub

    ''' <summary>
    ''' Runs one statement as a sqlite3 argument and returns its output trimmed. In sqlite3's
    ''' default list mode, columns are joined with "|", which callers split on. The SQL sits inside
    ''' double quotes, so the statements here use brackets and single quotes only.
    ''' </summary>
    Private Shared Function Sqlite(sql As String) As String
        Dim query = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("sqlite3", DB & " """ & sql & """") With {.RedirectStandardOutput = True, .UseShellExecute = False})
        Dim text = query.StandardOutput.ReadToEnd()
        query.WaitForExit()
        Return text.Trim()
    End Function

    ''' <summary>
    ''' Returns the matching row as one "|"-joined line, or an empty string when no row has that IP.
    ''' </summary>
    Private Shared Function Row(ip As String, Optional table As String = "sam4q poll") As String
        Return Sqlite("SELECT * FROM [" & table & "] WHERE [IP Address]='" & ip & "'")
    End Function

    <Fact>
    Public Sub PollModem_WritesTheParsedCellIntoItsRow_OnlyWithTheDatabaseOn()
        ' Forms.frmPoll is the default instance, and after Close reading it again yields a new
        ' form, so the second half starts with the changed registry setting.
        Dim poll = Forms.frmPoll
        poll.Show()
        poll.TxtSamIP.Text = "127.0.0.2"
        poll.CmdPollModem.PerformClick()
        Dim fields = Row("127.0.0.2").Split("|"c)
        Assert.Equal({"Telstra", "LTE", "2600MHz", "0A1B2C3", "271", "-95", "-9", "-65"}, fields.Skip(4))
        poll.TxtSamIP.Text = "127.0.0.4"
        poll.CmdPollModem.PerformClick()
        ' The WCDMA unit fills seven columns, and Take(7) ignores whatever follows.
        Assert.Equal({"Telstra", "WCDMA", "2100MHz", "4C5D", "1A2B", "-85", "-5"}, Row("127.0.0.4").Split("|"c).Skip(4).Take(7))
        poll.Close()

        ' With the database off, the poll must still reach the unit and print its answer, but
        ' write nothing. The file is deleted after the form opens, so any write would bring it
        ' back.
        Registry.SetValue(KEY, "ChkBoxAccessDataBase", "False")
        poll = Forms.frmPoll
        poll.Show()
        IO.File.Delete(DB)
        poll.TxtSamIP.Text = "127.0.0.2"
        poll.CmdPollModem.PerformClick()
        Assert.True(WaitFor(Function() Forms.frmSam.TxtTerm.Text.Contains("+QENG: ""servingcell"",""NOCONN"",""LTE""")))
        ' A missing file or a zero-length one both count as nothing written.
        Assert.False(IO.File.Exists(DB) AndAlso New IO.FileInfo(DB).Length > 0)

        ' Later polls share the one pending receive: a burst of datagrams arrives whole and in order.
        poll.CmdPollModem.PerformClick()
        poll.CmdPollModem.PerformClick()
        ' The exact text expected, built in send order, so Contains fails if any datagram is lost,
        ' doubled or reordered, e.g. "L1\r\nL2\r\n…L40\r\n".
        Dim burst = String.Concat(Enumerable.Range(1, 40).Select(Function(i) "L" & i & vbCrLf))
        ' Port 0 lets the system choose the sender's port; the datagrams go to 22222, the local
        ' UDP command port CloseAll set.
        Using unit As New Net.Sockets.UdpClient(New Net.IPEndPoint(Net.IPAddress.Parse("127.0.0.6"), 0))
            For i = 1 To 40
                Dim datagram = Text.Encoding.ASCII.GetBytes("L" & i & vbCrLf)
                unit.Send(datagram, datagram.Length, New Net.IPEndPoint(Net.IPAddress.Loopback, 22222))
            Next
        End Using
        ' The result is not asserted; the Assert.Contains below reports a failure with the full
        ' terminal text.
        WaitFor(Function() Forms.frmSam.TxtTerm.Text.Contains("L40" & vbCrLf))
        Assert.Contains(burst, Forms.frmSam.TxtTerm.Text)
        poll.Close()
    End Sub

    <Fact>
    Public Sub StartPolling_WritesEveryRow_AUnitThatDoesNotAnswerKeepsOnlyLastPoll_StopEnds()
        ' The poll table is the one set, here under another name.
        Sqlite("ALTER TABLE [sam4q poll] RENAME TO [depot poll]")
        ' The table is renamed both in the file and in the registry, so rows are only written if
        ' the poll code reads the configured table name.
        Registry.SetValue(KEY, "ModemPollTable", "depot poll")
        Dim poll = Forms.frmPoll
        poll.Show()
        Using boxes As New MessageBoxes
            poll.CmdStartPoll.PerformClick()
            Assert.True(WaitFor(Function() poll.NextPollStatusStrip.Visible, 60000))
            Assert.Empty(boxes.Seen)
        End Using
        Assert.Contains("|Telstra|LTE|", Row("127.0.0.2", "depot poll"))
        Assert.Contains("|Telstra|WCDMA|", Row("127.0.0.4", "depot poll"))
        Dim silent = Row("127.0.0.9", "depot poll").Split("|"c)
        Assert.NotEqual("", silent(1))
        Assert.True(silent.Skip(2).All(Function(f) f = ""))
        ' The next poll is scheduled more than 1000 minutes ahead.
        Assert.True(Date.Parse(poll.NextPollStatusStrip.Text) > Now.AddMinutes(1000))
        poll.CmdStopPoll.PerformClick()
        Assert.False(poll.Timer2.Enabled)
        Assert.True(poll.CmdStartPoll.Visible AndAlso poll.CmdPollModem.Enabled)

        ' Stop pressed while a poll waits for the unit that does not answer (polled first, as it
        ' never answered) ends polling: no next poll.
        Dim stopped = False
        ' OnTick runs on the MessageBoxes timer while the Start click is still running, so Stop
        ' can be pressed mid-poll; the stopped flag makes it press only once.
        Using boxes As New MessageBoxes With {.OnTick = Sub()
                                                             If Not stopped AndAlso poll.PollStatusStrip.Text.StartsWith("Polling 127.0.0.9") Then
                                                                 stopped = True
                                                                 poll.CmdStopPoll.PerformClick()
                                                             End If
                                                         End Sub}
            poll.CmdStartPoll.PerformClick()
            Assert.True(WaitFor(Function() stopped, 20000))
        End Using
        Assert.False(poll.Timer2.Enabled OrElse poll.NextPollStatusStrip.Visible)
        Assert.Equal("Not in polling state...", poll.PollStatusStrip.Text)
        poll.Close()
    End Sub

    <Fact>
    Public Sub Login_EmptyFieldsTakeCredentialsFromTheDatabase_ByImeiOverComAndByIpOverUdp()
        ' SERIAL3 is the unit that requires login admin/secret.
        Dim sam = OpenMain(SERIAL3)
        Dim dota = Forms.frmDota
        dota.Show()
        ' Empty fields make the login fetch credentials from the database, and the username box
        ' filled afterwards shows the row was found.
        dota.TxtLoginUsername.Text = ""
        dota.TxtLoginPassword.Text = ""
        dota.CmdLogIn.PerformClick()
        Assert.Contains("$LOGIN: SUCCESSFUL", sam.TxtTerm.Text)
        Assert.Equal("admin", dota.TxtLoginUsername.Text)
        ' Resetting unit 3 logs it out, so the UDP login below starts from a logged-out unit.
        LogOut(sam)

        dota.RadioButtonUDP.Checked = True
        dota.TxtSam_IP.Text = "127.0.0.3"
        dota.TxtLoginUsername.Text = ""
        ' Clearing the terminal means the wait below can only match the UDP login's answer.
        sam.TxtTerm.Text = ""
        dota.CmdLogIn.PerformClick()
        Assert.True(WaitFor(Function() sam.TxtTerm.Text.Contains("$LOGIN: SUCCESSFUL")))

        dota.TxtSam_IP.Text = "127.0.0.5"
        dota.TxtLoginUsername.Text = ""
        ' A successful login leaves LogIn disabled, so it is turned back on for this click.
        dota.CmdLogIn.Enabled = True
        Using boxes As New MessageBoxes
            dota.CmdLogIn.PerformClick()
            Assert.Contains("IP not in databasemodem credential", boxes.Seen)
        End Using
        dota.Close()
        sam.Close()
    End Sub
End Class
