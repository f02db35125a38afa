' Polls a remote modem card over UDP with a serving-cell query and stores the parsed network
' details in a database table, either once on demand or on a timed pass over every row. At load,
' settings are read from the registry and a UDP socket is bound locally. Replies arrive on a
' socket thread, which appends them to PSDInbuff and echoes them to another form's terminal box;
' Timer3 mirrors that box into txtOutput. askudp_string1 sends a command and pumps the message
' loop until a matching line, OK, a Timer1 countdown reaching zero, or CancelDetect ends the wait.
' pollmodem writes one reply with an UPDATE, while Poll_Database, driven by Timer2, loads all
' rows, queries each address with retries and saves the rows back in batches.
Imports System.Data.odbc
Imports System.Data.OleDb
Imports System.IO.File
Imports System.Threading
Imports System
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Partial Public Class frmPoll
    Dim ret As Short
    Dim temp As String
    ''' <summary>
    ''' Set by Stop; read by the wait loop in askudp_string1 and the row loop in Poll_Database, and
    ''' cleared at the start and end of each Poll_Database pass.
    ''' </summary>
    Dim CancelDetect As Boolean
    ''' <summary>
    ''' A VB array declared with bound 2000 has 2001 elements, and each receive asks for at most
    ''' 2000 bytes.
    ''' </summary>
    Const READ_BUFFER_SIZE As Integer = 2000
    Dim readBuffer(READ_BUFFER_SIZE) As Byte
    ''' <summary>
    ''' Countdown in Timer1 ticks; askudp_string1 loads it with 30 and gives up waiting once Timer1
    ''' has brought it to zero.
    ''' </summary>
    Dim timer100ms As ULong
    ''' <summary>
    ''' Received text not yet consumed by askudp_string1; it is cleared before each send, and
    ''' complete lines are cut from its front.
    ''' </summary>
    Dim PSDInbuff As String
    ''' <summary>
    ''' Grows with every datagram; within this form it is reset only on load.
    ''' </summary>
    Dim PSDClonebuff As String
    Dim UDPSocket As Socket
    ' True while a receive is posted on UDPSocket; UDPStreamReceiver posts the next one itself.
    Dim UDPReceiving As Boolean
    ''' <summary>
    ''' askudp_string1 sets this to the card's address and command port, and EndReceiveFrom then
    ''' overwrites it with the sender of each datagram. pollmodem reads its address part for the
    ''' WHERE clause.
    ''' </summary>
    Dim RemoteUDPEndPoint As IPEndPoint
    Dim LocalUDPEndPoint As IPEndPoint
    Dim RemoteTCPEndPoint As IPEndPoint
    Dim connString As String
    ''' <summary>
    ''' Shared by pollmodem and Poll_Database; each opens it with the current connection string and
    ''' closes it when its poll ends.
    ''' </summary>
    Dim myConnection As New OleDbConnection

    Private Sub frmPoll_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' With On Error Resume Next, a failing registry read or socket bind is skipped and loading
        ' continues with whatever was set.
        On Error Resume Next
        Me.Text = "Polling SAM4Q"
        DataBaseEnable = System.Convert.ToBoolean(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ChkBoxAccessDataBase", False))
        DataSource = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBaseFileName", "")
        DataBaseProvider = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBaseProvider", "")
        FixedSettingsTable = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ModemConfiguration", "")
        VariableSettingsTable = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ModemCredential", "")
        ModemPollTable = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ModemPollTable", "sam4q poll")
        ' The poll period defaults to 1440 minutes and the attempt count to 1 when the registry
        ' has no value.
        TxtPollPeriod.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBasePollPeriod", "1440")
        TxtPollAttempt.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBasePollAttempt", "1")
        PollStatusStrip.Text = "Not in polling state..."
        ToolStripStatusLabel2.Visible = False
        NextPollStatusStrip.Visible = False
        ' Replies from the card are expected on this local command port, so the socket must be
        ' bound before any query is sent.
        LocalUDPEndPoint = New IPEndpoint(GetLocalIP, SamLUDPCmdPort)
        UDPSocket = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
        UDPSocket.Bind(LocalUDPEndPoint)
        ' FormClosing removes this handler again when the socket is closed.
        AddHandler LineReceived, AddressOf OnLineReceived
        Timer2.Enabled = False
        PSDInbuff = ""
        PSDClonebuff = ""
    End Sub

    ''' <summary>
    ''' Raised from the socket I/O thread, so handlers run on that thread, not the UI thread.
    ''' </summary>
    Public Event LineReceived(ByVal Data As String)
    ''' <summary>
    ''' This runs on a socket I/O thread. After each datagram it raises LineReceived and re-arms the
    ''' receive. An exception, such as after the socket is closed on form close, ends the receive
    ''' chain, and the next request posts a new one.
    ''' </summary>
    Private Sub UDPStreamReceiver(ByVal ar As IAsyncResult)
        Try
            Dim NumberBytes As Integer = UDPSocket.EndReceiveFrom(ar, RemoteUDPEndPoint)
            Console.WriteLine("Data available: {0} ", NumberBytes)
            ' Only the NumberBytes bytes just received are decoded; older contents of readBuffer
            ' beyond that count are ignored.
            Dim message As String = System.Text.Encoding.ASCII.GetString(readBuffer, 0, NumberBytes)

            RaiseEvent LineReceived(message)
            UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteUDPEndPoint, AddressOf UDPStreamReceiver, Nothing)


        Catch ex As Exception
            UDPReceiving = False
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the socket thread. The wait loop in askudp_string1 reads PSDInbuff on the UI thread
    ''' while this appends to it.
    ''' </summary>
    Private Sub OnLineReceived(ByVal data As String)
        Try
            Console.WriteLine("Event received: {0} ", data)
            PSDInbuff = PSDInbuff & data
            PSDClonebuff = PSDClonebuff & data
            ' show_rx_data touches a control, so it is marshalled to the UI thread. Invoke blocks
            ' until the UI thread runs it, which happens while askudp_string1 calls DoEvents.
            If txtOutput.InvokeRequired Then
                txtOutput.Invoke(New show_rx_data_Delegate(AddressOf show_rx_data), data)
            Else : show_rx_data(data)

            End If


        Catch ex As Exception
            MsgBox("Error code", vbExclamation, ex.ToString)
            Console.WriteLine("Error code: {0} ", ex.ToString)
        End Try
    End Sub
    Public Delegate Sub show_rx_data_Delegate(ByVal data As String)
    ''' <summary>
    ''' Writes to frmSam's terminal box; Timer3 later copies that text into this form's txtOutput.
    ''' </summary>
    Private Sub show_rx_data(ByVal data As String)
        frmSam.TxtTerm.AppendText(data)
    End Sub

    ''' <summary>
    ''' Counts down to zero and stays there, so the wait loop in askudp_string1 sees the timeout
    ''' however late it checks.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If timer100ms > 0 Then
            timer100ms -= 1
        End If
    End Sub
    ''' <summary>
    ''' With the database enabled, one reply is written through pollmodem. Without it, the query is
    ''' still sent, but the reply shows up only in the terminal and the returned text is dropped.
    ''' </summary>
    Private Sub CmdPollModem_Click(sender As Object, e As EventArgs) Handles CmdPollModem.Click
        If DataBaseEnable Then
            If Len(DataSource) > 0 Then
                connString = "Provider=" & DataBaseProvider & ";Data Source=" & DataSource
                myConnection.ConnectionString = connString
                Try
                    myConnection.Open()
                Catch myException As Exception
                    MessageBox.Show(myException.ToString)
                    Exit Sub
                Finally
                End Try
            End If

            ' The button is disabled while pollmodem runs because askudp_string1 pumps messages,
            ' and a second click would otherwise start a nested poll.
            CmdPollModem.Enabled = False
            pollmodem()
            CmdPollModem.Enabled = True
            myConnection.Close()
        Else


            askudp_string1("AT+QENG=" & ControlChars.Quote & "servingcell" & ControlChars.Quote, "+QENG: " & ControlChars.Quote & "servingcell" & ControlChars.Quote & ",")
        End If
    End Sub

    ''' <summary>
    ''' Resolves and checks the address in TxtSamIP, sends one serving-cell query, parses the reply,
    ''' and updates the table row whose IP Address matches the responder.
    ''' </summary>
    Private Sub pollmodem()

        Dim reply As String
        Dim fields() As String
        Dim StrNow As String
        Dim dbearfcn As Integer
        Dim dbuarfcn As Integer
        Try
            Dim hostip As String = TxtSamIP.Text
            Dim parsedAddress As IPAddress = Nothing
            ' Text that is not a literal address is replaced by the resolved address, so the box
            ' shows the address that is actually queried.
            If Not IPAddress.TryParse(hostip, parsedAddress) Then
                TxtSamIP.Text = resolvehostname(TxtSamIP.Text)
            End If
            If (Not IsAddressValid(TxtSamIP.Text)) Then
                MsgBox("Invalid IP addresss", MsgBoxStyle.Exclamation)
                CmdPollModem.Enabled = True
                Exit Sub
            End If
            PollStatusStrip.Text = "Polling " + TxtSamIP.Text
            ' Captured before the query, so Last Poll records when the request started and Last
            ' Poll Received records when the reply was parsed.
            StrNow = Now.ToLocalTime

            reply = askudp_string1("AT+QENG=" & ControlChars.Quote & "servingcell" & ControlChars.Quote, "+QENG: " & ControlChars.Quote & "servingcell" & ControlChars.Quote & ",")
            If Len(reply) = 0 Then
                PollStatusStrip.Text = "No response from " + TxtSamIP.Text
                Exit Sub
            End If
            Dim dbnetcarrier, dbRAT, dbband, dbcellid, dbPCID As String
            Dim dbrsrprscp, dbrsqreico, dbrssi As Integer
            dbnetcarrier = ""
            dbRAT = ""
            dbband = ""
            dbcellid = ""
            dbPCID = ""


            ' The reply is the text after the prefix matched in askudp_string1, so fields(0) is
            ' the quoted connection state, fields(1) the quoted access technology, and so on.
            fields = Split(Mid(reply, 1), ",")

            ' Only these three states are parsed and written. Any other state leaves the row
            ' untouched, and a reply with fewer fields than the indexes below raises an exception
            ' that the Catch reports, with nothing written.
            If fields(0) = ControlChars.Quote & "NOCONN" & ControlChars.Quote Or fields(0) = ControlChars.Quote & "CONNECT" & ControlChars.Quote Or fields(0) = ControlChars.Quote & "LIMSRV" & ControlChars.Quote Then

                ' The stored RAT has its quotes removed, so a field holding "LTE" in quotes is
                ' saved as LTE.
                dbRAT = fields(1).Trim(ControlChars.Quote)
                dbband = ""
                ' For WCDMA the layout used is carrier code at 3, PCID or LAC at 4, cell ID at 5,
                ' UARFCN at 6, and the two signal values at 9 and 10. RSSI is stored as 0.
                If fields(1) = ControlChars.Quote & "WCDMA" & ControlChars.Quote Then


                    dbuarfcn = Val(fields(6))
                    If dbuarfcn = 65535 Then
                    Else

                        ' Str gives the quotient with a leading space for positive values, for
                        ' example 10700 gives " 2140". A value of 65535 leaves the band empty, and
                        ' any value in a range below replaces this text.
                        dbband = Str(dbuarfcn / 5)
                    End If

                    ' The ranges do not overlap, so at most one label applies. For example, 10700
                    ' lies in 10562 to 10838, so the band becomes 2100MHz.
                    If dbuarfcn >= 2937 And dbuarfcn <= 3088 Then
                        dbband = "900MHz"

                    End If
                    If dbuarfcn >= 4357 And dbuarfcn <= 4458 Then
                        dbband = "850MHz"

                    End If
                    If dbuarfcn >= 10562 And dbuarfcn <= 10838 Then
                        dbband = "2100MHz"

                    End If


                    dbnetcarrier = fields(3)
                    ' The code is compared as exact text, so only "01", "02" and "03" get a
                    ' carrier name, and every other value becomes Unknown.
                    If fields(3) = "01" Then
                        dbnetcarrier = "Telstra"
                    Else
                        If fields(3) = "02" Then
                            dbnetcarrier = "Optus"
                        Else
                            If fields(3) = "03" Then
                                dbnetcarrier = "Vodafone"
                            Else
                                dbnetcarrier = "Unknown"
                            End If
                        End If
                    End If
                    dbPCID = fields(4)
                    dbcellid = fields(5)
                    dbrsrprscp = Val(fields(9))
                    dbrsqreico = Val(fields(10))
                    dbrssi = 0
                End If

                ' For LTE the layout used is carrier code at 4, cell ID at 5, PCID at 6, EARFCN at
                ' 7, and RSRP, RSRQ and RSSI at 12, 13 and 14.
                If fields(1) = ControlChars.Quote & "LTE" & ControlChars.Quote Then
                    dbearfcn = Val(fields(7))
                    If dbearfcn = 65535 Then
                    Else

                        dbband = Str(dbearfcn / 5)
                    End If

                    ' Same scheme as WCDMA. For example, 3000 falls in 2750 to 3449 and is
                    ' labelled 2600MHz, while 1000 matches no range and keeps the " 200" text.
                    If dbearfcn >= 0 And dbearfcn <= 599 Then
                        dbband = "2100MHz"

                    End If
                    If dbearfcn >= 1200 And dbearfcn <= 1949 Then
                        dbband = "1800MHz"

                    End If
                    If dbearfcn >= 2400 And dbearfcn <= 2649 Then
                        dbband = "850MHz"

                    End If
                    If dbearfcn >= 2750 And dbearfcn <= 3449 Then
                        dbband = "2600MHz"

                    End If
                    If dbearfcn >= 3450 And dbearfcn <= 3799 Then
                        dbband = "900MHz"

                    End If
                    If dbearfcn >= 9210 And dbearfcn <= 9659 Then
                        dbband = "700MHz"

                    End If
                    dbnetcarrier = fields(4)
                    If fields(4) = "01" Then
                        dbnetcarrier = "Telstra"
                    Else
                        If fields(4) = "02" Then
                            dbnetcarrier = "Optus"
                        Else
                            If fields(4) = "03" Then
                                dbnetcarrier = "Vodafone"
                            Else
                                dbnetcarrier = "Unknown"
                            End If
                        End If
                    End If
                    dbcellid = fields(5)
                    dbPCID = fields(6)
                    dbrsrprscp = Val(fields(12))
                    dbrsqreico = Val(fields(13))
                    dbrssi = Val(fields(14))
                End If


                ' OleDb binds ? placeholders by position, so the AddWithValue calls below must
                ' follow the SET order and finish with the IP Address used by WHERE.
                Dim myCommand As New OleDbCommand("UPDATE [" & ModemPollTable & "] " & "SET " _
                                                  & "[" & ModemPollTable & "].[Cell Info] = ?" _
                                                  & ",[" & ModemPollTable & "].[Network Carrier] = ?" _
                                                  & ",[" & ModemPollTable & "].[RAT] = ?" _
                                                  & ",[" & ModemPollTable & "].[Band] = ?" _
                                                  & ",[" & ModemPollTable & "].[Cell ID] = ?" _
                                                  & ",[" & ModemPollTable & "].[PCID or LAC] = ?" _
                                                  & ",[" & ModemPollTable & "].[RSRP or RSCP] = ?" _
                                                  & ",[" & ModemPollTable & "].[RSRQ or EICO] = ?" _
                                                  & ",[" & ModemPollTable & "].[RSSI] = ?" _
                                                  & ",[" & ModemPollTable & "].[Last Poll] = ?" _
                                                  & ",[" & ModemPollTable & "].[Last Poll Received] = ?" _
                                                  & " WHERE ((([" & ModemPollTable & "].[IP Address])= ?))", myConnection)
                myCommand.Parameters.AddWithValue("@CellInfo", reply)
                myCommand.Parameters.AddWithValue("@NetworkCarrier", dbnetcarrier)
                myCommand.Parameters.AddWithValue("@RAT", dbRAT)
                myCommand.Parameters.AddWithValue("@Band", dbband)
                myCommand.Parameters.AddWithValue("@CellID", dbcellid)
                myCommand.Parameters.AddWithValue("@PCIDorLAC", dbPCID)
                myCommand.Parameters.AddWithValue("@RSRPorRSCP", dbrsrprscp)
                myCommand.Parameters.AddWithValue("@RSRQorEICO", dbrsqreico)
                myCommand.Parameters.AddWithValue("@RSSI", dbrssi)
                myCommand.Parameters.AddWithValue("@LastPoll", StrNow)
                myCommand.Parameters.AddWithValue("@LastPollReceived", CStr(Now.ToLocalTime))
                ' The responder's endpoint text has the form a.b.c.d:port, and splitting on the
                ' colon keeps just a.b.c.d to match the IP Address column.
                myCommand.Parameters.AddWithValue("@IPAddress", RemoteUDPEndPoint.ToString().Split(":")(0))
                myCommand.ExecuteNonQuery()
                myCommand.Dispose()
                PollStatusStrip.Text = "DataBase updated for " + TxtSamIP.Text
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Sends atcommand to the card and returns the rest of the first received line that starts with
    ''' response, without its CR LF. It returns an empty string on an OK line, on timeout or on
    ''' cancel. For example, with the serving-cell prefix, a line made of the prefix followed by
    ''' "NOCONN","LTE",... returns "NOCONN","LTE",...
    ''' </summary>
    Function askudp_string1(ByVal atcommand As String, ByVal response As String) As String
        Dim cmdstr As String
        Dim line As String
        askudp_string1 = ""
        ' The card expects each command line to end in CR LF.
        cmdstr = atcommand & vbCrLf
        Dim SendBuf As Byte() = System.Text.Encoding.ASCII.GetBytes(cmdstr)
        ' IPAddress.Parse throws when the box does not hold a literal address, and that exception
        ' propagates to the caller's Catch.
        RemoteUDPEndPoint = New IPEndPoint(IPAddress.Parse(TxtSamIP.Text), SamRUDPCmdPort) ' remote end point for responses from the sam card
        ' The receive is armed before the send so a fast reply is not missed. Each completed
        ' receive re-arms itself in UDPStreamReceiver, so it is armed here only when none is
        ' pending.
        If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteUDPEndPoint, AddressOf UDPStreamReceiver, Nothing) : UDPReceiving = True
        ' Clearing the buffer before sending keeps lines left over from earlier replies from being
        ' matched against this command.
        PSDInbuff = ""
        UDPSocket.SendTo(SendBuf, 0, SendBuf.Length, SocketFlags.None, RemoteUDPEndPoint)

        ' Allows 30 Timer1 ticks for the reply.
        timer100ms = 30
        line = ""
        Dim timout As Boolean = False
        While Not timout
            ' DoEvents lets Timer1 tick, lets the receive thread's Invoke run, and lets a Stop
            ' click set CancelDetect. It also lets other buttons fire, which is why callers
            ' disable them first.
            Application.DoEvents()
            If InStr(PSDInbuff, vbCr) Then
                ' The line runs up to the first LF. If a CR has arrived but no LF yet, the line is
                ' empty and the buffer stays whole, so the loop keeps waiting for more data.
                line = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)
                ' The prefix is compared case-insensitively. Lines that match neither the prefix
                ' nor OK, such as an echoed command, are discarded.
                If StrComp(Mid(line, 1, Len(response)), response, vbTextCompare) = 0 Then
                    line = Mid(line, Len(response) + 1)
                    ' Dropping everything from the first CR strips the line ending from the
                    ' returned text.
                    askudp_string1 = Mid(line, 1, InStr(line, vbCr) - 1)
                    Return askudp_string1
                End If
                ' An OK before any matching line means the card answered without the expected
                ' data, so the empty result is returned.
                If StrComp(Mid(line, 1, 2), "OK", vbTextCompare) = 0 Then
                    Return askudp_string1
                End If
            End If

            ' Checked on every pass, so a cancel or timeout ends the wait even when no data
            ' arrives.
            If timout Or timer100ms = 0 Or CancelDetect Then
                askudp_string1 = ""
                Return askudp_string1
            End If

        End While
    End Function

    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        Try
            ' Comparing lengths is enough to detect new text, because the terminal only has text
            ' appended. On a change, the whole text is copied and scrolled to the end, and any
            ' exception is ignored.
            If Len(frmSam.TxtTerm.Text) <> Len(txtOutput.Text) Then
                txtOutput.Text = frmSam.TxtTerm.Text
                txtOutput.SelectionStart = Len(txtOutput.Text)
                txtOutput.ScrollToCaret()
            End If
        Catch
        End Try
    End Sub

    Private Sub frmPoll_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Errors are skipped, so the handler is removed even if closing the socket fails.
        On Error Resume Next
        UDPSocket.Close()
        RemoveHandler LineReceived, AddressOf OnLineReceived
    End Sub

    Private Sub frmPoll_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The first tick comes after 1000 ms, so a pass starts about a second after Start. Timer2_Tick
    ''' then sets the real period.
    ''' </summary>
    Private Sub CmdStartPoll_Click(sender As Object, e As EventArgs) Handles CmdStartPoll.Click
        If DataBaseEnable = True Then
            Timer2.Interval = 1000
            Timer2.Enabled = True
            CmdStartPoll.Enabled = False
            CmdStartPoll.Visible = False
            CmdStopPoll.Enabled = True
            CmdStopPoll.Visible = True
            CmdPollModem.Enabled = False
        Else
            MsgBox("Database is not enabled", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Loads every row of the poll table, queries each row's address with up to TxtPollAttempt
    ''' tries, writes the parsed values into the DataSet, and sends changed rows back through the
    ''' adapter every ten rows and again at the end.
    ''' </summary>
    Private Sub Poll_Database()
        Dim sSql As String

        ' Create a DataSet
        Dim myDataSet As New DataSet()
        Dim rowcount, retrycount As Integer

        Dim reply As String
        Dim dbnetcarrier, dbRAT, dbband, dbcellid, dbPCID As String

        Dim fields() As String
        Dim dbrsrprscp, dbrsqreico, dbrssi As Integer
        Dim dbuarfcn As Integer
        Dim dbearfcn As Integer


        If DataBaseEnable Then
            If Len(DataSource) > 0 Then
                connString = "Provider=" & DataBaseProvider & ";Data Source=" & DataSource
                myConnection.ConnectionString = connString
                Try
                    myConnection.Open()
                Catch myException As Exception
                    PollStatusStrip.Text = "Problem in open DataBase for polling..."
                    ToolStripStatusLabel2.Visible = False
                    NextPollStatusStrip.Visible = False
                    MessageBox.Show(myException.ToString)
                    Exit Sub
                Finally
                End Try
            End If
            Try

                ' Ascending order on Last Poll Received polls the rows that answered longest ago
                ' first.
                sSql = "SELECT * FROM [" & ModemPollTable & "] ORDER BY [" & ModemPollTable & "].[Last Poll Received]"
                Dim myDataAdapter As New OleDbDataAdapter(sSql, myConnection)

                myDataAdapter.Fill(myDataSet)
                ' Create the UpdateCommand.
                myDataAdapter.UpdateCommand = New OleDbCommand("UPDATE [" & ModemPollTable & "] SET [Last Poll]=@LastPoll,[Last Poll Received]=@LastPollReceived,[Cell Info]=@CellInfo,[Network Carrier]=@NetworkCarrier,[RAT]=@RAT,[Band]=@Band,[Cell ID]=@CellID,[PCID or LAC]=@PCIDorLAC,[RSRP or RSCP]=@RSRPorRSCP,[RSRQ or EICO]=@RSRQorEICO,[RSSI]=@RSSI" _
                    & " WHERE [IP Address] = @IPAddress", myConnection)

                ' Add the parameters for the UpdateCommand.
                myDataAdapter.UpdateCommand.Parameters.Add("@LastPoll", OleDbType.Char, 30, "Last Poll")
                myDataAdapter.UpdateCommand.Parameters.Add("@LastPollReceived", OleDbType.Char, 30, "Last Poll Received")
                myDataAdapter.UpdateCommand.Parameters.Add("@CellInfo", OleDbType.Char, 200, "Cell Info")
                myDataAdapter.UpdateCommand.Parameters.Add("@NetworkCarrier", OleDbType.Char, 50, "Network Carrier")
                myDataAdapter.UpdateCommand.Parameters.Add("@RAT", OleDbType.Char, 30, "RAT")
                myDataAdapter.UpdateCommand.Parameters.Add("@Band", OleDbType.Char, 30, "Band")
                myDataAdapter.UpdateCommand.Parameters.Add("@CellID", OleDbType.Char, 30, "Cell ID")
                myDataAdapter.UpdateCommand.Parameters.Add("@PCIDorLAC", OleDbType.Char, 10, "PCID or LAC")
                myDataAdapter.UpdateCommand.Parameters.Add("@RSRPorRSCP", OleDbType.Integer, 4, "RSRP or RSCP")
                myDataAdapter.UpdateCommand.Parameters.Add("@RSRQorEICO", OleDbType.Integer, 4, "RSRQ or EICO")
                myDataAdapter.UpdateCommand.Parameters.Add("@RSSI", OleDbType.Integer, 4, "RSSI")
                Dim workParam As OleDbParameter = myDataAdapter.UpdateCommand.Parameters.Add( _
                                                  "@IPAddress", OleDbType.Char, 20)
                workParam.SourceColumn = "IP Address"
                ' The Original version makes WHERE match the IP Address as it was loaded, even if
                ' the row's value was changed since.
                workParam.SourceVersion = DataRowVersion.Original

                rowcount = 0
                ' Clearing the flag keeps a Stop from an earlier pass from cancelling this one at
                ' once.
                CancelDetect = False
                ProgressBarPoll.Value = 0
                ProgressBarPoll.Minimum = 0
                If myDataSet.Tables(0).Rows.Count > 0 Then
                    ' One step per attempt. For example, 4 rows and 3 attempts give a maximum of
                    ' 12, a first-try reply on the second row sets 1*3+1 = 4, and finishing that
                    ' row jumps to 2*3 = 6.
                    ProgressBarPoll.Maximum = myDataSet.Tables(0).Rows.Count * Val(TxtPollAttempt.Text)
                Else
                    ProgressBarPoll.Maximum = 0
                End If
                ProgressBarPoll.Visible = True

                While rowcount < myDataSet.Tables(0).Rows.Count And Not CancelDetect
                    ' askudp_string1 takes its target from this box, so each row's address is
                    ' placed there before querying.
                    TxtSamIP.Text = myDataSet.Tables(0).Rows(rowcount).Item("IP Address")
                    ' Last Poll is stamped whether or not the row answers.
                    myDataSet.Tables(0).Rows(rowcount).Item("Last Poll") = Now.ToLocalTime
                    retrycount = 0


                    reply = ""
                    ' Retries until a reply arrives or the attempts run out. An attempt count of 0
                    ' or non-numeric text gives Val 0, so no query is sent and the reply stays
                    ' empty.
                    While Len(reply) = 0 And retrycount < Val(TxtPollAttempt.Text)

                        PollStatusStrip.Text = "Polling " + TxtSamIP.Text + " - attempt " + (retrycount + 1).ToString
                        reply = askudp_string1("AT+QENG=" & ControlChars.Quote & "servingcell" & ControlChars.Quote, "+QENG: " & ControlChars.Quote & "servingcell" & ControlChars.Quote & ",")
                        retrycount = retrycount + 1
                        ProgressBarPoll.Value = rowcount * Val(TxtPollAttempt.Text) + retrycount


                    End While
                    ' Only the text fields are reset for each row, before parsing.
                    dbnetcarrier = ""
                    dbRAT = ""
                    dbband = ""
                    dbcellid = ""
                    dbPCID = ""

                    ' An empty reply splits into a single empty field, fails the state test below,
                    ' and leaves Last Poll as the only change to the row.
                    fields = Split(Mid(reply, 1), ",")

                    ' Parsing follows the same field layout and band ranges as pollmodem.
                    If fields(0) = ControlChars.Quote & "NOCONN" & ControlChars.Quote Or fields(0) = ControlChars.Quote & "CONNECT" & ControlChars.Quote Or fields(0) = ControlChars.Quote & "LIMSRV" & ControlChars.Quote Then

                        dbRAT = fields(1).Trim(ControlChars.Quote)
                        dbband = ""
                        If fields(1) = ControlChars.Quote & "WCDMA" & ControlChars.Quote Then


                            dbuarfcn = Val(fields(6))
                            If dbuarfcn = 65535 Then
                            Else

                                dbband = Str(dbuarfcn / 5)
                            End If


                            If dbuarfcn >= 2937 And dbuarfcn <= 3088 Then
                                dbband = "900MHz"

                            End If
                            If dbuarfcn >= 4357 And dbuarfcn <= 4458 Then
                                dbband = "850MHz"

                            End If
                            If dbuarfcn >= 10562 And dbuarfcn <= 10838 Then
                                dbband = "2100MHz"

                            End If


                            dbnetcarrier = fields(3)
                            If fields(3) = "01" Then
                                dbnetcarrier = "Telstra"
                            Else
                                If fields(3) = "02" Then
                                    dbnetcarrier = "Optus"
                                Else
                                    If fields(3) = "03" Then
                                        dbnetcarrier = "Vodafone"
                                    Else
                                        dbnetcarrier = "Unknown"
                                    End If
                                End If
                            End If
                            dbPCID = fields(4)
                            dbcellid = fields(5)
                            dbrsrprscp = Val(fields(9))
                            dbrsqreico = Val(fields(10))
                            dbrssi = 0
                        End If

                        If fields(1) = ControlChars.Quote & "LTE" & ControlChars.Quote Then
                            dbearfcn = Val(fields(7))
                            If dbearfcn = 65535 Then
                            Else

                                dbband = Str(dbearfcn / 5)
                            End If
                            If dbearfcn >= 0 And dbearfcn <= 599 Then
                                dbband = "2100MHz"

                            End If
                            If dbearfcn >= 1200 And dbearfcn <= 1949 Then
                                dbband = "1800MHz"

                            End If
                            If dbearfcn >= 2400 And dbearfcn <= 2649 Then
                                dbband = "850MHz"

                            End If
                            If dbearfcn >= 2750 And dbearfcn <= 3449 Then
                                dbband = "2600MHz"

                            End If
                            If dbearfcn >= 3450 And dbearfcn <= 3799 Then
                                dbband = "900MHz"

                            End If
                            If dbearfcn >= 9210 And dbearfcn <= 9659 Then
                                dbband = "700MHz"

                            End If
                            dbnetcarrier = fields(4)
                            If fields(4) = "01" Then
                                dbnetcarrier = "Telstra"
                            Else
                                If fields(4) = "02" Then
                                    dbnetcarrier = "Optus"
                                Else
                                    If fields(4) = "03" Then
                                        dbnetcarrier = "Vodafone"
                                    Else
                                        dbnetcarrier = "Unknown"
                                    End If
                                End If
                            End If
                            dbcellid = fields(5)
                            dbPCID = fields(6)
                            dbrsrprscp = Val(fields(12))
                            dbrsqreico = Val(fields(13))
                            dbrssi = Val(fields(14))
                        End If
                        ' These values, including Last Poll Received, are stored only when the
                        ' state was recognised.
                        myDataSet.Tables(0).Rows(rowcount).Item("Cell Info") = reply
                        myDataSet.Tables(0).Rows(rowcount).Item("Network Carrier") = dbnetcarrier
                        myDataSet.Tables(0).Rows(rowcount).Item("RAT") = dbRAT
                        myDataSet.Tables(0).Rows(rowcount).Item("Band") = dbband
                        myDataSet.Tables(0).Rows(rowcount).Item("Cell ID") = dbcellid
                        myDataSet.Tables(0).Rows(rowcount).Item("PCID or LAC") = dbPCID
                        myDataSet.Tables(0).Rows(rowcount).Item("RSRP or RSCP") = dbrsrprscp
                        myDataSet.Tables(0).Rows(rowcount).Item("RSRQ or EICO") = dbrsqreico
                        myDataSet.Tables(0).Rows(rowcount).Item("RSSI") = dbrssi
                        myDataSet.Tables(0).Rows(rowcount).Item("Last Poll Received") = Now.ToLocalTime
                    End If
                    ' Saving every tenth row keeps progress if a long pass fails. At rowcount 10,
                    ' rows 0 to 10 are already modified, so the first batch sends 11 rows.
                    If rowcount > 0 And rowcount Mod 10 = 0 Then myDataAdapter.Update(myDataSet)
                    rowcount = rowcount + 1
                    ProgressBarPoll.Value = rowcount * Val(TxtPollAttempt.Text)

                End While
                ' Sends the rows changed since the last batch, including after a Stop ends the
                ' loop early.
                myDataAdapter.Update(myDataSet)
                myDataAdapter.Dispose()
            Catch myException As Exception
                MsgBox(myException.ToString)
            Finally

            End Try

            ' Reached after a caught error as well, so the connection is closed for the next pass.
            myConnection.Close()
        Else
        End If
        ProgressBarPoll.Visible = False
        ' Clearing the flag here keeps the next askudp_string1 call from being cancelled at once.
        If CancelDetect Then CancelDetect = False
    End Sub

    Private Sub CmdStopPoll_Click(sender As Object, e As EventArgs) Handles CmdStopPoll.Click
        ' The wait in askudp_string1 returns empty on its next check, any remaining attempts for
        ' the row return at once, and the row loop stops after the current row.
        CancelDetect = True
        CmdStartPoll.Enabled = True
        CmdStartPoll.Visible = True
        CmdStopPoll.Enabled = False
        CmdStopPoll.Visible = False
        CmdPollModem.Enabled = True
        Timer2.Enabled = False
        PollStatusStrip.Text = "Not in polling state..."
        ToolStripStatusLabel2.Visible = False
        NextPollStatusStrip.Visible = False

    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' The timer is stopped during the pass, because DoEvents in askudp_string1 could otherwise
        ' deliver another tick and start a nested pass.
        Timer2.Enabled = False
        CmdPollModem.Enabled = False
        ' Minutes become milliseconds, so the default 1440 gives 86,400,000 ms. Because the timer
        ' restarts only after the pass, the period runs from the end of each pass.
        Timer2.Interval = Val(TxtPollPeriod.Text) * 60 * 1000
        Poll_Database()
        ' Stop, pressed while the poll ran, has already left the polling state.
        If Not CmdStopPoll.Enabled Then Exit Sub
        PollStatusStrip.Text = "Poll idle state..."
        ToolStripStatusLabel2.Visible = True
        ' The next-poll time shown is estimated from the current time plus the period.
        NextPollStatusStrip.Text = (Now.AddMinutes(Val(TxtPollPeriod.Text))).ToLocalTime
        NextPollStatusStrip.Visible = True
        Timer2.Enabled = True

        CmdPollModem.Enabled = True

    End Sub

    Private Sub TxtPollPeriod_Leave(sender As Object, e As EventArgs) Handles TxtPollPeriod.Leave
        ' Enforces a minimum of 5 minutes, so "2" or non-numeric text becomes 5 before the value
        ' is saved.
        If Val(TxtPollPeriod.Text) < 5 Then TxtPollPeriod.Text = 5
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBasePollPeriod", TxtPollPeriod.Text)

    End Sub

    Private Sub TxtPollAttempt_TextChanged(sender As Object, e As EventArgs) Handles TxtPollAttempt.TextChanged
        ' Values of 5 or more are capped at 5, and every change is saved. No lower bound is
        ' applied here.
        If Val(TxtPollAttempt.Text) >= 5 Then TxtPollAttempt.Text = 5
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBasePollAttempt", TxtPollAttempt.Text)

    End Sub
End Class
