Module ModIniFile
    '读写INI文件（项目、配置、结构物和注册文件）
    ''' <summary>
    ''' Managed INI reading and writing with the Windows profile API's behaviour: section and key
    ''' names compared without case, values trimmed, text in Encoding.Default.
    ''' </summary>
    Private Function ReadLines(ByVal FileName As String) As List(Of String)
        If Not System.IO.File.Exists(FileName) Then Return New List(Of String)
        Return System.IO.File.ReadAllLines(FileName, System.Text.Encoding.Default).ToList()
    End Function

    ''' <summary>The name in a "[name]" line, else Nothing.</summary>
    Private Function SectionName(ByVal line As String) As String
        Dim t As String = line.Trim()
        If t.StartsWith("[") And t.EndsWith("]") Then Return t.Substring(1, t.Length - 2).Trim()
        Return Nothing
    End Function

    Private Function IsKey(ByVal line As String, ByVal Key As String) As Boolean
        Return line.Contains("=") AndAlso String.Equals(line.Substring(0, line.IndexOf("=")).Trim(), Key, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' The key's value, or Default when the file, the section or the key is missing.
    ''' </summary>
    Public Function ReadINI(ByVal Section As String, ByVal Key As String, ByVal [Default] As String, ByVal FileName As String) As String
        Dim inSection As Boolean = False
        For Each line In ReadLines(FileName)
            Dim name As String = SectionName(line)
            If name IsNot Nothing Then
                inSection = String.Equals(name, Section, StringComparison.OrdinalIgnoreCase)
            ElseIf inSection AndAlso IsKey(line, Key) Then
                Return line.Substring(line.IndexOf("=") + 1).Trim()
            End If
        Next
        Return [Default]
    End Function

    ''' <summary>
    ''' Sets the key's value, creating the file, section or key as needed; other lines stay.
    ''' </summary>
    Public Sub WriteINI(ByVal Section As String, ByVal Key As String, ByVal Value As String, ByVal FileName As String)
        Dim lines As List(Of String) = ReadLines(FileName)
        Dim insertAt As Integer = -1
        For i = 0 To lines.Count - 1
            Dim name As String = SectionName(lines(i))
            If name IsNot Nothing Then
                If insertAt >= 0 Then Exit For
                If String.Equals(name, Section, StringComparison.OrdinalIgnoreCase) Then insertAt = i + 1
            ElseIf insertAt >= 0 Then
                If IsKey(lines(i), Key) Then
                    lines(i) = Key & "=" & Value
                    System.IO.File.WriteAllLines(FileName, lines, System.Text.Encoding.Default)
                    Return
                End If
                If lines(i).Trim() <> "" Then insertAt = i + 1
            End If
        Next
        If insertAt = -1 Then
            lines.Add("[" & Section & "]")
            insertAt = lines.Count
        End If
        lines.Insert(insertAt, Key & "=" & Value)
        System.IO.File.WriteAllLines(FileName, lines, System.Text.Encoding.Default)
    End Sub

    ''' <summary>
    ''' The file's section names joined with ",".
    ''' </summary>
    Public Function ReadSection(ByVal FileName As String) As String
        Return String.Join(",", ReadLines(FileName).Select(AddressOf SectionName).Where(Function(name) name IsNot Nothing))
    End Function
End Module
