Namespace BSfunction
''' <summary>
''' Fills a grid from text, as DataGridViewObject.ImportFromTxt loads it.
''' </summary>
Public Module Globalfunction
    ''' <summary>
    ''' Each text line from firstLine on becomes one grid row, its tab-separated fields going to the
    ''' columns from the first on (fields beyond the last column are dropped). doReplace empties the
    ''' grid first; otherwise the rows are added after the existing ones.
    ''' </summary>
    Public Sub parsedatamode(dgv As DataGridView, lines As List(Of String), firstLine As Integer, Optional doReplace As Boolean = False)
        If doReplace Then dgv.Rows.Clear()
        For i = firstLine To lines.Count - 1
            Dim fields = lines(i).Split(CChar(vbTab))
            Dim row = dgv.Rows(dgv.Rows.Add())
            For c = 0 To Math.Min(fields.Length, dgv.ColumnCount) - 1
                row.Cells(c).Value = fields(c)
            Next
        Next
    End Sub
End Module
End Namespace
