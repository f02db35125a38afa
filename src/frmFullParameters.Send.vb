' Sends the text in txtSend to the device over whichever link is selected (serial COM or CSD, UDP,
' TCP or SMS), then pumps Windows messages until a reply line arrives or a countdown runs out. The
' wait depends on state shared with other handlers: timer100ms is decremented elsewhere, and
' UARTInbuff or PSDInbuff is filled by the receive code. A timeout is not reported to the user.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Net
Imports System.Net.Sockets
Partial Public Class frmFullParameters
	Inherits System.Windows.Forms.Form

    'UDP

	Public Delegate Sub LineReceivedEventHandler(ByVal Data As String)
	Public Delegate Sub show_rx_data_Delegate(ByVal data As String)
	Public Delegate Sub update_user_controls_Delegate()
	
	Private Sub CmdSend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdSend.Click
		
		Dim line As String
		
		Dim txbuff As String
		Dim receivedok As Boolean
		
		' Disabled first so a second click cannot re-enter this handler while the DoEvents loops
		' below run. An error (a closed port, a failed socket send) enables it again at SendError.
		CmdSend.Enabled = False
		On Error GoTo SendError
		txbuff = txtSend.Text
		
		' COM and CSD both write through frmSam's serial port, and the reply is read from
		' UARTInbuff.
		If RadioButtonCOM.Checked = True Or RadioButtonCSD.Checked = True Then
			
			frmSam.SamSerialPort.Write(txbuff & vbCr)
			
			' Timer1 counts this down every 100 ms, so 50 is about 5 seconds.
			timer100ms = 50
			UARTInbuff = ""
			receivedok = False
			Do While receivedok = False And timer100ms <> 0
				System.Windows.Forms.Application.DoEvents()
				If InStr(UARTInbuff, vbLf) <> 0 Then
					' Lines are taken one at a time up to and including the LF. For example,
					' "OK\r\nX" gives line "OK\r\n" and leaves "X" in the buffer for the next
					' pass.
					line = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
					UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
					
					' The comparison is case-insensitive, so "ok" also ends the wait. Lines that
					' do not start with OK are dropped.
					If StrComp(Mid(line, 1, 2), "OK", CompareMethod.Text) = 0 Then
						
						receivedok = True
					End If
				End If
			Loop 
			
		End If
		
		If RadioButtonUDP.Checked = True Then
			
			' Text that is not an IP address is treated as a host name, and the textbox is
			' overwritten with the resolved result.
			If Not IPAddress.TryParse(TxtSam_IP.Text, Nothing) Then
				TxtSam_IP.Text = resolvehostname(TxtSam_IP.Text)
				
			End If
			If Len(TxtSam_IP.Text) < 7 Then
				MsgBox("Invalid IP addresss", MsgBoxStyle.Exclamation)
				CmdSend.Enabled = True
				Exit Sub
			End If
			
			Dim Sendbytes As Byte()
			Sendbytes = System.Text.Encoding.ASCII.GetBytes(txbuff & vbCr)
			
			'UDP
			RemoteUDPEndPoint = New IPEndPoint(IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)
			' The asynchronous receive is started only once. UDPReceiving stays set, so later
			' clicks rely on the receive that is already pending.
			If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteUDPEndPoint, AddressOf UDPStreamReceiver, Nothing) : UDPReceiving = True
			' The buffer is cleared before sending so that a fast reply is not wiped.
			PSDInbuff = ""
			UDPSocket.SendTo(Sendbytes, 0, Sendbytes.Length, SocketFlags.None, RemoteUDPEndPoint)
			
			timer100ms = 50
			receivedok = False
			Do While receivedok = False And timer100ms <> 0
				System.Windows.Forms.Application.DoEvents()
				If InStr(PSDInbuff, vbLf) <> 0 Then
					line = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
					PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)
					
					If StrComp(Mid(line, 1, 2), "OK", CompareMethod.Text) = 0 Then
						
						receivedok = True
					End If
				End If
			Loop 
			
		End If 'RadioButtonUDP.Checked = True Then
		
		If RadioButtonTCP.Checked = True Then
			If TCPClientSocket.Connected = True Then
				Dim Sendbytes As Byte()
				' TCP appends CRLF, while the UDP and serial paths append only CR.
				Sendbytes = System.Text.Encoding.ASCII.GetBytes(txbuff & vbCrLf)
				
				PSDInbuff = ""
				TCPClientSocket.Send(Sendbytes, 0, Sendbytes.Length, SocketFlags.None)
				
				timer100ms = 50
				receivedok = False
				Do While receivedok = False And timer100ms <> 0
					System.Windows.Forms.Application.DoEvents()
					
					If InStr(PSDInbuff, vbLf) <> 0 Then
						line = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
						PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)
						
						If StrComp(Mid(line, 1, 2), "OK", CompareMethod.Text) = 0 Then
							
							receivedok = True
						End If
					End If
				Loop 
			Else
				MsgBox("TCP is not connected", MsgBoxStyle.Exclamation)
			End If
		End If
		
		If RadioButtonSMS.Checked = True Then
			
			' Puts the modem into SMS text mode with direct message indication, and delay1 gives
			' it time to respond before the SMS is sent.
			frmSam.SamSerialPort.Write("AT+CMGF=1;+CNMI=2,2" & vbCrLf)
			
			delay1(1)
			
			If send_sms(txbuff, TxtSam_Phoneno.Text) = True Then
				timer100ms = 150 '15 seconds timeout
				
				UARTInbuff = ""
				
				' This loop has no success flag. It ends early by zeroing the timer when a "+CMT:"
				' incoming-message line arrives, or otherwise after 15 seconds.
				Do While timer100ms <> 0
					System.Windows.Forms.Application.DoEvents()
					
					If InStr(UARTInbuff, vbLf) <> 0 Then
						line = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
						UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
						
						If StrComp(Mid(line, 1, 5), "+CMT:", CompareMethod.Text) = 0 Then
							
							timer100ms = 0
						End If
					End If
				Loop 
				
			End If
			
		End If
		
		CmdSend.Enabled = True
		Exit Sub
SendError:
		MsgBox(ErrorToString(), MsgBoxStyle.Exclamation, APP)
		CmdSend.Enabled = True
	End Sub
End Class
