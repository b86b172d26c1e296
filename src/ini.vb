' An INI file; section and key names match whatever their case.
Public Class ini
    ''' <summary>
    ''' Path of the INI file. Nothing is cached: each call reads the whole file again, and each
    ''' write rewrites it whole.
    ''' </summary>
    Private ReadOnly fileName As String

    Public Sub New(ByVal fileName As String)
        Me.fileName = fileName
    End Sub

    ''' <summary>
    ''' Returns everything after the first '=' on the key's line, trimmed, so "ver = 7 " gives "7".
    ''' Returns the default when the section or key is missing.
    ''' </summary>
    Public Function GetString(ByVal section As String, ByVal key As String, ByVal [default] As String) As String
        Dim lines As List(Of String) = ReadLines()
        Dim i As Integer = Find(lines, section, key, Nothing)
        If i < 0 Then Return [default]
        Return lines(i).Substring(lines(i).IndexOf("="c) + 1).Trim()
    End Function

    ''' <summary>
    ''' Handles three cases. It replaces the key's line, writing the key as given with no spaces.
    ''' Otherwise it inserts the pair after the section's last non-blank line. Otherwise it appends
    ''' a new section at the end of the file.
    ''' </summary>
    Public Sub WriteString(ByVal section As String, ByVal key As String, ByVal value As String)
        Dim lines As List(Of String) = ReadLines()
        Dim last As Integer
        Dim i As Integer = Find(lines, section, key, last)
        If i >= 0 Then
            lines(i) = key + "=" + value
        ElseIf last >= 0 Then
            lines.Insert(last + 1, key + "=" + value)
        Else
            lines.AddRange({"[" + section + "]", key + "=" + value})
        End If
        File.WriteAllLines(fileName, lines)
    End Sub

    Private Function ReadLines() As List(Of String)
        ' A missing file reads as no lines, so GetString returns the default and WriteString
        ' creates the file.
        Return New List(Of String)(If(File.Exists(fileName), File.ReadAllLines(fileName), {}))
    End Function

    ' The key's line, or -1; last is set to the section's last line, or -1 when it is missing.
    Private Function Find(ByVal lines As List(Of String), ByVal section As String, ByVal key As String, ByRef last As Integer) As Integer
        Dim inSection As Boolean = False
        last = -1
        For i As Integer = 0 To lines.Count - 1
            Dim line As String = lines(i).Trim()
            ' Each header turns section matching on or off. If a section name appears twice,
            ' `last` ends up in the later block, but the first matching key still wins.
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                inSection = line.Substring(1, line.Length - 2).Trim().Equals(section, StringComparison.OrdinalIgnoreCase)
                If inSection Then last = i
            ElseIf inSection AndAlso line <> "" Then
                last = i
                ' The Contains check keeps a bare line without '=' from counting as the key.
                If line.Split("="c)(0).Trim().Equals(key, StringComparison.OrdinalIgnoreCase) AndAlso line.Contains("=") Then Return i
            End If
        Next
        Return -1
    End Function
End Class
