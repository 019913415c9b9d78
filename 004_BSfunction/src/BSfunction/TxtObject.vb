' Reads and writes text files with File.ReadAllLines, WriteAllText and AppendAllText. The
' near-identical variants differ in whether lines are trimmed, whether blank lines are dropped,
' and how failures surface. WriteText swallows errors, WriteText1 reports them as a Boolean,
' WriteText_new and the plain readers let them throw, and ReadText1 returns an empty string.
' SetColor highlights text in a Sunny.UI rich text box.
Imports System.IO
Imports System.Reflection
Imports Sunny.UI

Namespace BSfunction
Public Class TxtObject
    Public Function txtRemoveNull(ByVal text As String()) '去除数组中的空白
        ' Fewer than two entries throw. Trimming and removal happen only when some entry is
        ' exactly empty: a, a space and an empty entry give just a, while a and a space come back
        ' unchanged.
        If text.Count <= 1 Then Throw New Exception("文件内容为空")
        Dim temp As New List(Of String)
        temp.AddRange(text)
        If temp.Contains("") Then
            temp = temp.[Select](Function(x) x.Trim()).ToList()
            Dim it = temp.FindIndex(Function(x) x.ToLower() = "")
            Do Until it = -1
                temp.RemoveAt(it)
                it = temp.FindIndex(Function(x) x.ToLower() = "")
            Loop

        End If
        Return temp
    End Function
    <Obsolete()>
    Public Function ReadText(txtpath As String, Optional Readall As Boolean = False, Optional skipspacerow As Boolean = False)
        Dim returnvalue As List(Of String)
        ' Readall keeps lines untrimmed, so with skipspacerow, lines of only spaces survive;
        ' otherwise lines are trimmed first and such lines are removed too.
        If Readall Then
            returnvalue = File.ReadAllLines(txtpath).ToList
        Else
            returnvalue = File.ReadAllLines(txtpath).ToList.Select(Function(x) x.Trim()).ToList()
        End If
        If skipspacerow Then
            ' FindIndex restarts from the top after each removal, so many blank lines cost
            ' quadratic time.
            Dim it = returnvalue.FindIndex(Function(x) x.ToLower() = "")
            Do Until it = -1
                returnvalue.RemoveAt(it)
                it = returnvalue.FindIndex(Function(x) x.ToLower() = "")
            Loop
        End If
        Return returnvalue
    End Function

    Public Shared Function ReadText_new(txtpath As String, Optional Readall As Boolean = False, Optional skipspacerow As Boolean = False)
        Dim returnvalue As List(Of String)
        If Readall Then
            returnvalue = File.ReadAllLines(txtpath).ToList
        Else
            returnvalue = File.ReadAllLines(txtpath).ToList.Select(Function(x) x.Trim()).ToList()
        End If
        If skipspacerow Then
            Dim it = returnvalue.FindIndex(Function(x) x.ToLower() = "")
            Do Until it = -1
                returnvalue.RemoveAt(it)
                it = returnvalue.FindIndex(Function(x) x.ToLower() = "")
            Loop
        End If
        Return returnvalue
    End Function
    '跳过所有不可见的字符
    Public Function ReadTextAsList(txtpath As String, Optional skipspacerow As Boolean = False) As List(Of String)
        Dim returnvalue As List(Of String)
        ' Lines are always trimmed here, so skipspacerow also drops lines made only of whitespace.
        returnvalue = File.ReadAllLines(txtpath).ToList.Select(Function(x) x.Trim()).ToList()
        If skipspacerow Then
            Dim it = returnvalue.FindIndex(Function(x) x.ToLower() = "")
            Do Until it = -1
                returnvalue.RemoveAt(it)
                it = returnvalue.FindIndex(Function(x) x.ToLower() = "")
            Loop

        End If
        Return returnvalue
    End Function
    Public Sub SetColor(ByVal text As String, ByVal rb As UIRichTextBox, ByVal setColor As Color)
        Dim foundIndex As Integer = rb.Text.IndexOf(text)
        While foundIndex <> -1
            ' Searching again from foundIndex + 1 also finds overlapping matches: aa in aaa is
            ' colored at 0 and 1. The caret then goes back to the end, so later typing is not
            ' colored.
            rb.[Select](foundIndex, text.Length)
            rb.SelectionColor = setColor
            rb.[Select](rb.TextLength, 0)
            foundIndex = rb.Text.IndexOf(text, foundIndex + 1)
        End While
    End Sub
    '试一下碧时代论坛的解决方案
    Public Function ReadText1(txtpath As String, Optional Readall As Boolean = False, Optional skipspacerow As Boolean = False)
        Try
            Dim returnvalue As List(Of String)
            If Readall Then
                returnvalue = File.ReadAllLines(txtpath).ToList
            Else
                returnvalue = File.ReadAllLines(txtpath).ToList.Select(Function(x) x.Trim()).ToList()
            End If
            If skipspacerow Then
                Dim it = returnvalue.FindIndex(Function(x) x.ToLower() = "")
                Do Until it = -1
                    returnvalue.RemoveAt(it)
                    it = returnvalue.FindIndex(Function(x) x.ToLower() = "")
                Loop

            End If
            Return returnvalue
        Catch ex As Exception
            ' On failure the caller gets a String, but on success a List(Of String).
            Return ""
        End Try
    End Function
    <Obsolete()>
    Public Sub WriteText(txtpath As String, str As String, Optional isappend As Boolean = False)
        ' Errors are caught and dropped, so the caller cannot tell a failed write from a good one;
        ' WriteText_new and WriteText1 differ only in this handling.
        Try
            If isappend Then
                File.AppendAllText(txtpath, str)
            Else
                File.WriteAllText(txtpath, str)
            End If

        Catch ex As Exception
        End Try
    End Sub
    Public Shared Sub WriteText_new(txtpath As String, str As String, Optional isappend As Boolean = False)
        If isappend Then
            File.AppendAllText(txtpath, str)
        Else
            File.WriteAllText(txtpath, str)
        End If
    End Sub
    Public Function WriteText1(txtpath As String, str As String, Optional isappend As Boolean = False) As Boolean
        Try
            If isappend Then
                File.AppendAllText(txtpath, str)
            Else
                File.WriteAllText(txtpath, str)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ReadCode(Optional str As String = "veri")
        Dim asmPath = (New Uri(Assembly.GetExecutingAssembly().CodeBase)).LocalPath
        ' The file sits in Templates\mac next to the running assembly. CodeBase is a URI, so
        ' LocalPath turns it into a file path, and ReadText returns the lines trimmed.
        Return ReadText(Path.GetDirectoryName(asmPath) & "\Templates\mac\" & "veri.h")

    End Function
End Class
End Namespace
