Imports System.IO

''' <summary>
''' Reads and writes the keys of an INI file, as the Windows profile-string calls do.
''' </summary>
Public NotInheritable Class TextParser

    ''' <summary>
    ''' Copies the key's value, or the default when the file, section or key is missing, into the
    ''' start of the buffer (at most size - 1 characters) and returns how many were copied.
    ''' </summary>
    Public Shared Function ProfileString(section As String, key As String, defaultValue As String, ByRef buffer As String, size As Integer, path As String) As Integer
        Dim value As String = defaultValue
        If File.Exists(path) Then
            Dim lines As String() = File.ReadAllLines(path)
            Dim index As Integer = FindKey(lines, section, key, Nothing)
            If index >= 0 Then value = lines(index).Substring(lines(index).IndexOf("="c) + 1).Trim()
        End If
        value = Left(value, size - 1)
        Mid(buffer, 1) = value
        Return value.Length
    End Function

    ''' <summary>
    ''' Writes the key into its section, adding the section and the file where they are missing.
    ''' Returns non-zero on success and 0 when the file cannot be read or written.
    ''' </summary>
    Public Shared Function ProfileString(section As String, key As String, value As String, path As String) As Integer
        Try
            Dim lines As New List(Of String)
            If File.Exists(path) Then lines.AddRange(File.ReadAllLines(path))
            Dim sectionEnd As Integer
            Dim index As Integer = FindKey(lines, section, key, sectionEnd)
            If index >= 0 Then
                lines(index) = key & "=" & value
            ElseIf sectionEnd >= 0 Then
                lines.Insert(sectionEnd, key & "=" & value)
            Else
                lines.Add("[" & section & "]")
                lines.Add(key & "=" & value)
            End If
            File.WriteAllLines(path, lines)
            Return 1
        Catch ex As IOException
            Return 0
        Catch ex As UnauthorizedAccessException
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the line that holds the key in the section, or -1. sectionEnd gets the line after
    ''' the section's last line, or -1 when the section is missing. Names ignore case.
    ''' </summary>
    Private Shared Function FindKey(lines As IList(Of String), section As String, key As String, ByRef sectionEnd As Integer) As Integer
        Dim inSection As Boolean = False
        sectionEnd = -1
        For i As Integer = 0 To lines.Count - 1
            Dim line As String = lines(i).Trim()
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                inSection = String.Equals(line.Substring(1, line.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
                If inSection Then sectionEnd = i + 1
            ElseIf inSection Then
                sectionEnd = i + 1
                Dim equals As Integer = line.IndexOf("="c)
                If equals > 0 AndAlso String.Equals(line.Substring(0, equals).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return i
            End If
        Next
        Return -1
    End Function

End Class
