' Each test writes a temporary file named by TempPath (a SQLite database, a workbook, a text file
' or an ini file) and reads it back through one helper. The helpers checked are SQLObject's schema
' listing, ListViewObject's workbook export and table fill, DataGridViewObject's text round trip,
' and EncodeObject's ini read.
Imports System.Data.SQLite
Imports System.IO
Imports System.Windows.Forms
Imports BSfunction
Imports OfficeOpenXml
Imports Sunny.UI
Imports Xunit

''' <summary>
''' Database, spreadsheet, grid-text and settings helpers.
''' </summary>
Public Class UiHelpersTests
    <Fact>
    Public Sub SqliteSchemaIsListed()
        Dim db = TempPath(".db")
        Using conn As New SQLiteConnection("Data Source=" & db)
            conn.Open()
            ' Creates the two tables directly, so the listing does not depend on SQLObject having
            ' written them.
            Using cmd As New SQLiteCommand("create table beam (id integer, section text); create table wall (id integer)", conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim sql As New SQLObject(db)
        Assert.Equal({"beam", "wall"}, sql.getAllTableName())
        Assert.Equal({"id", "section"}, sql.getTableColumnName("beam"))
    End Sub

    <Fact>
    Public Sub ListViewIsSavedAsAWorkbook()
        Dim lv As New ListView
        lv.Columns.Add("Floor")
        lv.Columns.Add("Drift")
        lv.Items.Add(New ListViewItem({"1", "1/800"}))
        Dim xlsx = TempPath(".xlsx")
        Assert.True(New ListViewObject().ListViewtoExcel(lv, xlsx))
        Using package As New ExcelPackage(New FileInfo(xlsx))
            ' Row 1 is expected to hold the column headers and row 2 the single item.
            Dim sheet = package.Workbook.Worksheets(1)
            Assert.Equal({"Floor", "Drift", "1", "1/800"}, {sheet.Cells(1, 1).Text, sheet.Cells(1, 2).Text, sheet.Cells(2, 1).Text, sheet.Cells(2, 2).Text})
        End Using
        Dim filled As New ListView
        ' The first inner list is the header row; the second is expected as the first item.
        Call New ListViewObject().多模型数据填表(filled, New List(Of List(Of String)) From {New List(Of String) From {"Floor", "Drift"}, New List(Of String) From {"1", "1/800"}})
        Assert.Equal({"1", "1/800"}, filled.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
    End Sub

    <Fact>
    Public Sub GridTextExportedIsImportedBack()
        Dim grids = Enumerable.Range(0, 2).Select(Function(i)
                                                      ' With AllowUserToAddRows off, no blank new-row line
                                                      ' is exported or counted in the comparison.
                                                      Dim g As New UIDataGridView With {.ColumnCount = 2, .AllowUserToAddRows = False}
                                                      Return g
                                                  End Function).ToArray()
        grids(0).Rows.Add("1", "0.25")
        grids(0).Rows.Add("2", "0.5")
        ' The target grid starts with an old row; the expected result shows the import replacing
        ' it rather than appending.
        grids(1).Rows.Add("old", "row")
        Dim txt = TempPath(".txt")
        Dim dv As New DataGridViewObject
        dv.ExportToTxt(grids(0), txt)
        dv.ImportFromTxt(grids(1), txt)
        Assert.Equal({"1", "0.25", "2", "0.5"}, grids(1).Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value))))
    End Sub

    <Fact>
    Public Sub IniCodeIsReadFromItsSection()
        Dim ini = TempPath(".ini")
        ' The [other] section also has a name key and there is a comment line; only the padded
        ' Name value under [secret] is expected, trimmed.
        File.WriteAllLines(ini, {"[other]", "name=x", "; comment", "[secret]", " Name = abc123 "})
        Dim code As String = ""
        Assert.True(New EncodeObject().ReadiniCode(ini, code))
        Assert.Equal("abc123", code)
    End Sub
End Class
