Imports System.IO
''' <summary>
''' Reads and writes keys of INI files as the Windows profile functions do: section and key names
''' match regardless of case, a missing file, section or key reads as the default, and a write
''' replaces the key's value or adds the key or section, leaving every other line as it is.
''' </summary>
Public Class INIAccess

    Public Function INIRead(ByVal filePath As String, ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
        If Not File.Exists(filePath) Then Return defaultValue
        Dim lines() As String = File.ReadAllLines(filePath)
        Dim keyIndex As Integer = FindKey(lines, FindSection(lines, section), key)
        If keyIndex < 0 Then Return defaultValue
        Return ValueOf(lines(keyIndex))
    End Function

    Public Sub INIWrite(ByVal filePath As String, ByVal section As String, ByVal key As String, ByVal value As String)
        Dim lines As New List(Of String)
        If File.Exists(filePath) Then lines.AddRange(File.ReadAllLines(filePath))
        Dim entry As String = key & "=" & value
        Dim sectionIndex As Integer = FindSection(lines.ToArray, section)
        If sectionIndex < 0 Then
            lines.Add("[" & section & "]")
            lines.Add(entry)
        Else
            Dim keyIndex As Integer = FindKey(lines.ToArray, sectionIndex, key)
            If keyIndex >= 0 Then
                lines(keyIndex) = entry
            Else
                ' A new key goes after the section's last entry, before any blank lines that
                ' separate it from the next section.
                Dim insertAt As Integer = sectionIndex + 1
                For i As Integer = sectionIndex + 1 To lines.Count - 1
                    If IsSectionHeader(lines(i)) Then Exit For
                    If lines(i).Trim <> "" Then insertAt = i + 1
                Next
                lines.Insert(insertAt, entry)
            End If
        End If
        File.WriteAllLines(filePath, lines)
    End Sub

    Private Shared Function IsSectionHeader(ByVal line As String) As Boolean
        Dim t As String = line.Trim
        Return t.StartsWith("[") AndAlso t.Contains("]")
    End Function

    ''' <summary>Index of the section's header line, or -1.</summary>
    Private Shared Function FindSection(ByVal lines() As String, ByVal section As String) As Integer
        For i As Integer = 0 To lines.Length - 1
            If IsSectionHeader(lines(i)) Then
                Dim t As String = lines(i).Trim
                If String.Compare(t.Substring(1, t.IndexOf("]") - 1).Trim, section.Trim, True) = 0 Then Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>Index of the key's line within the section that starts at sectionIndex, or -1.</summary>
    Private Shared Function FindKey(ByVal lines() As String, ByVal sectionIndex As Integer, ByVal key As String) As Integer
        If sectionIndex < 0 Then Return -1
        For i As Integer = sectionIndex + 1 To lines.Length - 1
            If IsSectionHeader(lines(i)) Then Exit For
            Dim eq As Integer = lines(i).IndexOf("=")
            If eq > 0 AndAlso Not lines(i).TrimStart.StartsWith(";") Then
                If String.Compare(lines(i).Substring(0, eq).Trim, key.Trim, True) = 0 Then Return i
            End If
        Next
        Return -1
    End Function

    Private Shared Function ValueOf(ByVal line As String) As String
        Dim v As String = line.Substring(line.IndexOf("=") + 1).Trim
        ' As in Windows, one pair of surrounding quotes is taken off.
        If v.Length >= 2 AndAlso v.StartsWith("""") AndAlso v.EndsWith("""") Then v = v.Substring(1, v.Length - 2)
        Return v
    End Function
End Class
