' Exports UIDataGridView contents to Excel through a new Excel application per call, with
' FillSheet doing all cell writing for every grid variant. DataViewtoExcel keeps Excel hidden,
' saves to the given path, then closes the workbook and quits. The NoSave variants only make Excel
' visible after filling. ListViewtoExcel passes its work on to ListViewObject.
Imports Sunny.UI
Imports excel = Microsoft.Office.Interop.Excel
Namespace BSfunction
''' <summary>
''' Grids and list views to Excel: headers in row 1, the rows below. The NoSave members leave the
''' filled workbook open in a visible Excel for the user.
''' </summary>
Public Class ExcelObject
    Function ListViewtoExcel(ByVal LV As ListView, ByVal excelpath As String) As Boolean
        Return New ListViewObject().ListViewtoExcel(LV, excelpath)
    End Function
    Function DataViewtoExcel(ByVal DV As UIDataGridView, ByVal excelpath As String) As Boolean
        Try
            Dim app As New excel.Application
            app.Visible = False
            Dim book = app.Workbooks.Add
            FillSheet(book.Worksheets(1), DV)
            ' The workbook is saved with exclusive access. Any COM or save error is caught below
            ' and reported only as a False result.
            book.SaveAs(FileName:=excelpath, AccessMode:=excel.XlSaveAsAccessMode.xlExclusive)
            book.Close()
            app.Quit()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Function DataViewtoExcelNoSave(ByVal DV As UIDataGridView) As Boolean
        Try
            Dim app As New excel.Application
            FillSheet(app.Workbooks.Add.Worksheets(1), DV)
            app.Visible = True
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '每个表格一个工作表
    Sub DataViewtoExcelNoSave2(ByVal DVs As List(Of UIDataGridView))
        Dim app As New excel.Application
        Dim book = app.Workbooks.Add
        For i = 0 To DVs.Count - 1
            ' The first grid reuses the workbook's existing first sheet. Each later grid gets a
            ' sheet created by Worksheets.Add.
            FillSheet(If(i = 0, book.Worksheets(1), book.Worksheets.Add), DVs(i))
        Next
        app.Visible = True
    End Sub

    Private Sub FillSheet(sheet As excel.Worksheet, DV As UIDataGridView)
        For c = 0 To DV.ColumnCount - 1
            sheet.Cells(1, c + 1) = DV.Columns(c).HeaderText
        Next
        For r = 0 To DV.Rows.Count - 1
            ' The grid's uncommitted placeholder row is skipped. Row r goes to Excel row r + 2, so
            ' grid row 0 lands in row 2 under the header row.
            If DV.Rows(r).IsNewRow Then Continue For
            For c = 0 To DV.ColumnCount - 1
                sheet.Cells(r + 2, c + 1) = DV.Rows(r).Cells(c).Value
            Next
        Next
    End Sub

End Class
End Namespace
