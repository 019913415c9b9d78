' Fills and reads Sunny.UI grids column by column. The init methods size the grid and set header
' texts, the AddData family writes a list into one column, and the getData family reads a column
' back as typed values. The AddData methods only ever raise the row count, so when a list is
' shorter than the grid, the rows below it keep their old cells. The remaining helpers change
' column widths, list header texts, and move whole grids to and from text files through TxtObject
' and Globalfunction.
Imports Sunny.UI

Namespace BSfunction
Public Class DataGridViewObject

    ''' <summary>
    ''' Always starts with 20 rows; SetHeaders adds more when there are more row names than that.
    ''' </summary>
    Public Shared Sub InitialDVnew(dv As UIDataGridView, columnname As List(Of String), Optional rownames As List(Of String) = Nothing)
        dv.RowCount = 20
        dv.ColumnCount = columnname.Count
        Dim lo As New BSfunction.ListObject
        lo.AllIndexof(columnname, "n")
        SetHeaders(dv, columnname, rownames)
    End Sub
    '列标题与行标题
    Private Shared Sub SetHeaders(dv As UIDataGridView, columnname As List(Of String), rownames As List(Of String))
        For i = 0 To columnname.Count - 1
            dv.Columns(i).HeaderText = columnname(i)
        Next
        If rownames Is Nothing Then Return
        ' Rows past the last name keep whatever header they already had.
        If rownames.Count > dv.RowCount Then dv.RowCount = rownames.Count
        For i = 0 To rownames.Count - 1
            dv.Rows(i).HeaderCell.Value = rownames(i)
        Next
    End Sub
    Public Shared Sub AddDataTnew(Of T)(dv As UIDataGridView, ColumnIdex As Integer, addedData As List(Of T))
        If dv.ColumnCount <= ColumnIdex Then
            Throw New Exception("Column index beyond Column counts")
        End If
        ' Each item is stored as its ToString; rows from addedData.Count on are left untouched.
        If addedData.Count >= dv.RowCount Then dv.RowCount = addedData.Count
        For Each cell In dv.Rows
            If cell.Index < addedData.Count Then cell.Cells(ColumnIdex).Value = addedData(cell.Index).ToString
        Next
    End Sub
    Public Shared Function GetDatanew(Of T)(udv As UIDataGridView, n As Integer) As List(Of T)
        ' Reads every row, blank ones included, and a value that cannot be cast to T throws out of
        ' the method, unlike getData(Of T), which stops quietly.
        Return udv.Rows.Cast(Of DataGridViewRow).Select(Function(x) CType(x.Cells(n).Value, T)).ToList()
    End Function
    <Obsolete("Used Static Instead")>
    Public Sub InitialDV(dv As UIDataGridView, columnname As List(Of String), Optional rownames As List(Of String) = Nothing)
        dv.RowCount = 20
        dv.ColumnCount = columnname.Count
        Dim lo As New BSfunction.ListObject
        SetHeaders(dv, columnname, rownames)
    End Sub

    Public Sub ModifyCoLuWidth(udv As UIDataGridView, Optional ind As Integer = 0, Optional width As Double = 100)
        ' Width is an Integer, so the Double is rounded on assignment with halves going to the
        ' even number: 100.5 gives 100.
        udv.Columns(ind).Width = width
    End Sub
    Public Shared Sub ModifyCoLumnWidth(udv As UIDataGridView, Optional ind As Integer = 0, Optional width As Double = 100)
        udv.Columns(ind).Width = width
    End Sub
    Public Sub ExportToTxt(UDV As UIDataGridView, savepath As String)
        ' WriteText overwrites the file and swallows any write error, so a failed export gives the
        ' caller no sign.
        Dim str = Main.DataGridViewtostring(UDV)
        Dim txtob As New BSfunction.TxtObject
        txtob.WriteText(savepath, str, False)
    End Sub
    Public Function GetDataByRows(UDV As UIDataGridView) As List(Of List(Of String))
        Dim returnValue As New List(Of List(Of String))
        For i = 0 To UDV.Rows.Count - 1
            returnValue.Add(UDV.Rows(i).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)).ToList())
        Next
        Return returnValue
    End Function
    Public Sub ImportFromTxt(UDV As UIDataGridView, textpath As String)
        Dim rt As New TxtObject
        ' Lines are trimmed and empty ones dropped before the data is parsed into the grid.
        Dim alldata = rt.ReadTextAsList(textpath, True)
        For Each Col In UDV.Columns
            Dim c As DataGridViewColumn = Col
            c.DataPropertyName = Col.name
        Next
        Globalfunction.parsedatamode(UDV, alldata, 0, doReplace:=True)
    End Sub
    Public Function getData(udv As UIDataGridView, n As Integer) As List(Of Double)
        Dim rt As New List(Of Double)
        For Each cell In udv.rows
            ' The first value that cannot be added as a Double ends the read, and the values
            ' gathered so far are returned; rows after it are not looked at.
            Try
                rt.Add(cell.Cells(n).Value)
            Catch ex As Exception
                Exit For
            End Try

        Next
        Return rt
    End Function
    Public Function getData(Of T)(udv As UIDataGridView, n As Integer) As List(Of T)
        Dim rt As New List(Of T)
        For Each cell In udv.rows
            ' Same early stop as the Double overload: a failed CType ends the loop.
            Try
                rt.Add(CType(cell.Cells(n).Value, T))
            Catch ex As Exception
                Exit For
            End Try
        Next
        Return rt
    End Function
    Public Function getDataString(udv As UIDataGridView, n As Integer) As List(Of String)
        Dim rt As New List(Of String)
        For Each cell In udv.rows
            Try
                rt.Add(cell.Cells(n).Value)
            Catch ex As Exception
                Exit For
            End Try

        Next
        Return rt
    End Function
    Public Sub AddData(dv As UIDataGridView, ColumnIdex As Integer, addedData As List(Of String))
        If dv.ColumnCount <= ColumnIdex Then
            Throw New Exception("Column index beyond Column counts")
        End If
        If addedData.Count >= dv.RowCount Then

            dv.RowCount = addedData.Count
        End If
        For Each cell In dv.Rows
            If cell.Index < addedData.Count Then cell.Cells(ColumnIdex).Value = addedData(cell.Index).ToString
        Next

    End Sub

    <Obsolete("Used Static Instead")>
    Public Sub AddDataT(Of T)(dv As UIDataGridView, ColumnIdex As Integer, addedData As List(Of T))
        If dv.ColumnCount <= ColumnIdex Then
            Throw New Exception("Column index beyond Column counts")
        End If
        If addedData.Count >= dv.RowCount Then

            dv.RowCount = addedData.Count
        End If
        For Each cell In dv.Rows
            ' Stores the item itself, not its text, unlike the other AddData methods.
            If cell.Index < addedData.Count Then cell.Cells(ColumnIdex).Value = addedData(cell.Index)
        Next

    End Sub

    Public Sub AddData_double(dv As UIDataGridView, ColumnIdex As Integer, addedData As List(Of Double))
        If dv.ColumnCount <= ColumnIdex Then
            Throw New Exception("Column index beyond Column counts")
        End If
        If addedData.Count >= dv.RowCount Then

            dv.RowCount = addedData.Count
        End If
        For Each cell In dv.Rows
            If cell.Index < addedData.Count Then cell.Cells(ColumnIdex).Value = addedData(cell.Index).ToString
        Next
    End Sub


    Public Shared Function GetColumnsHeadText(udv As UIDataGridView, Optional firstcol As String = "Floor", Optional addFirstCol As Boolean = False) As List(Of String)
        Dim comments = udv.Columns.Cast(Of DataGridViewColumn).Select(Function(x) x.HeaderText).ToList


        ' The extra header goes in front only when asked for and not already present anywhere:
        ' headers A,B with addFirstCol give Floor,A,B, while headers Floor,A stay as they are.
        If Not comments.Contains(firstcol) AndAlso addFirstCol Then
            comments.Insert(0, firstcol)
        End If

        Return comments
    End Function
End Class
End Namespace
