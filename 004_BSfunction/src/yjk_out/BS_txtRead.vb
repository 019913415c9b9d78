Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace yjk_out
''' <summary>
''' Reads one YJK text report, decoding it as GBK (code page 936) as YJK writes it. get_txt returns
''' the whole text; get_txtall then returns the same text as lines, each keeping its own line
''' break, so joining the lines with no separator gives the text back.
''' </summary>
Public Class BS_txtRead
    Private m_text As String

    ''' <summary>
    ''' Returns the whole report at path, or Nothing when there is no such file.
    ''' </summary>
    Public Function get_txt(path As String) As String
        If InspectFileExist(path) Then
            m_text = File.ReadAllText(path, Encoding.GetEncoding(936))
        Else
            m_text = Nothing
        End If
        Return m_text
    End Function

    ''' <summary>
    ''' The lines of the text last read by get_txt, line breaks kept; Nothing when nothing was read.
    ''' </summary>
    Public Function get_txtall() As String()
        If m_text Is Nothing Then Return Nothing
        If m_text = "" Then Return New String() {}
        Dim lines = Regex.Split(m_text, "(?<=\n)")
        If lines(lines.Length - 1) = "" Then Array.Resize(lines, lines.Length - 1)
        Return lines
    End Function
End Class
End Namespace
