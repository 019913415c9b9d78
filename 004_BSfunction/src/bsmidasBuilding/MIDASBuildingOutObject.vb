Imports SunnyUI
Imports Sunny.UI
Imports yjk_out
Namespace bsmidasBuilding
Public Class MIDASBuildingOutObject
    ''' <summary>
    ''' Public and never assigned in this class, so it is Nothing until a caller sets it.
    ''' </summary>
    Public bso As gengeralFunc
    ''' <summary>
    ''' Each Get function takes the MIDAS Building text report as a list of lines. A table is the
    ''' title line (the first holding every key given), a header line, then rows of fields
    ''' separated by spaces, up to the next blank line; a table getter returns one column of its
    ''' rows as text, in row order. A single value is the first number after its label.
    ''' </summary>
    Public Function Get层间位移角(ByVal textlist As List(Of String), ByVal casename As String)
        Return TableColumn(textlist, -1, "层间位移角", casename)
    End Function
    Public Function Get扭转位移比(ByVal textlist As List(Of String), ByVal casename As String)
        Return TableColumn(textlist, -1, "扭转位移比", casename)
    End Function
    Public Function Get周期(ByVal textlist As List(Of String))
        Return TableColumn(textlist, 1, "周期")
    End Function
    ''' <summary>
    ''' The cumulative X and Y mass participation {X, Y} of the last mode row.
    ''' </summary>
    Public Function Get质量参与系数(ByVal textlist As List(Of String))
        Return New List(Of String) From {TableColumn(textlist, 1, "质量参与系数").Last, TableColumn(textlist, 2, "质量参与系数").Last}
    End Function
    Public Function Get周期比(ByVal textlist As List(Of String))
        Return LabelValue(textlist, "周期比")
    End Function
    Public Function Get剪重比X(ByVal textlist As List(Of String))
        Return TableColumn(textlist, -1, "剪重比", "X")
    End Function

    Public Function Get剪重比Y(ByVal textlist As List(Of String))
        Return TableColumn(textlist, -1, "剪重比", "Y")
    End Function

    Public Function Get结构质量(ByVal textlist As List(Of String))
        Return LabelValue(textlist, "结构总质量")
    End Function

    ''' <summary>
    ''' The ratio of resisting to overturning moment per direction (4th field of the rows
    ''' "方向 抗倾覆力矩 倾覆力矩 比值").
    ''' </summary>
    Public Function Get倾覆验算(ByVal textlist As List(Of String))
        Return TableColumn(textlist, 3, "倾覆验算")
    End Function

    Public Function Get刚重比(ByVal textlist As List(Of String))
        Return TableColumn(textlist, -1, "刚重比")
    End Function

    Public Function Get地下室层数(ByVal textlist As List(Of String))
        Return CInt(Val(LabelValue(textlist, "地下室层数")))
    End Function
    Public Function Get刚度比X(ByVal textlist As List(Of String))
        Return TableColumn(textlist, -1, "刚度比", "X")
    End Function
    Public Function Get刚度比Y(ByVal textlist As List(Of String))
        Return TableColumn(textlist, -1, "刚度比", "Y")
    End Function

    ''' <summary>
    ''' Field column (counted from 0; -1 is the last field) of every row of the table whose title
    ''' line holds all keys; an empty list when there is no such table.
    ''' </summary>
    Private Function TableColumn(textlist As List(Of String), column As Integer, ParamArray keys As String()) As List(Of String)
        Dim values As New List(Of String)
        Dim title = textlist.FindIndex(Function(l) keys.All(Function(k) l.Contains(k)))
        If title < 0 Then Return values
        Dim header = textlist.FindIndex(title + 1, Function(l) l.Trim() <> "")
        If header < 0 Then Return values
        For i = header + 1 To textlist.Count - 1
            Dim fields = textlist(i).Split({" "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)
            If fields.Length = 0 Then Exit For
            values.Add(fields(If(column < 0, fields.Length - 1, column)))
        Next
        Return values
    End Function

    ''' <summary>
    ''' The first number after label on the first line holding it; "" when there is none.
    ''' </summary>
    Private Function LabelValue(textlist As List(Of String), label As String) As String
        Dim line = textlist.FirstOrDefault(Function(l) l.Contains(label))
        If line Is Nothing Then Return ""
        Return System.Text.RegularExpressions.Regex.Match(line.Substring(line.IndexOf(label) + label.Length), "-?\d+(\.\d+)?").Value
    End Function
End Class
End Namespace
