Imports System.Data.SQLite


Namespace yjk_sql
''' <summary>
''' Four ReadDB overloads are told apart by argument count. dtlmodel uses the three-argument form
''' and the four-argument form whose last argument names the ordering column.
''' </summary>
Public Class SQLGeneral
    '获取一个列表的所有值
    Public Function ReadDB(connection As SQLiteConnection, tablename As String, colname As String)

        Return Nothing
    End Function
    '获取一个按照一列排序的列表

    Public Function ReadDB(connection As SQLiteConnection, tablename As String, colname As String, ordername As String)

        Return Nothing
    End Function

    '获取一个经过映射的列表
    Public Function ReadDB(connection As SQLiteConnection, table As String, targettable As String, targetcolname As String, mapname As String, ordertable As String, ordername As String)

        Return Nothing
    End Function

    Public Function ReadDB(connection As SQLiteConnection, table As String, targettable As String, targetcolname As String, mapname As String, targetmapname As String, ordertable As String, ordername As String)

        Return Nothing
    End Function
End Class
End Namespace
