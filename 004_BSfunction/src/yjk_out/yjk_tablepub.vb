Imports System.Text.RegularExpressions

Namespace yjk_out
''' <summary>
''' Readers of the parts that YJK's result tables share: load-case headings, floor numbers and the
''' table format tag.
''' </summary>
Public Class yjk_tablepub
    ''' <summary>
    ''' The names (see getName) of the load-case lines of a report, the lines holding "工况", in
    ''' order and each once.
    ''' </summary>
    Public Shared Function getCase(text As String) As List(Of String)
        Dim names As New List(Of String)
        If text Is Nothing Then Return names
        For Each line In text.Split({vbCrLf, vbLf}, StringSplitOptions.None)
            If line.Contains("工况") Then
                Dim name = getName(line)
                If Not names.Contains(name) Then names.Add(name)
            End If
        Next
        Return names
    End Function

    ''' <summary>
    ''' The floor numbers n of the rows written "第n层" (spaces allowed around n), one per row, in
    ''' order. The text is split into rows with the given options.
    ''' </summary>
    Public Shared Function FlrNumberget(text As String, options As StringSplitOptions) As List(Of String)
        Dim flr As New List(Of String)
        For Each line In text.Split({vbCrLf, vbLf}, options)
            Dim m = Regex.Match(line, "第\s*(\d+)\s*层")
            If m.Success Then flr.Add(m.Groups(1).Value)
        Next
        Return flr
    End Function

    ''' <summary>
    ''' The format tags ("PM" and a version, such as "PM2.5") that a report names, in order and
    ''' each once. A report naming none gives an empty sequence.
    ''' </summary>
    Public Shared Function getModelType(text As String) As IEnumerable(Of String)
        Return Regex.Matches(text, "PM\d+\.\d+").Cast(Of Match).Select(Function(m) m.Value).Distinct()
    End Function
End Class
End Namespace
