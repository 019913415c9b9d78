Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports BSfunction
Imports BSStructure
Imports DocumentFormat.OpenXml.Packaging
Imports OfficeOpenXml
Imports Sunny.UI
Imports Xunit
Imports W = DocumentFormat.OpenXml.Wordprocessing

''' <summary>
''' Word documents, grids, text files, encryption and the structure records.
''' </summary>
Public Class UtilityTests
    <Fact>
    Public Sub WordDocumentIsWrittenReopenedAndWalked()
        Dim png = TempPath(".png")
        Using bmp As New Bitmap(4, 3)
            bmp.Save(png, Imaging.ImageFormat.Png)
        End Using
        Dim table As New DataTable
        table.Columns.Add("Floor")
        table.Columns.Add("Drift")
        table.Rows.Add("1", "1/800")
        Dim docx = TempPath(".docx")
        Dim office As New OfficeObject
        office.NewDocument()
        office.InsertText("Title" & vbCr)
        office.InsertTabel(table)
        office.InsertText("after")
        office.InsertPic(png)
        office.SaveAs(docx)
        office.CloseAllDocuments()
        Using doc = WordprocessingDocument.Open(docx, False)
            Dim body = doc.MainDocumentPart.Document.Body
            Assert.Equal({"Title", "after"}, body.Elements(Of W.Paragraph).Select(Function(p) p.InnerText))
            Assert.Equal({"Floor", "Drift", "1", "1/800"}, body.Elements(Of W.Table).Single.Descendants(Of W.TableCell).Select(Function(c) c.InnerText))
            Assert.Single(doc.MainDocumentPart.ImageParts)
        End Using

        ' lines: Title 1, the table's rows 2 and 3, "after" and its picture 4
        office.OpenWordDocument(docx, True)
        office.GoToAbsolutLine(2)
        office.MoveRight()
        Assert.Equal(New Object() {1, 4, 2}, office.GetCursor().ToArray())
        office.MoveUp()
        office.MoveLeft()
        office.MoveLeft()
        Assert.Equal(New Object() {1, 1, 1}, office.GetCursor().ToArray())
        Assert.Throws(Of Runtime.InteropServices.COMException)(Sub() office.Save())
        office.CloseWordDocument()
    End Sub

    <Fact>
    Public Sub GridIsReadByRowsAndSavedAsAWorkbook()
        Using grid As New UIDataGridView With {.AllowUserToAddRows = False}
            DataGridViewObject.InitialDVnew(grid, New List(Of String) From {"Floor", "Drift"}, New List(Of String) From {"F1", "F2"})
            DataGridViewObject.AddDataTnew(grid, 0, New List(Of Integer) From {1, 2})
            DataGridViewObject.AddDataTnew(grid, 1, New List(Of String) From {"1/800", "1/900"})
            Dim rows = New DataGridViewObject().GetDataByRows(grid)
            Assert.Equal({"1", "1/800"}, rows(0))
            Assert.Equal({"2", "1/900"}, rows(1))
            Assert.Equal("F2", grid.Rows(1).HeaderCell.Value)
            Dim xlsx = TempPath(".xlsx")
            Assert.True(New ExcelObject().DataViewtoExcel(grid, xlsx))
            Using package As New ExcelPackage(New FileInfo(xlsx))
                Dim sheet = package.Workbook.Worksheets(1)
                Assert.Equal({"Floor", "Drift", "2", "1/900"}, {sheet.Cells(1, 1).Text, sheet.Cells(1, 2).Text, sheet.Cells(3, 1).Text, sheet.Cells(3, 2).Text})
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub WaveFilesAndRecordedPathsAreRead()
        Dim folder = Directory.CreateDirectory(TempPath("")).FullName
        For Each name In {"a.acc", "b.TXT", "c.dat"}
            File.WriteAllText(Path.Combine(folder, name), "")
        Next
        Dim waves = CType(New FileObject().GetFolderFilename(folder), List(Of String)).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f)
        Assert.Equal({"a.acc", "b.TXT"}, waves)
        Dim rec As New FolderpathObj
        rec.setpathRecord(Path.Combine(folder, "path.txt"))
        rec.settext("d:\models\A" & Environment.NewLine & Environment.NewLine & " d:\models\B ")
        rec.record()
        Assert.Equal({"d:\models\A", "d:\models\B"}, New TxtObject().ReadTextAsList(rec.recordplace, True))
    End Sub

    <Fact>
    Public Sub ListsAreShiftedChoppedAndTransposed()
        Dim lo As New ListObject
        Dim names = New List(Of String) From {"a", "b", "c", "d"}
        Assert.Equal({"d", "a", "b", "c"}, lo.ShiftIndex(names, 1))
        Assert.Equal({2.0, 3.0, 1.0}, lo.ShiftIndex1(New List(Of Double) From {1, 2, 3}, 1))
        Assert.Equal({3.0, 1.0, 2.0}, lo.ShiftList(New List(Of Double) From {1, 2, 3}, 1))
        Assert.Equal(names, lo.Flatten(lo.listChop1(names, 2)))
        Assert.Equal({"b", "d"}, lo.TransposeList(lo.SplitListByLength(names, 2))(1))
        Assert.Equal({"x", "y", "z"}, lo.sortByKey(New List(Of String) From {"z", "x", "y"}, New List(Of Double) From {3, 1, 2}))
        Assert.Equal({"a", "b", "c"}, lo.sortByKey(New List(Of String) From {"b", "a", "c"}, New List(Of Double) From {2, 1, 2}))
        Assert.Equal(5.0, lo.AbsMax(New List(Of Double) From {2, -5, 4}))
        Assert.Equal({"1", "3"}, lo.AllIndexof(New List(Of String) From {"n", "a", "b", "a"}, "a"))
    End Sub

    <Fact>
    Public Sub DesRoundTripsAndExpiredChecksFail()
        Dim enc As New EncodeObject
        Dim secret = enc.EncryptDes("机器码 ABC", "12345678key", "87654321iv")
        Assert.Matches("^[0-9A-F]+$", secret)
        Assert.Equal("机器码 ABC", enc.DecryptDes(secret, "12345678", "87654321"))
        Assert.True(enc.VeriTime(Date.Now.Year + 1, 1, 1))
        Assert.False(enc.VeriTime(2024, 6, 7))
        Assert.False(enc.Veri_Helper())
        Assert.False(enc.Veri_POST())
    End Sub

    <Fact>
    Public Sub StoreysAreFoundFromTheBottomAndMembersKeepTheirData()
        Dim n0 As New bsfdm.Node With {.X = 0, .Z = 0}
        Dim n1 As New bsfdm.Node With {.X = 5, .Z = 0}
        Dim n3 As New bsfdm.Node With {.X = 0, .Z = 3}
        Dim s As New bsfdm.Structure With {.Nodes = New List(Of bsfdm.Node) From {n3, n0, n1},
            .Elements = New List(Of bsfdm.Element) From {New bsfdm.Element With {.Node1 = n0, .Node2 = n3, .FemType = 6}}}
        s.FindShape()
        Assert.Equal({n0, n1}, s.JCList(0))
        Assert.Equal({n0}, s.JCList(1))

        Dim beam As New BS_Beam("B1", "300x600", New ptBase(0, 0, 3), New ptBase(6, 0, 3))
        Assert.Equal({"B1", "300x600"}, {beam.name, beam.Section})
        Assert.Equal({6.0, 0.0, 3.0}, {beam.JD2.x, beam.JD2.y, beam.JD2.z})
        Assert.Equal({1, 25, 6}, {beam.getSecKind("矩形"), beam.getSecKind("25"), beam.getMatKind("混凝土")})
        Assert.Equal(0.01, New BS_Column With {.AsCorner = 400}.CalcAsratio(160000), 9)
    End Sub
End Class
