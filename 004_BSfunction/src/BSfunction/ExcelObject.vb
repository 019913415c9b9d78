Imports Sunny.UI
Imports excel = Microsoft.Office.Interop.Excel
Namespace BSfunction
''' <summary>
''' All four members return at once without reading their arguments. The three functions return True
''' and DataViewtoExcelNoSave2 has an empty body, so no workbook is created.
''' </summary>
Public Class ExcelObject
    Function ListViewtoExcel(ByVal LV As ListView, ByVal excelpath As String) As Boolean
        Return True
    End Function
    Function DataViewtoExcel(ByVal DV As UIDataGridView, ByVal excelpath As String) As Boolean
        Return True
    End Function

    Function DataViewtoExcelNoSave(ByVal DV As UIDataGridView) As Boolean
        Return True
    End Function

    Sub DataViewtoExcelNoSave2(ByVal DVs As List(Of UIDataGridView))

    End Sub

End Class
End Namespace
