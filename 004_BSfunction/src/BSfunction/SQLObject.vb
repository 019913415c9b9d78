' Runs SQLite work against the file in DBpath, and each call opens a fresh connection through
' OpenDB. insert_data closes its own connection in a Finally block. ReadDB works on a connection
' the caller opened, which the caller closes with CloseDB. The name helpers hand a new OpenDB
' connection to GetColumnNames and SQLSModule.
Imports System.Data.SQLite
Imports BSfunction

Namespace BSfunction
Public Class SQLObject
    Private Property ConnString As String
    Private Property Connection As SQLiteConnection
    Public Property DBpath() As String
    Public Sub New(dbpath As String)
        Me.DBpath = dbpath
    End Sub
    Public Function OpenDB()
        Dim conn As SQLiteConnection
        Dim sqliteConnString As String = $"Data Source={DBpath};Version=3;New=True"
        conn = New SQLiteConnection(sqliteConnString)
        conn.Open()
        Return conn
    End Function
    Public Sub CloseDB(conn As SQLiteConnection)
        conn.Close()
    End Sub

    Public Sub insert_data(tablename As String, c As List(Of String), value As List(Of String))
        ' Column names are single-quoted and values are bound by index as @p0, @p1 and so on, so c
        ' and value must have the same length: columns a,b into T give insert into "T" ('a','b')
        ' values (@p0,@p1).
        Dim [cstr] = String.Join(",", c.Select(Function(x) "'" & x & "'").ToList)
        Dim valuestr = String.Join(",", value.Select(Function(x, i) "@p" & i).ToList)
        Dim conn As SQLiteConnection = OpenDB()
        Try
            Using cmd As New SQLiteCommand("insert into """ & tablename.Replace("""", """""") & """ (" & [cstr] & ") values (" & valuestr & ")", conn)
                For i = 0 To value.Count - 1
                    cmd.Parameters.AddWithValue("@p" & i, value(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        Finally
            CloseDB(conn)
        End Try
    End Sub
    Public Function ReadDB(connection As SQLiteConnection, tablename As String, colname As String) As List(Of String)
        ' Double quotes inside the names are doubled so each name stays one quoted identifier;
        ' only distinct values come back.
        Dim selectCmd = "select distinct(""" & colname.Replace("""", """""") & """) from """ & tablename.Replace("""", """""") & """"
        Dim cmd As SQLiteCommand
        cmd = New SQLiteCommand(selectCmd, connection)
        Using cmd
            Using rd As SQLiteDataReader = cmd.ExecuteReader()
                Dim returnValue As New List(Of String)
                While rd.Read
                    returnValue.Add(rd(colname))
                End While
                Return returnValue
            End Using
        End Using
    End Function

    Public Function getTableColumnName(tbName As String) As List(Of String)
        Dim dict = GetColumnNames(tbName, OpenDB)
        Dim lo As New ListObject
        Dim alltb = dict.Values.ToList
        ' Unique2 removes repeated values from the dictionary's values before they are cast to
        ' String.
        Dim returnValue = lo.Unique2(alltb)
        Return returnValue.Cast(Of String).ToList
    End Function
    Public Function getAllTableName() As List(Of String)
        Dim alltbs = SQLSModule.GetAllTableName(OpenDB)
        Return alltbs
    End Function
End Class
End Namespace
