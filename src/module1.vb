''' <summary>
''' Gathers shared helpers for a modem terminal. Public module fields hold settings that other code
''' shares. Two routines pull APN and admin credentials for a modem from an OLE DB table found
''' through registry values. The rest supply local-address lookup, a message-pumping delay, two
''' 16-bit CRCs and an additive checksum, signal-strength bar graphs drawn straight onto a form, and
''' a 16-byte block cipher. The credential loaders write the registry-derived provider, file and
''' table name into the shared fields before querying, and encrypt_datalen16 and decrypt_datalen16
''' sit on K_encipher and DB_decipher, with CRC16B supplying the encrypted text's trailer.
''' </summary>
Module module1
    Public Const APP As String = "SAM Terminal"
    Public ACK As Boolean
    Public NACK As Boolean
    Public CancelSend As Boolean
    Public intsignal As Integer
    Public BER As Int16
    Public Echo As Boolean
    Public SamRTCPCmdPort As Long
    Public SamRUDPCmdPort As Long
    Public SamLUDPCmdPort As Long
    Public DOTABlockSize As Long
    Public UARTInbuff As String
    ''' <summary>
    ''' Of the public fields, only DataSource, DataBaseProvider and VariableSettingsTable are used
    ''' in this module, and both Load_Credential routines overwrite them from the registry each time
    ''' they get as far as the lookup.
    ''' </summary>
    Public DataBaseProvider As String
    Public DataSource As String
    Public FixedSettingsTable As String
    Public VariableSettingsTable As String
    Public ModemPollTable As String
    Public DataBaseEnable As Boolean
    ''' <summary>
    ''' Results come back through the ByRef arguments, which are left untouched when the modem reply
    ''' is empty, the IMEI has no row, or the query throws, so callers should preset them.
    ''' </summary>
    Public Sub Load_Credential_By_IMEI(ByRef apn As String, ByRef apnusername As String, ByRef apnpassword As String, ByRef adminusername As String, ByRef adminpassword As String)
        Dim conn As OleDb.OleDbConnection
        Dim strSQL As String
        Dim connectionString As String
        Dim dtr As OleDb.OleDbDataReader
        Dim oleCMD As OleDb.OleDbCommand
        Dim Imei As String

        ' The reply from frmSam.ask_string2 is trimmed and used as the IMEI; an empty result skips
        ' the whole lookup without any message.
        Imei = frmSam.ask_string2("AT$CGSN", 15).Trim

        If Len(Imei) > 0 Then

            conn = New OleDb.OleDbConnection
            ' Provider, database file and table name are read from the current user's registry and
            ' kept in the shared fields, so any later reader of those fields sees the values last
            ' loaded here.
            DataSource = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBaseFileName", "")
            DataBaseProvider = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBaseProvider", "")
            VariableSettingsTable = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ModemCredential", "")
            Try
                ' The connection string holds only provider and file; provider P and file F give
                ' "Provider=P;Data Source=F".
                connectionString = "Provider=" & DataBaseProvider & _
                                   ";Data Source=" & DataSource
                conn.ConnectionString = connectionString
                conn.Open()
                ' The table name is spliced in between brackets, while the IMEI goes through a
                ' positional ? placeholder; OLE DB binds by position, so the name passed to
                ' AddWithValue is not matched against the SQL.
                strSQL = "SELECT * FROM [" & VariableSettingsTable & "] WHERE ([IMEI] = ?)"

                oleCMD = New OleDb.OleDbCommand(strSQL, conn)
                oleCMD.Parameters.AddWithValue("@IMEI", Imei)
                dtr = oleCMD.ExecuteReader
                oleCMD.Dispose()
                ' Only the first matching row is read, so duplicate IMEI rows after it are
                ' ignored; column names must match exactly, including the spaces in Admin Username
                ' and Admin Password.
                If dtr.HasRows Then
                    dtr.Read()
                    apn = dtr.Item("APN").ToString
                    apnusername = dtr.Item("Username").ToString
                    apnpassword = dtr.Item("Password").ToString
                    adminusername = dtr.Item("Admin Username").ToString
                    adminpassword = dtr.Item("Admin Password").ToString
                Else
                    MsgBox("Modem IMEI not in database" & VariableSettingsTable, MsgBoxStyle.Exclamation, "Load credendial from " & VariableSettingsTable)
                End If
                conn.Close()
            Catch ex As Exception
                MsgBox(ex.ToString)
                conn.Close()
            End Try
        Else

        End If
    End Sub
    ''' <summary>
    ''' Same lookup as Load_Credential_By_IMEI, keyed on the given IP text and matched against the
    ''' [IP Address] column instead of querying the modem.
    ''' </summary>
    Public Sub Load_Credential_By_IP(ByVal ip As String, ByRef apn As String, ByRef apnusername As String, ByRef apnpassword As String, ByRef adminusername As String, ByRef adminpassword As String)
        Dim conn As OleDb.OleDbConnection
        Dim strSQL As String
        Dim connectionString As String
        Dim dtr As OleDb.OleDbDataReader
        Dim oleCMD As OleDb.OleDbCommand

        If IsAddressValid(ip) Then

            conn = New OleDb.OleDbConnection
            DataSource = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBaseFileName", "")
            DataBaseProvider = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "DataBaseProvider", "")
            VariableSettingsTable = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ModemCredential", "")
            Try
                connectionString = "Provider=" & DataBaseProvider & _
                                   ";Data Source=" & DataSource
                conn.ConnectionString = connectionString
                conn.Open()
                strSQL = "SELECT * FROM [" & VariableSettingsTable & "] WHERE ([IP Address] = ?)"

                oleCMD = New OleDb.OleDbCommand(strSQL, conn)
                oleCMD.Parameters.AddWithValue("@IPAddress", ip)
                dtr = oleCMD.ExecuteReader
                oleCMD.Dispose()
                If dtr.HasRows Then
                    dtr.Read()
                    apn = dtr.Item("APN").ToString
                    apnusername = dtr.Item("Username").ToString
                    apnpassword = dtr.Item("Password").ToString
                    adminusername = dtr.Item("Admin Username").ToString
                    adminpassword = dtr.Item("Admin Password").ToString
                Else
                    MsgBox("IP not in database" & VariableSettingsTable, MsgBoxStyle.Exclamation, "Load credendial from " & VariableSettingsTable)
                End If
                conn.Close()
            Catch ex As Exception
                MsgBox(ex.ToString)
                conn.Close()
            End Try
        Else
            ' This branch runs before the registry is read, so the title shows the table name left
            ' in the shared field by an earlier load, or empty text if none has run.
            MsgBox("Invalid IP " & ip, MsgBoxStyle.Exclamation, "Load credendial from " & VariableSettingsTable)
        End If
    End Sub

    ''' <summary>
    ''' Accepts any text IPAddress.TryParse can read, IPv4 or IPv6; the parsed address itself is
    ''' discarded.
    ''' </summary>
    Public Function IsAddressValid(ByVal addrString As String) As Boolean
        Dim address As System.Net.IPAddress
        Return System.Net.IPAddress.TryParse(addrString, address)
    End Function
    Public Function myIP() As System.Net.IPAddress
        Dim addresses() As System.Net.IPAddress
        addresses = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList
        myIP = addresses(0)
        For i As Integer = 0 To addresses.GetUpperBound(0)
            ' The prefix is compared as text, so IPv6 addresses are also candidates unless their
            ' text starts with one of these three strings.
            Select Case addresses(i).ToString.Substring(0, 3)
                Case Is = "169"
                Case Is = "127"
                Case Is = "192"
                Case Else
                    myIP = addresses(i)
            End Select
        Next i
    End Function
    ''' <summary>
    ''' Waits about interval seconds while pumping the message loop, so the form stays responsive
    ''' but event handlers can run inside this call; zero or negative intervals return at once, and
    ''' UtcNow keeps the deadline free of local clock shifts such as daylight saving.
    ''' </summary>
    Public Sub delay1(ByRef interval As Int16)
        Dim EndTime As Date
        EndTime = Date.UtcNow.AddSeconds(interval)
        Do While EndTime > Date.UtcNow
            Application.DoEvents()
        Loop
    End Sub
    ''' <summary>
    ''' CRC-16 taken most significant bit first with polynomial &amp;H1021, initial value 0 and no
    ''' final XOR. Each character code is placed in the high byte and shifted out over eight steps,
    ''' and the And &amp;HFFFF after each step keeps the register at 16 bits inside the wider Int64.
    ''' An empty string returns 0.
    ''' </summary>
    Public Function CRC16A(ByVal Buffer As String) As Int64
        Dim CRC As Int64
        Dim CRCLoopExc As Int64
        Dim inLen As Int64
        Dim I As Int64
        Dim Bit As Int32

        inLen = Len(Buffer)

        For I = 1 To inLen
            CRCLoopExc = Asc(Mid(Buffer, I, 1)) * 256  ' have to wait til after crc is used to shift the next byte left

            CRC = CRC Xor CRCLoopExc
            For Bit = 0 To 7
                If (CRC And &H8000) Then
                    CRC = ((CRC * 2) Xor &H1021) And &HFFFF
                Else
                    CRC = (CRC * 2) And &HFFFF
                End If
            Next Bit
        Next I

        CRC16A = CRC And &HFFFF
    End Function
    ''' <summary>
    ''' Reflected CRC-16: bits leave from the low end, so polynomial &amp;H1021 appears bit-reversed
    ''' as &amp;H8408, the register starts at &amp;HFFFF and the result is inverted. An empty string
    ''' therefore returns &amp;HFFFF Xor &amp;HFFFF = 0.
    ''' </summary>
    Public Function CRC16B(ByVal Buffer As String) As Int64
        Dim CRC As Int64
        Dim CRCLoopExc As Int64
        Dim inLen As Int64
        Dim I As Int64
        Dim Bit As Int32

        CRC = &HFFFF
        inLen = Len(Buffer)

        For I = 1 To inLen
            CRCLoopExc = Asc(Mid(Buffer, I, 1))   ' have to wait til after crc is used to shift the next byte left

            CRC = CRC Xor CRCLoopExc
            For Bit = 0 To 7
                If (CRC And 1) Then
                    CRC = ((CRC \ 2) Xor &H8408) And &HFFFF
                Else
                    CRC = (CRC \ 2) And &HFFFF
                End If
            Next Bit
        Next I
        CRC16B = CRC Xor &HFFFF
    End Function
    ''' <summary>
    ''' Adds character codes modulo 256, reducing on every step so Sum stays small on long input;
    ''' codes 200 and 100 give 300 Mod 256 = 44, and an empty string gives 0.
    ''' </summary>
    Public Function Checksum(ByRef Buffer As String) As Byte

        Dim I As Integer
        Dim Sum As Integer

        Checksum = 0
        For I = 1 To Len(Buffer)
            Sum = Sum + Asc(Mid(Buffer, I, 1))
            Sum = Sum Mod 256
        Next I
        Checksum = Sum Mod 256
    End Function

    ''' <summary>
    ''' Returns the last IPv4 address in the host's DNS entry, or Nothing when none is listed;
    ''' unlike myIP it applies no prefix filter.
    ''' </summary>
    Public Function GetLocalIP() As Net.IPAddress
        Dim IP As Net.IPAddress = Nothing
        Dim IPHost As Net.IPHostEntry = Net.Dns.GetHostEntry(Net.Dns.GetHostName)

        For Each tmpIp As Net.IPAddress In IPHost.AddressList
            If tmpIp.AddressFamily.ToString = "InterNetwork" Then
                IP = tmpIp
            End If
        Next

        Return IP
    End Function
    ''' <summary>
    ''' Centres the form on the screen that holds it, not the primary screen. CInt rounds halves to
    ''' even, so a 1920-pixel-wide screen and an 801-pixel form give 559.5, placed 560 from the
    ''' screen's left edge.
    ''' </summary>
    Sub CenterForm(ByVal TheForm As Form)

        Dim rect As Rectangle = Screen.GetBounds(TheForm)

        TheForm.Left = rect.Left + CInt((rect.Width - TheForm.Width) / 2)
        TheForm.Top = rect.Top + CInt((rect.Height - TheForm.Height) / 2)

    End Sub
    ''' <summary>
    ''' Draws 32 one-pixel bars rising from y 580 starting at x 40, bar i being i pixels tall. Bars
    ''' up to signal are red, or blue when signal exceeds 11; at the first bar past signal the pen
    ''' turns gray and stays gray. Drawing goes through CreateGraphics, so it is lost at the next
    ''' repaint unless the caller draws again. Always returns True.
    ''' </summary>
    Public Function DrawCSQ(ByVal frm As Form, ByVal signal As Integer) As Boolean
        Dim CSQLineWidth As Integer = 1
        Dim CSQStep As Integer = 1
        Dim myPen As New System.Drawing.Pen(System.Drawing.Color.Red, CSQLineWidth)
        Dim formGraphics As System.Drawing.Graphics = frm.CreateGraphics()
        Dim i As Integer
        ' 99 is drawn as 0, so only bar 0, which has zero height, keeps the colour and every
        ' visible bar is gray.
        If (signal = 99) Then signal = 0
        If (signal > 11) Then myPen.Color = Color.Blue
        For i = 0 To 31
            With formGraphics
                If (i > signal) Then myPen.Color = Color.Gray
                .DrawLine(myPen, 40 + i * CSQStep, 580, 40 + i * CSQStep, 580 - i * CSQStep)
            End With
        Next
        myPen.Dispose()
        formGraphics.Dispose()
        Return True
    End Function
    ''' <summary>
    ''' Same kind of graph with 5-pixel bars on a 5-pixel step, 63 bars numbered 0 to 62. An input
    ''' of 60 becomes 110 - 60 = 50, above the limit of 19, so bars 0 to 50 are blue and 51 to 62
    ''' gray; an input of 100 becomes 10, so bars 0 to 10 are red.
    ''' </summary>
    Public Function DrawRSSI(ByVal frm As Form, ByVal signal As Integer) As Boolean
        Dim RSSILineWidth As Integer = 5
        Dim RSSIStep As Integer = 5
        Dim myPen As New System.Drawing.Pen(System.Drawing.Color.Red, RSSILineWidth)
        Dim formGraphics As System.Drawing.Graphics = frm.CreateGraphics()
        Dim i As Integer
        Dim rssiMax As Integer = 110 - 91
        Dim rssiMin As Integer = 110 - 48
        ' 255 maps to 0; inputs above 110 give a negative count, so every bar is drawn gray.
        If (signal = 255) Then signal = 0 Else signal = (110) - signal
        If (signal > rssiMax) Then myPen.Color = Color.Blue
        For i = 0 To rssiMin
            With formGraphics
                If (i > signal) Then myPen.Color = Color.Gray
                .DrawLine(myPen, 40 + i * RSSIStep, 580, 40 + i * RSSIStep, 580 - i * RSSIStep)
            End With
        Next
        myPen.Dispose()
        formGraphics.Dispose()
        Return True
    End Function
    ''' <summary>
    ''' Overload that moves the graph x pixels right and y pixels up from the fixed origin at (40,
    ''' 580); everything else matches the two-argument version.
    ''' </summary>
    Public Function DrawRSSI(ByVal frm As Form, ByVal signal As Integer, ByVal y As Integer, ByVal x As Integer) As Boolean
        Dim RSSILineWidth As Integer = 5
        Dim RSSIStep As Integer = 5
        Dim myPen As New System.Drawing.Pen(System.Drawing.Color.Red, RSSILineWidth)
        Dim formGraphics As System.Drawing.Graphics = frm.CreateGraphics()
        Dim i As Integer
        Dim rssiMax As Integer = 110 - 91
        Dim rssiMin As Integer = 110 - 48
        If (signal = 255) Then signal = 0 Else signal = (110) - signal
        If (signal > rssiMax) Then myPen.Color = Color.Blue
        For i = 0 To rssiMin
            With formGraphics
                If (i > signal) Then myPen.Color = Color.Gray
                .DrawLine(myPen, 40 + x + i * RSSIStep, 580 - y, 40 + x + i * RSSIStep, 580 - y - i * RSSIStep)
            End With
        Next
        myPen.Dispose()
        formGraphics.Dispose()
        Return True
    End Function
    ''' <summary>
    ''' RSCP graph: the count is 120 minus signal, 255 gives 0, blue above 19, with 94 bars numbered
    ''' 0 to 93 at 5-pixel spacing. An input of 80 gives 40, so bars 0 to 40 are blue.
    ''' </summary>
    Public Function DrawRSCP(ByVal frm As Form, ByVal signal As Integer) As Boolean
        Dim RSCPLineWidth As Integer = 5
        Dim RSCPStep As Integer = 5
        Dim myPen As New System.Drawing.Pen(System.Drawing.Color.Red, RSCPLineWidth)
        Dim formGraphics As System.Drawing.Graphics = frm.CreateGraphics()
        Dim i As Integer
        Dim rscpMax As Integer = 120 - 101
        Dim rscpMin As Integer = 120 - 27

        If (signal = 255) Then signal = 0 Else signal = (120) - signal
        If (signal > rscpMax) Then myPen.Color = Color.Blue
        For i = 0 To rscpMin
            With formGraphics
                If (i > signal) Then myPen.Color = Color.Gray
                .DrawLine(myPen, 40 + i * RSCPStep, 580, 40 + i * RSCPStep, 580 - i * RSCPStep)
            End With
        Next
        myPen.Dispose()
        formGraphics.Dispose()
        Return True
    End Function
    ''' <summary>
    ''' Offset overload of DrawRSCP, moving the graph x pixels right and y pixels up.
    ''' </summary>
    Public Function DrawRSCP(ByVal frm As Form, ByVal signal As Integer, ByVal y As Integer, ByVal x As Integer) As Boolean
        Dim RSCPLineWidth As Integer = 5
        Dim RSCPStep As Integer = 5
        Dim myPen As New System.Drawing.Pen(System.Drawing.Color.Red, RSCPLineWidth)
        Dim formGraphics As System.Drawing.Graphics = frm.CreateGraphics()
        Dim i As Integer
        Dim rscpMax As Integer = 120 - 101
        Dim rscpMin As Integer = 120 - 27

        If (signal = 255) Then signal = 0 Else signal = (120) - signal
        If (signal > rscpMax) Then myPen.Color = Color.Blue
        For i = 0 To rscpMin
            With formGraphics
                If (i > signal) Then myPen.Color = Color.Gray
                .DrawLine(myPen, 40 + x + i * RSCPStep, 580 - y, 40 + x + i * RSCPStep, 580 - y - i * RSCPStep)
            End With
        Next
        myPen.Dispose()
        formGraphics.Dispose()
        Return True
    End Function


    ''' <summary>
    ''' RSRP graph: the count is 140 minus signal, 255 gives 0, blue above 19, with 97 bars numbered
    ''' 0 to 96 spaced 5 pixels apart. An input of 130 gives 10, so bars 0 to 10 are red.
    ''' </summary>
    Public Function DrawRSRP(ByVal frm As Form, ByVal signal As Integer) As Boolean
        Dim RSRPLineWidth As Integer = 5
        Dim RSRPStep As Integer = 5
        Dim myPen As New System.Drawing.Pen(System.Drawing.Color.Red, RSRPLineWidth)
        Dim formGraphics As System.Drawing.Graphics = frm.CreateGraphics()
        Dim i As Integer
        Dim rsrpMax As Integer = 140 - 121
        Dim rsrpMin As Integer = 140 - 44

        If (signal = 255) Then signal = 0 Else signal = (140) - signal
        If (signal > rsrpMax) Then myPen.Color = Color.Blue
        For i = 0 To rsrpMin
            With formGraphics
                If (i > signal) Then myPen.Color = Color.Gray
                .DrawLine(myPen, 40 + i * RSRPStep, 580, 40 + i * RSRPStep, 580 - i * RSRPStep)
            End With
        Next
        myPen.Dispose()
        formGraphics.Dispose()
        Return True
    End Function
    ''' <summary>
    ''' Unlike the other offset overloads, this one draws 1-pixel bars on a 1-pixel step, so its 97
    ''' bars span about 97 pixels instead of about 485.
    ''' </summary>
    Public Function DrawRSRP(ByVal frm As Form, ByVal signal As Integer, ByVal y As Integer, ByVal x As Integer) As Boolean
        Dim LTERSRPLineWidth As Integer = 1
        Dim LTERSRPStep As Integer = 1
        Dim myPen As New System.Drawing.Pen(System.Drawing.Color.Red, LTERSRPLineWidth)
        Dim formGraphics As System.Drawing.Graphics = frm.CreateGraphics()
        Dim i As Integer
        Dim rsrpMax As Integer = 140 - 121
        Dim rsrpMin As Integer = 140 - 44

        If (signal = 255) Then signal = 0 Else signal = (140) - signal
        If (signal > rsrpMax) Then myPen.Color = Color.Blue
        For i = 0 To rsrpMin
            With formGraphics
                If (i > signal) Then myPen.Color = Color.Gray
                .DrawLine(myPen, 40 + x + i * LTERSRPStep, 580 - y, 40 + x + i * LTERSRPStep, 580 - y - i * LTERSRPStep)
            End With
        Next
        myPen.Dispose()
        formGraphics.Dispose()
        Return True
    End Function
    ''' <summary>
    ''' Runs 32 rounds of an add-shift-XOR mix over the 64-bit block y:z, updating both ByRef halves
    ''' in place with a 128-bit key taken from password. Each round adds n to sum, kept to 32 bits,
    ''' then adds to y a mix of z shifted left 4, z XOR k0, sum XOR z shifted right 5, and k1, and
    ''' then does the same to z from the new y with k2 and k3. Sums are built in Long and masked to
    ''' 32 bits, so they wrap instead of overflowing.
    ''' </summary>
    Public Sub K_encipher(ByRef y As UInt32, ByRef z As UInt32, ByRef password As String)
        Dim sum As UInt64
        Dim n As UInt64 = &H9E3779B9UL
        Dim k0, k1, k2, k3 As UInt32
        Dim round As Byte
        Dim m As Byte
        Dim midpass As String
        sum = 0
        round = 32

        ' The key is the first 16 characters of password, or password padded with null characters
        ' to 16. "abc" becomes "abc" plus 13 nulls, so k0 = 99*&H10000 + 98*&H100 + 97 = &H636261
        ' and k1 to k3 are 0.
        m = CByte(Len(password))
        If m >= 16 Then
            midpass = Mid(password, 1, 16)
        Else
            midpass = password
            m = 16 - m
            For i As Byte = 1 To m
                midpass = midpass & vbNullChar
            Next
        End If
        ' Key words are packed little-endian: character 1 is the lowest byte of k0 and character 4
        ' the highest.
        k0 = CUInt(Asc(Mid(midpass, 4, 1)) * &H1000000L + Asc(Mid(midpass, 3, 1)) * &H10000L + Asc(Mid(midpass, 2, 1)) * &H100L + Asc(Mid(midpass, 1, 1)) And &HFFFFFFFFL)
        k1 = CUInt(Asc(Mid(midpass, 8, 1)) * &H1000000L + Asc(Mid(midpass, 7, 1)) * &H10000L + Asc(Mid(midpass, 6, 1)) * &H100L + Asc(Mid(midpass, 5, 1)) And &HFFFFFFFFL)
        k2 = CUInt(Asc(Mid(midpass, 12, 1)) * &H1000000L + Asc(Mid(midpass, 11, 1)) * &H10000L + Asc(Mid(midpass, 10, 1)) * &H100L + Asc(Mid(midpass, 9, 1)) And &HFFFFFFFFL)
        k3 = CUInt(Asc(Mid(midpass, 16, 1)) * &H1000000L + Asc(Mid(midpass, 15, 1)) * &H10000L + Asc(Mid(midpass, 14, 1)) * &H100L + Asc(Mid(midpass, 13, 1)) And &HFFFFFFFFL)
        While (round > 0)
            sum = (sum + n) And &HFFFFFFFFL
            y = CUInt((CLng(y) + CLng(z) * 16L + CLng(k0 Xor z) + (CLng(sum) Xor (CLng(z) \ 32L)) + CLng(k1)) And &HFFFFFFFFL)
            z = CUInt((CLng(z) + CLng(y) * 16L + CLng(k2 Xor y) + (CLng(sum) Xor (CLng(y) \ 32L)) + CLng(k3)) And &HFFFFFFFFL)
            round = round - 1
        End While

    End Sub
    ''' <summary>
    ''' Undoes K_encipher with the same key padding and packing. sum starts at 32 times n and steps
    ''' back by n. Each round first subtracts from z what the matching forward round added from y,
    ''' then subtracts from y what was added from z. Negative Long differences come out as the right
    ''' 32-bit values through the And mask.
    ''' </summary>
    Public Sub DB_decipher(ByRef y As UInt32, ByRef z As UInt32, ByRef password As String)
        Dim sum As UInt64
        Dim n As UInt64 = &H9E3779B9UL
        Dim k0, k1, k2, k3 As UInt32
        Dim round As Byte
        Dim m As Byte
        Dim midpass As String
        round = 32
        sum = n * round
        m = CByte(Len(password))
        If m >= 16 Then
            midpass = Mid(password, 1, 16)
        Else
            midpass = password
            m = 16 - m
            For i As Byte = 1 To m
                midpass = midpass & vbNullChar
            Next
        End If
        k0 = CUInt(Asc(Mid(midpass, 4, 1)) * &H1000000L + Asc(Mid(midpass, 3, 1)) * &H10000L + Asc(Mid(midpass, 2, 1)) * &H100L + Asc(Mid(midpass, 1, 1)) And &HFFFFFFFFL)
        k1 = CUInt(Asc(Mid(midpass, 8, 1)) * &H1000000L + Asc(Mid(midpass, 7, 1)) * &H10000L + Asc(Mid(midpass, 6, 1)) * &H100L + Asc(Mid(midpass, 5, 1)) And &HFFFFFFFFL)
        k2 = CUInt(Asc(Mid(midpass, 12, 1)) * &H1000000L + Asc(Mid(midpass, 11, 1)) * &H10000L + Asc(Mid(midpass, 10, 1)) * &H100L + Asc(Mid(midpass, 9, 1)) And &HFFFFFFFFL)
        k3 = CUInt(Asc(Mid(midpass, 16, 1)) * &H1000000L + Asc(Mid(midpass, 15, 1)) * &H10000L + Asc(Mid(midpass, 14, 1)) * &H100L + Asc(Mid(midpass, 13, 1)) And &HFFFFFFFFL)
        While (round > 0)
            z = CUInt((CLng(z) - (((CLng(y) * 16L) And &HFFFFFFFFL) + CLng(k2 Xor y) + (CLng(sum) Xor (CLng(y) \ 32L)) + CLng(k3))) And &HFFFFFFFFL)
            y = CUInt((CLng(y) - (((CLng(z) * 16L) And &HFFFFFFFFL) + CLng(k0 Xor z) + (CLng(sum) Xor (CLng(z) \ 32L)) + CLng(k1))) And &HFFFFFFFFL)
            sum = sum - n
            round = round - 1
        End While
    End Sub
    ''' <summary>
    ''' Encrypts the first 16 characters of data, null-padded if shorter, and returns 40 uppercase
    ''' hex digits. These are the four enciphered words at 8 digits each, then the low and high
    ''' bytes of CRC16B over the padded plaintext at 2 digits each, then "0000".
    ''' </summary>
    Public Function encrypt_datalen16(ByRef data As String, ByRef enkey As String) As String
        On Error Resume Next
        encrypt_datalen16 = ""
        Dim crctemp As Integer
        Dim crc1 As Byte
        Dim crc2 As Byte
        Dim m As Byte
        Dim i As Byte
        Dim t1 As UInt32
        Dim t2 As UInt32
        Dim t3 As UInt32
        Dim t4 As UInt32
        Dim hexstr As String
        Dim midstr As String
        Dim outstr As String
        m = CByte(Len(data))
        If m >= 16 Then
            midstr = Mid(data, 1, 16)
        Else
            midstr = data
            m = 16 - m
            For i = 1 To m
                midstr = midstr & vbNullChar
            Next
        End If
        ' The CRC covers the padded plaintext before encryption and is written low byte first, so
        ' a CRC of &H1234 gives crc1 = &H34, crc2 = &H12 and the digits "3412".
        crctemp = CInt(CRC16B(midstr))
        crc1 = CByte(crctemp Mod &H100)
        crc2 = CByte((crctemp \ &H100) Mod &H100)
        ' Plaintext words are packed big-endian, character 1 in the top byte, the opposite order
        ' from the key packing in K_encipher; decrypt_datalen16 uses the same big-endian order.
        t1 = CUInt(Asc(Mid(midstr, 1, 1)) * &H1000000L + Asc(Mid(midstr, 2, 1)) * &H10000 + Asc(Mid(midstr, 3, 1)) * &H100 + Asc(Mid(midstr, 4, 1)))
        t2 = CUInt(Asc(Mid(midstr, 5, 1)) * &H1000000L + Asc(Mid(midstr, 6, 1)) * &H10000 + Asc(Mid(midstr, 7, 1)) * &H100 + Asc(Mid(midstr, 8, 1)))
        t3 = CUInt(Asc(Mid(midstr, 9, 1)) * &H1000000L + Asc(Mid(midstr, 10, 1)) * &H10000 + Asc(Mid(midstr, 11, 1)) * &H100 + Asc(Mid(midstr, 12, 1)))
        t4 = CUInt(Asc(Mid(midstr, 13, 1)) * &H1000000L + Asc(Mid(midstr, 14, 1)) * &H10000 + Asc(Mid(midstr, 15, 1)) * &H100 + Asc(Mid(midstr, 16, 1)))

        ' Characters 1 to 8 and 9 to 16 are enciphered as two separate 64-bit blocks under the
        ' same key.
        K_encipher(t1, t2, enkey)
        K_encipher(t3, t4, enkey)
        ' Each word is left-padded to 8 hex digits so every field sits at a fixed offset;
        ' Hex(&HABC) = "ABC" becomes "00000ABC".
        hexstr = Hex(t1)
        While Len(hexstr) < 8
            hexstr = "0" & hexstr
        End While
        outstr = hexstr
        hexstr = Hex(t2)
        While Len(hexstr) < 8
            hexstr = "0" & hexstr
        End While
        outstr = outstr & hexstr
        hexstr = Hex(t3)
        While Len(hexstr) < 8
            hexstr = "0" & hexstr
        End While
        outstr = outstr & hexstr
        hexstr = Hex(t4)
        While Len(hexstr) < 8
            hexstr = "0" & hexstr
        End While
        outstr = outstr & hexstr
        hexstr = Hex(crc1)
        While Len(hexstr) < 2
            hexstr = "0" & hexstr
        End While
        outstr = outstr & hexstr
        hexstr = Hex(crc2)
        While Len(hexstr) < 2
            hexstr = "0" & hexstr
        End While
        outstr = outstr & hexstr & "0000"
        encrypt_datalen16 = outstr
    End Function
    ''' <summary>
    ''' Parses the first 32 hex digits of endata into 16 bytes, deciphers them as two blocks and
    ''' returns the 16 characters, including any null padding. The CRC and trailing digits written
    ''' by encrypt_datalen16 are neither read nor checked. With no declared return type the result
    ''' is an Object holding a String.
    ''' </summary>
    Public Function decrypt_datalen16(ByRef endata As String, ByRef passkey As String)
        Dim highdigit, lowdigit As Byte
        Dim i As Integer
        Dim decodebin(16) As Byte
        On Error Resume Next
        For i = 0 To 15
            highdigit = CByte(Asc(Mid(endata, (i * 2) + 1, 1)))
            lowdigit = CByte(Asc(Mid(endata, i * 2 + 2, 1)))
            ' Only digits and uppercase A to F are converted; "4F" gives 4*16 + 15 = &H4F.
            If (lowdigit >= &H30 And lowdigit <= &H39) Then lowdigit = CByte(lowdigit - &H30)
            If (lowdigit >= &H41 And lowdigit <= &H46) Then lowdigit = CByte(lowdigit - &H37)
            If (highdigit >= &H30 And highdigit <= &H39) Then highdigit = CByte(highdigit - &H30)
            If (highdigit >= &H41 And highdigit <= &H46) Then highdigit = CByte(highdigit - &H37)
            decodebin(i) = CByte(highdigit * 16 + lowdigit)
        Next
        Dim t1, t2, t3, t4 As UInt32

        ' Words are rebuilt big-endian to match the packing in encrypt_datalen16.
        t1 = CUInt(decodebin(0) * &H1000000L + decodebin(1) * &H10000L + decodebin(2) * &H100L + decodebin(3) And &HFFFFFFFFL)
        t2 = CUInt(decodebin(4) * &H1000000L + decodebin(5) * &H10000L + decodebin(6) * &H100L + decodebin(7) And &HFFFFFFFFL)
        t3 = CUInt(decodebin(8) * &H1000000L + decodebin(9) * &H10000L + decodebin(10) * &H100L + decodebin(11) And &HFFFFFFFFL)
        t4 = CUInt(decodebin(12) * &H1000000L + decodebin(13) * &H10000L + decodebin(14) * &H100L + decodebin(15) And &HFFFFFFFFL)
        DB_decipher(t1, t2, passkey)
        DB_decipher(t3, t4, passkey)
        ' The deciphered words are split back into bytes most significant first, overwriting the
        ' parsed input in place.
        decodebin(0) = CByte((t1 And &HFF000000UI) \ &H1000000)
        decodebin(1) = CByte((t1 And &HFF0000UI) \ &H10000)
        decodebin(2) = CByte((t1 And &HFF00UI) \ &H100)
        decodebin(3) = CByte(t1 And &HFFUI)
        decodebin(4) = CByte((t2 And &HFF000000UI) \ &H1000000)
        decodebin(5) = CByte((t2 And &HFF0000UI) \ &H10000)
        decodebin(6) = CByte((t2 And &HFF00UI) \ &H100)
        decodebin(7) = CByte(t2 And &HFFUI)
        decodebin(8) = CByte((t3 And &HFF000000UI) \ &H1000000)
        decodebin(9) = CByte((t3 And &HFF0000UI) \ &H10000)
        decodebin(10) = CByte((t3 And &HFF00UI) \ &H100)
        decodebin(11) = CByte(t3 And &HFFUI)
        decodebin(12) = CByte((t4 And &HFF000000UI) \ &H1000000)
        decodebin(13) = CByte((t4 And &HFF0000UI) \ &H10000)
        decodebin(14) = CByte((t4 And &HFF00UI) \ &H100)
        decodebin(15) = CByte(t4 And &HFFUI)

        decrypt_datalen16 = ""
        For i = 0 To 15
            decrypt_datalen16 = decrypt_datalen16 & Chr(decodebin(i))
        Next
    End Function
    ''' <summary>
    ''' Returns the first address DNS lists for hostname, which may be IPv6; on failure it shows the
    ''' error text and returns an empty string.
    ''' </summary>
    Public Function resolvehostname(ByVal hostname As String) As String
        Dim addrEntry As System.Net.IPHostEntry
        Try
            addrEntry = System.Net.Dns.GetHostEntry(hostname)
            Return (addrEntry.AddressList(0).ToString)
        Catch ex As Exception
            MsgBox(ex.Message)
            resolvehostname = ""
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Turns a value into an SQL literal for statements built as text. Blank or whitespace-only
    ''' input becomes the unquoted word NULL; anything else is trimmed, each single quote doubled
    ''' and the result wrapped in single quotes, so " it's " becomes 'it''s'.
    ''' </summary>
    Public Function PrepareStr(ByVal strValue As String) As String

        If strValue.Trim() = "" Then
            Return "NULL"
        Else
            Return "'" & strValue.Trim().Replace("'", "''") & "'"
        End If

    End Function
End Module
