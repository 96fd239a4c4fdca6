''' <summary>
''' Reads and writes keys of INI files ([section] lines followed by key=value lines) in managed
''' code. Section and key names match without regard to case.
''' </summary>
Module INIConnect

    ''' <summary>
    ''' Returns the value of key in [section], or DefaultValue when the file, section or key is
    ''' missing.
    ''' </summary>
    Public Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        If Not System.IO.File.Exists(INIPath) Then Return DefaultValue
        Dim Section As String = ""
        For Each Line As String In System.IO.File.ReadAllLines(INIPath)
            Dim s As String = Line.Trim()
            If SectionOf(s) IsNot Nothing Then
                Section = SectionOf(s)
            ElseIf String.Equals(Section, SectionName, StringComparison.OrdinalIgnoreCase) AndAlso IsKey(s, KeyName) Then
                Return s.Substring(s.IndexOf("=") + 1).Trim()
            End If
        Next
        Return DefaultValue
    End Function

    ''' <summary>
    ''' Sets key in [section] to Value, changing the key where it stands, adding it at the end of
    ''' its section, or adding the section at the end of the file. An empty Value is written as "key=".
    ''' </summary>
    Public Sub INIWrite(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal Value As String)
        Dim Lines As New List(Of String)
        If System.IO.File.Exists(INIPath) Then Lines.AddRange(System.IO.File.ReadAllLines(INIPath))
        Dim NewLine As String = KeyName & "=" & Value
        Dim InSection As Boolean = False
        ' Where the key goes when its section holds no such key: after the section's last entry.
        Dim InsertAt As Integer = -1
        For i As Integer = 0 To Lines.Count - 1
            Dim s As String = Lines(i).Trim()
            If SectionOf(s) IsNot Nothing Then
                InSection = String.Equals(SectionOf(s), SectionName, StringComparison.OrdinalIgnoreCase)
                If InSection Then InsertAt = i + 1
            ElseIf InSection Then
                If IsKey(s, KeyName) Then
                    Lines(i) = NewLine
                    System.IO.File.WriteAllLines(INIPath, Lines)
                    Exit Sub
                End If
                If s <> "" Then InsertAt = i + 1
            End If
        Next
        If InsertAt >= 0 Then
            Lines.Insert(InsertAt, NewLine)
        Else
            Lines.Add("[" & SectionName & "]")
            Lines.Add(NewLine)
        End If
        System.IO.File.WriteAllLines(INIPath, Lines)
    End Sub

    ''' <summary>The name of the section that a trimmed "[name]" line opens, or Nothing for any other line.</summary>
    Private Function SectionOf(ByVal Line As String) As String
        If Line.StartsWith("[") AndAlso Line.EndsWith("]") Then Return Line.Substring(1, Line.Length - 2).Trim()
        Return Nothing
    End Function

    ''' <summary>True when a trimmed line is a "key=value" entry for KeyName.</summary>
    Private Function IsKey(ByVal Line As String, ByVal KeyName As String) As Boolean
        Return Line.Contains("=") AndAlso String.Equals(Line.Substring(0, Line.IndexOf("=")).Trim(), KeyName, StringComparison.OrdinalIgnoreCase)
    End Function

End Module
