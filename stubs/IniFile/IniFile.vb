' Stand-in for the outside IniFile library that MainForm uses for settings.ini: a small working
' replacement written from MainForm's calls alone. It reads and writes plain INI text
' ([Section] lines and name=value lines); section and key names are case-sensitive.
' The Boolean flags of AddSection and AddKey, which MainForm passes as False, are not acted on.

Public Class Key
    Public Name As String
    Public Value As String
End Class

Public Class IniFile

    Private sections As New Dictionary(Of String, ArrayList)

    ' loadFile: True reads the file at filePath when it exists.
    Public Sub New(ByVal filePath As String, ByVal loadFile As Boolean)
        If Not loadFile OrElse Not File.Exists(filePath) Then Exit Sub
        Dim section As String = Nothing
        For Each rawLine As String In File.ReadAllLines(filePath)
            Dim line As String = rawLine.Trim()
            If line.StartsWith("[") And line.EndsWith("]") Then
                section = line.Substring(1, line.Length - 2)
                AddSection(section, False)
            ElseIf section IsNot Nothing And line.Contains("=") Then
                Dim equals As Integer = line.IndexOf("=")
                AddKey(line.Substring(0, equals), line.Substring(equals + 1), section, False, Nothing)
            End If
        Next
    End Sub

    Public Sub AddSection(ByVal sectionName As String, ByVal flag As Boolean)
        If Not sections.ContainsKey(sectionName) Then sections.Add(sectionName, New ArrayList)
    End Sub

    ' Sets the key's value, replacing the one it had; a section that is missing is added.
    Public Sub AddKey(ByVal keyName As String, ByVal value As String, ByVal sectionName As String, ByVal flag As Boolean, ByVal comment As String)
        AddSection(sectionName, False)
        For Each existing As Key In sections(sectionName)
            If existing.Name = keyName Then
                existing.Value = value
                Exit Sub
            End If
        Next
        sections(sectionName).Add(New Key With {.Name = keyName, .Value = value})
    End Sub

    Public Function GetKeys(ByVal sectionName As String) As ArrayList
        If sections.ContainsKey(sectionName) Then Return sections(sectionName)
        Return New ArrayList
    End Function

    Public Sub Save(ByVal filePath As String)
        Dim lines As New List(Of String)
        For Each section As KeyValuePair(Of String, ArrayList) In sections
            lines.Add("[" & section.Key & "]")
            For Each iniKey As Key In section.Value
                lines.Add(iniKey.Name & "=" & iniKey.Value)
            Next
        Next
        File.WriteAllLines(filePath, lines)
    End Sub
End Class
