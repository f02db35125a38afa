Partial Public Class frmFullParameters
    Inherits Form

    '=====================================================================
    'CONVERSION

    Private Function DotStrTo8Hex(ByRef dotfield As String) As String ' eg. converts 255.255.255.255 to FFFFFFFF

        Dim octet As Byte
        Dim rest As String
        Dim res As String

        ' Val stops at the dot, so "10." yields 10; a part above 255 overflows the Byte and raises
        ' an error.
        octet = Val(Mid$(dotfield, 1, InStr(dotfield, ".")))
        rest = Mid$(dotfield, InStr(dotfield, ".") + 1)
        If Len(Hex(octet)) < 2 Then res = "0" & Hex(octet) Else res = Hex(octet)

        octet = Val(Mid$(rest, 1, InStr(rest, ".")))
        rest = Mid$(rest, InStr(rest, ".") + 1)
        If Len(Hex(octet)) < 2 Then res = res & "0" & Hex(octet) Else res = res & Hex(octet)

        octet = Val(Mid$(rest, 1, InStr(rest, ".")))
        rest = Mid$(rest, InStr(rest, ".") + 1)
        If Len(Hex(octet)) < 2 Then res = res & "0" & Hex(octet) Else res = res & Hex(octet)

        ' The fourth part has no trailing dot, so all the remaining text is parsed.
        octet = Val(rest)
        If Len(Hex(octet)) < 2 Then res = res & "0" & Hex(octet) Else res = res & Hex(octet)

        Return res

    End Function

    Private Function StrTo4Hex(ByRef DecStr As String) As String ' converts 255 decimal to 00FF
        StrTo4Hex = "0000"  'default
        Dim dec As Integer
        ' Non-numeric text gives 0, hence "0000".
        dec = Val(DecStr)
        ' Values needing more than four digits, such as 65536 ("10000") or negatives (Hex(-1) is
        ' "FFFFFFFF"), stay "0000".
        If Len(Hex(dec)) = 0 Or Len(Hex(dec)) > 4 Then StrTo4Hex = "0000"
        If Len(Hex(dec)) = 1 Then StrTo4Hex = "000" & Hex(dec)
        If Len(Hex(dec)) = 2 Then StrTo4Hex = "00" & Hex(dec)
        If Len(Hex(dec)) = 3 Then StrTo4Hex = "0" & Hex(dec)
        If Len(Hex(dec)) = 4 Then StrTo4Hex = Hex(dec)
        Return StrTo4Hex
    End Function

    Private Function StrTo2Hex(ByRef DecStr As String) As String ' converts 255 decimal to FF
        StrTo2Hex = "00"  'default
        Dim dec As Integer
        dec = Val(DecStr)
        ' For example, 256 gives "100", which is too wide, so the result stays "00".
        If Len(Hex(dec)) = 0 Or Len(Hex(dec)) > 2 Then StrTo2Hex = "00"
        If Len(Hex(dec)) = 1 Then StrTo2Hex = "0" & Hex(dec)
        If Len(Hex(dec)) = 2 Then StrTo2Hex = Hex(dec)
        Return StrTo2Hex
    End Function

    '=====================================================================


End Class
