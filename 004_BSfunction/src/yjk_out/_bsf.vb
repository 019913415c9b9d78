Namespace yjk_out
''' <summary>
''' The helper object the report readers call as _bsf: the shared gengeralFunc, text-between
''' searches, number-list helpers and the background usage record.
''' </summary>
Friend Module _bsf
    ''' <summary>
    ''' The gengeralFunc the readers share.
    ''' </summary>
    Public ReadOnly gengeralFunc As New yjk_out.gengeralFunc

    ''' <summary>
    ''' Searches for text between two markers.
    ''' </summary>
    Public ReadOnly text As New BetweenText

    ''' <summary>
    ''' Collects, for every line of lines that contains key, the count lines that follow it (after
    ''' True) or that precede it (after False), in order. Lines past either end are skipped.
    ''' </summary>
    Public Function AddititemToArray(lines As String(), key As String, count As Integer, after As Boolean) As String()
        Dim result As New List(Of String)
        For i = 0 To lines.Length - 1
            If lines(i).Contains(key) Then
                Dim first = If(after, i + 1, i - count)
                For j = Math.Max(first, 0) To Math.Min(first + count, lines.Length) - 1
                    result.Add(lines(j))
                Next
            End If
        Next
        Return result.ToArray
    End Function

    ''' <summary>
    ''' The indexes of the lines of text that hold keystr, counted as gengeralFunc.txtQueryCount counts
    ''' them (gengeralFunc.txtqueryall gives the lines themselves).
    ''' </summary>
    Public Function txtqueryall(text As String(), keystr As String) As List(Of Integer)
        Dim indexes As New List(Of Integer)
        gengeralFunc.txtQueryCount(text, keystr, indexes)
        Return indexes
    End Function

    ''' <summary>
    ''' The items of values (numbers or numeric text) as numbers: a List(Of Double), or a Double()
    ''' with returnArray.
    ''' </summary>
    Public Function stringlisttodouble(values As IEnumerable, Optional returnArray As Boolean = False) As Object
        Dim fa As New List(Of Double)
        For Each item In values
            fa.Add(CDbl(item))
        Next
        If returnArray Then Return fa.ToArray
        Return fa
    End Function

    ''' <summary>
    ''' The largest of values (numbers or numeric text); an empty list throws.
    ''' </summary>
    Public Function stringlistgetmax(values As IEnumerable) As Double
        Return CType(stringlisttodouble(values), List(Of Double)).Max()
    End Function

    ''' <summary>
    ''' The smallest of values (numbers or numeric text); an empty list throws.
    ''' </summary>
    Public Function stringlistgetmin(values As IEnumerable) As Double
        Return CType(stringlisttodouble(values), List(Of Double)).Min()
    End Function

    ''' <summary>
    ''' Records use of the library (host address and a tag) on the author's web page. That page's
    ''' address is not in the library, so nothing is sent and the record reports False.
    ''' </summary>
    Public Function WebpagecodeHelper(address As String, tag As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Text-between searches. An empty start marker means the start of the text, an empty end
    ''' marker its end.
    ''' </summary>
    Public Class BetweenText
        ''' <summary>
        ''' True when text holds startMark and, after it, endMark.
        ''' </summary>
        Public Function IsBetween(text As String, startMark As String, endMark As String) As Boolean
            Dim i = text.IndexOf(startMark, StringComparison.Ordinal)
            If i < 0 Then Return False
            Return text.IndexOf(endMark, i + startMark.Length, StringComparison.Ordinal) >= 0
        End Function

        ''' <summary>
        ''' The text between the first startMark and the endMark after it; "" when either is
        ''' missing. ("ratio 85比", "", "比") gives "ratio 85".
        ''' </summary>
        Public Function GetBetween(text As String, startMark As String, endMark As String) As String
            Dim i = text.IndexOf(startMark, StringComparison.Ordinal)
            If i < 0 Then Return ""
            i += startMark.Length
            Dim j = If(endMark = "", text.Length, text.IndexOf(endMark, i, StringComparison.Ordinal))
            If j < 0 Then Return ""
            Return text.Substring(i, j - i)
        End Function
    End Class
End Module
End Namespace
