' Drives one hidden Word instance created by the constructor. ZWordDocument is the current
' document, set by NewDocument, ModulNewDocument or OpenWordDocument, and Save, SaveAs,
' InsertTabel and ReadText need it set first. Text, tables and pictures go in at Word's Selection.
' The GoTo and Move methods reposition that Selection, so the order of calls decides where content
' lands. The cursor methods act on Word's current selection, not explicitly on ZWordDocument.
Imports Word = Microsoft.Office.Interop.Word
Imports SunnyUI
Namespace BSfunction
''' <summary>
''' Word documents through one Word instance started with the object: new, open, save and close
''' documents, insert text, tables and pictures at the cursor, and move the cursor.
''' </summary>
Public Class OfficeObject

#Region "新建/打开/保存/另存"

    Public ZWordApplic As Word.Application
    Public Sub New()
        ZWordApplic = New Word.Application
        ZWordApplic.Visible = False
    End Sub

    '新建
    Public Sub NewDocument()
        ZWordDocument = ZWordApplic.Documents.Add()
    End Sub

    '模板新建
    Public Sub ModulNewDocument(FileAddress As String)
        ZWordDocument = ZWordApplic.Documents.Add(Template:=FileAddress)
    End Sub

    '打开
    Public Sub OpenWordDocument(ByVal FileAddress As String, ByVal IsReadOnly As Boolean)
        ZWordDocument = ZWordApplic.Documents.Open(FileName:=FileAddress, ReadOnly:=IsReadOnly)
    End Sub

    '关闭文档
    Public Sub CloseWordDocument()
        ZWordDocument.Close()
        ' After closing, the field follows whatever document Word now reports as active, so later
        ' calls act on that document.
        ZWordDocument = ZWordApplic.ActiveDocument
    End Sub

    '关闭全部文档
    Public Sub CloseAllDocuments()
        ZWordApplic.Documents.Close()
        ' Once this is cleared, document-based methods need NewDocument, ModulNewDocument or
        ' OpenWordDocument before use.
        ZWordDocument = Nothing
    End Sub

    '保存
    Public Sub Save()
        ZWordDocument.Save()
    End Sub

    '另存为
    Public Sub SaveAs(ByVal FileAdress As String)
        ZWordDocument.SaveAs(FileName:=FileAdress)
    End Sub

#End Region

#Region "插入文字/表格/图片"

    Private ZWordDocument As Word.Document
    '插入文字
    Public Sub InsertText(text As String)
        ZWordApplic.Selection.TypeText(text)
    End Sub

    '插入表格
    Public Sub InsertTabel(ByVal Tabel As DataTable)
        '首行为列名
        Dim tb = ZWordDocument.Tables.Add(ZWordApplic.Selection.Range, Tabel.Rows.Count + 1, Tabel.Columns.Count)
        ' The table is created with Rows.Count + 1 rows by Columns.Count columns and filled column
        ' by column. For example, a 3×2 DataTable gives a 4×2 Word table, with data row 0 in Word
        ' row 2. A DataTable with no rows gives a header-only table.
        For j = 0 To Tabel.Columns.Count - 1
            tb.Cell(1, j + 1).Range.Text = Tabel.Columns(j).ColumnName
            For i = 0 To Tabel.Rows.Count - 1
                ' A DBNull value becomes an empty string through ToString.
                tb.Cell(i + 2, j + 1).Range.Text = Tabel.Rows(i)(j).ToString
            Next
        Next
    End Sub

    '插入图片
    Public Sub InsertPic(ByVal PicAddress As String)
        ZWordApplic.Selection.InlineShapes.AddPicture(FileName:=PicAddress)
    End Sub

    '读取内容
    Public Sub ReadText()
        Debug.WriteLine(ZWordDocument.Content.Text)
    End Sub

#End Region

#Region "光标移动"

    '获取光标所在位置
    '页码、行号、列号
    Public Function GetCursor() As ArrayList
        Dim pos As New ArrayList
        ' Information returns Object, so the list holds boxed values. The page is taken from the
        ' selection's active end, while the line and column come from its first character.
        pos.Add(ZWordApplic.Selection.Information(Word.WdInformation.wdActiveEndPageNumber))
        pos.Add(ZWordApplic.Selection.Information(Word.WdInformation.wdFirstCharacterLineNumber))
        pos.Add(ZWordApplic.Selection.Information(Word.WdInformation.wdFirstCharacterColumnNumber))
        Return pos
    End Function

    '移至指定页面
    Public Sub GoToPage(ByVal Page As Integer)
        ' Page, line and column counts are 1-based in Word.
        ZWordApplic.Selection.GoTo(What:=Word.WdGoToItem.wdGoToPage, Which:=Word.WdGoToDirection.wdGoToAbsolute, Count:=Page)
    End Sub

    '移至绝对行
    Public Sub GoToAbsolutLine(ByVal Row As Integer)
        ZWordApplic.Selection.GoTo(What:=Word.WdGoToItem.wdGoToLine, Which:=Word.WdGoToDirection.wdGoToAbsolute, Count:=Row)
    End Sub

    '移至相对行
    Public Sub GoToOppsiteLine(ByVal Row As Int16)
        ' Counts from the current position, so a negative Row moves upward. The Int16 parameter
        ' limits the count to ±32767.
        ZWordApplic.Selection.GoTo(What:=Word.WdGoToItem.wdGoToLine, Which:=Word.WdGoToDirection.wdGoToRelative, Count:=Row)
    End Sub

    '左移
    Public Sub MoveLeft()
        ' Each Move call steps one character or line and moves the insertion point rather than
        ' extending the selection.
        ZWordApplic.Selection.MoveLeft(Unit:=Word.WdUnits.wdCharacter, Count:=1)
    End Sub

    '右移
    Public Sub MoveRight()
        ZWordApplic.Selection.MoveRight(Unit:=Word.WdUnits.wdCharacter, Count:=1)
    End Sub

    '上移
    Public Sub MoveUp()
        ZWordApplic.Selection.MoveUp(Unit:=Word.WdUnits.wdLine, Count:=1)
    End Sub

    '下移
    Public Sub MoveDown()
        ZWordApplic.Selection.MoveDown(Unit:=Word.WdUnits.wdLine, Count:=1)
    End Sub

#End Region

End Class
End Namespace
