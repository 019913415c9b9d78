Imports Word = Microsoft.Office.Interop.Word
Imports SunnyUI
Namespace BSfunction
''' <summary>
''' Every procedure here has an empty body, so creating the object starts no Word instance and the
''' document, insert and cursor commands change nothing.
''' </summary>
Public Class OfficeObject

#Region "新建/打开/保存/另存"

    ''' <summary>
    ''' Public, so a caller may assign a Word instance; no member of this class reads or sets it.
    ''' </summary>
    Public ZWordApplic As Word.Application
    Public Sub New()
    End Sub

    '新建
    Public Sub NewDocument()
    End Sub

    '模板新建
    Public Sub ModulNewDocument(FileAddress As String)
    End Sub

    '打开
    Public Sub OpenWordDocument(ByVal FileAddress As String, ByVal IsReadOnly As Boolean)
    End Sub

    '关闭文档
    Public Sub CloseWordDocument()
    End Sub

    '关闭全部文档
    Public Sub CloseAllDocuments()
    End Sub

    '保存
    Public Sub Save()

    End Sub

    '另存为
    Public Sub SaveAs(ByVal FileAdress As String)
    End Sub

#End Region

#Region "插入文字/表格/图片"

    ''' <summary>
    ''' No member of this class assigns it, so it stays Nothing.
    ''' </summary>
    Private ZWordDocument As Word.Document
    '插入文字
    Public Sub InsertText(text As String)

    End Sub

    '插入表格
    Public Sub InsertTabel(ByVal Tabel As DataTable)

    End Sub

    '插入图片
    Public Sub InsertPic(ByVal PicAddress As String)
    End Sub

    '读取内容
    Public Sub ReadText()
    End Sub

#End Region

#Region "光标移动"

    '获取光标所在位置
    Public Function GetCursor() As ArrayList
        ' Returns Nothing, so a caller must test for Nothing before reading the ArrayList.
        Return Nothing
    End Function

    '移至指定页面
    Public Sub GoToPage(ByVal Page As Integer)
    End Sub

    '移至绝对行
    Public Sub GoToAbsolutLine(ByVal Row As Integer)
    End Sub

    '移至相对行
    Public Sub GoToOppsiteLine(ByVal Row As Int16)
    End Sub

    '左移
    Public Sub MoveLeft()
    End Sub

    '右移
    Public Sub MoveRight()
    End Sub

    '上移
    Public Sub MoveUp()
    End Sub

    '下移
    Public Sub MoveDown()
    End Sub

#End Region

End Class
End Namespace
