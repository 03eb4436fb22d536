' Stand-in for the Windows kernel32 functions GetPrivateProfileString and
' WritePrivateProfileString, which GetIni and PutIni call and which don't exist under Mono.
' It reads and writes real INI files: [Section] headers and key=value lines, Encoding.Default.
Imports System.IO
Imports System.Text
Imports System.Collections.Generic

Public Module ProfileApi

    ''' <summary>
    ''' Puts the key's value, or lpDefault when the file, section or key is missing, into
    ''' lpReturnedString ended by Chr(0), at most nSize - 1 characters. Returns the count.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim value As String = lpDefault
        If My.Computer.FileSystem.FileExists(lpFileName) Then
            Dim lines() As String = File.ReadAllLines(lpFileName, Encoding.Default)
            Dim keyLine As Integer = FindKey(lines, lpAppName, lpKeyName, Nothing)
            If keyLine >= 0 Then value = lines(keyLine).Substring(lines(keyLine).IndexOf("="c) + 1)
        End If
        If value.Length > nSize - 1 Then value = value.Substring(0, nSize - 1)
        lpReturnedString = value & Chr(0)
        Return value.Length
    End Function

    ''' <summary>
    ''' Replaces the key's line, or adds it at the end of its section; creates the file and the
    ''' section when they are missing.
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Dim lines As New List(Of String)
        If My.Computer.FileSystem.FileExists(lpFileName) Then lines.AddRange(File.ReadAllLines(lpFileName, Encoding.Default))
        Dim sectionEnd As Integer
        Dim keyLine As Integer = FindKey(lines.ToArray(), lpAppName, lpKeyName, sectionEnd)
        Dim newLine As String = lpKeyName & "=" & lpString
        If keyLine >= 0 Then
            lines(keyLine) = newLine
        ElseIf sectionEnd >= 0 Then
            lines.Insert(sectionEnd, newLine)
        Else
            lines.Add("[" & lpAppName & "]")
            lines.Add(newLine)
        End If
        File.WriteAllLines(lpFileName, lines.ToArray(), Encoding.Default)
        Return 1
    End Function

    ''' <summary>
    ''' The index of the key's line in the section, or -1. sectionEnd is the index after the
    ''' section's last key line, or -1 when there is no such section.
    ''' </summary>
    Private Function FindKey(ByVal lines() As String, ByVal section As String, ByVal key As String, ByRef sectionEnd As Integer) As Integer
        Dim inSection As Boolean = False
        sectionEnd = -1
        For i As Integer = 0 To lines.Length - 1
            Dim line As String = lines(i).Trim()
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                inSection = String.Equals(line.Substring(1, line.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
                If inSection Then sectionEnd = i + 1
            ElseIf inSection AndAlso line <> "" Then
                sectionEnd = i + 1
                Dim p As Integer = line.IndexOf("="c)
                If p > 0 AndAlso String.Equals(line.Substring(0, p).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return i
            End If
        Next
        Return -1
    End Function

End Module
