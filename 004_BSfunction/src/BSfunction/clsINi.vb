Imports System.IO

Namespace BSfunction
''' <summary>
''' Reads an INI file: [section] lines, key=value lines, and ; or # comment lines.
''' </summary>
Public Class clsINi
    Private ReadOnly mPath As String

    Public Sub New(inipath As String)
        mPath = inipath
    End Sub

    ''' <summary>
    ''' The value of key in section (both matched without regard to case, surrounding spaces
    ''' trimmed), or "" when the file, the section or the key is missing.
    ''' </summary>
    Public Function GetINI(section As String, key As String) As String
        If Not File.Exists(mPath) Then Return ""
        Dim current As String = ""
        For Each raw In File.ReadAllLines(mPath)
            Dim line = raw.Trim()
            If line.StartsWith(";") OrElse line.StartsWith("#") Then Continue For
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                current = line.Substring(1, line.Length - 2).Trim()
            ElseIf String.Equals(current, section, StringComparison.OrdinalIgnoreCase) AndAlso line.Contains("=") Then
                Dim eq = line.IndexOf("="c)
                If String.Equals(line.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                    Return line.Substring(eq + 1).Trim()
                End If
            End If
        Next
        Return ""
    End Function
End Class
End Namespace
