''' <summary>
''' A plain INI file: [section] headers and key=value lines. Section and key names are matched
''' without regard to case, as Windows' own INI routines do; a missing file or key gives the default.
''' </summary>
Public Class IniFile

    ''' <summary>
    ''' Every read and write loads the file again, and every write saves it again. Nothing is
    ''' cached, so changes made to the file outside the program are seen.
    ''' </summary>
    Private m_Filename As String

    Public Sub New(ByVal Filename As String)
        m_Filename = Filename
    End Sub

    Public Function GetString(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String) As String
        Dim lines As List(Of String) = ReadLines()
        Dim i As Integer = FindKey(lines, Section, Key)
        If i < 0 Then Return DefaultValue
        ' The value is everything after the first "=", trimmed. For example, "Path = a=b" read
        ' under Path gives "a=b". A key with an empty value gives "", not the default.
        Return lines(i).Substring(lines(i).IndexOf("="c) + 1).Trim
    End Function

    Public Function GetInteger(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As Integer) As Integer
        Dim s As String = GetString(Section, Key, "")
        ' A missing or non-numeric value gives the default. CInt rounds a numeric value such as
        ' "3.6" to 4.
        If IsNumeric(s) Then Return CInt(s)
        Return DefaultValue
    End Function

    Public Function GetBoolean(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As Boolean) As Boolean
        ' The listed words are matched without regard to case. Any other text, or a missing key,
        ' gives the default.
        Select Case GetString(Section, Key, "").ToLower
            Case "1", "true", "yes", "on" : Return True
            Case "0", "false", "no", "off" : Return False
        End Select
        Return DefaultValue
    End Function

    Public Sub WriteString(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        Dim lines As List(Of String) = ReadLines()
        Dim i As Integer = FindKey(lines, Section, Key)
        If i >= 0 Then
            ' The whole line is replaced with "Key=Value", so any spacing around the "=" and the
            ' original case of the key name are lost.
            lines(i) = Key + "=" + Value
        Else
            i = FindSection(lines, Section)
            If i < 0 Then
                lines.Add("[" + Section + "]")
                i = lines.Count - 1
            End If
            ' The new key goes after the last line of its section, just before the next header. A
            ' section that does not exist is added at the end of the file. For example, adding b
            ' to "[S]", "a=1", "[T]" puts "b=..." between "a=1" and "[T]".
            Do While i + 1 < lines.Count AndAlso Not lines(i + 1).TrimStart.StartsWith("[")
                i = i + 1
            Loop
            lines.Insert(i + 1, Key + "=" + Value)
        End If
        System.IO.File.WriteAllLines(m_Filename, lines.ToArray)
    End Sub

    Public Sub WriteInteger(ByVal Section As String, ByVal Key As String, ByVal Value As Integer)
        WriteString(Section, Key, CStr(Value))
    End Sub

    Public Sub WriteBoolean(ByVal Section As String, ByVal Key As String, ByVal Value As Boolean)
        WriteString(Section, Key, IIf(Value, "1", "0"))
    End Sub

    Private Function ReadLines() As List(Of String)
        ' A missing file gives an empty list. The getters then give their defaults, and the first
        ' write creates the file.
        If Not System.IO.File.Exists(m_Filename) Then Return New List(Of String)
        Return New List(Of String)(System.IO.File.ReadAllLines(m_Filename))
    End Function

    Private Function FindSection(ByVal lines As List(Of String), ByVal Section As String) As Integer
        For i As Integer = 0 To lines.Count - 1
            If String.Equals(lines(i).Trim, "[" + Section + "]", StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    Private Function FindKey(ByVal lines As List(Of String), ByVal Section As String, ByVal Key As String) As Integer
        Dim i As Integer = FindSection(lines, Section)
        If i < 0 Then Return -1
        ' The search stops at the next header, so only the first matching section is searched. The
        ' same key under a later section is never found.
        For i = i + 1 To lines.Count - 1
            Dim s As String = lines(i).Trim
            If s.StartsWith("[") Then Exit For
            ' A line without "=" is skipped. The part before the first "=" is trimmed and then
            ' compared with the key without regard to case.
            If s.Contains("=") AndAlso String.Equals(s.Substring(0, s.IndexOf("="c)).Trim, Key, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

End Class
