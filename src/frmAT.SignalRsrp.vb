' Queries a cellular modem for its serving cell and shows the result on the form. Each of the two
' methods sends one AT command over whichever transport radio button is checked (serial port, TCP
' socket or UDP datagram). It then loops, pumping window messages, pulling one LF-terminated line
' per pass from UARTInbuff or PSDInbuff until a line starting with OK arrives or timer100ms is
' zero. Matching reply lines are cut into fields that fill the network, band, cell, signal and
' quality labels and feed DrawRSCP or DrawRSRP. get_RSRP_sam4t reads the space-separated
' name:value reply of #MONI, and get_RSRP_sam4q reads the comma-separated +QENG reply, where
' ShownGeneration keeps track of repaints.
Imports System.Net.Sockets
Imports System.Net
Imports System.Text

Partial Public Class frmAT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Byte count handed to BeginReceiveFrom along with readBuffer, so readBuffer must hold at
    ''' least this many bytes or the call throws.
    ''' </summary>
    Private Const READ_BUFFER_SIZE As Integer = 2000

    ''' <summary>
    ''' An Integer field starts at 0, which matches neither 3 nor 4, so the first WCDMA or LTE reply
    ''' after the form is created always triggers a repaint.
    ''' </summary>
    Private ShownGeneration As Integer

    ''' <summary>
    ''' Sends AT#MONI and parses each #MONI: line for either a 3G cell (marked by PSC:) or an LTE
    ''' cell (marked by RSRP:), then reads fields common to both forms. VB names are
    ''' case-insensitive, so RscpStr and RSCPStr, LACStr and LacStr, and RoamStatus and roamstatus
    ''' are the same names.
    ''' </summary>
    Private Sub get_RSRP_sam4t()
        ' Any runtime error skips to the next statement, so a field that cannot be cut out leaves
        ' its label as it was and the wait loop carries on.
        On Error Resume Next
        Dim SBuf As String
        Dim AT_Str As String
        Dim NetNameStr As String
        Dim BandStr As String
        Dim CellIDStr As String
        Dim LACStr As String
        Dim TACStr As String
        Dim ArfChStr As String
        Dim RscpStr As String
        Dim fieldstart As Integer
        Dim EarfcnVal As Integer
        Dim RxLevel As Integer
        Dim RSCP As Integer
        Dim IsOK As Boolean
        Dim ArfCHVal As Integer
        Dim RSRQStr As String
        Dim EcIoStr As String

        ' The serial path sends CR LF; the TCP and UDP paths below append one more CR to this
        ' string.
        AT_Str = "AT#MONI=0;#MONI" + CR + LF
        ' timer100ms is the wait budget for the reply and stops the loop below when it reaches
        ' zero; if no transport sends, it keeps whatever value it had before.
        If RadioButtonCOM.Checked = True Then

            frmSam.SamSerialPort.Write(AT_Str)
            timer100ms = 30
            ' Emptied so that only text received from here on is parsed as the reply.
            UARTInbuff = ""
        End If

        ' Only sends when the socket reports connected; otherwise neither PSDInbuff nor timer100ms
        ' is touched.
        If RadioButtonTCP.Checked = True Then
            If TCPClientSocket.Connected = True Then
                Dim SendBuf() As Byte = System.Text.Encoding.ASCII.GetBytes(AT_Str + CR)
                ' Both network paths read their reply from PSDInbuff in the loop below, so it is
                ' cleared before the command goes out.
                PSDInbuff = ""
                TCPClientSocket.Send(SendBuf, 0, SendBuf.Length, System.Net.Sockets.SocketFlags.None)
                timer100ms = 50
            End If
        End If

        If RadioButtonUDP.Checked = True Then
            Dim LBuf() As Byte = System.Text.Encoding.ASCII.GetBytes(AT_Str + CR)

            'send this datagram to SAM ppp ip address and UDP-CMD port
            RemoteUDPEndPoint = New IPEndPoint(IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)
            ' UDPReceiving makes sure only one asynchronous receive is started; later calls reuse
            ' the pending one instead of posting another into readBuffer.
            If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteUDPEndPoint, AddressOf UDPStreamReceiver, Nothing) : UDPReceiving = True
            PSDInbuff = ""
            UDPSocket.SendTo(LBuf, 0, LBuf.Length, SocketFlags.None, RemoteUDPEndPoint)
            ' The network paths get a budget of 50 against 30 for the serial port.
            timer100ms = 50
        End If

        ' IsOK becomes True only on a line beginning with OK, so echoed commands and blank lines
        ' just pass through.
        IsOK = False
        Do Until IsOK = True Or timer100ms = 0
            ' Lets the form process events while waiting, so the UI stays responsive during the
            ' poll.
            Application.DoEvents()
            SBuf = ""
            ' Takes at most one line per pass, serial buffer first. The line keeps its LF: with
            ' UARTInbuff = "OK" CR LF "X", InStr gives 4, SBuf becomes "OK" CR LF and the buffer
            ' keeps "X".
            If InStr(UARTInbuff, LF) <> 0 Then
                SBuf = Mid(UARTInbuff, 1, InStr(UARTInbuff, LF))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, LF) + 1)
            ElseIf InStr(PSDInbuff, LF) <> 0 Then
                SBuf = Mid(PSDInbuff, 1, InStr(PSDInbuff, LF))
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, LF) + 1)
            End If

            If Len(SBuf) > 0 Then  'Moni command syntax change from T->4Q
                NetNameStr = ""
                ' Characters 1 to 6 must be #MONI: and characters 8 to 10 must not be PSC, so a
                ' line whose text begins with PSC right after the prefix is not read as having a
                ' network name.
                If StrComp(Mid(SBuf, 1, 6), "#MONI:", vbTextCompare) = 0 And StrComp(Mid(SBuf, 8, 3), "PSC", vbTextCompare) <> 0 Then
                    NetNameStr = Mid(SBuf, 8)
                    BandStr = ""
                    If InStr(NetNameStr, "PSC:") > 0 Then
                        ' Keeps the text up to two characters before PSC:, dropping the separating
                        ' space. Example: "NET PSC:12 ..." has PSC: at 5, so the name becomes the
                        ' first 3 characters, NET.
                        NetNameStr = Mid(NetNameStr, 1, InStr(NetNameStr, "PSC:") - 2)
                        ' RoamStatus is read here and not set by this method; 0 to 5 add a
                        ' registration suffix and any other value shows the name alone.
                        If RoamStatus = 1 Then
                            NetworkLabel.Text = "Network: " + NetNameStr + " - Home Network"
                        ElseIf RoamStatus = 5 Then
                            NetworkLabel.Text = "Network: " + NetNameStr + " - Roam Network"
                        ElseIf RoamStatus = 0 Then
                            NetworkLabel.Text = "Network: " + NetNameStr + " - Not registered"
                        ElseIf RoamStatus = 2 Then
                            NetworkLabel.Text = "Network: " + NetNameStr + " - Searching..."
                        ElseIf RoamStatus = 3 Then
                            NetworkLabel.Text = "Network: " + NetNameStr + " - Registration denied"
                        ElseIf RoamStatus = 4 Then
                            NetworkLabel.Text = "Network: " + NetNameStr + " - Unknown"
                        Else
                            NetworkLabel.Text = "Network: " + NetNameStr
                        End If

                        fieldstart = InStr(SBuf, "UARFCN:")
                        If fieldstart <> 0 Then
                            ' Skips the 7 characters of UARFCN: and takes the number up to the
                            ' next space.
                            AT_Str = Mid(SBuf, fieldstart + 7)
                            ArfChStr = Mid(AT_Str, 1, InStr(AT_Str, " ") - 1)
                            ArfCHVal = Val(ArfChStr)
                            ' 65535 is shown as Not ready; otherwise the channel divided by 5 is
                            ' shown, and Str puts a leading space on positive numbers, e.g. 5000
                            ' gives " 1000".
                            If ArfCHVal = 65535 Then
                                ArfChStr = "Not ready"
                            Else
                                ArfChStr = Str(ArfCHVal / 5)
                            End If


                            ' Known channel ranges replace the number with a band name. Example:
                            ' 10700 first becomes " 2140", then falls in 10562 to 10838 and shows
                            ' 3G 2100MHz.
                            If ArfCHVal >= 2937 And ArfCHVal <= 3088 Then
                                ArfChStr = "3G 900MHz"
                            End If
                            If ArfCHVal >= 4357 And ArfCHVal <= 4458 Then
                                ArfChStr = "3G 850MHz"
                            End If
                            If ArfCHVal >= 10562 And ArfCHVal <= 10838 Then
                                ArfChStr = "3G 2100MHz"
                            End If
                            BandLabel.Text = "Band: " + ArfChStr
                        End If

                        RscpStr = ""
                        fieldstart = InStr(SBuf, "RSCP:")
                        If fieldstart <> 0 Then
                            AT_Str = Mid(SBuf, fieldstart + 5)
                            ' The label shows the value with its sign, e.g. -85 becomes -85dBm.
                            RSCPStr = Mid(AT_Str, 1, InStr(AT_Str, " ") - 1) + "dBm"
                            SignalLabel.Text = "RSCP Signal: " + RSCPStr
                            ' Starting at character 2 drops the sign: for "-85 ..." the space is
                            ' at 4, Mid takes "85 " and Val gives 85, so the draw routine gets the
                            ' magnitude.
                            RSCPStr = Mid(AT_Str, 2, InStr(AT_Str, " ") - 1)
                            RSCP = Val(RSCPStr)
                            ' The last two arguments come from the scroll bars, the horizontal one
                            ' mirrored against 240, so a value of 40 passes 200.
                            DrawRSCP(Me, RSCP, VScrollBar1.Value, 240 - HScrollBar1.Value)
                        End If

                        RscpStr = ""
                        fieldstart = InStr(SBuf, "PWR:")
                        If fieldstart <> 0 Then
                            AT_Str = Mid(SBuf, fieldstart + 4)
                            RSCPStr = Mid(AT_Str, 2, InStr(AT_Str, " ") - 1)
                            ' The sign is dropped when parsing and added back as a literal minus
                            ' in the label, so PWR:-70 shows as RSSI: -70dBm.
                            RxLevel = Val(RSCPStr)
                            LblRSSI.Text = "RSSI: -" + RxLevel.ToString + "dBm"
                        End If
                    ElseIf InStr(NetNameStr, "RSRP:") > 0 Then
                        ' Same cut as the 3G name, keeping the text up to two characters before
                        ' RSRP.
                        NetNameStr = Mid(NetNameStr, 1, InStr(NetNameStr, "RSRP") - 2)
                        If RoamStatus = 1 Then
                            NetworkLabel.Text = "Network: " + NetNameStr + " - Home Network"
                        ElseIf RoamStatus = 5 Then
                            NetworkLabel.Text = "Network: " + NetNameStr + " - Roam Network"
                        ElseIf RoamStatus = 0 Then
                            NetworkLabel.Text = "Network: " + NetNameStr + " - Not registered"
                        ElseIf RoamStatus = 2 Then
                            NetworkLabel.Text = "Network: " + NetNameStr + " - Searching..."
                        ElseIf RoamStatus = 3 Then
                            NetworkLabel.Text = "Network: " + NetNameStr + " - Registration denied"
                        ElseIf RoamStatus = 4 Then
                            NetworkLabel.Text = "Network: " + NetNameStr + " - Unknown"
                        Else
                            NetworkLabel.Text = "Network: " + NetNameStr
                        End If

                        ' Cleared so an EcIo value from an earlier 3G reply does not stay on
                        ' screen when this LTE line has no RSRQ.
                        SignalQualityLabel.Text = ""
                        fieldstart = InStr(SBuf, "EARFCN:")
                        If fieldstart <> 0 Then
                            AT_Str = Mid(SBuf, fieldstart + 7)
                            EarfcnVal = Val(Mid(AT_Str, 1, InStr(AT_Str, " ") - 1))
                            If EarfcnVal = 65535 Then
                                BandStr = "Not ready"
                            Else
                                ' Same rule as UARFCN: 65535 is Not ready, otherwise EARFCN/5 is
                                ' shown unless a range below matches.
                                BandStr = Str(EarfcnVal / 5)
                            End If

                            ' Each range prefixes the band with AccessTechStr. Example: EARFCN
                            ' 1500 falls in 1200 to 1949 and shows the technology followed by
                            ' 1800MHz; 9300 shows 700MHz.
                            If EarfcnVal >= 0 And EarfcnVal <= 599 Then
                                BandStr = AccessTechStr + " " + "2100MHz"
                            End If
                            If EarfcnVal >= 1200 And EarfcnVal <= 1949 Then
                                BandStr = AccessTechStr + " " + "1800MHz"
                            End If
                            If EarfcnVal >= 2400 And EarfcnVal <= 2649 Then
                                BandStr = AccessTechStr + " " + "850MHz"
                            End If
                            If EarfcnVal >= 2750 And EarfcnVal <= 3449 Then
                                BandStr = AccessTechStr + " " + "2600MHz"
                            End If
                            If EarfcnVal >= 3450 And EarfcnVal <= 3799 Then
                                BandStr = AccessTechStr + " " + "900MHz"
                            End If

                            If EarfcnVal >= 9210 And EarfcnVal <= 9659 Then
                                BandStr = AccessTechStr + " " + "700MHz"
                            End If
                            BandLabel.Text = "Band: " + BandStr
                        End If

                        RscpStr = ""
                        fieldstart = InStr(SBuf, "RSRP:")
                        If fieldstart <> 0 Then
                            AT_Str = Mid(SBuf, fieldstart + 5)
                            RSCPStr = Mid(AT_Str, 1, InStr(AT_Str, " ") - 1) + "dBm"
                            SignalLabel.Text = "RSRP Signal: " + RSCPStr
                            RSCPStr = Mid(AT_Str, 2, InStr(AT_Str, " ") - 1)
                            RSCP = Val(RSCPStr)
                            DrawRSRP(Me, RSCP, VScrollBar1.Value, 240 - HScrollBar1.Value)
                        End If

                        RscpStr = ""
                        fieldstart = InStr(SBuf, "PWR:")
                        If fieldstart <> 0 Then
                            AT_Str = Mid(SBuf, fieldstart + 4)
                            RSCPStr = Mid(AT_Str, 2, InStr(AT_Str, " ") - 1)
                            RxLevel = Val(RSCPStr)
                            LblRSSI.Text = "RSSI: -" + RxLevel.ToString + "dBm"
                        End If
                    End If

                    ' From here on the fields are looked up in any #MONI: line that passed the
                    ' check above, whether it had PSC:, RSRP: or neither.
                    fieldstart = InStr(SBuf, "RSRQ:")
                    If fieldstart <> 0 Then
                        AT_Str = Mid(SBuf, fieldstart + 5)
                        RSRQStr = Mid(AT_Str, 1, InStr(AT_Str, " ") - 1)
                        SignalQualityLabel.Text = "RSRQ: " + RSRQStr
                    End If

                    TACStr = ""
                    ' TAC and LAC both write LACLabel; LAC is checked second, so when a line
                    ' carries both, LAC is what stays shown.
                    fieldstart = InStr(SBuf, "TAC:")
                    If fieldstart <> 0 Then
                        AT_Str = Mid(SBuf, fieldstart + 4)
                        TACStr = Mid(AT_Str, 1, InStr(AT_Str, " ") - 1)
                        LACLabel.Text = "TAC: " + TACStr
                    End If

                    LacStr = ""
                    ' Label text is built from the raw value up to the next space, with no
                    ' conversion.
                    fieldstart = InStr(SBuf, "LAC:")
                    If fieldstart <> 0 Then
                        AT_Str = Mid(SBuf, fieldstart + 4)
                        LacStr = Mid(AT_Str, 1, InStr(AT_Str, " ") - 1)
                        LACLabel.Text = "LAC: " + LacStr
                    End If

                    CellIDStr = ""
                    fieldstart = InStr(SBuf, "Id:")
                    If fieldstart <> 0 Then
                        AT_Str = Mid(SBuf, fieldstart + 3)
                        CellIDStr = Mid(AT_Str, 1, InStr(AT_Str, " ") - 1)
                        CellIDLabel.Text = "Cell ID: " + CellIDStr
                    End If

                    EcIoStr = ""
                    ' EcIo is checked after RSRQ, so when both appear the quality label ends up
                    ' showing EcIo.
                    fieldstart = InStr(SBuf, "EcIo:")
                    If fieldstart <> 0 Then
                        AT_Str = Mid(SBuf, fieldstart + 5)
                        EcIoStr = Mid(AT_Str, 1, InStr(AT_Str, " ") - 1)
                        SignalQualityLabel.Text = "EcIo: " + EcIoStr
                    End If
                End If

                ' Compared case-insensitively on the first two characters, so any line starting
                ' with OK ends the wait once the current line has been handled.
                If StrComp(Mid(SBuf, 1, 2), "OK", vbTextCompare) = 0 Then
                    IsOK = True
                End If
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Sends AT+QENG="servingcell" and splits the reply on commas, picking fields by position;
    ''' WCDMA and the LTE family use different positions for the same kinds of data.
    ''' </summary>
    Private Sub get_RSRP_sam4q()
        ' An index past the end of Values raises an error that is skipped, so a short reply
        ' updates only the labels whose fields exist.
        On Error Resume Next

        Dim SBuf As String
        Dim AT_Str As String
        Dim NetNameStr As String
        Dim BandStr As String
        Dim CellIDStr As String
        Dim RscpStr As String
        Dim LACorPCID As String
        Dim EcIoOrRSRP As String
        Dim arfcnVal As Integer
        Dim bandVal As Integer
        Dim RSCP As Integer
        Dim IsOK As Boolean
        Dim Values() As String

        ' The doubled quotes put a literal quoted servingcell argument into the command.
        AT_Str = "AT+QENG=""servingcell""" + CR + LF
        If RadioButtonCOM.Checked = True Then

            frmSam.SamSerialPort.Write(AT_Str)
            timer100ms = 30
            UARTInbuff = ""
        End If

        If RadioButtonTCP.Checked = True Then
            If TCPClientSocket.Connected = True Then
                Dim SendBuf() As Byte = System.Text.Encoding.ASCII.GetBytes(AT_Str + CR)
                PSDInbuff = ""
                TCPClientSocket.Send(SendBuf, 0, SendBuf.Length, System.Net.Sockets.SocketFlags.None)
                timer100ms = 50
            End If
        End If

        If RadioButtonUDP.Checked = True Then
            Dim LBuf() As Byte = System.Text.Encoding.ASCII.GetBytes(AT_Str + CR)

            'send this datagram to SAM ppp ip address and UDP-CMD port
            RemoteUDPEndPoint = New IPEndPoint(IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)
            If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteUDPEndPoint, AddressOf UDPStreamReceiver, Nothing) : UDPReceiving = True
            PSDInbuff = ""
            'here we send the command
            UDPSocket.SendTo(LBuf, 0, LBuf.Length, SocketFlags.None, RemoteUDPEndPoint)
            timer100ms = 50
        End If

        IsOK = False
        ' Same wait and line extraction as get_RSRP_sam4t: one LF-terminated line per pass, serial
        ' buffer first, until OK or timer100ms is zero.
        Do Until IsOK = True Or timer100ms = 0
            Application.DoEvents()
            SBuf = ""
            'Want to recheck command inbuf?
            If InStr(UARTInbuff, LF) <> 0 Then
                SBuf = Mid(UARTInbuff, 1, InStr(UARTInbuff, LF))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, LF) + 1)
            ElseIf InStr(PSDInbuff, LF) <> 0 Then
                SBuf = Mid(PSDInbuff, 1, InStr(PSDInbuff, LF))
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, LF) + 1)
            End If

            If Len(SBuf) > 0 Then
                NetNameStr = ""
                If StrComp(Mid(SBuf, 1, 7), "+QENG: ", vbTextCompare) = 0 Then
                    ' "+QENG: " is 7 characters, so fields start at character 8. Fields keep their
                    ' quotes, hence the ControlChars.Quote in the compares.
                    Values = Split(Mid(SBuf, 8), ",")
                    ' Fields are read only when the state field is NOCONN or LIMSRV; any other
                    ' state falls through to the SEARCH check.
                    If Values(1) = ControlChars.Quote & "NOCONN" & ControlChars.Quote Or Values(1) = ControlChars.Quote & "LIMSRV" & ControlChars.Quote Then

                        BandStr = ""
                        If Values(2) = ControlChars.Quote & "WCDMA" & ControlChars.Quote Then
                            ' ShownGeneration remembers the last technology shown, 3 for WCDMA and 4
                            ' for the LTE family. The form is repainted only when it changes, not on
                            ' every reply.
                            If ShownGeneration <> 3 Then
                                Me.Refresh()
                                ShownGeneration = 3
                            End If
                            ' For WCDMA the channel is field 7, mapped to a band by the same
                            ' ranges as the #MONI parser.
                            arfcnVal = Val(Values(7))

                            If arfcnVal = 65535 Then
                                BandStr = "Not ready"
                            Else
                                BandStr = Str(arfcnVal / 5)
                            End If
                            If arfcnVal >= 2937 And arfcnVal <= 3088 Then
                                BandStr = "3G 900MHz"
                            End If

                            If arfcnVal >= 4357 And arfcnVal <= 4458 Then
                                BandStr = "3G 850MHz"
                            End If

                            If arfcnVal >= 10562 And arfcnVal <= 10838 Then
                                BandStr = "3G 2100MHz"
                            End If
                            BandLabel.Text = "Band: " + BandStr

                            ' A two-digit code in field 4 picks one of three operator names; any
                            ' other code gives Unknown.
                            If Values(4) = "01" Then
                                NetNameStr = "Telstra"
                            ElseIf Values(4) = "02" Then
                                NetNameStr = "Optus"
                            ElseIf Values(4) = "03" Then
                                NetNameStr = "Vodafone"
                            Else
                                NetNameStr = "Unknown"

                            End If

                            ' Set without a prefix first, then overwritten with a registration
                            ' suffix when roamstatus is 0 to 5.
                            NetworkLabel.Text = NetNameStr

                            If roamstatus = 1 Then
                                NetworkLabel.Text = NetNameStr + " - " + "Home Network"
                            ElseIf roamstatus = 5 Then
                                NetworkLabel.Text = NetNameStr + " - " + "Roam Network"
                            ElseIf roamstatus = 0 Then
                                NetworkLabel.Text = NetNameStr + " - " + "Not registered"
                            ElseIf roamstatus = 2 Then
                                NetworkLabel.Text = NetNameStr + " - " + "Searching..."
                            ElseIf roamstatus = 3 Then
                                NetworkLabel.Text = NetNameStr + " - " + "Registration denied"
                            ElseIf roamstatus = 4 Then
                                NetworkLabel.Text = NetNameStr + " - " + "Unknown"
                            End If

                            LACorPCID = Values(5)
                            CellIDStr = Values(6)
                            RscpStr = Values(10)
                            EcIoOrRSRP = Values(11)
                            LACLabel.Text = "LAC:  " + LACorPCID
                            CellIDLabel.Text = "Cell ID:  " + CellIDStr
                            SignalLabel.Text = "RSCP Signal:  " + RscpStr + "dBm"
                            SignalQualityLabel.Text = "EcIo: " + EcIoOrRSRP

                            ' Mid from 2 drops the sign, so "-85" gives 85 for the draw routine
                            ' while the label above keeps -85.
                            RSCP = Val(Mid(RscpStr, 2))
                            DrawRSCP(Me, RSCP, VScrollBar1.Value, 240 - HScrollBar1.Value)
                        End If
                        ' All five LTE-family names go through the same field positions and the
                        ' same repaint check.
                        If Values(2) = ControlChars.Quote & "LTE" & ControlChars.Quote Or Values(2) = ControlChars.Quote & "CAT-M" & ControlChars.Quote Or Values(2) = ControlChars.Quote & "CAT-M1" & ControlChars.Quote Or Values(2) = ControlChars.Quote & "CAT-NB1" & ControlChars.Quote Or Values(2) = ControlChars.Quote & "CAT-NB" & ControlChars.Quote Then
                            If ShownGeneration <> 4 Then
                                Me.Refresh()
                                ShownGeneration = 4
                            End If

                            ' Field 8 holds the EARFCN; 65535 shows Not ready, otherwise EARFCN/5
                            ' unless a range below matches.
                            bandVal = Val(Values(8)) 'LTE btain from EARFCN - 2100/1800 etc

                            If bandVal = 65535 Then
                                BandStr = "Not ready"
                            Else
                                BandStr = Str(bandVal / 5)
                            End If
                            If bandVal >= 0 And bandVal <= 599 Then
                                ' Values(2) still has its quotes, so EARFCN 1275 shows as "LTE"
                                ' 1800MHz with the quotes visible.
                                BandStr = Values(2) + " " + "2100MHz"
                            End If
                            If bandVal >= 1200 And bandVal <= 1949 Then
                                BandStr = Values(2) + " " + "1800MHz"
                            End If
                            If bandVal >= 2400 And bandVal <= 2649 Then
                                BandStr = Values(2) + " " + "850MHz"
                            End If
                            If bandVal >= 2750 And bandVal <= 3449 Then
                                BandStr = Values(2) + " " + "2600MHz"
                            End If
                            If bandVal >= 3450 And bandVal <= 3799 Then
                                BandStr = Values(2) + " " + "900MHz"
                            End If
                            If bandVal >= 9210 And bandVal <= 9659 Then
                                BandStr = Values(2) + " " + "700MHz"
                            End If
                            BandLabel.Text = "Band: " + BandStr

                            If Values(5) = "01" Then
                                NetNameStr = "Telstra"
                            ElseIf Values(5) = "02" Then
                                NetNameStr = "Optus"
                            ElseIf Values(5) = "03" Then
                                NetNameStr = "Vodafone"
                            Else
                                NetNameStr = "Unknown"

                            End If

                            NetworkLabel.Text = NetNameStr

                            If roamstatus = 1 Then
                                NetworkLabel.Text = NetNameStr + " - " + "Home Network"
                            ElseIf roamstatus = 5 Then
                                NetworkLabel.Text = NetNameStr + " - " + "Roam Network"
                            ElseIf roamstatus = 0 Then
                                NetworkLabel.Text = NetNameStr + " - " + "Not registered"
                            ElseIf roamstatus = 2 Then
                                NetworkLabel.Text = NetNameStr + " - " + "Searching..."
                            ElseIf roamstatus = 3 Then
                                NetworkLabel.Text = NetNameStr + " - " + "Registration denied"
                            ElseIf roamstatus = 4 Then
                                NetworkLabel.Text = NetNameStr + " - " + "Unknown"
                            End If


                            CellIDStr = Values(6)
                            ' Field 7 is shown as PCID in the label that shows LAC for WCDMA;
                            ' field 13 is RSRP, 14 RSRQ and 15 RSSI.
                            LACorPCID = Values(7)
                            EcIoOrRSRP = Values(13) 'RSRP
                            LACLabel.Text = "PCID:  " + LACorPCID
                            CellIDLabel.Text = "Cell ID:  " + CellIDStr
                            SignalLabel.Text = "RSRP Signal:  " + EcIoOrRSRP + "dBm"
                            SignalQualityLabel.Text = "RSRQ: " + Values(14)

                            ' The RSCP variable carries the RSRP magnitude here, e.g. "-95"
                            ' becomes 95.
                            RSCP = Val(Mid(EcIoOrRSRP, 2))
                            ' RSSI is shown as received, sign included, unlike the #MONI parser,
                            ' which adds the minus itself.
                            LblRSSI.Text = "RSSI: " + Values(15) + "dBm"
                            DrawRSRP(Me, RSCP, VScrollBar1.Value, 240 - HScrollBar1.Value)


                        End If

                    ElseIf StrComp(Mid(SBuf, 23, 6), "SEARCH", vbTextCompare) = 0 Then
                        ' Character 23 is where the state text begins after +QENG: "servingcell","
                        ' (7 + 14 + 1 characters), so this matches +QENG: "servingcell","SEARCH".
                        ' ShownGeneration is not reset here, so the next reply of the same
                        ' technology does not repaint again.
                        Me.Refresh()
                        NetworkLabel.Text = "Network: Searching...."
                        BandLabel.Text = ""
                        LACLabel.Text = ""
                        CellIDLabel.Text = ""
                        SignalLabel.Text = ""
                        SignalQualityLabel.Text = ""
                        LblRSSI.Text = ""
                    End If

                End If

                ' Ends the wait; any field lines arriving after OK stay in the buffer for the next
                ' call.
                If StrComp(Mid(SBuf, 1, 2), "OK", vbTextCompare) = 0 Then
                    IsOK = True
                End If
            End If
        Loop
    End Sub


End Class
