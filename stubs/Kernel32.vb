' Stand-in for kernel32's GetPrivateProfileString and WritePrivateProfileString, which
' FControl.ReadINI and FControl.WriteINI call and which exist only on Windows: a managed
' replacement with the same parameters that reads and writes the INI file itself.
Public Module Kernel32

    ''' <summary>
    ''' Copies the key's value, or lpDefault when the file, section or key is missing, into
    ''' lpReturnedString, padded with Chr(0) to nSize characters. Returns the length copied.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim value As String = If(lpDefault, "")
        If System.IO.File.Exists(lpFileName) Then
            Dim lines As New List(Of String)(System.IO.File.ReadAllLines(lpFileName))
            Dim last As Integer
            Dim section As Integer = FindSection(lines, lpApplicationName)
            Dim key As Integer = If(section < 0, -1, FindKey(lines, section, lpKeyName, last))
            If key >= 0 Then value = lines(key).Substring(lines(key).IndexOf("="c) + 1).Trim()
        End If
        If value.Length > nSize - 1 Then value = value.Substring(0, nSize - 1)
        lpReturnedString = value.PadRight(nSize, Chr(0))
        Return value.Length
    End Function

    ''' <summary>
    ''' Sets the key in the section, adding the section, the key or the file when missing.
    ''' Returns nonzero on success and 0 on failure.
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Try
            Dim lines As New List(Of String)
            If System.IO.File.Exists(lpFileName) Then lines.AddRange(System.IO.File.ReadAllLines(lpFileName))
            Dim section As Integer = FindSection(lines, lpApplicationName)
            If section < 0 Then
                lines.Add("[" & lpApplicationName & "]")
                section = lines.Count - 1
            End If
            Dim last As Integer
            Dim key As Integer = FindKey(lines, section, lpKeyName, last)
            If key >= 0 Then
                lines(key) = lpKeyName & "=" & lpString
            Else
                lines.Insert(last + 1, lpKeyName & "=" & lpString)
            End If
            System.IO.File.WriteAllLines(lpFileName, lines)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ' The line of the section's header, or -1. Names compare without case, as on Windows.
    Private Function FindSection(ByVal lines As List(Of String), ByVal section As String) As Integer
        For i As Integer = 0 To lines.Count - 1
            If String.Equals(lines(i).Trim(), "[" & section & "]", StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    ' The line of the key within the section, or -1; last is the section's last non-blank line.
    Private Function FindKey(ByVal lines As List(Of String), ByVal section As Integer, ByVal key As String, ByRef last As Integer) As Integer
        last = section
        For i As Integer = section + 1 To lines.Count - 1
            Dim line As String = lines(i).Trim()
            If line.StartsWith("[") Then Exit For
            If line <> "" Then last = i
            Dim equals As Integer = line.IndexOf("="c)
            If equals > 0 AndAlso String.Equals(line.Substring(0, equals).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

End Module
