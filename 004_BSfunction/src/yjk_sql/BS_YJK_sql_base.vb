Option Strict Off
Option Explicit On
Imports System.Data.SQLite
Imports System.IO

Namespace yjk_sql
''' <summary>
''' Keeps the project folder path given to New, derives subfolder paths from it, and hands out
''' SQLite connections through OpenDB to classes that inherit from it.
''' </summary>
Public Class BS_YJK_sql_base
    ''' <summary>
    ''' This field and the two path fields below are set only in New, as yjkpath combined with a
    ''' subfolder name, so assigning the yjkpath property later leaves all three pointing at the old
    ''' folder.
    ''' </summary>
    Private m_yjkPMPath As String

    Private m_dsnModelDataPath As String

    Private m_dtlCalcDataPath As String

    Private m_yjkpath As String

    ''' <summary>
    ''' OpenDB returns this object whenever it is not Nothing. No code in this class assigns it, so
    ''' it stays Nothing until a caller sets this public field.
    ''' </summary>
    Public _conn As SQLiteConnection

    Private m_dbSource As String

    Public Property DBSource() As String
        Get

            DBSource = m_dbSource

        End Get
        Set(ByVal value As String)

            m_dbSource = value
        End Set
    End Property

    ''' <summary>
    ''' Recomputed from m_yjkpath on every read, so unlike m_dsnModelDataPath it follows later
    ''' changes to yjkpath. For yjkpath "proj" it gives "proj\dsnModelData" on Windows. The Set
    ''' accessor throws away the value it is given.
    ''' </summary>
    Public Property dsnModel() As String
        Get

            dsnModel = Path.Combine(m_yjkpath, "dsnModelData")
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    Public Property yjkpath() As String
        Get

            yjkpath = m_yjkpath
        End Get
        Set(ByVal value As String)

            m_yjkpath = value
        End Set
    End Property

    Public Sub New(ByVal yjkpath As String)

        m_yjkpath = yjkpath

        m_yjkPMPath = Path.Combine(yjkpath, "yjkPM")

        m_dsnModelDataPath = Path.Combine(yjkpath, "dsnModelData")

        m_dtlCalcDataPath = Path.Combine(yjkpath, "dtlCalcData")

    End Sub

    ''' <summary>
    ''' When _conn is unset, every call builds a new connection that is neither stored nor opened.
    ''' The caller must call Open and later hand the connection to CloseDB.
    ''' </summary>
    Public Function OpenDB() As SQLiteConnection
        If _conn IsNot Nothing Then
            Return _conn
        Else
            ' The data source is dsnModelData.db3 in the project folder. Synchronous=OFF skips
            ' waiting for disk flushes and Journal Mode=MEMORY keeps the rollback journal in RAM,
            ' which gives speed at the cost of durability after a crash.
            Dim conn As New SQLite.SQLiteConnection("Data Source=" & m_dsnModelDataPath & ".db3;Version=3;Synchronous=OFF;Journal Mode=MEMORY")

            Return conn

        End If

    End Function

    ''' <summary>
    ''' Closes whatever connection it is given, including a shared _conn. OpenDB still returns that
    ''' closed object afterwards, so it must be reopened before use.
    ''' </summary>
    Public Sub CloseDB(ByVal conn As SQLiteConnection)
        conn.Close()
    End Sub

    ''' <summary>
    ''' Whether the project folder holds dtlmodel.sdb.
    ''' </summary>
    Public Function CheckDtlmodel() As Boolean
        Return File.Exists(Path.Combine(m_yjkpath, "dtlmodel.sdb"))
    End Function

    ''' <summary>
    ''' Whether the project folder holds dtlCalculate\dtlCalculate.db3.
    ''' </summary>
    Public Function CheckDtlCalc() As Boolean
        Return New dtlCalc(m_yjkpath).checkdtlCalcExist()
    End Function

    ''' <summary>
    ''' Whether the project folder holds dsnModelData.db3.
    ''' </summary>
    Public Function CheckDsnModel() As Boolean
        Return File.Exists(m_dsnModelDataPath & ".db3")
    End Function

    ''' <summary>
    ''' The rows of a query on the design database, each as its column values (Null stays DBNull);
    ''' parameters are given as name, value, name, value... No rows when the database is missing.
    ''' </summary>
    Protected Function QueryRows(sql As String, ParamArray nameValues As Object()) As List(Of Object())
        Dim rows As New List(Of Object())
        If Not CheckDsnModel() Then Return rows
        Dim conn = OpenDB()
        Dim opened = conn.State <> ConnectionState.Open
        If opened Then conn.Open()
        Try
            rows = SQLGeneral.QueryRows(conn, sql, nameValues)
        Finally
            If opened Then CloseDB(conn)
        End Try
        Return rows
    End Function

    ''' <summary>
    ''' The named columns of the row of table whose TotID is given, or Nothing when there is no such
    ''' row (or no database).
    ''' </summary>
    Protected Function RowByTotID(table As String, TotID As Integer, ParamArray columns As String()) As Object()
        Dim rows = QueryRows("select " & String.Join(", ", columns) & " from " & table & " where TotID = @id", "@id", TotID)
        If rows.Count = 0 Then Return Nothing
        Return rows(0)
    End Function

    ''' <summary>
    ''' One column of the per-floor table dsnFloor as Doubles, from the bottom floor up.
    ''' </summary>
    Protected Function FloorColumn(column As String) As List(Of Double)
        Return QueryRows("select " & column & " from dsnFloor order by FlrNo").Select(Function(r) ToDouble(r(0))).ToList()
    End Function

    Protected Shared Function ToDouble(value As Object) As Double
        If value Is Nothing OrElse IsDBNull(value) Then Return 0
        Return Convert.ToDouble(value)
    End Function

End Class
End Namespace
