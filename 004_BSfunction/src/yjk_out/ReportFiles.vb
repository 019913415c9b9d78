Imports System.IO
Imports System.Text.RegularExpressions

Namespace yjk_out
''' <summary>
''' Path, line and regex helpers shared by the YJK report readers.
''' </summary>
Public Module ReportFiles
    ''' <summary>
    ''' True when a file (not a folder) exists at path. It asks for the file's attributes, which
    ''' finds the file wherever opening it would (Mono's File.Exists does not map backslash paths).
    ''' </summary>
    Public Function InspectFileExist(path As String) As Boolean
        Try
            Return (File.GetAttributes(path) And FileAttributes.Directory) = 0
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is NotSupportedException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The part of a model path before its last path separator, that is the folder holding the
    ''' model and its reports: "D:\m\model.yjk" gives "D:\m". A path without a separator gives ".".
    ''' </summary>
    Public Function getletter(path As String) As String
        Dim i = path.LastIndexOfAny({"\"c, "/"c})
        If i < 0 Then Return "."
        Return path.Substring(0, i)
    End Function

    ''' <summary>
    ''' Every match of pattern in text, in order.
    ''' </summary>
    Public Function getRegexmatch_StringList(text As String, pattern As String, Optional options As RegexOptions = RegexOptions.None) As List(Of String)
        Return Regex.Matches(text, pattern, options).Cast(Of Match).Select(Function(m) m.Value).ToList
    End Function

    ''' <summary>
    ''' Every match of pattern in text, read as a number.
    ''' </summary>
    Public Function getRegexmatch_DoubleList(text As String, pattern As String, Optional options As RegexOptions = RegexOptions.None) As List(Of Double)
        Return getRegexmatch_StringList(text, pattern, options).Select(Function(s) Double.Parse(s, Globalization.CultureInfo.InvariantCulture)).ToList
    End Function

    ''' <summary>
    ''' The first match of pattern in text, or "" when there is none.
    ''' </summary>
    Public Function getRegexmatch_String(text As String, pattern As String, Optional options As RegexOptions = RegexOptions.None) As String
        Return Regex.Match(text, pattern, options).Value
    End Function

    ''' <summary>
    ''' The mass-and-material part of a wmass.out text: from its first "mass and material quantity"
    ''' heading to the end of the report. A report without that heading gives "".
    ''' </summary>
    Public Function masstextMassAndMaterial(wmasstext As String) As String
        Dim i = wmasstext.IndexOf("mass and material quantity", StringComparison.OrdinalIgnoreCase)
        If i < 0 Then Return ""
        Dim lineStart = wmasstext.LastIndexOf(vbLf, i) + 1
        Return wmasstext.Substring(lineStart)
    End Function

    ''' <summary>
    ''' The name part of a report line, i.e. the trimmed line without its trailing number:
    ''' "DATABASE   120" gives "DATABASE".
    ''' </summary>
    Public Function getName(line As String) As String
        Return Regex.Replace(line.Trim(), "\s*\d+$", "")
    End Function

    ''' <summary>
    ''' The trailing number of a report line ("DATABASE   120" gives 120), or 0 when the line does
    ''' not end in a number.
    ''' </summary>
    Public Function getNumber(line As String) As Integer
        Dim m = Regex.Match(line.Trim(), "\d+$")
        If m.Success Then Return Integer.Parse(m.Value)
        Return 0
    End Function

    ''' <summary>
    ''' For each distinct value, in the order it first appears, the index of its last occurrence:
    ''' {1, 1, 1} gives {2}; {4, 5, 4} gives {2, 1}.
    ''' </summary>
    Public Function getrepeatitemIndex(list2 As Integer()) As List(Of Integer)
        Dim result As New List(Of Integer)
        For Each value In list2.Distinct()
            result.Add(Array.LastIndexOf(list2, value))
        Next
        Return result
    End Function
End Module
End Namespace
