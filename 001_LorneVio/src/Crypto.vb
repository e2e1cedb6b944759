''' <summary>
''' Reversible text transformation: encrypt adds the character code of each successive key character
''' to the matching data character and hex-encodes the result. decrypt hex-decodes and then
''' subtracts the same key codes in the same order. ToHex and FromHex turn characters into pairs of
''' hex digits and back, with HexToLong parsing each pair.
''' </summary>
Module Crypto

    Public Function encrypt(ByVal datastring As String) As String
        Dim i As Integer
        Dim cryptstr As String
        Dim Key As String
        Dim KeyIndex As Integer

        On Error Resume Next

        cryptstr = ""
        Key = "ENCRYPTION_KEY_PLACEHOLDER"
        KeyIndex = 1
        For i = 1 To Len(datastring)
            cryptstr = cryptstr & Chr(Asc(Mid(datastring, i, 1)) + Asc(Mid(Key, KeyIndex, 1)))
            KeyIndex = KeyIndex + 1
            If KeyIndex = Len(Key) Then
                KeyIndex = 1
            End If
        Next
        'return the encrypted string as a hex string
        Return (ToHex(cryptstr))
    End Function
    Public Function decrypt(ByVal datastring As String) As String
        Dim i As Integer
        Dim cryptstr As String
        Dim uncryptstr As String
        Dim Key As String
        Dim KeyIndex As Integer

        On Error Resume Next
        uncryptstr = ""
        cryptstr = ""
        cryptstr = datastring
        Key = "ENCRYPTION_KEY_PLACEHOLDER"
        KeyIndex = 1
        'Ensure the encrypted string is an even number of chars
        If Len(cryptstr) Mod 2 <> 0 Then
            decrypt = "" 'malformed encypted string
            Exit Function
        End If
        'The input string must be a Hex String, so convert from Hex to normal string
        cryptstr = FromHex(cryptstr)
        For i = 1 To Len(cryptstr)
            uncryptstr = uncryptstr & Chr(Asc(Mid(cryptstr, i, 1)) - Asc(Mid(Key, KeyIndex, 1)))
            KeyIndex = KeyIndex + 1
            If KeyIndex = Len(Key) Then
                KeyIndex = 1
            End If
        Next
        decrypt = uncryptstr
    End Function
    Public Function ToHex(ByVal datastring As String) As String
        Dim i As Integer
        Dim s As String
        Dim outstr As String
        On Error Resume Next
        outstr = ""
        s = ""
        For i = 1 To Len(datastring)
            s = Hex(Asc(Mid(datastring, i, 1)))
            ' Hex drops leading zeros, so codes below 16 are padded. For example, "A" followed by
            ' a line feed becomes "410A", and FromHex turns "410A" back into codes 65 and 10.
            If Len(s) = 1 Then
                outstr = outstr & "0" & s
            Else
                outstr = outstr & s
            End If
        Next i
        Return outstr
    End Function
    Public Function FromHex(ByVal datastring As String) As String
        Dim i As Integer
        Dim s As String
        Dim outstr As String

        On Error Resume Next
        outstr = ""
        For i = 1 To Len(datastring) Step 2
            s = Chr(CInt(HexToLong(Mid(datastring, i, 2))))
            outstr = outstr & s
        Next i
        Return outstr
    End Function
    Public Function HexToLong(ByVal sHex As String) As Long
        ' The trailing "&" makes Val read the digits as a Long, so a value such as "FFFF" gives
        ' 65535 rather than a negative Integer. Text that is not hex stops the parse and yields 0.
        Return (CLng(Val("&H" & sHex & "&")))
    End Function
End Module
