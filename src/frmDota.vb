' Updates the firmware of a SAM device, and logs in to it, over a serial port (COM), a dialled
' data call on that port (CSD), UDP or TCP. An update validates the .bin file, reads the device
' memory map with AT$GETSAMMEMMAP, reserves space with AT$DOWNLOADPROGRAM, sends numbered blocks
' with AT$PROGRAMDATA and ends with AT$INSTALLDOWNLOAD. Each exchange polls a shared reply buffer
' while pumping DoEvents: UARTInbuff for serial, or PSDInbuff, which the socket callbacks fill.
' Two countdowns bound each wait: timer100ms, lowered by Timer1, and Timer2.Tag, lowered by
' Timer2. Because exchanges share these buffers and countdowns they must not overlap, and
' CancelSend stops any of them at its next check.
Option Explicit On

Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text

Public Class frmDota

    ''' <summary>
    ''' Receives the length of the string Dir returns in CmdBrowse_Click; a non-zero value means the
    ''' chosen file exists.
    ''' </summary>
    Dim ret As Short
    ''' <summary>
    ''' Shared scratch string: CmdBrowse_Click keeps the chosen path in it and update_file reads
    ''' each file chunk into it, so its length there sets how many bytes FileGet reads.
    ''' </summary>
    Dim temp As String
    Private hLogFile As Short
    ''' <summary>
    ''' Set by CmdCancel_Click and polled by every wait loop in the update path.
    ''' get_sam_mem_map_sam, update_request, update_file and CmdLogIn_Click reset it to False on
    ''' entry, so a cancel only affects the exchange that is running.
    ''' </summary>
    Dim CancelSend As Boolean
    ''' <summary>
    ''' True only while update_file runs from CmdUpdate_Click.
    ''' </summary>
    Dim InFileSendLoop As Boolean
    ''' <summary>
    ''' Socket reply text. OnLineReceived appends to it on the socket callback thread, and the
    ''' command functions clear it before sending and then scan or consume it line by line.
    ''' </summary>
    Dim PSDInbuff As String
    ''' <summary>
    ''' Gets the same text as PSDInbuff, but the form only clears it on load.
    ''' </summary>
    Dim PSDClonebuff As String
    ''' <summary>
    ''' Path of the image that passed every check in CmdUpdate_Click; update_request and update_file
    ''' read from it.
    ''' </summary>
    Dim updatefilename As String
    ''' <summary>
    ''' Outer timeout for every wait loop. A loop sets it to a tick count and then polls until
    ''' Timer1_Tick has counted it down to zero.
    ''' </summary>
    Private timer100ms As ULong
    Private modemname As String

    ''' <summary>
    ''' The array below is declared with this upper bound, so it holds 2001 bytes, while each
    ''' receive asks for at most 2000.
    ''' </summary>
    Const READ_BUFFER_SIZE = 2000
    ''' <summary>
    ''' Receive target shared by the UDP and TCP receive chains; the decoded text is copied out
    ''' before the next receive is posted.
    ''' </summary>
    Private readBuffer(READ_BUFFER_SIZE) As Byte
    Private UDPSocket As Socket
    ''' <summary>
    ''' True while a receive is posted on UDPSocket. UDPStreamReceiver posts the next one itself,
    ''' so a command posts one only when none is pending.
    ''' </summary>
    Private UDPReceiving As Boolean
    ''' <summary>
    ''' Created anew by each CmdConnectTCP_Click and Nothing until the first connect, which is why
    ''' the radio button handlers wrap their Connected checks in Try.
    ''' </summary>
    Public TCPClientSocket As Socket
    ''' <summary>
    ''' Built from TxtSam_IP and SamRUDPCmdPort before UDP commands. It is also passed to
    ''' EndReceiveFrom by reference, which can replace it with the endpoint the datagram came from.
    ''' </summary>
    Private RemoteUDPEndPoint As IPEndPoint
    Private LocalUDPEndPoint As IPEndPoint
    Public RemoteTCPEndPoint As IPEndPoint
    Private LocalTCPPEndPoint As IPEndPoint

    ''' <summary>
    ''' Standard XMODEM control character codes. The block exchange below matches text replies such
    ''' as $ACK: instead of these bytes.
    ''' </summary>
    Private Const ACK As Byte = 6
    Private Const NACK As Byte = 21
    Private Const CAN As Byte = 24
    Private Const EOT As Byte = 4

    ''' <summary>
    ''' With this False, validate_file and validate_file_sam run their checks. With it True, both
    ''' fall through to Return False.
    ''' </summary>
    Private Const MODE_CRC As Boolean = False
    ''' <summary>
    ''' Limits used only by validate_file: the address in the file name must be below 128 KiB, and
    ''' the stack pointer must lie in the 32 KiB above &amp;H20000000.
    ''' </summary>
    Private Const MCU_FLASH_SIZE As Integer = (128 * 1024)
    Private Const MCU_RAM_SIZE As Integer = (32 * 1024)

    ''' <summary>
    ''' 64*64*1024 = &amp;H400000. validate_file_sam adds it to the file length to set the upper
    ''' bound for the reset address.
    ''' </summary>
    Private Const SAM3SD8_FLASH_ADDR As Integer = (64 * 64 * 1024)
    ''' <summary>
    ''' 4*64*1024 = 262144 bytes, the largest image validate_file_sam accepts.
    ''' </summary>
    Private Const SAM3SD8_FLASH_SIZE As Integer = (4 * 64 * 1024)
    ''' <summary>
    ''' 64 KiB, so validate_file_sam accepts a stack pointer strictly between &amp;H20000000 and
    ''' &amp;H20010000.
    ''' </summary>
    Private Const SAM3SD8_RAM_SIZE As Integer = (64 * 1024)

    ''' <summary>
    ''' The sam_* values are filled from the hex fields of the memory map reply by
    ''' get_sam_mem_map_sam. validate_program_addr_sam then reads sam_flash_size and sam_data_size.
    ''' </summary>
    Private sam_flash_size As ULong
    Private sam_ram_size As ULong
    Private sam_vbtable_size As ULong
    Private sam_vbtable_image_addr As ULong
    Private sam_program_addr As ULong
    Private sam_program_size As ULong
    Private sam_data_addr As ULong
    Private sam_data_size As ULong
    ''' <summary>
    ''' Version text from the memory map reply. CmdUpdate_Click compares it exactly with
    ''' TxtSoftwareVersion and skips the update when they are equal.
    ''' </summary>
    Private sam_firmware_version As String
    Private program_addr As ULong
    Private program_size As ULong

    ''' <summary>
    ''' Restores the saved username, password, update file path and database flag from
    ''' HKCU\Software\SAMTerminal, then binds the UDP socket and hooks LineReceived. Under On Error
    ''' Resume Next a failing step, such as a missing value or a failed bind, is skipped and the
    ''' remaining steps still run.
    ''' </summary>
    Private Sub frmDota_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim TempString As String
        On Error Resume Next

        TxtLoginPassword.PasswordChar = "*"
        TxtLoginPassword.MaxLength = 16
        TxtLoginUsername.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LoginUsername", Nothing))
        TempString = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "LoginPassword", Nothing))
        TxtLoginPassword.Text = CStr(decrypt_datalen16(TempString, TxtLoginUsername.Text))

        txtfilename.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "updatefilename", Nothing))
        ' When the value is absent, the False default makes database lookups start disabled.
        DataBaseEnable = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "ChkBoxAccessDataBase", False))

        CmdCancel.Focus()
        CmdCancel.Enabled = False
        CmdUpdate.Enabled = True
        CmdExit.Enabled = True

        RadioButtonCOM.Select()
        TxtTerm.ScrollToCaret()

        ' Binds to the local address on SamLUDPCmdPort so device replies addressed to that port
        ' reach UDPSocket. No receive is posted here; the first UDP update or login posts it.
        LocalUDPEndPoint = New IPEndPoint(GetLocalIP, SamLUDPCmdPort)
        UDPSocket = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
        UDPSocket.Bind(LocalUDPEndPoint)

        ' Handle Recieved Messages
        AddHandler LineReceived, AddressOf OnLineReceived
        ' Both buffers start empty so the first scan does not match leftover text.
        PSDInbuff = ""
        PSDClonebuff = ""
        UARTInbuff = ""

        StatusStripCSD.Text = " Not connect"
        StatusStripTCP.Text = " Not connect"
    End Sub
    ''' <summary>
    ''' Runs the whole update on the UI thread: check the link, pick and validate a file, read the
    ''' memory map, check the image against it, compare versions, request space, send the blocks and
    ''' install. Update and Exit are disabled and Cancel enabled for the run, and every exit path
    ''' restores those three buttons.
    ''' </summary>
    Private Sub CmdUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdUpdate.Click

        CmdUpdate.Enabled = False
        CmdExit.Enabled = False
        CmdCancel.Enabled = True

        CancelSend = False
        InFileSendLoop = False

        ProgressBar2.Value = 0
        If RadioButtonUDP.Checked Then
            Dim ip As IPAddress = Nothing
            ' A host name is replaced in the textbox by the address resolvehostname returns, so
            ' later parses see an address.
            If Not System.Net.IPAddress.TryParse(TxtSam_IP.Text, ip) Then
                TxtSam_IP.Text = resolvehostname(TxtSam_IP.Text)
            End If

            If Len(TxtSam_IP.Text) < 7 Then
                MsgBox("Invalid IP addresss", MsgBoxStyle.Exclamation)
                CmdUpdate.Enabled = True
                CmdExit.Enabled = True
                CmdCancel.Enabled = False
                Exit Sub
            End If

            ' The device answers from this endpoint, and the send calls in the command functions
            ' target it.
            RemoteUDPEndPoint = New IPEndPoint(IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)
            ' Posted only when no receive is pending, because UDPStreamReceiver re-posts after
            ' each datagram and a second chain would share readBuffer.
            If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteUDPEndPoint, AddressOf UDPStreamReceiver, Nothing) : UDPReceiving = True
        End If

        If (txtfilename.Text = "") Then
            ' If the dialog is cancelled the field stays empty, and validate_file_sam then rejects
            ' it with its own message.
            CmdBrowse_Click(CmdBrowse, New System.EventArgs())
        End If

        If validate_file_sam(txtfilename.Text) Then
            ' The memory map must be read first, because validate_program_addr_sam depends on
            ' sam_flash_size and sam_data_size being set.
            If get_sam_mem_map_sam() Then
                ' return_program_addr_sam returns Nothing, which is 0 as a ULong, so the address
                ' rule always holds here and the outcome depends on the file size.
                If validate_program_addr_sam(return_program_addr_sam(txtfilename.Text), return_program_size(txtfilename.Text)) Then
                    updatefilename = txtfilename.Text
                Else
                    MsgBox("SAM flash memory map not match update files...", MsgBoxStyle.Exclamation, "SAM Update Manager")
                    CmdUpdate.Enabled = True
                    CmdExit.Enabled = True
                    CmdCancel.Enabled = False
                    Exit Sub
                End If

                ' An exact, case-sensitive string match; any difference, even in spacing, counts
                ' as a newer version.
                If sam_firmware_version = TxtSoftwareVersion.Text Then
                    MsgBox("SAM already has the latest software version...", MsgBoxStyle.Exclamation, "SAM Update Manager")
                Else
                    ' The blocks are sent only after the device has answered $FLASH SPACE OK to
                    ' the download request.
                    If update_request(updatefilename) Then
                        InFileSendLoop = True
                        update_file(updatefilename)
                        InFileSendLoop = False
                    Else
                        MsgBox("Failed to start update...", MsgBoxStyle.Exclamation, "SAM Update Manager")
                    End If
                End If
            Else
                MsgBox("No response from SAM...", MsgBoxStyle.Exclamation, "SAM Update Manager")
            End If
        Else
            MsgBox("Invalid update file...", MsgBoxStyle.Exclamation, "SAM Update Manager")
        End If


        CmdUpdate.Enabled = True
        CmdExit.Enabled = True
        CmdCancel.Enabled = False
    End Sub
    ''' <summary>
    ''' Accepts only address 0 with a size of at least one byte and below the flash size less the
    ''' data size. For example, with flash &amp;H40000 and data &amp;H8000, sizes from 1 to 229375
    ''' pass. If no map was read, both fields are 0 and every size fails.
    ''' </summary>
    Private Function validate_program_addr_sam(ByVal addr As ULong, ByVal size As ULong) As Boolean

        ' The subtraction is unsigned, so a data size larger than the flash size throws an
        ' OverflowException instead of producing a negative limit.
        If (size < (sam_flash_size - sam_data_size)) Then
            If (addr <> &H0) Then
                Return (False)
            End If
            ' size is unsigned, so this check only catches a zero size.
            If (size <= 0) Then
                Return (False)
            End If
            Return (True)
        End If

        Return (False)
    End Function

    ''' <summary>
    ''' Only raises the flag. The running wait loop sees it on its next pass, which is possible
    ''' because those loops call DoEvents and so this click is processed mid-update.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        CancelSend = True
        CmdCancel.Enabled = False
        CmdUpdate.Enabled = True
        CmdExit.Enabled = True
        ProgressBar2.Value = 0
    End Sub

    Private Sub CmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reopens the dialog until the user cancels, picks a file that exists, or picks one that
    ''' validate_file_sam rejects; a rejected file leaves the textbox and registry unchanged.
    ''' </summary>
    Private Sub CmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdBrowse.Click
        OpenFileOpen.Title = "Firmware File"
        ' Starts in the folder of the last saved update file.
        OpenFileOpen.InitialDirectory = IO.Path.GetDirectoryName(CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "updatefilename", Nothing)))

        OpenFileOpen.Filter = "DWL Files (*.bin)|*.bin|All Files (*.*)|*.*"
        Do
            OpenFileOpen.FileName = ""
            ' Cancelling the dialog leaves txtfilename and the registry unchanged.
            If OpenFileOpen.ShowDialog() <> DialogResult.OK Then Exit Sub
            If Err.Number = 2 Then
                MsgBox(ErrorToString(), MsgBoxStyle.Exclamation)
                Err.Clear()
                Exit Do
            End If

            temp = OpenFileOpen.FileName

            ' validate_file_sam shows its own message before returning False.
            If validate_file_sam(OpenFileOpen.FileName) = False Then Exit Sub

            txtfilename.Text = OpenFileOpen.FileName
            ' Saved so the next load and the next dialog start from this file.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SAMTerminal", "updatefilename", OpenFileOpen.FileName)

            ' Dir returns the file name when the file exists and an empty string otherwise, so a
            ' non-zero length means it was found.
            ret = Len(Dir(temp, FileAttribute.Normal))
            If Err.Number Then
                MsgBox(ErrorToString(), MsgBoxStyle.Exclamation)
                Err.Clear()
                Exit Do
            End If
            If ret Then Exit Sub
            MsgBox(temp & " not found!", MsgBoxStyle.Exclamation)

        Loop

    End Sub

    ''' <summary>
    ''' Checks an image named like name.0xnnnn.bin: the hex number in the name is the load address.
    ''' The check also requires the size and the first two little-endian 32-bit words, the stack
    ''' pointer and reset address, to fit the limits of the 128 KiB part.
    ''' </summary>
    Private Function validate_file(ByVal filename As String) As Boolean
        Dim filenum As Integer
        Dim buff As String
        Dim ext As String

        'this code assume from filename(program.0xnnnn.bin)
        If (MODE_CRC = False) Then
            ' The name must contain "0x"; everything from that point on is treated as the address
            ' and extension.
            If (InStr(filename, "0x") = 0) Then
                MsgBox("Invalid file format (Missing 0x) : Expect filename.0xnnnn.bin", MsgBoxStyle.Exclamation, "SAM Update Manager")
                Return (False)
            End If
            'modified filename to (0xnnnn.bin)
            buff = Mid$(filename, InStr(filename, "0x"))
            If (InStr(buff, ".") = 0) Then
                MsgBox("Invalid file format(Missing .): Expect filename.0xnnnn.bin", MsgBoxStyle.Exclamation, "SAM Update Manager")
                Return (False)
            End If
            'check .bin extension
            ext = Mid$(buff, InStr(buff, ".") + 1)
            ' Only exact "bin" or "BIN" passes. For "fw.0x4000.bin" the text after the first dot
            ' following 0x is "bin"; for "fw.0x4000.bin.bak" it is "bin.bak", which fails.
            If (ext <> "BIN") And (ext <> "bin") Then
                MsgBox("Invalid file format(Missing .bin): Expect filename.0xnnnn.bin", MsgBoxStyle.Exclamation, "SAM Update Manager")
                Return (False)
            End If
            'modified filename to (0xnnnn)
            buff = Mid$(buff, 3, InStr(buff, ".") - 2)
            'val now can read address e.g. &Habcd
            Dim userFileAddr As ULong = Val("&H" & buff)
            'probe address within specified range
            If (userFileAddr = &H0) Or (userFileAddr >= MCU_FLASH_SIZE) Then
                ' The hex digits between "0x" and the dot give the address; for "fw.0x4000.bin"
                ' Val reads &H4000 = 16384, which passes. Zero, or any value of 128 KiB or more,
                ' ends here.
                MsgBox("Invalid 0xnnnn address range", MsgBoxStyle.Exclamation, "SAM Update Manager")
                Return (False)
            End If
            'check file length
            Dim fInfo As System.IO.FileInfo
            ' Unsigned, so the range sums below cannot go negative.
            Dim userFileLen As ULong
            fInfo = My.Computer.FileSystem.GetFileInfo(filename)
            userFileLen = fInfo.Length
            ' 2^16 = 65536 bytes is the largest image this check allows.
            If (userFileLen > 2 ^ 16) Then
                MsgBox("File size too large", MsgBoxStyle.Exclamation, "SAM Update Manager")
                Return (False)
            End If

            'check file program address
            filenum = FreeFile()
            ' Opened read-only in Binary mode; the String length given to FileGet decides how many
            ' bytes are read.
            FileOpen(filenum, filename, OpenMode.Binary, OpenAccess.Read)
            ' Eight spaces make FileGet read exactly eight bytes; -1 means the current position,
            ' which is the start of a freshly opened file.
            buff = Space(8)
            FileGet(filenum, buff, -1)
            FileClose(filenum)

            ' Assembled little-endian, so bytes 00 80 00 20 give &H20008000.
            Dim programAddr As ULong = Asc(Mid$(buff, 1, 1)) + Asc(Mid$(buff, 2, 1)) * &H100 + _
                                        Asc(Mid$(buff, 3, 1)) * &H10000 + Asc(Mid$(buff, 4, 1)) * &H1000000
            ' The stack pointer must lie strictly between &H20000000 and &H20008000.
            If (programAddr > &H20000000) And (programAddr < &H20000000 + MCU_RAM_SIZE) Then
                Dim programCounter As ULong = Asc(Mid$(buff, 5, 1)) + Asc(Mid$(buff, 6, 1)) * &H100 + _
                                              Asc(Mid$(buff, 7, 1)) * &H10000 + Asc(Mid$(buff, 8, 1)) * &H1000000
                ' The reset address must fall inside the image's own range, strictly between the
                ' load address and load address plus length. With &H4000 and a length of &H2000,
                ' that is above &H4000 and below &H6000.
                If (programCounter > userFileAddr) And (programCounter < userFileAddr + userFileLen) Then
                    Return (True)
                Else
                    MsgBox("Invalid BIN file", MsgBoxStyle.Exclamation, "SAM Update Manager")
                    Return (False)
                End If
            Else
                MsgBox("Invalid BIN file", MsgBoxStyle.Exclamation, "SAM Update Manager")
                Return (False)
            End If

        End If
        Return (False)
    End Function

    ''' <summary>
    ''' Returns the hex address encoded in a name.0xnnnn.bin file name. The name must already have
    ''' passed validate_file, because a name without "0x" makes Mid start at position 0, which
    ''' throws.
    ''' </summary>
    Private Function return_program_addr(ByVal filename As String) As ULong
        Dim buff As String

        buff = Mid$(filename, InStr(filename, "0x"))
        buff = Mid$(buff, 3, InStr(buff, ".") - 2)
        Dim programAddr As ULong = Val("&H" & buff & "&")
        Return (programAddr)
    End Function

    ''' <summary>
    ''' Size of the image in bytes, used as the program size in checks and in the download request.
    ''' </summary>
    Private Function return_program_size(ByVal filename As String) As ULong
        Dim fInfo As System.IO.FileInfo
        Dim programSize As ULong

        fInfo = My.Computer.FileSystem.GetFileInfo(filename)
        programSize = fInfo.Length

        Return (programSize)
    End Function

    ''' <summary>
    ''' Checks a plain .bin image for the 256 KiB part. It requires the extension, a size limit, a
    ''' stack pointer in its 64 KiB RAM window and a reset address inside the range the image can
    ''' reach.
    ''' </summary>
    Private Function validate_file_sam(ByVal filename As String) As Boolean
        'this code assume entire file is program only, debug firm ware can have up to 21 byte padding
        On Error Resume Next

        Dim filenum As Integer
        Dim buff As String

        If (MODE_CRC = False) Then
            ' Everything after the last dot must be exactly "bin" or "BIN". "fw.v2.bin" is
            ' accepted and "fw.bin.hex" is rejected.
            buff = Mid$(filename, InStrRev(filename, ".") + 1)
            If (buff <> "BIN") And (buff <> "bin") Then
                MsgBox("Invalid file format(Missing .bin): Expect filename.bin", MsgBoxStyle.Exclamation, "SAM Update Manager")
                Return (False)
            End If
            'check file length
            Dim FileSize As ULong = 0
            ' FileSize, declared just above, stays 0, so the reset-address test below reduces to 0
            ' < pc < &H400000 + file length.
            Dim fInfo As System.IO.FileInfo
            Dim userFileLen As ULong
            fInfo = My.Computer.FileSystem.GetFileInfo(filename)
            userFileLen = CULng(fInfo.Length)
            ' More than 262144 bytes cannot fit the flash and is refused before the file is
            ' opened.
            If (userFileLen > SAM3SD8_FLASH_SIZE) Then
                MsgBox("File size too large", MsgBoxStyle.Exclamation, "SAM Update Manager")
                Return (False)
            End If
            'check file program address
            filenum = FreeFile()
            ' Read-only Binary open; only the first eight bytes are read.
            FileOpen(filenum, filename, OpenMode.Binary, OpenAccess.Read)

            If (Err.Number) Then
                MsgBox(ErrorToString(), MsgBoxStyle.Exclamation, "???SAM Update Manager")
                Return (False)
            End If

            'read first 4byte for stack pointer(assume as program count)
            buff = Space(8)
            ' Eight spaces make FileGet read eight bytes from the start of the file.
            FileGet(filenum, buff, -1)
            FileClose(filenum)

            ' Little-endian first word; bytes 00 80 00 20 give &H20008000, which passes the window
            ' check below.
            Dim programAddr As ULong = CULng(Asc(Mid$(buff, 1, 1)) + Asc(Mid$(buff, 2, 1)) * &H100 + Asc(Mid$(buff, 3, 1)) * &H10000 + Asc(Mid$(buff, 4, 1)) * &H1000000)
            ' Both bounds are exclusive, so &H20000000 and &H20010000 themselves are refused.
            If (programAddr > &H20000000) And (programAddr < &H20000000 + SAM3SD8_RAM_SIZE) Then
                'Program Counter(Reset Value)
                Dim programCounter As ULong = CULng(Asc(Mid$(buff, 5, 1)) + Asc(Mid$(buff, 6, 1)) * &H100 + Asc(Mid$(buff, 7, 1)) * &H10000 + Asc(Mid$(buff, 8, 1)) * &H1000000)
                ' For a 100000-byte image the reset address must be above 0 and below 4194304 +
                ' 100000 = 4294304.
                If (programCounter > FileSize) And (programCounter < SAM3SD8_FLASH_ADDR + FileSize + userFileLen) Then
                    Return (True)
                Else
                    MsgBox("Invalid BIN file (program counter)", MsgBoxStyle.Exclamation, "SAM Update Manager")
                    Return (False)
                End If
            Else
                MsgBox("Invalid BIN file (stack pointer)", MsgBoxStyle.Exclamation, "SAM Update Manager")
                Return (False)
            End If
        End If
        Return (False)
    End Function

    ''' <summary>
    ''' Returns Nothing, which a ULong caller receives as 0, so every image is treated as starting
    ''' at address 0.
    ''' </summary>
    Private Function return_program_addr_sam(ByVal filename As String) As ULong
        Return (Nothing)
    End Function
    ''' <summary>
    ''' Asks the device for its memory map and firmware version over the selected link. The command
    ''' is resent each time Timer2.Tag runs out from 30, within an overall budget of 100 Timer1
    ''' ticks. Returns True only if a reply marker was found and parsed before the budget ran out,
    ''' before a cancel, and with no "Required Login" seen.
    ''' </summary>
    Private Function get_sam_mem_map_sam() As Boolean
        On Error Resume Next
        CancelSend = False
        ' The device reply holds a marker from locate_sam_mem_map, then six 8-digit hex fields and
        ' the version. Characters 1-8 give flash size, 9-16 RAM size, 17-24 vector table size,
        ' 25-32 program address, 33-40 program size and 41-48 data size; the version runs from 49
        ' to the first carriage return.
        Dim cmd_string As String = "AT$GETSAMMEMMAP"
        Dim str As String = cmd_string & vbCr
        Dim flag As Boolean
        Dim ret As Integer

        ' COM and CSD share the serial port owned by frmSam, and its received text arrives in
        ' UARTInbuff.
        If (RadioButtonCOM.Checked = True) Or (RadioButtonCSD.Checked = True) Then
            timer100ms = 100
            UARTInbuff = ""
            flag = False

            Do While (Not flag) And (timer100ms <> 0) And CancelSend = False
                Timer2.Tag = 30
                frmSam.SamSerialPort.Write(str)
                ' The inner loop waits for one reply; when Timer2.Tag reaches 0 the outer loop
                ' resends, as long as timer100ms has not expired.
                Do While (Not flag) And (CDbl(Timer2.Tag) <> 0) And CancelSend = False
                    System.Windows.Forms.Application.DoEvents()
                    ret = locate_sam_mem_map(UARTInbuff)
                    ' locate_sam_mem_map returns 0 when no marker is present, and comparing with
                    ' Nothing tests for that 0.
                    If (ret <> Nothing) Then
                        flag = True

                        ' Waits another 10 Timer1 ticks so the rest of the serial reply line
                        ' arrives before the fixed-width fields are cut out of the buffer.
                        timer100ms = 10
                        Do While (timer100ms <> 0)
                            System.Windows.Forms.Application.DoEvents()
                        Loop

                        ' ret points just past the marker, so after this the first field starts at
                        ' character 1.
                        UARTInbuff = Mid(UARTInbuff, ret)
                        sam_flash_size = CULng(Val("&H" & Mid(UARTInbuff, 1, 8) & "&"))
                        sam_ram_size = CULng(Val("&H" & Mid(UARTInbuff, 9, 8) & "&"))
                        sam_vbtable_size = CULng(Val("&H" & Mid(UARTInbuff, 17, 8) & "&"))

                        sam_program_addr = CULng(Val("&H" & Mid(UARTInbuff, 25, 8) & "&"))
                        sam_program_size = CULng(Val("&H" & Mid(UARTInbuff, 33, 8) & "&"))
                        sam_data_size = CULng(Val("&H" & Mid(UARTInbuff, 41, 8) & "&"))

                        ' The version runs from character 49 to the first carriage return, so that
                        ' return must come after the numeric fields.
                        sam_firmware_version = Mid(UARTInbuff, 49, InStr(UARTInbuff, vbCr) - 49)
                    End If
                    ' A "Required Login" reply, matched case-insensitively, ends both loops with
                    ' failure, even if a map was parsed in the same pass.
                    If (InStr(UARTInbuff, "Required Login", CompareMethod.Text) <> 0) Then
                        timer100ms = 0
                        Timer2.Tag = 0
                        flag = False
                    End If
                Loop
            Loop
        End If

        If (RadioButtonUDP.Checked = True) Or (RadioButtonTCP.Checked = True) Then
            ' The same command as bytes for the socket sends, encoded in the system code page.
            Dim cmdbytes() As Byte = System.Text.Encoding.Default.GetBytes(str)
            timer100ms = 100
            PSDInbuff = ""
            flag = False

            Do While (Not flag) And (timer100ms <> 0) And CancelSend = False
                Timer2.Tag = 30
                If (RadioButtonUDP.Checked = True) Then
                    UDPSocket.SendTo(cmdbytes, 0, cmdbytes.Length, SocketFlags.None, RemoteUDPEndPoint)
                Else
                    ' The TCP path needs a connected TCPClientSocket. Under Resume Next a failed
                    ' send is skipped and the loop simply waits out its timers.
                    TCPClientSocket.Send(cmdbytes, 0, cmdbytes.Length, SocketFlags.None)
                End If
                Do While (Not flag) And (CDbl(Timer2.Tag) <> 0) And CancelSend = False
                    System.Windows.Forms.Application.DoEvents()
                    ' PSDInbuff is appended by OnLineReceived on the socket callback thread while
                    ' this loop polls it. Unlike the serial path, the fields are parsed as soon as
                    ' the marker appears.
                    ret = locate_sam_mem_map(PSDInbuff)
                    If (ret <> Nothing) Then
                        flag = True
                        PSDInbuff = Mid(PSDInbuff, ret)
                        sam_flash_size = CULng(Val("&H" & Mid(PSDInbuff, 1, 8) & "&"))
                        sam_ram_size = CULng(Val("&H" & Mid(PSDInbuff, 9, 8) & "&"))
                        sam_vbtable_size = CULng(Val("&H" & Mid(PSDInbuff, 17, 8) & "&"))

                        sam_program_addr = CULng(Val("&H" & Mid(PSDInbuff, 25, 8) & "&"))
                        sam_program_size = CULng(Val("&H" & Mid(PSDInbuff, 33, 8) & "&"))
                        sam_data_size = CULng(Val("&H" & Mid(PSDInbuff, 41, 8) & "&"))

                        sam_firmware_version = Mid(PSDInbuff, 49, InStr(PSDInbuff, vbCr) - 49)

                    End If
                    ' Same login guard as the serial path: the request ends with failure as soon
                    ' as "Required Login" appears.
                    If (InStr(PSDInbuff, "Required Login", CompareMethod.Text) <> 0) Then
                        timer100ms = 0
                        Timer2.Tag = 0
                        flag = False
                    End If
                Loop
            Loop
        End If

        If flag = True Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Returns the 1-based position just past the first marker found, trying the markers in this
    ''' fixed order, or 0 when none is present. For "x$SAM4SMEMMAP: 0004..." the marker starts at 2
    ''' and is 14 characters long, so 16 is returned. A marker earlier in this list wins even if
    ''' another one appears earlier in the buffer.
    ''' </summary>
    Private Function locate_sam_mem_map(ByRef buff As String)
        Dim ret As Integer

        ret = InStr(buff, "$SAM3TMEMMAP: ", CompareMethod.Text)
        If ret <> Nothing Then
            Return (ret + Len("$SAM3TMEMMAP: "))
        End If

        ret = InStr(buff, "$SAM4WMEMMAP: ", CompareMethod.Text)
        If ret <> Nothing Then
            Return (ret + Len("$SAM4WMEMMAP: "))
        End If

        ret = InStr(buff, "$SAM4TMEMMAP: ", CompareMethod.Text)
        If ret <> Nothing Then
            Return (ret + Len("$SAM4TMEMMAP: "))
        End If

        ret = InStr(buff, "$SAM4SMEMMAP: ", CompareMethod.Text)
        If ret <> Nothing Then
            Return (ret + Len("$SAM4SMEMMAP: "))
        End If

        ret = InStr(buff, "$SAM4QMEMMAP: ", CompareMethod.Text)
        If ret <> Nothing Then
            Return (ret + Len("$SAM4QMEMMAP: "))
        End If

        ret = InStr(buff, "$SAM4QM1MEMMAP: ", CompareMethod.Text)
        If ret <> Nothing Then
            Return (ret + Len("$SAM4QM1MEMMAP: "))
        End If

        ret = InStr(buff, "$SAM4TM1MEMMAP: ", CompareMethod.Text)
        If ret <> Nothing Then
            Return (ret + Len("$SAM4TM1MEMMAP: "))
        End If

        Return (0)
    End Function
    ''' <summary>
    ''' Sends "AT$DOWNLOADPROGRAM=&lt;length&gt;,&lt;address&gt;" in decimal, for example
    ''' "AT$DOWNLOADPROGRAM=100000,0" for a 100000-byte image, and resends every 30 Timer2 ticks
    ''' within 100 Timer1 ticks. Returns True on "$FLASH SPACE OK"; "$CAN" ends the wait with False.
    ''' </summary>
    Private Function update_request(ByVal filename As String) As Boolean
        Dim tempFileAddr As Long
        Dim tempFileLen As Long
        Dim cmd_string As String
        Dim flag As Boolean

        CancelSend = False

        ' Always 0, because return_program_addr_sam returns Nothing.
        tempFileAddr = return_program_addr_sam(filename)
        tempFileLen = return_program_size(filename)
        cmd_string = "AT$DOWNLOADPROGRAM=" & tempFileLen & "," & tempFileAddr & vbCr

        If (RadioButtonCOM.Checked = True) Or (RadioButtonCSD.Checked = True) Then

            timer100ms = 100
            UARTInbuff = ""
            flag = False

            Do While (Not flag) And (timer100ms <> 0) And (CancelSend = False)
                Timer2.Tag = 30
                frmSam.SamSerialPort.Write(cmd_string)
                Do While (Not flag) And (CDbl(Timer2.Tag) <> 0) And (CancelSend = False)
                    System.Windows.Forms.Application.DoEvents()
                    ' Scans the whole buffer each pass, so a reply split across several reads
                    ' still matches once complete.
                    If (InStr(UARTInbuff, "$FLASH SPACE OK") <> 0) Then
                        flag = True
                    End If
                    ' Tested after the OK check, so a "$CAN" in the same buffer overrides it and
                    ' ends the outer loop.
                    If (InStr(UARTInbuff, "$CAN") <> 0) Then
                        flag = False
                        timer100ms = 0
                    End If
                Loop
            Loop
        End If

        If (RadioButtonUDP.Checked = True) Or (RadioButtonTCP.Checked = True) Then
            ' Network path: same command and timing, sent by UDP or TCP according to the radio
            ' button.
            Dim cmdbytes() As Byte = System.Text.Encoding.Default.GetBytes(cmd_string)
            timer100ms = 100
            PSDInbuff = ""
            flag = False

            Do While (Not flag) And (timer100ms <> 0) And (CancelSend = False)
                Timer2.Tag = 30
                If (RadioButtonUDP.Checked = True) Then
                    UDPSocket.SendTo(cmdbytes, 0, cmdbytes.Length, SocketFlags.None, RemoteUDPEndPoint)
                Else
                    TCPClientSocket.Send(cmdbytes, 0, cmdbytes.Length, SocketFlags.None)
                End If
                Do While (Not flag) And (CDbl(Timer2.Tag) <> 0) And (CancelSend = False)
                    System.Windows.Forms.Application.DoEvents()
                    If (InStr(PSDInbuff, "$FLASH SPACE OK") <> 0) Then
                        flag = True
                    End If
                    If (InStr(PSDInbuff, "$CAN") <> 0) Then
                        flag = False
                        timer100ms = 0
                    End If
                Loop
            Loop
        End If

        If flag = True Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Streams the image to the device in chunks of DOTABlockSize bytes through Send_Xmodem_Block,
    ''' updating progress, elapsed and remaining time. If every block is acknowledged and no cancel
    ''' occurs, it then calls install_file and closes the link for TCP or CSD.
    ''' </summary>
    Private Sub update_file(ByVal filename As String)
        Dim filenum As Integer
        Dim ret As Integer
        Dim lenfile, lenxmit As Integer

        On Error Resume Next
        CancelSend = False

        filenum = FreeFile()
        FileOpen(filenum, filename, OpenMode.Binary, OpenAccess.Read)

        ' Under Resume Next the open does not throw, so Err.Number is the only sign that the file
        ' could not be opened.
        If (Err.Number) Then
            MsgBox(ErrorToString(), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        CancelSend = False
        ' ret is the size of the next chunk; it keeps the full block size until fewer bytes
        ' remain.
        lenxmit = CInt(DOTABlockSize)
        ret = CInt(DOTABlockSize)

        ' LOF gives the file length in bytes, used as the progress maximum and to size the last
        ' chunk.
        lenfile = CInt(LOF(filenum))

        'progress bar
        ProgressBar2.Maximum = lenfile
        ' Starts the bar empty, because the Maximum set just above is the whole file length.
        ProgressBar2.Value = 0
        ProgressBar2.Visible = True
        ProgressBar2.Enabled = True

        Dim Progress As Integer
        Dim Timenow As Date

        Dim Timeelapsed As Long
        Dim Timeremaining As Long

        Dim blockno As Byte
        ' Block numbers start at 1. Send_Xmodem_Block advances this ByRef value after every
        ' attempt and wraps it from 255 to 0.
        blockno = 1

        Timenow = Now
        ' A placeholder that the first loop pass overwrites.
        Timeremaining = CLng(lenfile / 255)

        Do Until EOF(filenum) Or CancelSend  'Run Loop

            ' When more than a full block remains, the empty branch keeps ret unchanged. Otherwise
            ' ret shrinks to the remainder; with a block size of 1024 and a 2500-byte file, the
            ' chunks are 1024, 1024 and 452.
            If (lenfile - Loc(filenum)) > lenxmit Then
            Else 'only sending partial
                ret = CInt(lenfile - Loc(filenum))
            End If

            ' FileGet reads as many bytes as temp holds, so it is resized to ret first.
            temp = Space(ret)

            FileGet(filenum, temp)
            ' Loc is the byte position after the last read, which is the count of bytes sent so
            ' far.
            Progress = CInt(Loc(filenum))

            If lenfile >= Progress Then
                ProgressBar2.Value = Progress
            End If

            ' Integer division in KiB, so 1500 of 2500 bytes shows "1K of 2K".
            TxtProgress.Text = CStr((Progress \ 1024)) & "K of " & CStr(lenfile \ 1024) & "K"

            ' Only the Minutes and Seconds parts of the time span are used, so the value counts
            ' seconds within the current hour.
            Timeelapsed = ((Now - Timenow).Minutes * 60) + (Now - Timenow).Seconds
            TxtElapse.Text = (Now - Timenow).Minutes.ToString("0") & ":" & (Now - Timenow).Seconds.ToString("00")

            ' Remaining time is elapsed × bytes left ÷ bytes done. With 20 s elapsed and 40960 of
            ' 102400 bytes done, that is 20 × 61440 ÷ 40960 = 30 s.
            Timeremaining = CLng(((Timeelapsed * (lenfile - Progress)) / Progress))

            TxtRemain.Text = (Timeremaining \ 60).ToString("0") & ":" & (Timeremaining Mod 60).ToString("00")

            ' The error box appears only when the send failed without a cancel; a cancelled send
            ' leaves the loop through its CancelSend condition.
            If Not Send_Xmodem_Block(temp, ret, blockno, False) And Not CancelSend Then
                MsgBox("Error sending file", MsgBoxStyle.Exclamation, "SAM Update Manager")
                CancelSend = True
                blockno = 0
                Exit Do
            End If

        Loop

        ' A cancel or a failed block skips the install, so the device is never told to install a
        ' partial image.
        If CancelSend Then
            'nothing to do
        Else
            ProgressBar2.Value = lenfile
            If Not install_file() Then
                MsgBox("Error installing update", MsgBoxStyle.Exclamation, "SAM Update Manager")
            Else
                ' TCP is disconnected before the success box and CSD after it; COM and UDP links
                ' stay as they are.
                If RadioButtonTCP.Checked = True Then
                    CmdDisconnecTCP_Click(Me, Nothing)
                End If
                MsgBox("Update successful", MsgBoxStyle.Exclamation, "SAM Update Manager")
                If RadioButtonCSD.Checked Then
                    CmdDisconnect_Click(Me, Nothing)
                End If
            End If
        End If

        ' Reached on every path after a successful open, so the file handle is always released.
        FileClose(filenum)

    End Sub
    ''' <summary>
    ''' Sends AT$INSTALLDOWNLOAD over the selected link, resending every 30 Timer2 ticks within 100
    ''' Timer1 ticks. Returns True once "$INSTALLED DOWNLOAD" appears; "$CAN" or a cancel ends the
    ''' wait with False.
    ''' </summary>
    Private Function install_file() As Boolean
        Dim cmd_string As String
        Dim flag As Boolean
        On Error Resume Next

        cmd_string = "AT$INSTALLDOWNLOAD" & vbCr

        If (RadioButtonCOM.Checked = True) Or (RadioButtonCSD.Checked = True) Then

            timer100ms = 100
            UARTInbuff = ""
            flag = False

            Do While (Not flag) And (timer100ms <> 0) And CancelSend = False
                Timer2.Tag = 30
                frmSam.SamSerialPort.Write(cmd_string)
                Do While (Not flag) And (CDbl(Timer2.Tag) <> 0) And CancelSend = False
                    System.Windows.Forms.Application.DoEvents()
                    ' "$CAN" is tested after the success text, so it wins when both arrive in one
                    ' pass.
                    If (InStr(UARTInbuff, "$INSTALLED DOWNLOAD") <> 0) Then
                        flag = True
                    End If
                    If (InStr(UARTInbuff, "$CAN") <> 0) Then
                        flag = False
                        timer100ms = 0
                    End If
                Loop
            Loop
        End If

        If (RadioButtonUDP.Checked = True) Or (RadioButtonTCP.Checked = True) Then
            ' The network path sends the same command text, encoded in the system code page.
            Dim cmdbytes() As Byte = System.Text.Encoding.Default.GetBytes(cmd_string)
            timer100ms = 100
            PSDInbuff = ""
            flag = False

            Do While (Not flag) And (timer100ms <> 0) And CancelSend = False
                Timer2.Tag = 30
                If (RadioButtonUDP.Checked = True) Then
                    UDPSocket.SendTo(cmdbytes, 0, cmdbytes.Length, SocketFlags.None, RemoteUDPEndPoint)
                Else
                    TCPClientSocket.Send(cmdbytes, 0, cmdbytes.Length, SocketFlags.None)
                End If
                Do While (Not flag) And (CDbl(Timer2.Tag) <> 0) And CancelSend = False
                    System.Windows.Forms.Application.DoEvents()
                    If (InStr(PSDInbuff, "$INSTALLED DOWNLOAD") <> 0) Then
                        flag = True
                    End If
                    If (InStr(PSDInbuff, "$CAN") <> 0) Then
                        flag = False
                        timer100ms = 0
                    End If
                Loop
            Loop
        End If

        If flag = True Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Frames one block as "AT$PROGRAMDATA=&lt;n&gt;", a carriage return, then a type byte,
    ''' blockno, 255 - blockno, the data padded with spaces to blocksize, and either a one-byte
    ''' checksum or a two-byte CRC. It resends until the device acknowledges this block number,
    ''' retrying on NACK, and stops on CAN or timeout. blockno is advanced on return whatever the
    ''' outcome.
    ''' </summary>
    Private Function Send_Xmodem_Block(ByRef Data As String, ByVal blocksize As Integer, ByRef blockno As Byte, ByRef CheckSumCRC As Boolean) As Boolean
        On Error Resume Next
        Dim CRCH, CRCL As Byte
        Dim crc As Integer
        Dim i As Integer
        Dim p As Short
        Dim flag As Boolean
        Dim cmd_string As String
        Dim str As String
        ' Padding with spaces makes a short final chunk exactly blocksize long, and the data is
        ' copied over the start of it.
        Dim xmodemblock As String = Space(blocksize)
        Dim xmodemblockno As Byte
        Dim pktinfo() As Byte

        For p = 1 To Len(Data)
            Mid$(xmodemblock, p, 1) = Mid$(Data, p, 1)
        Next

        ' Like XMODEM's SOH and STX, a type of 1 marks a 128-byte block and 2 marks any other
        ' size.
        If (blocksize = 128) Then
            xmodemblockno = &H1
        Else
            xmodemblockno = &H2
        End If

        cmd_string = "AT$PROGRAMDATA="
        ' update_file passes False, so its blocks use the checksum branch.
        If (CheckSumCRC = True) Then
            crc = CInt(CRC16A(xmodemblock))
            CRCL = CByte(crc Mod &H100)
            ' The CRC is split big-endian: &H1A2B gives CRCH &H1A and CRCL &H2B, sent high byte
            ' first.
            CRCH = CByte((crc \ &H100) Mod &H100)

            str = cmd_string & CStr(blocksize + 5) & vbCr & _
                    Chr(xmodemblockno) & Chr(blockno) & Chr(&HFF - blockno) & xmodemblock & Chr(CRCH) & Chr(CRCL)
        Else
            ' n counts the bytes after the carriage return: type, number, complement, data and one
            ' checksum byte, so a 128-byte block gives 132. The CRC branch adds one more for 133.
            CRCL = Checksum(xmodemblock)
            str = cmd_string & CStr(blocksize + 4) & vbCr & _
                    Chr(xmodemblockno) & Chr(blockno) & Chr(&HFF - blockno) & xmodemblock & Chr(CRCL)
        End If

        ' Encoding.Default is the system ANSI code page and not 7-bit ASCII. Chr also maps through
        ' that code page.
        pktinfo = System.Text.Encoding.Default.GetBytes(str)

        ' The overall budget is 300 Timer1 ticks on serial links and 900 on network links.
        If (RadioButtonCOM.Checked = True) Or (RadioButtonCSD.Checked = True) Then
            timer100ms = 300
        Else
            timer100ms = 900
        End If
        ' Both buffers are cleared so an acknowledgement left over from the previous block cannot
        ' match this one.
        PSDInbuff = ""
        UARTInbuff = ""

        i = 0
        flag = False
        Do While (Not flag) And (timer100ms <> 0) And CancelSend = False
            If (RadioButtonCOM.Checked = True) Or (RadioButtonCSD.Checked = True) Then
                ' On serial links the frame is resent every 50 Timer2 ticks without reply.
                Timer2.Tag = 50
                frmSam.SamSerialPort.Write(str)
            Else
                ' On the network the wait grows with each send: 70 ticks for the first two sends,
                ' 100 for the next two, then 150.
                If (i < 2) Then
                    Timer2.Tag = 70
                Else
                    If (i < 4) Then
                        Timer2.Tag = 100
                    Else
                        Timer2.Tag = 150
                    End If
                End If
                i = i + 1
                If (RadioButtonUDP.Checked = True) Then
                    UDPSocket.SendTo(pktinfo, 0, pktinfo.Length, SocketFlags.None, RemoteUDPEndPoint)
                Else
                    TCPClientSocket.Send(pktinfo, 0, pktinfo.Length, SocketFlags.None)
                End If
            End If
            Do While (Not flag) And (CDbl(Timer2.Tag) <> 0) And CancelSend = False
                System.Windows.Forms.Application.DoEvents()
                ' A $ACK: reply is accepted only when the number parsed from it equals blockno.
                ' Any other value is dropped and zeroes Timer2 so the same frame is resent
                ' straight away.
                If (InStr(PSDInbuff, "$ACK: ") <> 0) Then
                    If (Val(Mid$(PSDInbuff, InStr(PSDInbuff, "$ACK: ") + Len("$ACK: "))) = blockno) Then
                        flag = True
                    Else
                        Timer2.Tag = 0
                        PSDInbuff = ""
                    End If
                End If
                ' A NACK drops the buffer and zeroes Timer2, so the outer loop resends straight
                ' away.
                If (InStr(PSDInbuff, "$NACK: ") <> 0) Then
                    Timer2.Tag = 0
                    PSDInbuff = ""
                End If
                ' A CAN zeroes both timers, ending both loops with flag still False, so the block
                ' fails.
                If (InStr(PSDInbuff, "$CAN") <> 0) Then
                    PSDInbuff = ""
                    timer100ms = 0
                    Timer2.Tag = 0
                End If

                ' Same acknowledgement rules for serial replies. For example "$ACK: 12" matches
                ' when blockno is 12, since Val stops at the line end.
                If (InStr(UARTInbuff, "$ACK: ") <> 0) Then
                    If (Val(Mid$(UARTInbuff, InStr(UARTInbuff, "$ACK: ") + Len("$ACK: "))) = blockno) Then
                        flag = True
                    Else
                        Timer2.Tag = 0
                        UARTInbuff = ""
                    End If
                End If
                If (InStr(UARTInbuff, "$NACK: ") <> 0) Then
                    Timer2.Tag = 0
                    UARTInbuff = ""
                End If
                If (InStr(UARTInbuff, "$CAN") <> 0) Then
                    UARTInbuff = ""
                    timer100ms = 0
                    Timer2.Tag = 0
                End If
            Loop
        Loop

        ' Runs even after a failure. A byte cannot hold 256, so 255 wraps to 0 explicitly.
        If (blockno = 255) Then
            blockno = 0
        Else
            blockno = CByte(blockno + 1)
        End If

        If flag = True Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Counts Timer2.Tag down to 0 and holds it there. After the first tick Tag holds a Double, so
    ''' every reader compares it through CDbl.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If (CDbl(Timer2.Tag) > 0) Then
            Timer2.Tag = CType(Timer2.Tag, Double) - 1
        End If
    End Sub
#Region "Sockets Application declarations"
    ''' <summary>
    ''' Raised by both socket receivers on their worker threads, with the decoded text of one
    ''' receive.
    ''' </summary>
    Public Delegate Sub LineReceivedEventHandler(ByVal Data As String)
    Public Event LineReceived As LineReceivedEventHandler
#End Region
    ''' <summary>
    ''' Runs on a socket worker thread. The next receive is posted only after the handler returns,
    ''' and any exception, including one from closing the socket, ends the receive chain; the next
    ''' command then posts a new one.
    ''' </summary>
    Private Sub UDPStreamReceiver(ByVal ar As System.IAsyncResult)
        ' EndReceiveFrom throws once the socket is closed, which sends control to the Catch and
        ' ends the chain.
        Try
            Dim NumIPBytes As Integer 'Max number of bytes received
            Dim DATA As String 'String variable to hold the received command/data

            'Get the number of bytes received
            NumIPBytes = UDPSocket.EndReceiveFrom(ar, RemoteUDPEndPoint)

            'Get the ASCII characters from the array of binary-valued bytes (readBuffer)
            DATA = System.Text.Encoding.ASCII.GetString(readBuffer, 0, NumIPBytes)

            ' OnLineReceived runs synchronously on this worker thread, so the buffer text is
            ' appended before the next receive can overwrite readBuffer.
            RaiseEvent LineReceived(DATA) 'Raise an event to update the display
            'Start a new read request
            UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteUDPEndPoint, AddressOf UDPStreamReceiver, Nothing)

        Catch ex As Exception
            UDPReceiving = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the socket worker thread. Appending here is what the command loops on the UI thread
    ''' poll for. Display is marshalled to the UI thread, and Invoke blocks this thread until that
    ''' thread, usually sitting in a DoEvents loop, runs show_rx_data.
    ''' </summary>
    Private Sub OnLineReceived(ByVal data As String)
        Try
            ' Both buffers receive the same text; only PSDInbuff is cleared and consumed by the
            ' command functions.
            PSDInbuff = PSDInbuff & data
            PSDClonebuff = PSDClonebuff & data

            If TxtTerm.InvokeRequired Then
                TxtTerm.Invoke(New show_rx_data_Delegate(AddressOf show_rx_data), data)
            Else
                show_rx_data(data)
            End If

        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Starts an asynchronous connect to TxtServerIP on SamRTCPCmdPort. TCPConnectCallBack finishes
    ''' it and sets the controls; an immediate failure is reported here.
    ''' </summary>
    Private Sub CmdConnectTCP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdConnectTCP.Click

        Dim ip As IPAddress = Nothing
        If Not System.Net.IPAddress.TryParse(TxtServerIP.Text, ip) Then
            TxtServerIP.Text = resolvehostname(TxtServerIP.Text)
        End If
        ' Same rule as the UDP path: fewer than seven characters cannot be an IPv4 address.
        If Len(TxtServerIP.Text) < 7 Then
            MsgBox("Invalid IP addresss", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' A new socket for each connect, because a disconnect on this form does not allow the
        ' socket to be reused.
        TCPClientSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        RemoteTCPEndPoint = New IPEndPoint(IPAddress.Parse(TxtServerIP.Text), SamRTCPCmdPort)

        StatusStripTCP.Text = " Connecting to " & TxtServerIP.Text & ":" & SamRTCPCmdPort.ToString

        TxtSam_IP.Enabled = False
        CmdConnectTCP.Enabled = False

        Try
            TCPClientSocket.BeginConnect(RemoteTCPEndPoint, AddressOf TCPConnectCallBack, Nothing)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, "Failed to connect " & TxtSam_IP.Text & " : " & SamRTCPCmdPort.ToString)
            TCPClientSocket.Close()
            TxtServerIP.Enabled = True
            CmdConnectTCP.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Runs on a worker thread. On success it posts the first TCP receive, then updates the
    ''' controls through Invoke on the UI thread. On failure it shows the exception, and the
    ''' controls update falls to the not-connected state.
    ''' </summary>
    Private Sub TCPConnectCallBack(ByVal ar As System.IAsyncResult)
        Try
            TCPClientSocket.EndConnect(ar) 'Sucessfully connect

            ' The receive is posted before the controls are enabled, so no reply can arrive before
            ' there is a reader.
            TCPClientSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteTCPEndPoint, AddressOf TCPStreamReceiver, Nothing)
            If CmdConnectTCP.InvokeRequired Then
                CmdConnectTCP.Invoke(New update_user_controls_Delegate(AddressOf update_user_controls))
            Else
                update_user_controls()
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
            If CmdConnectTCP.InvokeRequired Then
                CmdConnectTCP.Invoke(New update_user_controls_Delegate(AddressOf update_user_controls))
            Else
                update_user_controls()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Finishes the disconnect on a worker thread, resets the controls while Connected is already
    ''' False, then closes the socket.
    ''' </summary>
    Private Sub TCPDisConnectCallBack(ByVal ar As System.IAsyncResult)
        Try
            TCPClientSocket.EndDisconnect(ar)

            If CmdDisconnecTCP.InvokeRequired Then
                CmdDisconnecTCP.Invoke(New update_user_controls_Delegate(AddressOf update_user_controls))
            Else
                update_user_controls()
            End If

            TCPClientSocket.Close()

        Catch ex As Exception
            MsgBox(ex.ToString)
            If CmdDisconnecTCP.InvokeRequired Then
                CmdDisconnecTCP.Invoke(New update_user_controls_Delegate(AddressOf update_user_controls))
            Else
                update_user_controls()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Chained TCP receive. A read of zero bytes means the server closed the connection: an empty
    ''' string is raised and no further receive is posted. Any exception also ends the chain.
    ''' </summary>
    Private Sub TCPStreamReceiver(ByVal ar As System.IAsyncResult)
        Try
            Dim NumIPBytes As Integer 'Max number of bytes received
            Dim DATA As String 'String variable to hold the received command/data

            NumIPBytes = TCPClientSocket.EndReceiveFrom(ar, RemoteTCPEndPoint)
            If NumIPBytes > 0 Then
                'Get the ASCII characters from the array of binary-valued bytes (readBuffer)
                DATA = System.Text.Encoding.ASCII.GetString(readBuffer, 0, NumIPBytes)
                ' The next receive is posted after the handler returns, so readBuffer is not
                ' overwritten while being decoded.
                RaiseEvent LineReceived(DATA) 'Raise an event to update the display
                'Start a new read request
                TCPClientSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteTCPEndPoint, AddressOf TCPStreamReceiver, Nothing)
            Else
                'server closed
                DATA = ""
                ' Raising an empty string changes no buffer content but keeps the event raised
                ' once per receive.
                RaiseEvent LineReceived(DATA)
            End If

        Catch ex As Exception
            'Do nothing
        End Try
    End Sub
    ''' <summary>
    ''' BeginDisconnect(False) means the socket cannot be reused, so the next connect creates a new
    ''' one. If the call throws, for example before any connect, the controls are reset here
    ''' instead.
    ''' </summary>
    Private Sub CmdDisconnecTCP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDisconnecTCP.Click

        Try
            StatusStripTCP.Text = " Disconnecting... "
            TCPClientSocket.BeginDisconnect(False, AddressOf TCPDisConnectCallBack, Nothing)
        Catch ex As Exception

            CmdConnectTCP.Enabled = True
            CmdConnectTCP.Visible = True
            CmdDisconnecTCP.Enabled = False
            CmdDisconnecTCP.Visible = False
            CmdUpdate.Enabled = False
            TxtSam_IP.Enabled = True
            CmdLogIn.Enabled = False

        End Try

    End Sub

    Public Delegate Sub update_user_controls_Delegate()
    ''' <summary>
    ''' Must run on the UI thread, so the socket callbacks reach it through Invoke. The status text
    ''' always follows Connected, but the buttons change only while TCP is the selected link.
    ''' </summary>
    Private Sub update_user_controls()
        If TCPClientSocket.Connected = True Then
            StatusStripTCP.Text = " Connected "
            If RadioButtonTCP.Checked = True Then
                CmdConnectTCP.Enabled = False
                CmdConnectTCP.Visible = False
                CmdDisconnecTCP.Enabled = True
                CmdDisconnecTCP.Visible = True
                CmdUpdate.Enabled = True
                CmdLogIn.Enabled = True
            End If
        End If
        If TCPClientSocket.Connected <> True Then
            StatusStripTCP.Text = " Not Connect "
            If RadioButtonTCP.Checked = True Then
                CmdConnectTCP.Enabled = True
                CmdConnectTCP.Visible = True
                CmdDisconnecTCP.Enabled = False
                CmdDisconnecTCP.Visible = False
                CmdUpdate.Enabled = False
                TxtServerIP.Enabled = True
                CmdLogIn.Enabled = False
            End If
        End If
    End Sub
    Public Delegate Sub show_rx_data_Delegate(ByVal data As String)
    ''' <summary>
    ''' Writes to frmSam's terminal; Timer3_Tick copies that text into this form's TxtTerm.
    ''' </summary>
    Private Sub show_rx_data(ByVal data As String)
        frmSam.TxtTerm.AppendText(data)
    End Sub

    ''' <summary>
    ''' Switching to UDP ends any dialled call, closes an open TCP connection and enables Update and
    ''' Login at once, because UDP needs no connect step.
    ''' </summary>
    Private Sub RadioButtonUDP_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButtonUDP.CheckedChanged
        If RadioButtonUDP.Checked = True Then
            ' A call still ringing is hung up, and a live data call is escaped and dropped through
            ' CmdDisconnect_Click.
            If CmdHangUp.Enabled Then
                CmdHangUp_Click(Me, Nothing)
            End If

            If CmdDisconnect.Enabled Then
                CmdDisconnect_Click(Me, Nothing)
            End If
            TxtSam_IP.Enabled = True
            TxtSam_IP.Visible = True
            TxtServerIP.Enabled = False
            TxtServerIP.Visible = False
            LblRemoteIP.Visible = True
            CmdSettings.Enabled = False
            TxtSam_Dialno.Enabled = False
            TxtSam_Dialno.Visible = False
            CmdDialNo.Enabled = False
            CmdDisconnect.Enabled = False

            CmdDialNo.Visible = False
            CmdDisconnect.Visible = False
            CmdConnectTCP.Enabled = False
            CmdConnectTCP.Visible = False
            CmdDisconnecTCP.Visible = False
            CmdDisconnecTCP.Enabled = False
            CmdUpdate.Enabled = True
            CmdLogIn.Enabled = True

            ' TCPClientSocket is Nothing until the first connect, so reading Connected can throw;
            ' Try ignores that case.
            Try
                If TCPClientSocket.Connected = True Then
                    CmdDisconnecTCP_Click(Me, Nothing)
                End If
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Switching to TCP shows the server address field and keeps Update and Login disabled until
    ''' update_user_controls sees a connection.
    ''' </summary>
    Private Sub RadioButtonTCP_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButtonTCP.CheckedChanged
        If RadioButtonTCP.Checked = True Then
            If CmdHangUp.Enabled Then
                CmdHangUp_Click(Me, Nothing)
            End If

            If CmdDisconnect.Enabled Then
                CmdDisconnect_Click(Me, Nothing)
            End If
            TxtSam_IP.Enabled = False
            TxtSam_IP.Visible = False
            TxtServerIP.Enabled = True
            TxtServerIP.Visible = True
            LblRemoteIP.Visible = False
            CmdSettings.Enabled = False
            TxtSam_Dialno.Enabled = False
            TxtSam_Dialno.Visible = False
            CmdDialNo.Enabled = False
            CmdDisconnect.Enabled = False

            CmdDialNo.Visible = False
            CmdDisconnect.Visible = False
            CmdConnectTCP.Enabled = True
            CmdConnectTCP.Visible = True
            CmdDisconnecTCP.Visible = False
            CmdDisconnecTCP.Enabled = False
            CmdUpdate.Enabled = False
            CmdLogIn.Enabled = False

            Try
                If TCPClientSocket.Connected = True Then
                    CmdDisconnecTCP_Click(Me, Nothing)
                End If
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Switching to CSD shows the dial controls and asserts DTR on the shared serial port before
    ''' dialling. Update and Login stay disabled until a call connects.
    ''' </summary>
    Private Sub RadioButtonCSD_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButtonCSD.CheckedChanged
        If RadioButtonCSD.Checked = True Then
            TxtSam_IP.Enabled = False
            TxtSam_IP.Visible = False
            TxtServerIP.Enabled = False
            TxtServerIP.Visible = False
            LblRemoteIP.Visible = False
            CmdSettings.Enabled = False
            TxtSam_Dialno.Enabled = True
            TxtSam_Dialno.Visible = True
            CmdDialNo.Enabled = True
            CmdDisconnect.Enabled = False

            CmdDialNo.Visible = True
            CmdDisconnect.Visible = False
            CmdConnectTCP.Enabled = False
            CmdConnectTCP.Visible = False
            CmdDisconnecTCP.Visible = False
            CmdDisconnecTCP.Enabled = False
            CmdUpdate.Enabled = False
            CmdLogIn.Enabled = False

            frmSam.SamSerialPort.DtrEnable = True

            Try
                If TCPClientSocket.Connected = True Then
                    CmdDisconnecTCP_Click(Me, Nothing)
                End If
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Switching to COM needs no connect step, so Update and Login are enabled straight away.
    ''' </summary>
    Private Sub RadioButtonCOM_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButtonCOM.CheckedChanged
        If RadioButtonCOM.Checked = True Then
            If CmdHangUp.Enabled Then
                CmdHangUp_Click(Me, Nothing)
            End If

            If CmdDisconnect.Enabled Then
                CmdDisconnect_Click(Me, Nothing)
            End If
            TxtSam_IP.Enabled = False
            TxtSam_IP.Visible = False
            TxtServerIP.Enabled = False
            TxtServerIP.Visible = False
            LblRemoteIP.Visible = False
            CmdSettings.Enabled = True
            CmdSettings.Visible = True
            TxtSam_Dialno.Enabled = False
            TxtSam_Dialno.Visible = False
            CmdDialNo.Enabled = False
            CmdDisconnect.Enabled = False

            CmdDialNo.Visible = False
            CmdDisconnect.Visible = False
            CmdConnectTCP.Enabled = False
            CmdConnectTCP.Visible = False
            CmdDisconnecTCP.Visible = False
            CmdDisconnecTCP.Enabled = False
            CmdUpdate.Enabled = True
            CmdLogIn.Enabled = True

            Try
                If TCPClientSocket.Connected = True Then
                    CmdDisconnecTCP_Click(Me, Nothing)
                End If
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Counts timer100ms down to 0. The guard is needed because the value is unsigned and an
    ''' underflow would throw.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If (timer100ms > 0) Then
            timer100ms -= 1UL
        End If
    End Sub


    ''' <summary>
    ''' Mirrors frmSam's terminal into this form whenever the two lengths differ, then scrolls to
    ''' the end.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Try
            If Len(frmSam.TxtTerm.Text) <> Len(TxtTerm.Text) Then
                TxtTerm.Text = frmSam.TxtTerm.Text
                TxtTerm.SelectionStart = Len(TxtTerm.Text)
                TxtTerm.ScrollToCaret()
            End If

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Copies the other way. Comparing lengths stops the two copies from bouncing back and forth,
    ''' because after one copy the lengths match.
    ''' </summary>
    Private Sub TxtTerm_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtTerm.TextChanged
        If Len(TxtTerm.Text) <> Len(frmSam.TxtTerm.Text) Then
            frmSam.TxtTerm.Text = TxtTerm.Text
            frmSam.TxtTerm.SelectionStart = Len(frmSam.TxtTerm.Text)
            frmSam.TxtTerm.ScrollToCaret()
        End If
    End Sub

    ''' <summary>
    ''' Dials TxtSam_Dialno with ATD and waits up to 600 Timer1 ticks, reading UARTInbuff one line
    ''' at a time. CONNECT completes the call and then tries up to four times to switch the device
    ''' into remote AT command mode; BUSY, NO CARRIER, NO DIALTONE or a timeout lead to hangup.
    ''' </summary>
    Private Sub CmdDialNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDialNo.Click

        CmdDialNo.Enabled = False
        CmdDialNo.Visible = False
        TxtSam_Dialno.Enabled = False
        CmdHangUp.Enabled = True
        CmdHangUp.Visible = True

        StatusStripCSD.Text = " Calling " & TxtSam_Dialno.Text & "... "

        frmSam.SamSerialPort.Write("ATD" & TxtSam_Dialno.Text & vbCrLf)

        timer100ms = 600
        UARTInbuff = ""
        Dim flag As Boolean = False
        Do While (Not flag) And (timer100ms <> 0)
            System.Windows.Forms.Application.DoEvents()
            ' Each complete line is cut off the front of UARTInbuff, so later lines are checked on
            ' later passes.
            If (InStr(UARTInbuff, vbLf) <> 0) Then
                Dim buff As String
                buff = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                If InStr(buff, "CONNECT") Then
                    flag = True
                    'Completed
                    CmdDialNo.Visible = False
                    CmdDisconnect.Enabled = True
                    CmdDisconnect.Visible = True
                    CmdHangUp.Enabled = False
                    CmdHangUp.Visible = False
                    CmdUpdate.Enabled = True

                    StatusStripCSD.Text = " Connected"

                    ' i runs 0 to 3, giving four attempts; Login is enabled only when one
                    ' succeeds, and the sub exits either way without hanging up.
                    Dim i As Integer = 0
                    flag = False
                    Do While (i <= 3 And Not flag)
                        If Toggle_CSD_Mode("Switched Remote AT Command Mode") Then
                            flag = True
                            CmdLogIn.Enabled = True
                        End If
                        i = i + 1
                    Loop
                    Exit Sub
                End If
                If InStr(buff, "BUSY") Then flag = True
                If InStr(buff, "NO CARRIER") Then flag = True
                If InStr(buff, "NO DIALTONE") Then flag = True
            End If
        Loop
        ' Reached after a failure line or the timeout; hangup then restores the dial controls once
        ' the modem confirms.
        hangup()

        CmdDialNo.Enabled = True
        CmdDialNo.Visible = True
        TxtSam_Dialno.Enabled = True
        CmdHangUp.Enabled = False
        CmdHangUp.Visible = False

    End Sub

    ''' <summary>
    ''' Escapes the data call with "+++", with 10-tick quiet periods before and after as modem
    ''' escape guards, and waits 30 ticks for a line starting OK or NO CARRIER. It tries up to four
    ''' times, then always calls hangup.
    ''' </summary>
    Private Sub CmdDisconnect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDisconnect.Click
        Dim i As Integer = 0

        UARTInbuff = ""
        Dim flag As Boolean = False
        Do While (i <= 3 And Not flag)
            timer100ms = 10
            Do While (timer100ms <> 0)
                System.Windows.Forms.Application.DoEvents()
            Loop
            frmSam.SamSerialPort.Write("+++")
            timer100ms = 10
            Do While (timer100ms <> 0)
                System.Windows.Forms.Application.DoEvents()
            Loop
            timer100ms = 30
            Do While (Not flag) And (timer100ms <> 0)
                System.Windows.Forms.Application.DoEvents()
                If (InStr(UARTInbuff, vbLf) <> 0) Then
                    Dim buff As String
                    buff = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                    UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)
                    ' Only the start of the line is compared, case-insensitively, so "OK" followed
                    ' by a line end matches.
                    If StrComp(Mid(buff, 1, 2), "OK", CompareMethod.Text) = 0 Or _
                    StrComp(Mid(buff, 1, 10), "NO CARRIER", CompareMethod.Text) = 0 Then
                        flag = True
                    End If
                End If
            Loop
            i = i + 1
        Loop
        hangup()
    End Sub

    ''' <summary>
    ''' After a 10-tick pause it sends three ESC characters and waits 30 ticks for a line beginning
    ''' with response, compared case-insensitively. Returns whether that line was seen.
    ''' </summary>
    Private Function Toggle_CSD_Mode(ByVal response As String) As Boolean
        Dim buff As String


        timer100ms = 10
        Do While (timer100ms <> 0)
            System.Windows.Forms.Application.DoEvents()
        Loop
        frmSam.SamSerialPort.Write(Chr(27) & Chr(27) & Chr(27))
        timer100ms = 30
        ' Cleared after the send and before waiting, so only replies to this escape are examined.
        UARTInbuff = ""
        Dim flag As Boolean = False
        Do While (Not flag) And (timer100ms <> 0)
            System.Windows.Forms.Application.DoEvents()
            If (InStr(UARTInbuff, vbLf) <> 0) Then
                buff = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)

                If StrComp(Mid(buff, 1, Len(response)), response, CompareMethod.Text) = 0 Then
                    flag = True
                End If
            End If
        Loop
        Return flag
    End Function

    Private Sub CmdHangUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdHangUp.Click
        hangup()
    End Sub
    ''' <summary>
    ''' Sends ATH and waits 30 ticks for OK or NO CARRIER. Only that confirmation resets the CSD
    ''' controls; on timeout only CmdHangUp is left disabled.
    ''' </summary>
    Private Sub hangup()
        CmdHangUp.Enabled = False

        frmSam.SamSerialPort.Write("ATH" & vbCr)

        timer100ms = 30
        UARTInbuff = ""
        Dim flag As Boolean = False
        Do While (Not flag) And (timer100ms <> 0)
            System.Windows.Forms.Application.DoEvents()
            If (InStr(UARTInbuff, vbLf) <> 0) Then
                Dim buff As String
                buff = Mid(UARTInbuff, 1, InStr(UARTInbuff, vbLf))
                UARTInbuff = Mid(UARTInbuff, InStr(UARTInbuff, vbLf) + 1)

                If StrComp(Mid(buff, 1, 2), "OK", CompareMethod.Text) = 0 Or _
                StrComp(Mid(buff, 1, 10), "NO CARRIER", CompareMethod.Text) = 0 Then
                    flag = True

                    CmdDialNo.Enabled = True
                    CmdDialNo.Visible = True
                    TxtSam_Dialno.Enabled = True
                    TxtSam_Dialno.Visible = True
                    CmdDisconnect.Enabled = False
                    CmdDisconnect.Visible = False
                    CmdHangUp.Enabled = False
                    CmdHangUp.Visible = False
                    CmdUpdate.Enabled = False
                    CmdLogIn.Enabled = False
                    StatusStripCSD.Text = " Not connect "
                    Exit Sub
                End If

            End If
        Loop
    End Sub


    ''' <summary>
    ''' The sockets are closed first, which ends both receive chains, then any call is hung up or
    ''' escaped. Under Resume Next a socket that was never created does not stop the rest.
    ''' </summary>
    Private Sub frmDota_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        On Error Resume Next
        UDPSocket.Close()
        TCPClientSocket.Close()

        If CmdHangUp.Enabled = True Then
            CmdHangUp_Click(Me, Nothing)
        End If

        If CmdDisconnect.Enabled = True Then
            CmdDisconnect_Click(Me, Nothing)
        End If
        RemoveHandler LineReceived, AddressOf OnLineReceived
    End Sub

    Private Sub CmdSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSettings.Click

    End Sub

    Private Sub frmDota_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MyBase.Dispose()
    End Sub
    ''' <summary>
    ''' Logs in over the selected link. Empty fields are first filled from the credential database
    ''' when that is enabled. Network and CSD links use a two-step challenge: the first reply's two
    ''' numbers go through K_encipher with the password and are sent back with the username. COM
    ''' sends username and password directly. Success exits with the button still disabled; every
    ''' failure reaches the end and re-enables it.
    ''' </summary>
    Private Sub CmdLogIn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdLogIn.Click
        Dim response As String
        Dim lockword1, lockword2 As String
        Dim word1, word2 As UInteger
        Dim command As String
        On Error Resume Next

        CmdLogIn.Enabled = False
        CancelSend = False

        'Check if data login is keyed in
        If ((Len(TxtLoginUsername.Text) = 0) Or (Len(TxtLoginPassword.Text) = 0)) And (RadioButtonCOM.Checked = True) Then
            ' Stored credentials are looked up only when a field is empty and database access is
            ' enabled. COM looks them up by IMEI, TCP by TxtServerIP and UDP by TxtSam_IP.
            If DataBaseEnable = True Then
                ' COM looks the credentials up by IMEI; the values are written into the two
                ' textboxes.
                Load_Credential_By_IMEI("", "", "", TxtLoginUsername.Text, TxtLoginPassword.Text)
            End If
        End If
        If ((Len(TxtLoginUsername.Text) = 0) Or (Len(TxtLoginPassword.Text) = 0)) And ((RadioButtonTCP.Checked = True) Or (RadioButtonUDP.Checked = True)) Then
            If DataBaseEnable = True Then
                Load_Credential_By_IP(If(RadioButtonTCP.Checked, TxtServerIP.Text, TxtSam_IP.Text), "", "", "", TxtLoginUsername.Text, TxtLoginPassword.Text)
            End If
        End If

        If RadioButtonCOM.Checked = True Then
            command = "AT$LOGIN=2,,"
        Else
            ' Network and CSD links send the first login command with a bracketed prefix ahead of
            ' AT; COM sends it bare.
            command = "<00000000>AT$LOGIN=2,,"
        End If

        'LogIn by TCP Mode
        If RadioButtonTCP.Checked = True Then
            ' Without a connection nothing is sent, and control falls through to re-enable the
            ' button.
            If TCPClientSocket.Connected <> True Then
                MsgBox("TCP is not connected", MsgBoxStyle.Exclamation)
            Else
                response = asktcp_string1(command, "$LOGIN: ")
                If Len(response) > 0 Then
                    ' The reply is "<first>,<second>" without its carriage return. For
                    ' "1234567890,42" the first part has ten characters, so only the last nine,
                    ' "234567890", are kept; nine digits always fit a UInteger.
                    lockword1 = Mid(response, 1, InStr(response, ",") - 1)
                    If (Len(lockword1) > 9) Then
                        lockword1 = Mid(lockword1, Len(lockword1) - 9 + 1)
                        DebugMsg("@(TCPLogin)Errors is greater than 9byte")
                    End If
                    ' Non-numeric text makes CUInt throw; Resume Next skips the conversion and the
                    ' word keeps its previous value.
                    word1 = CUInt(lockword1)
                    response = Mid(response, InStr(response, ",") + 1)
                    lockword2 = Mid(response, 1).TrimEnd(New Char() {ControlChars.Cr, ControlChars.Lf})
                    word2 = CUInt(lockword2)
                    ' The values of word2 and word1 after this call are what the second command
                    ' sends back, together with the username.
                    K_encipher(word2, word1, TxtLoginPassword.Text)
                    command = "AT$LOGIN=2," & word2.ToString & "," & word1.ToString & "," & TxtLoginUsername.Text
                    response = asktcp_string1(command, "$LOGIN: ")
                    ' Success is a reply starting with SUCCESSFUL, compared case-insensitively.
                    If StrComp(Mid(response, 1, 10), "SUCCESSFUL", CompareMethod.Text) = 0 Then
                        Exit Sub
                    Else
                        DebugMsg("@(TCP_Login)Not login successful!")
                    End If
                Else
                    DebugMsg("@(TCP_Login)No respond!")
                End If
            End If
        End If
        'LogIn by UDP Mode
        If RadioButtonUDP.Checked = True Then
            ' The address is resolved and checked here because askudp_string1 parses TxtSam_IP
            ' directly.
            Dim ip As IPAddress = Nothing
            If Not System.Net.IPAddress.TryParse(TxtSam_IP.Text, ip) Then
                TxtSam_IP.Text = resolvehostname(TxtSam_IP.Text)
            End If
            If Len(TxtSam_IP.Text) < 7 Then
                MsgBox("Invalid IP addresss", MsgBoxStyle.Exclamation)
                CmdLogIn.Enabled = True
                Exit Sub
            End If

            ' askudp_string1 also sets the remote endpoint and posts a receive if none is pending.
            response = askudp_string1(command, "$LOGIN: ")
            If Len(response) > 0 Then
                lockword1 = Mid(response, 1, InStr(response, ",") - 1)
                If (Len(lockword1) > 9) Then
                    lockword1 = Mid(lockword1, Len(lockword1) - 9 + 1)
                    DebugMsg("@(UDP_Login)Errors is greater than 9byte")
                End If
                word1 = CUInt(lockword1)
                response = Mid(response, InStr(response, ",") + 1)
                lockword2 = Mid(response, 1).TrimEnd(New Char() {ControlChars.Cr, ControlChars.Lf})
                word2 = CUInt(lockword2)
                K_encipher(word2, word1, TxtLoginPassword.Text)
                command = "AT$LOGIN=2," & word2.ToString & "," & word1.ToString & "," & TxtLoginUsername.Text
                response = askudp_string1(command, "$LOGIN: ")
                If StrComp(Mid(response, 1, 10), "SUCCESSFUL", CompareMethod.Text) = 0 Then
                    Exit Sub
                Else
                    DebugMsg("@(UDP_Login)Not login successful!")
                End If
            Else
                DebugMsg("@(UDP_Login)No respond!")
            End If
        End If
        'LogIn by CSD Mode
        If RadioButtonCSD.Checked = True Then
            ' CSD runs the same challenge through frmSam's serial ask_string1.
            response = frmSam.ask_string1(command, "$LOGIN: ")
            If Len(response) > 0 Then
                lockword1 = Mid(response, 1, InStr(response, ",") - 1)
                If (Len(lockword1) > 9) Then
                    lockword1 = Mid(lockword1, Len(lockword1) - 9 + 1)
                    DebugMsg("@(CSD_Login)Errors is greater than 9byte")
                End If
                word1 = CUInt(lockword1)
                response = Mid(response, InStr(response, ",") + 1)
                lockword2 = Mid(response, 1).TrimEnd(New Char() {ControlChars.Cr, ControlChars.Lf})
                word2 = CUInt(lockword2)
                K_encipher(word2, word1, TxtLoginPassword.Text)
                command = "AT$LOGIN=2," & word2.ToString & "," & word1.ToString & "," & TxtLoginUsername.Text
                response = frmSam.ask_string1(command, "$LOGIN: ")
                If StrComp(Mid(response, 1, 10), "SUCCESSFUL", CompareMethod.Text) = 0 Then
                    Exit Sub
                Else
                    DebugMsg("@(CSD_Login)Not login successful!")
                End If
            Else
                DebugMsg("@(CSD_Login)No respond!")
            End If
        End If
        'LogIn by Serial Mode
        If RadioButtonCOM.Checked = True Then
            ' COM skips the challenge and sends the username and password as plain fields.
            command = "AT$LOGIN=2," & TxtLoginUsername.Text & "," & TxtLoginPassword.Text
            ' Any non-empty return here counts as success.
            response = frmSam.ask_string1(command, "$LOGIN: SUCCESSFU")
            If Len(response) > 0 Then
                Exit Sub
            Else
                DebugMsg("@(COM_Login)No respond or Wrong password!")
            End If
        End If

        ' Reached only when no branch exited on success, so the user can try again.
        CmdLogIn.Enabled = True

    End Sub
    ''' <summary>
    ''' Login failure trace, written to the debug output.
    ''' </summary>
    Private Sub DebugMsg(ByVal msg As String)
        Debug.WriteLine(msg)
    End Sub
    ''' <summary>
    ''' Sends atcommand plus CR LF over TCP and waits up to 100 Timer1 ticks. Complete lines are
    ''' consumed from the front of PSDInbuff: the first line starting with response, compared
    ''' case-insensitively, returns the text after it up to the carriage return. A line starting OK
    ''' ends the wait, returning "" unless a match came first.
    ''' </summary>
    Public Function asktcp_string1(ByVal atcommand As String, ByVal response As String) As String
        Dim outbuff As String
        Dim buff As String
        ' ASCII encoding, so characters above 127 are sent as '?'.
        Dim bytesToSend() As Byte = System.Text.Encoding.ASCII.GetBytes(atcommand & vbCr & vbLf)
        'Do simple ask
        PSDInbuff = ""
        TCPClientSocket.Send(bytesToSend, 0, bytesToSend.Length, SocketFlags.None)
        'Timer check if no respond
        timer100ms = 100
        ' Stays empty on timeout, cancel or a bare OK, which callers treat as no reply.
        outbuff = ""
        Dim flag As Boolean = False
        While Not (flag) And Not timer100ms = 0 And CancelSend = False
            System.Windows.Forms.Application.DoEvents()
            If InStr(PSDInbuff, vbLf) <> 0 Then
                buff = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)
                ' For response "$LOGIN: " and the line "$LOGIN: 123,456" followed by CR LF, the
                ' result is "123,456"; the matched line must contain a carriage return before its
                ' line feed.
                If StrComp(Mid(buff, 1, Len(response)), response, CompareMethod.Text) = 0 Then
                    buff = Mid(buff, Len(response) + 1)
                    outbuff = Mid(buff, 1, InStr(buff, vbCr) - 1)
                    flag = True
                End If
                If StrComp(Mid(buff, 1, 2), "OK", CompareMethod.Text) = 0 Then
                    flag = True
                End If
            End If
        End While
        Return (outbuff)
    End Function
    ''' <summary>
    ''' Same exchange as asktcp_string1, but over UDP. It first rebuilds the remote endpoint from
    ''' TxtSam_IP and posts a receive if none is pending, so a reply cannot arrive before there is a
    ''' reader.
    ''' </summary>
    Public Function askudp_string1(ByVal atcommand As String, ByVal response As String) As String
        Dim outbuff As String
        Dim buff As String
        Dim bytesToSend() As Byte = System.Text.Encoding.ASCII.GetBytes(atcommand & vbCr & vbLf)
        ' IPAddress.Parse throws on a host name, so callers resolve TxtSam_IP to an address first.
        RemoteUDPEndPoint = New IPEndPoint(IPAddress.Parse(TxtSam_IP.Text), SamRUDPCmdPort)
        If Not UDPReceiving Then UDPSocket.BeginReceiveFrom(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, RemoteUDPEndPoint, AddressOf UDPStreamReceiver, Nothing) : UDPReceiving = True

        ' Cleared before sending so text from an earlier exchange cannot satisfy this one.
        PSDInbuff = ""
        UDPSocket.SendTo(bytesToSend, 0, bytesToSend.Length, SocketFlags.None, RemoteUDPEndPoint)
        timer100ms = 100
        outbuff = ""
        Dim flag As Boolean = False
        While Not (flag) And Not timer100ms = 0 And CancelSend = False
            System.Windows.Forms.Application.DoEvents()
            If InStr(PSDInbuff, vbLf) <> 0 Then
                buff = Mid(PSDInbuff, 1, InStr(PSDInbuff, vbLf))
                PSDInbuff = Mid(PSDInbuff, InStr(PSDInbuff, vbLf) + 1)
                ' Lines that match neither response nor OK are dropped, and the wait continues
                ' with the next line.
                If StrComp(Mid(buff, 1, Len(response)), response, CompareMethod.Text) = 0 Then
                    buff = Mid(buff, Len(response) + 1)
                    outbuff = Mid(buff, 1, InStr(buff, vbCr) - 1)
                    flag = True
                End If
                If StrComp(Mid(buff, 1, 2), "OK", CompareMethod.Text) = 0 Then
                    flag = True
                End If
            End If
        End While
        Return (outbuff)
    End Function


End Class
