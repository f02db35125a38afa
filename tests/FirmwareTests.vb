Imports System.IO
Imports System.Reflection

''' <summary>Firmware update (frmDota) against the unit stand-ins, which check every frame.</summary>
Public Class FirmwareTests

    ''' <summary>
    ''' CloseAll also resets the module's command ports, so every unit is reached on 11111 (TCP) and
    ''' 22222 (UDP).
    ''' </summary>
    Public Sub New()
        CloseAll()
    End Sub
    ''' <summary>
    ''' Every test writes its image here, and OpenDota points the form's file box at it.
    ''' </summary>
    Private Const FIRMWARE As String = "/tmp/samterm/fwtest.bin"

    ''' <summary>A valid image (stack pointer, reset vector) holding every byte value.</summary>
    Private Shared Function MakeFirmware(size As Integer) As Byte()
        ' Bytes from 8 on cycle through 0 to 255, so an image of 264 bytes or more holds every
        ' value; for size 1000, data(256) is 0 and data(999) is 231.
        Dim data(size - 1) As Byte
        For i As Integer = 8 To size - 1
            data(i) = CByte(i Mod 256)
        Next
        ' These two 32-bit words, in machine byte order, fill bytes 0 to 7, which the loop left
        ' zero; validate_file_sam checks them.
        BitConverter.GetBytes(&H20008000).CopyTo(data, 0)
        BitConverter.GetBytes(&H101).CopyTo(data, 4)
        File.WriteAllBytes(FIRMWARE, data)
        Return data
    End Function

    Private Shared Function Installed(unit As String) As Byte()
        Dim path = "/tmp/samterm/unit-" & unit & ".bin"
        Return If(File.Exists(path), File.ReadAllBytes(path), Nothing)
    End Function

    Private Shared Function OpenDota(blockSize As Integer) As Global.SAMTERMINAL.frmDota
        ' The module value is set before the form is shown, so the form sees it from the start.
        Global.SAMTERMINAL.module1.DOTABlockSize = blockSize
        Dim dota = Forms.frmDota
        dota.Show()
        dota.txtfilename.Text = FIRMWARE
        Return dota
    End Function

    ''' <summary>
    ''' The unit's file is deleted first so a copy from an earlier update cannot pass the check.
    ''' Once the click handler returns, the result lists the text of every message box closed
    ''' meanwhile, in order.
    ''' </summary>
    Private Shared Function Update(dota As Global.SAMTERMINAL.frmDota, unit As String, Optional onTick As Action = Nothing) As List(Of String)
        File.Delete("/tmp/samterm/unit-" & unit & ".bin")
        Using boxes As New MessageBoxes With {.OnTick = onTick}
            dota.CmdUpdate.PerformClick()
            Return boxes.Seen
        End Using
    End Function

    <Fact>
    Public Sub Update_OverCom_128ByteBlocks_InstallsTheExactImage()
        Dim image = MakeFirmware(1000)
        Dim sam = OpenMain(SERIAL2)
        Dim dota = OpenDota(128)
        ' Six 8-character hex fields precede the version, so it starts at index 6 × 8 = 48.
        Dim before = sam.ask_string1("AT$GETSAMMEMMAP", "$SAM4QMEMMAP: ")
        Assert.Equal({"Update successful"}, Update(dota, "127.0.0.2"))
        Assert.Equal(image, Installed("127.0.0.2"))
        ' Progress counts bytes, so a 1000-byte image ends at 1000.
        Assert.Equal(1000, dota.ProgressBar2.Value)
        ' A 1000-byte image shows as 0K.
        Assert.Equal("0K of 0K", dota.TxtProgress.Text)
        Dim after = sam.ask_string1("AT$GETSAMMEMMAP", "$SAM4QMEMMAP: ")
        Assert.NotEqual(before.Substring(48), after.Substring(48))

        ' The unit now reports the version typed as the latest: nothing is downloaded.
        dota.TxtSoftwareVersion.Text = after.Substring(48)
        Assert.Equal({"SAM already has the latest software version..."}, Update(dota, "127.0.0.2"))
        Assert.Null(Installed("127.0.0.2"))
        dota.Close()
        sam.Close()
    End Sub

    <Fact>
    Public Sub Update_OverUdpAndTcp_InstallsTheExactImage()
        Dim image = MakeFirmware(5000)
        ' 5000 bytes in 1024-byte blocks gives five blocks, the last holding 904 bytes.
        Dim dota = OpenDota(1024)
        dota.RadioButtonUDP.Checked = True
        dota.TxtSam_IP.Text = "127.0.0.4"
        Assert.Equal({"Update successful"}, Update(dota, "127.0.0.4"))
        Assert.Equal(image, Installed("127.0.0.4"))

        dota.RadioButtonTCP.Checked = True
        dota.TxtServerIP.Text = "127.0.0.4"
        dota.CmdConnectTCP.PerformClick()
        Assert.True(WaitFor(Function() dota.CmdUpdate.Enabled))
        Assert.Equal({"Update successful"}, Update(dota, "127.0.0.4"))
        Assert.Equal(image, Installed("127.0.0.4"))
        ' A successful TCP update disconnects.
        Assert.True(WaitFor(Function() dota.CmdConnectTCP.Visible))
        dota.Close()
    End Sub

    <Fact>
    Public Sub Update_OverCsd_DialsSwitchesAndHangsUp()
        Dim image = MakeFirmware(3000)
        Dim sam = OpenMain(SERIAL2)
        Dim dota = OpenDota(1024)
        dota.RadioButtonCSD.Checked = True
        dota.TxtSam_Dialno.Text = "0412345678"
        dota.CmdDialNo.PerformClick()
        Assert.Contains("Switched Remote AT Command Mode", sam.TxtTerm.Text)
        Assert.True(dota.CmdDisconnect.Enabled)
        Assert.Equal({"Update successful"}, Update(dota, "127.0.0.2"))
        Assert.Equal(image, Installed("127.0.0.2"))
        ' After success the call is ended (+++ then ATH).
        Assert.True(dota.CmdDialNo.Enabled)
        Assert.Equal(" Not connect ", dota.StatusStripCSD.Text)
        dota.Close()
        sam.Close()
    End Sub

    <Fact>
    Public Sub Update_UnitAsksForLogin_StopsUntilLoginSucceeds()
        Dim image = MakeFirmware(2000)
        Dim sam = OpenMain(SERIAL3)
        Dim dota = OpenDota(1024)
        ' Unit 3 wants a login first: the update ends with "No response from SAM..." and installs
        ' nothing.
        Assert.Equal({"No response from SAM..."}, Update(dota, "127.0.0.3"))
        Assert.Contains("Required Login", sam.TxtTerm.Text)
        Assert.Null(Installed("127.0.0.3"))
        dota.TxtLoginUsername.Text = "admin"
        dota.TxtLoginPassword.Text = "secret"
        dota.CmdLogIn.PerformClick()
        Assert.Equal({"Update successful"}, Update(dota, "127.0.0.3"))
        Assert.Equal(image, Installed("127.0.0.3"))
        dota.Close()
        LogOut(sam)
        sam.Close()
    End Sub

    <Fact>
    Public Sub Cancel_StopsARunningUpdateBeforeInstall()
        ' 20000 bytes in 128-byte blocks gives 157 blocks, so progress passes 1000 long before the
        ' end.
        MakeFirmware(20000)
        Dim sam = OpenMain(SERIAL2)
        Dim dota = OpenDota(128)
        Dim seen = Update(dota, "127.0.0.2", Sub()
                                                 ' The Enabled check keeps Cancel from being clicked
                                                 ' again on later ticks.
                                                 If dota.ProgressBar2.Value > 1000 AndAlso dota.CmdCancel.Enabled Then dota.CmdCancel.PerformClick()
                                             End Sub)
        ' A cancelled update shows no message box.
        Assert.Empty(seen)
        Assert.Null(Installed("127.0.0.2"))
        Assert.True(dota.CmdUpdate.Enabled)
        Assert.False(dota.CmdCancel.Enabled)

        ' A login after the cancelled update waits for the unit's answers (success leaves LogIn off).
        dota.RadioButtonUDP.Checked = True
        dota.TxtSam_IP.Text = "127.0.0.2"
        dota.TxtLoginUsername.Text = ""
        dota.TxtLoginPassword.Text = ""
        dota.CmdLogIn.PerformClick()
        ' This is checked straight after the click; the unit's answer comes later, so the WaitFor
        ' below waits for it.
        Assert.False(dota.CmdLogIn.Enabled)
        Assert.True(WaitFor(Function() sam.TxtTerm.Text.Contains("$LOGIN: SUCCESSFUL")))
        dota.Close()
        sam.Close()
    End Sub

    ''' <summary>
    ''' A unit at 127.0.0.6 that answers each frame first with the number of the block before it,
    ''' followed by OK, and only the frame sent again with its own number. It keeps the number of
    ''' every frame it gets.
    ''' </summary>
    Private Shared Function LateAckUnit(frames As List(Of Integer)) As Net.Sockets.UdpClient
        Dim udp As New Net.Sockets.UdpClient(New Net.IPEndPoint(Net.IPAddress.Parse("127.0.0.6"), 22222))
        ' Latin-1 maps each byte to one character and back, so block data survives as a string and
        ' answer.Length equals its byte count.
        Dim latin1 = Text.Encoding.GetEncoding(28591)
        Dim serve As New Threading.Thread(
            Sub()
                ' Receive throws once the client is disposed at the end of the test's Using, and
                ' the empty Catch then ends the background thread.
                Try
                    Do
                        ' Receive fills from with the sender's endpoint, so the reply goes back to
                        ' the form's port.
                        Dim from As New Net.IPEndPoint(Net.IPAddress.Any, 0)
                        Dim request = latin1.GetString(udp.Receive(from))
                        Dim answer = "$INSTALLED DOWNLOAD" & vbCrLf
                        If request.StartsWith("AT$GETSAMMEMMAP") Then
                            answer = "$SAM4QMEMMAP: " & "00040000" & "00010000" & "00000100" & "00000000" & "00038000" & "00008000" & "V1" & vbCrLf & "OK" & vbCrLf
                        ElseIf request.StartsWith("AT$DOWNLOADPROGRAM=") Then
                            answer = "$FLASH SPACE OK" & vbCrLf
                        ElseIf request.StartsWith("AT$PROGRAMDATA=") Then
                            ' The block number is the byte two characters after the first CR, i.e.
                            ' right after CR LF.
                            Dim block = AscW(request(request.IndexOf(vbCr) + 2))
                            frames.Add(block)
                            ' The first copy of a block is acked as block − 1 (block 1 gives
                            ' "$ACK: 0"); the resent copy is acked with its own number.
                            answer = "$ACK: " & If(frames.Where(Function(b) b = block).Count() = 1, block - 1, block) & vbCrLf & "OK" & vbCrLf
                        End If
                        udp.Send(latin1.GetBytes(answer), answer.Length, from)
                    Loop
                Catch
                End Try
            End Sub) With {.IsBackground = True}
        serve.Start()
        Return udp
    End Function

    <Fact>
    Public Sub Update_AnAckForAnotherBlockIsNotTakenForThisOne()
        MakeFirmware(300)
        Dim frames As New List(Of Integer)
        Using unit = LateAckUnit(frames)
            Dim dota = OpenDota(128)
            dota.RadioButtonUDP.Checked = True
            dota.TxtSam_IP.Text = "127.0.0.6"
            Assert.Equal({"Update successful"}, Update(dota, "127.0.0.6"))
            ' 300 bytes in 128-byte blocks gives three blocks (128, 128 and 44 bytes), and each is
            ' sent twice because its first ack names the wrong block.
            Assert.Equal({1, 1, 2, 2, 3, 3}, frames)
            dota.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Calls a private instance method of frmDota by name and returns its result as Object.
    ''' </summary>
    Private Shared Function Invoke(dota As Object, name As String, ParamArray args As Object()) As Object
        Return GetType(Global.SAMTERMINAL.frmDota).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dota, args)
    End Function

    <Fact>
    Public Sub ValidateFileSam_AcceptsAValidImageAndRejectsEachFault()
        Dim dota As New Global.SAMTERMINAL.frmDota
        Dim image = MakeFirmware(4096)
        Using boxes As New MessageBoxes
            Assert.True(Invoke(dota, "validate_file_sam", FIRMWARE))
            ' A dot in a folder name is not the extension.
            IO.Directory.CreateDirectory("/tmp/samterm/fw.d")
            File.WriteAllBytes("/tmp/samterm/fw.d/fwtest.bin", image)
            Assert.True(Invoke(dota, "validate_file_sam", "/tmp/samterm/fw.d/fwtest.bin"))
            ' Each bad file must be rejected with one message box; the four texts are checked in
            ' order at the end.
            Dim bad = Sub(name As String, data As Byte())
                          File.WriteAllBytes("/tmp/samterm/" & name, data)
                          Assert.False(Invoke(dota, "validate_file_sam", "/tmp/samterm/" & name))
                      End Sub
            bad("fwtest.hex", image)
            ' New Byte(262144) holds 262145 bytes, one more than 262144.
            bad("fwbig.bin", New Byte(262144) {})
            Dim sp = CType(image.Clone(), Byte())
            ' Only the stack-pointer word changes; the rest of the image stays valid.
            BitConverter.GetBytes(&H20010000).CopyTo(sp, 0)
            bad("fwsp.bin", sp)
            Dim pc = CType(image.Clone(), Byte())
            ' Only the reset-vector word changes, to &H401000.
            BitConverter.GetBytes(&H400000 + 4096).CopyTo(pc, 4)
            bad("fwpc.bin", pc)
            ' Boxes are closed on the 100 ms timer, so the test waits until all four are seen.
            Assert.True(WaitFor(Function() boxes.Seen.Count = 4))
            Assert.Equal({"Invalid file format(Missing .bin): Expect filename.bin", "File size too large",
                          "Invalid BIN file (stack pointer)", "Invalid BIN file (program counter)"}, boxes.Seen)
        End Using
        dota.Dispose()
    End Sub

    <Fact>
    Public Sub MemoryMapTagAndProgramAddress()
        Dim dota As New Global.SAMTERMINAL.frmDota
        ' The result is the 1-based position just past the tag: "xx$SAM4SMEMMAP: " is 16
        ' characters, giving 17. The lower-case "xx$sam4qm1memmap: " is 18, giving 19, while an
        ' unknown tag gives 0.
        Assert.Equal(17, Invoke(dota, "locate_sam_mem_map", "xx$SAM4SMEMMAP: 0004"))
        Assert.Equal(19, Invoke(dota, "locate_sam_mem_map", "xx$sam4qm1memmap: 0004"))
        Assert.Equal(0, Invoke(dota, "locate_sam_mem_map", "$SAM9XMEMMAP: "))
        ' Sets private ULong fields by reflection, here the flash and data sizes.
        Dim field = Sub(name As String, value As ULong) GetType(Global.SAMTERMINAL.frmDota).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(dota, value)
        field("sam_flash_size", &H40000UL)
        field("sam_data_size", &H8000UL)
        ' With flash &H40000 and data &H8000, the bound is &H40000 − &H8000 = &H38000. &H37FFF
        ' passes, &H38000 fails, start &H4000 fails and a zero second argument fails.
        Assert.True(Invoke(dota, "validate_program_addr_sam", 0UL, &H37FFFUL))
        Assert.False(Invoke(dota, "validate_program_addr_sam", 0UL, &H38000UL))
        Assert.False(Invoke(dota, "validate_program_addr_sam", &H4000UL, 100UL))
        Assert.False(Invoke(dota, "validate_program_addr_sam", 0UL, 0UL))
        dota.Dispose()
    End Sub
End Class
