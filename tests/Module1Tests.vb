Imports SAMTERMINAL.module1

Public Class Module1Tests

    <Fact>
    Public Sub Crc16_KnownValues()
        ' CRC16A is CRC-16/XMODEM, CRC16B is CRC-16/X-25; both checked on "123456789".
        Assert.Equal(&H31C3L, CRC16A("123456789"))
        Assert.Equal(&H906EL, CRC16B("123456789"))
        ' An empty input gives 0, the initial register value of CRC-16/XMODEM, so no bytes means
        ' the register is never changed.
        Assert.Equal(0L, CRC16A(""))
    End Sub

    <Fact>
    Public Sub Checksum_IsByteSumModulo256()
        ' Worked number: 65 + 66 + 255 = 386, and 386 Mod 256 = 130. Chr(255) makes the sum wrap
        ' past one byte.
        Assert.Equal(CByte((Asc("A") + Asc("B") + 255) Mod 256), Checksum("AB" & Chr(255)))
    End Sub

    <Fact>
    Public Sub Encipher_DecipherAreInverses()
        ' z is above Int32.MaxValue, so the round trip also covers a word with its top bit set.
        Dim y As UInteger = 123456789UI, z As UInteger = 4000000000UI
        ' The call changes y and z in place; the next assert shows y no longer holds its input.
        K_encipher(y, z, "secret")
        Assert.NotEqual(123456789UI, y)
        DB_decipher(y, z, "secret")
        Assert.Equal(123456789UI, y)
        Assert.Equal(4000000000UI, z)
    End Sub

    <Fact>
    Public Sub Datalen16_RoundTrip()
        Dim enc As String = encrypt_datalen16("pass1234", "admin")
        Assert.Equal(40, enc.Length)
        ' The 8-character password comes back padded to 16 with Chr(0), and the encrypted form is
        ' 40 characters long.
        Assert.Equal("pass1234" & New String(Chr(0), 8), decrypt_datalen16(enc, "admin"))
        ' A character of code 128 or more first in a 4-byte word.
        Dim high As String = Chr(233) & "pw1" & Chr(200) & "abc"
        Assert.Equal(high & New String(Chr(0), 8), decrypt_datalen16(encrypt_datalen16(high, "admin"), "admin"))
    End Sub
End Class
