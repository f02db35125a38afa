' Polls a cellular module for signal data over whichever link the form's radio buttons select
' (serial, UDP or TCP) and shows the results in labels and meters. Each method sends an AT command
' and then waits in a loop that calls Application.DoEvents. While it waits, other code fills
' UARTInbuff or PSDInbuff, and the method pulls complete LF-terminated lines out of that buffer.
' get_CSQ_signal turns a +CSQ reply into intsignal and BER. get_RSCP_sam3t splits #MONI replies
' into operator, band, signal, LAC, cell id and EcIo, using a 3G or a 2G parse. Each wait ends on
' a line starting with OK, or when timer100ms, which is counted down elsewhere, reaches zero.
Imports System.Net
Imports System.Net.Sockets
Imports System.IO.Ports
Imports System.Windows.Forms.MessageBox
Imports System.Text
Imports System.Threading

Partial Public Class frmAT
    Inherits System.Windows.Forms.Form

#Region "        Signal meter CSQ"
    ''' <summary>
    ''' The three transport blocks are separate If statements, so the checked radio button picks the
    ''' path. Serial and CSD both write to frmSam.SamSerialPort and read UARTInbuff, while UDP and
    ''' TCP read PSDInbuff.
    ''' </summary>
    Private Sub get_CSQ_signal()
        Dim rcvstring As String
        Dim idle As Boolean
        Dim cmdtoissue As String
        Dim readybyte As Byte()
        cmdtoissue = "AT+CSQ"
        If RadioButtonCOM.Checked = True Or RadioButtonCSD.Checked = True Then
            frmSam.SamSerialPort.Write(cmdtoissue & vbCr)
            ' Ticks are 100 ms each, so 50 gives about 5 seconds. If nothing decrements
            ' timer100ms, the loop can only end on an OK line.
            timer100ms = 50 '5 seconds timeout
            ' The buffer is cleared right after the write, so lines left over from earlier
            ' commands are not parsed as this reply.
            UARTInbuff = ""
            idle = False
            ' DoEvents lets the UI, the timer and the receive handlers run, which is the only way
            ' the buffer and the counter change during this loop.
            Do While (Not idle) And (timer100ms <> 0)
                Application.DoEvents()
                ' InStr returns a 1-based position or 0, and any nonzero position counts as True,
                ' so this runs only once a whole line has arrived.
                If InStr(UARTInbuff, vbLf) Then ' If end of line
                    ' The first line is taken including its LF, then removed from the buffer so
                    ' the next pass sees the following line.
                    rcvstring = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                    UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                    ' CompareMethod.Text makes the match case-insensitive. An OK line stops the
                    ' loop after this pass, but it is still tested for +CSQ below.
                    If StrComp(Mid(rcvstring, 1, 2), "OK", CompareMethod.Text) = 0 Then idle = True
                    If StrComp(Mid(rcvstring, 1, 6), "+CSQ: ", CompareMethod.Text) = 0 Then
                        ' Character 8 tells a one-digit value from a two-digit one. "+CSQ: 7,99"
                        ' gives intsignal 7 and BER 99 from column 9. "+CSQ: 21,99" gives
                        ' intsignal 21 and BER 99 from column 10.
                        If Mid(rcvstring, 8, 1) = "," Then
                            intsignal = Val(Mid(rcvstring, 7, 1))
                            BER = Val(Mid(rcvstring, 9, 2))
                        Else
                            intsignal = Val(Mid(rcvstring, 7, 2))
                            BER = Val(Mid(rcvstring, 10, 2))
                        End If
                        ' The meter and the label are redrawn for every +CSQ line, so the last one
                        ' before OK is what stays on screen.
                        DrawCSQ(Me, intsignal)
                        SignalLabel.Text = "CSQ Signal = " & intsignal.ToString
                    End If
                End If
            Loop
        End If
        If RadioButtonUDP.Checked = True Then
            readybyte = System.Text.Encoding.ASCII.GetBytes(cmdtoissue & vbCr)
            ' The endpoint is rebuilt from the IP text box on each call. IPAddress.Parse throws on
            ' text that is not an address.
            RemoteUDPEndPoint = New IPEndPoint(IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)
            ' UDPReceiving keeps more than one asynchronous receive from being posted. The loop
            ' below sees replies only as they are appended to PSDInbuff.
            If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, _
                                        0, _
                                        READ_BUFFER_SIZE, _
                                        SocketFlags.None, _
                                        RemoteUDPEndPoint, _
                                        AddressOf UDPStreamReceiver, _
                                        Nothing) : UDPReceiving = True
            ' Cleared before sending, so the reply lands in an empty buffer.
            PSDInbuff = ""
            UDPSocket.SendTo(readybyte, _
                       0, _
                       readybyte.Length, _
                       SocketFlags.None, _
                       RemoteUDPEndPoint)
            timer100ms = 50 '5 seconds timeout
            idle = False
            Do While (Not idle) And (timer100ms <> 0)
                Application.DoEvents()
                If InStr(PSDInbuff, vbLf) Then ' If end of line
                    rcvstring = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                    PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)
                    If StrComp(Mid(rcvstring, 1, 2), "OK", CompareMethod.Text) = 0 Then idle = True
                    If StrComp(Mid(rcvstring, 1, 6), "+CSQ: ", CompareMethod.Text) = 0 Then
                        If Mid(rcvstring, 8, 1) = "," Then
                            intsignal = Val(Mid(rcvstring, 7, 1))
                            BER = Val(Mid(rcvstring, 9, 2))
                        Else
                            intsignal = Val(Mid(rcvstring, 7, 2))
                            BER = Val(Mid(rcvstring, 10, 2))
                        End If
                        DrawCSQ(Me, intsignal)
                        SignalLabel.Text = "CSQ Signal = " & intsignal.ToString
                    End If
                End If
            Loop
        End If
        If RadioButtonTCP.Checked = True Then
            If TCPClientSocket.Connected = True Then
                ' TCP sends CR LF after the command, while serial and UDP send only CR.
                readybyte = System.Text.Encoding.ASCII.GetBytes(cmdtoissue & vbCr & vbLf)
                PSDInbuff = ""
                TCPClientSocket.Send(readybyte, 0, readybyte.Length, SocketFlags.None)
                timer100ms = 50 '5 seconds timeout
                idle = False
                Do While (Not idle) And (timer100ms <> 0) 'wait for reply
                    Application.DoEvents()
                    If InStr(PSDInbuff, vbLf) Then ' If end of line
                        rcvstring = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                        PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)
                        If StrComp(Mid(rcvstring, 1, 2), "OK", CompareMethod.Text) = 0 Then idle = True
                        If StrComp(Mid(rcvstring, 1, 6), "+CSQ: ", CompareMethod.Text) = 0 Then
                            If Mid(rcvstring, 8, 1) = "," Then
                                intsignal = Val(Mid(rcvstring, 7, 1))
                                BER = Val(Mid(rcvstring, 9, 2))
                            Else
                                intsignal = Val(Mid(rcvstring, 7, 2))
                                BER = Val(Mid(rcvstring, 10, 2))
                            End If
                            DrawCSQ(Me, intsignal)
                            SignalLabel.Text = "CSQ Signal = " & intsignal.ToString
                        End If
                    End If
                Loop
            Else
                ' When the socket is not connected, nothing is sent and the labels keep their
                ' previous values.
                MsgBox("TCP is not connected", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub
#End Region


#Region "        SAM3t SAM4 RSCP PCC-MCC-MNC"
    ''' <summary>
    ''' Sends AT#MONI=0;#MONI, then parses every #MONI line that arrives until OK or the timeout.
    ''' Lines containing PSC: are read as 3G cells and lines containing BSIC: as 2G cells.
    ''' </summary>
    Private Sub get_RSCP_sam3t()
        ' Any runtime error skips to the next statement. For example, Mid with length -1 throws
        ' when a field has no trailing space, so that label simply keeps its old text.
        On Error Resume Next
        Dim rcvstring As String
        Dim BandStr, btoprocess, Searchline, FieldStr As String
        Dim idle As Boolean
        Dim cmdtoissue As String
        Dim readybyte As Byte()
        Dim fieldstart As Integer
        Dim signallevel As Integer
        Dim UplinkChannel As Integer
        ' The command already ends with CRLF. TCP appends another CRLF and UDP another CR.
        cmdtoissue = "AT#MONI=0;#MONI" & vbCrLf
        ' Only the COM button is handled here, so CSD mode sends nothing from this method.
        If RadioButtonCOM.Checked = True Then
            frmSam.SamSerialPort.Write(cmdtoissue)
            ' 30 ticks, about 3 seconds, on serial against 50 on TCP and UDP.
            timer100ms = 30
            UARTInbuff = ""
        End If
        If RadioButtonTCP.Checked = True Then
            If TCPClientSocket.Connected = True Then
                readybyte = System.Text.Encoding.ASCII.GetBytes(cmdtoissue & vbCr & vbLf)
                PSDInbuff = ""
                TCPClientSocket.Send(readybyte, 0, readybyte.Length, SocketFlags.None)
                timer100ms = 50 '5 seconds timeout
            End If
        End If
        If RadioButtonUDP.Checked = True Then
            readybyte = System.Text.Encoding.ASCII.GetBytes(cmdtoissue & vbCr)
            RemoteUDPEndPoint = New IPEndPoint(IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)
            If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, _
                                        0, _
                                        READ_BUFFER_SIZE, _
                                        SocketFlags.None, _
                                        RemoteUDPEndPoint, _
                                        AddressOf UDPStreamReceiver, _
                                        Nothing) : UDPReceiving = True
            PSDInbuff = ""
            UDPSocket.SendTo(readybyte, _
                       0, _
                       readybyte.Length, _
                       SocketFlags.None, _
                       RemoteUDPEndPoint)
            timer100ms = 50 '5 seconds timeout
        End If
        ' One loop serves every transport. It takes a line from UARTInbuff first, and only reads
        ' PSDInbuff when the serial buffer has no complete line.
        idle = False
        Do While (Not (idle Or (timer100ms = 0))) 'wait for reply
            Application.DoEvents()
            ' Reset on each pass, so a pass with no complete line processes nothing.
            rcvstring = ""
            If InStr(UARTInbuff, vbLf) Then ' If end of line
                rcvstring = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
            ElseIf InStr(PSDInbuff, vbLf) Then ' If end of line
                rcvstring = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)
            End If
            If Len(rcvstring) > 0 Then
                btoprocess = ""
                ' Accepts lines starting with #MONI: unless characters 8 to 10 read PSC. The text
                ' after "#MONI: " goes into btoprocess.
                If StrComp(Mid(rcvstring, 1, 6), "#MONI:", CompareMethod.Text) = 0 And StrComp(Mid(rcvstring, 8, 3), "PSC", CompareMethod.Text) <> 0 Then
                    btoprocess = Mid(rcvstring, 8)
                    BandStr = ""
                    If InStr(btoprocess, "PSC:") > 0 Then
                        ' The -2 also drops the space before "PSC:". For "Op PSC:..." InStr gives
                        ' 4, so Mid(…,1,2) leaves "Op" as the operator name.
                        btoprocess = Mid(btoprocess, 1, InStr(btoprocess, "PSC:") - 2)

                        ' roamstatus is set elsewhere. Codes 0 to 5 add a registration text, and
                        ' any other value shows the operator name alone.
                        If roamstatus = 1 Then
                            NetworkLabel.Text = "Network: " & btoprocess & " - Home Network"
                        ElseIf roamstatus = 5 Then
                            NetworkLabel.Text = "Network: " & btoprocess & " - Roam Network"
                        ElseIf roamstatus = 0 Then
                            NetworkLabel.Text = "Network: " & btoprocess & " - Not registered"
                        ElseIf roamstatus = 2 Then
                            NetworkLabel.Text = "Network: " & btoprocess & " - Searching..."
                        ElseIf roamstatus = 3 Then
                            NetworkLabel.Text = "Network: " & btoprocess & " - Registration denied"
                        ElseIf roamstatus = 4 Then
                            NetworkLabel.Text = "Network: " & btoprocess & " - Unknown"
                        Else
                            NetworkLabel.Text = "Network: " & btoprocess
                        End If
                        'moni with only channel and rscp
                        fieldstart = InStr(rcvstring, "UARFCN:")
                        ' The 7 skips "UARFCN:", and the channel is read up to the next space.
                        If fieldstart <> 0 Then
                            Searchline = Mid(rcvstring, fieldstart + 7)
                            UplinkChannel = Val(Mid(Searchline, 1, InStr(Searchline, " ") - 1))
                            If UplinkChannel = 65535 Then
                                BandStr = "Not ready"
                            Else
                                ' Str adds a leading space to positive numbers: 10700 gives "
                                ' 2140". The ranges below replace this text for known channels,
                                ' and 65535 stays "Not ready".
                                BandStr = Str(UplinkChannel / 5)
                            End If
                            ' Worked example: channel 3000 falls in 2937–3088 and shows "3G
                            ' 900MHz", and 10700 shows "3G 2100MHz".
                            If UplinkChannel >= 2937 And UplinkChannel <= 3088 Then BandStr = "3G 900MHz"
                            If UplinkChannel >= 4357 And UplinkChannel <= 4458 Then BandStr = "3G 850MHz"
                            If UplinkChannel >= 10562 And UplinkChannel <= 10838 Then BandStr = "3G 2100MHz"
                            BandLabel.Text = "Band: " & BandStr
                        End If
                        FieldStr = ""
                        fieldstart = InStr(rcvstring, "RSCP:")
                        If fieldstart <> 0 Then
                            Searchline = Mid(rcvstring, fieldstart + 5)
                            ' The label keeps the sign. "RSCP:-85 " shows "-85dBm".
                            FieldStr = Mid(Searchline, 1, InStr(Searchline, " ") - 1) + "dBm"
                            SignalLabel.Text = "RSCP Signal: " & FieldStr
                            ' Starting at column 2 drops the minus sign: "-85 " becomes "85 ", and
                            ' Val yields 85. DrawRSCP therefore receives a positive magnitude
                            ' along with the scrollbar settings.
                            FieldStr = Mid(Searchline, 2, InStr(Searchline, " ") - 1) 'signal level in dBm
                            signallevel = Val(FieldStr)
                            DrawRSCP(Me, signallevel, VScrollBar1.Value, 240 - HScrollBar1.Value)
                        End If
                        FieldStr = ""
                        fieldstart = InStr(rcvstring, "PWR:")
                        If fieldstart <> 0 Then
                            Searchline = Mid(rcvstring, fieldstart + 4)
                            ' Same sign stripping as above. LblRSSI then puts the "-" back in
                            ' front of the magnitude.
                            FieldStr = Mid(Searchline, 2, InStr(Searchline, " ") - 1) 'signal level in dBm
                            signallevel = Val(FieldStr)
                            LblRSSI.Text = "RSSI: -" & signallevel.ToString & "dBm"
                        End If
                    ElseIf InStr(btoprocess, "BSIC:") > 0 Then
                        ' Same trimming as the PSC case, using " BSIC:" as the end of the operator
                        ' name.
                        btoprocess = Mid(btoprocess, 1, InStr(btoprocess, "BSIC:") - 2)

                        If roamstatus = 1 Then
                            NetworkLabel.Text = "Network: " & btoprocess & " - Home Network"
                        ElseIf roamstatus = 5 Then
                            NetworkLabel.Text = "Network: " & btoprocess & " - Roam Network"
                        ElseIf roamstatus = 0 Then
                            NetworkLabel.Text = "Network: " & btoprocess & " - Not registered"
                        ElseIf roamstatus = 2 Then
                            NetworkLabel.Text = "Network: " & btoprocess & " - Searching..."
                        ElseIf roamstatus = 3 Then
                            NetworkLabel.Text = "Network: " & btoprocess & " - Registration denied"
                        ElseIf roamstatus = 4 Then
                            NetworkLabel.Text = "Network: " & btoprocess & " - Unknown"
                        Else
                            NetworkLabel.Text = "Network: " & btoprocess
                        End If
                        ' Cleared so an EcIo value from an earlier 3G line does not remain for a
                        ' 2G cell, unless this line also carries EcIo.
                        SignalQualityLabel.Text = ""
                        fieldstart = InStr(rcvstring, "ARFCN:")
                        If fieldstart <> 0 Then
                            Searchline = Mid(rcvstring, fieldstart + 6)
                            UplinkChannel = Val(Mid(Searchline, 1, InStr(Searchline, " ") - 1))
                            If UplinkChannel = 65535 Then
                                BandStr = "Not ready"
                            Else
                                BandStr = Str(UplinkChannel / 5)
                            End If
                            ' Only channels up to 1023 get a 2G band name: 600 shows "2G 1800MHz"
                            ' and 60 shows "2G 900MHz". Larger values keep the Str(channel/5)
                            ' text.
                            If UplinkChannel <= 1023 Then
                                If (UplinkChannel >= 512 And UplinkChannel <= 885) Then
                                    BandStr = "2G 1800MHz"
                                Else
                                    BandStr = "2G 900MHz"
                                End If
                            End If
                            BandLabel.Text = "Band: " & BandStr
                        End If
                        FieldStr = ""
                        fieldstart = InStr(rcvstring, "PWR:")
                        If fieldstart <> 0 Then
                            Searchline = Mid(rcvstring, fieldstart + 4)
                            ' Here the RSSI goes into the main SignalLabel with its sign, and into
                            ' the RSSI meter as a magnitude.
                            FieldStr = Mid(Searchline, 1, InStr(Searchline, " ") - 1)
                            SignalLabel.Text = "RSSI Signal: " & FieldStr
                            FieldStr = Mid(Searchline, 2, InStr(Searchline, " ") - 1) 'signal level in dBm
                            signallevel = Val(FieldStr)
                            LblRSSI.Text = "RSSI: -" & signallevel.ToString & "dBm"
                            DrawRSSI(Me, signallevel, VScrollBar1.Value, 240 - HScrollBar1.Value)
                        End If
                    End If
                    'this ones are for both 2G and 3G
                    FieldStr = ""
                    ' LAC, cell id and EcIo are parsed for every accepted #MONI line, whether or
                    ' not PSC: or BSIC: was found.
                    fieldstart = InStr(rcvstring, "LAC:")
                    If fieldstart <> 0 Then
                        Searchline = Mid(rcvstring, fieldstart + 4)
                        FieldStr = Mid(Searchline, 1, InStr(Searchline, " ") - 1)
                        LACLabel.Text = "LAC: " & FieldStr
                    End If
                    FieldStr = ""
                    fieldstart = InStr(rcvstring, "Id:")
                    If fieldstart <> 0 Then
                        Searchline = Mid(rcvstring, fieldstart + 3)
                        FieldStr = Mid(Searchline, 1, InStr(Searchline, " ") - 1)
                        CellIDLabel.Text = "Cell ID: " & FieldStr
                    End If
                    FieldStr = ""
                    fieldstart = InStr(rcvstring, "EcIo:")
                    If fieldstart <> 0 Then
                        Searchline = Mid(rcvstring, fieldstart + 5)
                        FieldStr = Mid(Searchline, 1, InStr(Searchline, " ") - 1)
                        SignalQualityLabel.Text = "EcIo: " & FieldStr
                    End If
                End If
                ' Lines that are neither #MONI nor OK are taken out of the buffer and ignored.
                If StrComp(Mid(rcvstring, 1, 2), "OK", CompareMethod.Text) = 0 Then idle = True
            End If
        Loop
    End Sub
#End Region


    ''' <summary>
    ''' Both methods write their main reading here: CSQ, RSCP or RSSI, depending on the reply.
    ''' </summary>
    Public WithEvents SignalLabel As Label
End Class
