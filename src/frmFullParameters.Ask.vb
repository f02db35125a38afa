Imports System.Net.Sockets
Imports System.IO.Ports
Imports System
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Data
Imports System.Math


Partial Public Class frmFullParameters
    Inherits System.Windows.Forms.Form

    Private Const READ_BUFFER_SIZE As Integer = 2000

    Public Function asktcp_string1(ByVal atcommand As String, ByVal response As String) As String
        'send a command expecting response1
        ' in PSD buffer
        Dim bytesToSend As Byte() = System.Text.Encoding.ASCII.GetBytes(atcommand & vbCrLf)
        Dim atline As String
        Dim atcomplete As Boolean
        ' clear the receive buffer
        PSDInbuff = ""
        ' Send command
        TCPClientSocket.Send(bytesToSend, 0, bytesToSend.Length, SocketFlags.None)
        ' receive buffer 'PSDInbuff'

        ' Receive one reply  for 10 second timeout
        timer100ms = 100
        asktcp_string1 = ""
        atcomplete = False

        '  to exit we need
        ' timeout
        Do Until atcomplete Or timer100ms = 0 Or cancelform
            ' Only atcomplete changes inside this loop. DoEvents lets other handlers fill
            ' PSDInbuff, count timer100ms down and set cancelform; without it the loop never ends.
            Application.DoEvents()
            If InStr(PSDInbuff, vbLf) <> 0 Then
                'get data from start to first <lf>
                atline = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                'clean buffer from the data just extracted to atline
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)
                ' The match is case-insensitive, and the value runs from after the prefix up to
                ' the CR. For example, response "+ADC:" and line "+ADC:1234" CR LF give "1234".
                ' The matched line must hold a CR: without one, InStr gives 0 and Mid gets length
                ' -1, which raises an ArgumentException.
                If StrComp(Mid(atline, 1, Len(response)), response, vbTextCompare) = 0 Then '"+ADC:"
                    atline = Mid(atline, Len(response) + 1)
                    asktcp_string1 = Mid(atline, 1, InStr(atline, vbCr) - 1)
                    atcomplete = True
                End If
                ' A line starting with OK ends the wait even with no matching line, so the result
                ' stays "". A timeout or cancel gives the same "".
                If StrComp(Mid(atline, 1, 2), "OK", vbTextCompare) = 0 Then
                    atcomplete = True
                End If
            End If
        Loop

    End Function

    Public Function asktcp_string2(ByVal atcommand As String, ByVal minimumlen As Integer) As String
        'send a command expecting response1
        ' in PSD buffer
        Dim bytesToSend As Byte() = System.Text.Encoding.ASCII.GetBytes(atcommand & vbCrLf)
        Dim atline As String
        Dim atcomplete As Boolean
        ' clear the receive buffer
        PSDInbuff = ""
        ' Send command
        TCPClientSocket.Send(bytesToSend, 0, bytesToSend.Length, SocketFlags.None)
        ' receive buffer 'PSDInbuff'

        ' Receive one reply  for 10 second timeout
        timer100ms = 100
        asktcp_string2 = ""
        atcomplete = False

        '  to exit we need
        ' timeout
        Do Until atcomplete Or timer100ms = 0 Or cancelform
            Application.DoEvents()
            If InStr(PSDInbuff, vbLf) <> 0 Then
                'get data from start to first <lf>
                atline = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                'clean buffer from the data just extracted to atline
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)
                ' minimumlen counts the whole line, CR LF included. For example, "12345" CR LF has
                ' Len 7. A line "OK" CR LF (Len 4) is returned as "OK" when minimumlen is 4 or
                ' less.
                If Len(atline) >= minimumlen Then
                    asktcp_string2 = Mid(atline, 1, InStr(atline, vbCr) - 1)
                    atcomplete = True
                End If
                If StrComp(Mid(atline, 1, 2), "OK", vbTextCompare) = 0 Then
                    atcomplete = True
                End If
            End If
        Loop

    End Function


    Public Function askudp_string1(ByVal atcommand As String, ByVal response As String) As String
        'send a command expecting response1
        ' in PSD buffer
        Dim bytesToSend As Byte() = System.Text.Encoding.ASCII.GetBytes(atcommand & vbCrLf)
        Dim atline As String
        Dim atcomplete As Boolean
        'begin reception
        RemoteUDPEndPoint = New IPEndPoint(IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)
        ' The receive is started before SendTo, so a reply has a pending receive to land in. A
        ' call starts one receive into readBuffer (2000 bytes) only when none is pending.
        If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer,
                                                        0,
                                                        READ_BUFFER_SIZE,
                                                        SocketFlags.None,
                                                        RemoteUDPEndPoint,
                                                        AddressOf UDPStreamReceiver,
                                                        Nothing) : UDPReceiving = True
        ' clear the receive buffer
        PSDInbuff = ""
        ' Send command
        UDPSocket.SendTo(bytesToSend, 0, bytesToSend.Length, SocketFlags.None, RemoteUDPEndPoint)
        ' receive buffer 'PSDInbuff'

        ' Receive one reply  for 10 second timeout
        timer100ms = 100
        askudp_string1 = ""
        atcomplete = False

        '  to exit we need
        ' timeout
        Do Until atcomplete Or timer100ms = 0 Or cancelform
            Application.DoEvents()
            If InStr(PSDInbuff, vbLf) <> 0 Then
                'get data from start to first <lf>
                atline = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                'clean buffer from the data just extracted to atline
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)
                If StrComp(Mid(atline, 1, Len(response)), response, vbTextCompare) = 0 Then '"+ADC:"
                    atline = Mid(atline, Len(response) + 1)
                    askudp_string1 = Mid(atline, 1, InStr(atline, vbCr) - 1)
                    atcomplete = True
                End If
                If StrComp(Mid(atline, 1, 2), "OK", vbTextCompare) = 0 Then
                    atcomplete = True
                End If
            End If
        Loop

    End Function

    Public Function askudp_string2(ByVal atcommand As String, ByVal minimumlen As Integer) As String
        'send a command expecting response1
        ' in PSD buffer
        Dim bytesToSend As Byte() = System.Text.Encoding.ASCII.GetBytes(atcommand & vbCrLf)
        Dim atline As String
        Dim atcomplete As Boolean
        'begin reception
        RemoteUDPEndPoint = New IPEndPoint(IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)
        If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer,
                                                       0,
                                                       READ_BUFFER_SIZE,
                                                       SocketFlags.None,
                                                       RemoteUDPEndPoint,
                                                       AddressOf UDPStreamReceiver,
                                                       Nothing) : UDPReceiving = True
        ' clear the receive buffer
        PSDInbuff = ""
        ' Send command
        UDPSocket.SendTo(bytesToSend, 0, bytesToSend.Length, SocketFlags.None, RemoteUDPEndPoint)
        ' receive buffer 'PSDInbuff'

        ' Receive one reply  for 10 second timeout
        timer100ms = 100
        askudp_string2 = ""
        atcomplete = False

        '  to exit we need
        ' timeout
        Do Until atcomplete Or timer100ms = 0 Or cancelform
            Application.DoEvents()
            If InStr(PSDInbuff, vbLf) <> 0 Then
                'get data from start to first <lf>
                atline = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                'clean buffer from the data just extracted to atline
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)
                If Len(atline) >= minimumlen Then
                    askudp_string2 = Mid(atline, 1, InStr(atline, vbCr) - 1)
                    atcomplete = True
                End If
                If StrComp(Mid(atline, 1, 2), "OK", vbTextCompare) = 0 Then
                    atcomplete = True
                End If
            End If
        Loop

    End Function

    Public Function send_sms(ByVal sms As String, ByVal phoneno As String) As Boolean
        frmSam.SamSerialPort.Write("AT+CMGS=" & phoneno & vbCr)
        ' 10 ticks, about one second, to get the ">" prompt.
        timer100ms = 10
        UARTInbuff = ""
        Dim lineuart As String
        Dim atcomplete As Boolean = False
        Do Until atcomplete Or timer100ms = 0 Or cancelform
            Application.DoEvents()
            ' InStr gives a position, so any value other than 0 counts as True.
            If InStr(UARTInbuff, ">") Then
                atcomplete = True
            End If
        Loop
        ' A timeout or Exit (cancelform) returns False here, and the message text is not written.
        If timer100ms = 0 Or cancelform Then
            Return (False)
        End If
        ' ChrW(26) is Ctrl-Z, which ends the message body after AT+CMGS.
        frmSam.SamSerialPort.Write(sms & ChrW(26))
        ' 150 ticks, about fifteen seconds, for the modem to confirm sending.
        timer100ms = 150
        UARTInbuff = ""
        atcomplete = False
        Do Until atcomplete Or timer100ms = 0 Or cancelform
            Application.DoEvents()
            If InStr(UARTInbuff, vbLf) Then
                lineuart = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                'we got sms response
                If StrComp(Mid(lineuart, 1, 6), "+CMGS:", vbTextCompare) = 0 Then
                    atcomplete = True
                    Return (True)
                End If
                ' A "+CMS ERROR:" line does not start with ERROR, so it ends only by timeout,
                ' which still returns False.
                If StrComp(Mid(lineuart, 1, 5), "ERROR", vbTextCompare) = 0 Then
                    atcomplete = True
                    Return (False)
                End If
            End If
        Loop
        Return (False)
    End Function
End Class
