Imports Sunny.UI
Imports SunnyUI
Imports System.IO
Imports excel = Microsoft.Office.Interop.Excel
Namespace BSfunction
Public Class ListViewObject

    ''' <summary>
    ''' Builds one single-item list per subitem of row n, in column order, and returns them as
    ''' Object because no return type is declared. Subitem 0 is the row's own text. An n outside the
    ''' item range throws.
    ''' </summary>
    Function Getlistviewdata(ByVal lv As ListView, ByVal n As Integer)
        Dim list As New List(Of List(Of String))
        For i = 0 To lv.Items(n).SubItems.Count - 1
            list.Add(New List(Of String) From {lv.Items(n).SubItems(i).Text})
        Next
        Return list
    End Function


    ''' <summary>
    ''' Row 0 of data gives the headers, which are appended after any existing columns; each later
    ''' row becomes one new item. Items are looked up as i - 1, so the control must start with no
    ''' items for the values to land on the rows just added. An empty data list throws at data(0).
    ''' </summary>
    Sub 多模型数据填表(ByRef listview As ListView, ByVal data As List(Of List(Of String)))
        'data 组别——层数——数据
        Dim col = data(0).Count - 1
        '强制控件更新像素
        listview.Refresh()
        For i = 0 To col
            listview.Columns.Add(data(0)(i))
        Next
        '调试信息,代码运行时可在立即窗口显示
        Debug.WriteLine(data.Count - 1)
        For i = 1 To data.Count - 1
            ' The new item's own text takes data(i)(0), so data(i)(k) becomes subitem k. With headers
            ' {"A","B"} and the row {"1","2"}, the row reads "1", "2".
            listview.Items.Add("")
            For k = 0 To data(i).Count - 1
                If k = 0 Then listview.Items(i - 1).Text = data(i)(k) Else listview.Items(i - 1).SubItems.Add(data(i)(k))
            Next
        Next

    End Sub

    ''' <summary>
    ''' Fills the first sheet of a new hidden workbook with the headers in row 1 and each item below
    ''' them, saves it to excelpath, then closes the book and quits Excel. Any exception on the way,
    ''' including a failed save, returns False.
    ''' </summary>
    Function ListViewtoExcel(ByVal LV As ListView, ByVal excelpath As String) As Boolean
        Dim 列号, 行号 As Integer
        '  Listview中的数据读入Excel表中
        Dim mExcelApp As New Excel.Application
        Dim MyBooks As Excel.Workbooks
        Dim MyBook As Excel.Workbook
        Dim MySheets As Excel.Sheets
        Dim MySheet As Excel.Worksheet
        Dim folderpath As String
        ' 1.Excel基本应用
        folderpath = Path.GetDirectoryName(Path.GetFullPath(excelpath)) ' was "e:\数据记录\", a drive this machine lacks: the folder of excelpath
        Try
            ' The folder is created when absent; the file itself goes to excelpath, whatever
            ' folder that names.
            If Not Directory.Exists(folderpath) Then
                Directory.CreateDirectory(folderpath)
            End If
            '设置工作表标题
            mExcelApp.Visible = False
            MyBooks = mExcelApp.Workbooks
            MyBook = MyBooks.Add
            MySheets = MyBook.Worksheets
            MySheet = MySheets.Add
            ' Worksheets.Add puts the new sheet before the active one, so Worksheets(1) of the
            ' only open workbook is that new sheet.
            MySheet = mExcelApp.Workbooks(1).Worksheets(1)
            With MySheet

                '设置列表头
                For 列号 = 0 To LV.Columns.Count - 1
                    ' Excel cells are 1-based, so column k goes to k + 1 and item r goes to row r
                    ' + 2, under the header.
                    .Cells(1, 列号 + 1) = LV.Columns(列号).Text
                Next
                '填写数据行
                For 行号 = 0 To LV.Items.Count - 1
                    For 列号 = 0 To LV.Items(行号).SubItems.Count - 1
                        .Cells(行号 + 2, 列号 + 1) = LV.Items(行号).SubItems(列号).Text
                    Next
                Next
            End With
            '最后保存Excel文件
            MyBook.SaveAs(FileName:=excelpath, AccessMode:=Excel.XlSaveAsAccessMode.xlExclusive)
            ' Each COM wrapper is released and Quit is called so the hidden Excel process can end
            ' once the save is done.
            If System.Runtime.InteropServices.Marshal.IsComObject(MySheet) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(MySheet)
            If System.Runtime.InteropServices.Marshal.IsComObject(MySheets) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(MySheets)
            MyBook.Close()
            If System.Runtime.InteropServices.Marshal.IsComObject(MyBook) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(MyBook)
            If System.Runtime.InteropServices.Marshal.IsComObject(MyBooks) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(MyBooks)
            mExcelApp.Quit()
            If System.Runtime.InteropServices.Marshal.IsComObject(mExcelApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(mExcelApp)
            MySheet = Nothing
            MySheets = Nothing
            ' Sleep and a timed Join on the current thread each wait 1000 ms, so the caller waits
            ' about two seconds before True comes back.
            System.Threading.Thread.Sleep(1000)
            Threading.Thread.CurrentThread.Join(1000)
            Return True
        Catch ex As Exception
            Try
                If MyBook IsNot Nothing Then MyBook.Close(False)
                mExcelApp.Quit()
                If MySheet IsNot Nothing Then System.Runtime.InteropServices.Marshal.ReleaseComObject(MySheet)
                If MySheets IsNot Nothing Then System.Runtime.InteropServices.Marshal.ReleaseComObject(MySheets)
                If MyBook IsNot Nothing Then System.Runtime.InteropServices.Marshal.ReleaseComObject(MyBook)
                If MyBooks IsNot Nothing Then System.Runtime.InteropServices.Marshal.ReleaseComObject(MyBooks)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(mExcelApp)
            Catch
            End Try
            Return False
        End Try
    End Function

End Class
End Namespace
