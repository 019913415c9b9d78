Imports System.Data.SQLite

Namespace yjk_out
''' <summary>
''' Keeps figures read from reports in a SQLite database file: one table per kind of record, one
''' row per model (keyed by its name in column 资料名称), one text column per figure.
''' </summary>
Public Class sqlite_helper
    ''' <summary>
    ''' The database file the figures go to; it is made when missing.
    ''' </summary>
    Public Shared Property dbpath As String

    ''' <summary>
    ''' Stores value as the figure column of the model name in table, adding the table, the column
    ''' and the row as needed; an existing value is replaced.
    ''' </summary>
    Public Shared Sub addsqltiteindatabase(name As String, table As String, value As String, column As String)
        If String.IsNullOrEmpty(dbpath) Then Throw New InvalidOperationException("sqlite_helper.dbpath is not set.")
        Using conn As New SQLiteConnection("Data Source=" & dbpath & ";Version=3")
            conn.Open()
            Dim t = yjk_sql.SQLGeneral.Q(table), c = yjk_sql.SQLGeneral.Q(column)
            Using cmd As New SQLiteCommand("CREATE TABLE IF NOT EXISTS " & t & " (资料名称 TEXT PRIMARY KEY)", conn)
                cmd.ExecuteNonQuery()
            End Using
            Dim hasColumn = False
            Using cmd As New SQLiteCommand("PRAGMA table_info(" & t & ")", conn)
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        If String.Equals(CStr(r("name")), column, StringComparison.OrdinalIgnoreCase) Then hasColumn = True
                    End While
                End Using
            End Using
            If Not hasColumn Then
                Using cmd As New SQLiteCommand("ALTER TABLE " & t & " ADD COLUMN " & c & " TEXT", conn)
                    cmd.ExecuteNonQuery()
                End Using
            End If
            Using cmd As New SQLiteCommand("INSERT OR IGNORE INTO " & t & " (资料名称) VALUES (@name)", conn)
                cmd.Parameters.AddWithValue("@name", name)
                cmd.ExecuteNonQuery()
            End Using
            Using cmd As New SQLiteCommand("UPDATE " & t & " SET " & c & " = @value WHERE 资料名称 = @name", conn)
                cmd.Parameters.AddWithValue("@value", value)
                cmd.Parameters.AddWithValue("@name", name)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Class
End Namespace
