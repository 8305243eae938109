Imports System.IO

''' <summary>
''' Reads and writes keys of an INI file ("[Section]" lines, each followed by "key=value" lines) in
''' managed code, the way the Windows profile functions do, one call at a time, so that two games'
''' workers can write their versions at once. A missing file, section or key reads as "0", the
''' version that every caller starts from.
''' </summary>
Public Module Ini

    Private ReadOnly FileLock As New Object()

    Public Function INIRead(ByVal path As String, ByVal section As String, ByVal key As String) As String
        SyncLock FileLock
            Dim lines = If(File.Exists(path), File.ReadAllLines(path).ToList(), New List(Of String))
            Dim i = FindKey(lines, section, key)
            Return If(i < 0, "0", lines(i).Substring(lines(i).IndexOf("="c) + 1).Trim())
        End SyncLock
    End Function

    Public Sub INIWrite(ByVal path As String, ByVal section As String, ByVal key As String, ByVal value As String)
        SyncLock FileLock
            Dim lines = If(File.Exists(path), File.ReadAllLines(path).ToList(), New List(Of String))
            Dim i = FindKey(lines, section, key)
            If i >= 0 Then
                lines(i) = key & "=" & value
            Else
                Dim start = lines.FindIndex(Function(l) SectionOf(l) = section.ToLower())
                If start < 0 Then
                    lines.Add("[" & section & "]")
                    start = lines.Count - 1
                End If
                lines.Insert(start + 1, key & "=" & value)
            End If
            File.WriteAllLines(path, lines)
        End SyncLock
    End Sub

    ' The index of the key's line within its section, or -1.
    Private Function FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String) As Integer
        Dim current As String = Nothing
        For i = 0 To lines.Count - 1
            If SectionOf(lines(i)) IsNot Nothing Then
                current = SectionOf(lines(i))
            ElseIf current = section.ToLower() AndAlso lines(i).Contains("=") AndAlso
                    lines(i).Split("="c)(0).Trim().ToLower() = key.ToLower() Then
                Return i
            End If
        Next
        Return -1
    End Function

    ' The lower-case name of a "[Section]" line, or Nothing for any other line.
    Private Function SectionOf(ByVal line As String) As String
        Dim t = line.Trim()
        Return If(t.StartsWith("[") AndAlso t.EndsWith("]"), t.Trim("["c, "]"c).Trim().ToLower(), Nothing)
    End Function

End Module
