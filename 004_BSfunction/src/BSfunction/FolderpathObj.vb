' Keeps a text and a file path; record overwrites the file with the text, and getrecordtext
' reloads the text, trimming each line and rejoining the lines with newlines.
Namespace BSfunction
Public Class FolderpathObj
    Public text As String
    Public recordplace As String

    Public Sub settext(txt As String)
        text = txt
    End Sub
    Public Sub setpathRecord(repath As String)
        recordplace = repath
    End Sub

    Public Sub record()
        Dim rc As New TxtObject
        rc.WriteText(recordplace, text)

    End Sub

    Public Function getrecordtext()
        Dim rc As New TxtObject
        text = String.Join(Environment.NewLine, CType(rc.ReadText(recordplace), List(Of String)))
        Return text
    End Function


End Class
End Namespace
