Imports System.Data.SQLite

Namespace BSfunction
''' <summary>
''' Schema listing of a SQLite database over an open connection (used by SQLObject).
''' </summary>
Public Module SQLSModule
    ''' <summary>
    ''' Names of the tables of the database, in name order.
    ''' </summary>
    Public Function GetAllTableName(conn As SQLiteConnection) As List(Of String)
        Dim names As New List(Of String)
        Using cmd As New SQLiteCommand("select name from sqlite_master where type = 'table' order by name", conn)
            Using rd = cmd.ExecuteReader()
                While rd.Read
                    names.Add(rd.GetString(0))
                End While
            End Using
        End Using
        Return names
    End Function

    ''' <summary>
    ''' Column names of table tbName, keyed by their position in the table (0 first).
    ''' </summary>
    Public Function GetColumnNames(tbName As String, conn As SQLiteConnection) As Dictionary(Of Integer, String)
        Dim columns As New Dictionary(Of Integer, String)
        Using cmd As New SQLiteCommand("select cid, name from pragma_table_info(@table)", conn)
            cmd.Parameters.AddWithValue("@table", tbName)
            Using rd = cmd.ExecuteReader()
                While rd.Read
                    columns.Add(Convert.ToInt32(rd(0)), rd.GetString(1))
                End While
            End Using
        End Using
        Return columns
    End Function
End Module
End Namespace
