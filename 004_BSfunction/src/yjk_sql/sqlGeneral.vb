Imports System.Data.SQLite


Namespace yjk_sql
''' <summary>
''' Four ReadDB overloads are told apart by argument count. dtlmodel uses the three-argument form
''' and the four-argument form whose last argument names the ordering column.
''' </summary>
Public Class SQLGeneral
    '获取一个列表的所有值
    Public Function ReadDB(connection As SQLiteConnection, tablename As String, colname As String)
        ' 按行号（写入顺序）读取，各列的同一索引对应同一行
        Return ReadColumn(connection, "select " & Q(colname) & " from " & Q(tablename) & " order by rowid")
    End Function
    '获取一个按照一列排序的列表

    Public Function ReadDB(connection As SQLiteConnection, tablename As String, colname As String, ordername As String)
        ' 排序列相同的行再按行号排序，保证各列对齐
        Return ReadColumn(connection, "select " & Q(colname) & " from " & Q(tablename) & " order by " & Q(ordername) & ", rowid")
    End Function

    '获取一个经过映射的列表
    Public Function ReadDB(connection As SQLiteConnection, table As String, targettable As String, targetcolname As String, mapname As String, ordertable As String, ordername As String)
        ' table 的每一行取 targettable 中 mapname 相同的行的 targetcolname
        Return ReadDB(connection, table, targettable, targetcolname, mapname, mapname, ordertable, ordername)
    End Function

    Public Function ReadDB(connection As SQLiteConnection, table As String, targettable As String, targetcolname As String, mapname As String, targetmapname As String, ordertable As String, ordername As String)
        ' table.mapname = targettable.targetmapname；找不到对应行的给空字符串
        Return ReadColumn(connection, "select " & Q(targettable) & "." & Q(targetcolname) & " from " & Q(table) & " left join " & Q(targettable) &
                          " on " & Q(targettable) & "." & Q(targetmapname) & " = " & Q(table) & "." & Q(mapname) &
                          " order by " & Q(ordertable) & "." & Q(ordername) & ", " & Q(table) & ".rowid")
    End Function

    ''' <summary>
    ''' The first column of each row of the query as text (Null gives ""); an empty list when the
    ''' database is not open (connection Nothing).
    ''' </summary>
    Private Function ReadColumn(connection As SQLiteConnection, sql As String) As List(Of String)
        Dim returnValue As New List(Of String)
        If connection Is Nothing Then Return returnValue
        Using cmd As New SQLiteCommand(sql, connection)
            Using rd = cmd.ExecuteReader()
                While rd.Read
                    returnValue.Add(Convert.ToString(rd(0)))
                End While
            End Using
        End Using
        Return returnValue
    End Function

    ''' <summary>
    ''' The rows of a query on an open connection, each as its column values (Null stays DBNull);
    ''' parameters are given as name, value, name, value...
    ''' </summary>
    Public Shared Function QueryRows(connection As SQLiteConnection, sql As String, ParamArray nameValues As Object()) As List(Of Object())
        Dim rows As New List(Of Object())
        Using cmd As New SQLiteCommand(sql, connection)
            For i = 0 To nameValues.Length - 2 Step 2
                cmd.Parameters.AddWithValue(nameValues(i), nameValues(i + 1))
            Next
            Using rd = cmd.ExecuteReader()
                While rd.Read
                    Dim row(rd.FieldCount - 1) As Object
                    rd.GetValues(row)
                    rows.Add(row)
                End While
            End Using
        End Using
        Return rows
    End Function

    ''' <summary>
    ''' Column i of every row as text (Null gives "").
    ''' </summary>
    Public Shared Function Col(rows As List(Of Object()), i As Integer) As List(Of String)
        Return rows.Select(Function(r) Convert.ToString(r(i))).ToList()
    End Function

    Friend Shared Function Q(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function
End Class
End Namespace
