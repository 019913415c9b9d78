' Returns, as a List(Of String), the paths of files directly inside a folder that end in acc, ACC,
' txt or TXT.
Imports System.IO
Imports Sunny.UI
Namespace BSfunction
Public Class FileObject
    '文件操作相关函数
    Function GetFolderFilename(ByVal folderpath As String, Optional ByVal 后缀数 As Integer = 3)
        Dim Files() As String
        Dim str As String
        '获取地震波文件,根据后缀
        Dim list As New List(Of String)
        Files = IO.Directory.GetFiles(folderpath)
        For i = 0 To Files.Length - 1
            ' The comparison only matches three characters, so a suffix count other than 3 matches
            ' nothing.
            str = Microsoft.VisualBasic.Right(Files(i), 后缀数)
            If str = "acc" Or str = "ACC" Or str = "txt" Or str = "TXT" Then
                list.Add(Files(i))
            End If
        Next
        Return list
    End Function

End Class
End Namespace
