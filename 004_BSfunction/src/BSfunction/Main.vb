Namespace BSfunction
''' <summary>
''' Text form of a grid, as DataGridViewObject.ExportToTxt saves it.
''' </summary>
Public Module Main
    ''' <summary>
    ''' One line per row (the grid's empty new-row line left out), the cells of a row separated by
    ''' tabs; an empty cell gives an empty field. Globalfunction.parsedatamode reads it back.
    ''' </summary>
    Public Function DataGridViewtostring(dgv As DataGridView) As String
        Dim lines As New List(Of String)
        For Each row As DataGridViewRow In dgv.Rows
            If row.IsNewRow Then Continue For
            lines.Add(String.Join(vbTab, row.Cells.Cast(Of DataGridViewCell).Select(Function(c) If(c.Value Is Nothing, "", c.Value.ToString()))))
        Next
        Return String.Join(Environment.NewLine, lines)
    End Function
End Module
End Namespace
