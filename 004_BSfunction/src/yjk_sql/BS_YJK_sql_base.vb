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
            ' The data source is a bare file name, so neither yjkpath nor the paths built in New
            ' take part. Synchronous=OFF skips waiting for disk flushes and Journal Mode=MEMORY
            ' keeps the rollback journal in RAM, which gives speed at the cost of durability after
            ' a crash.
            Dim conn As New SQLite.SQLiteConnection("Data Source=dsnModelData.db3;Version=3;Synchronous=OFF;Journal Mode=MEMORY")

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

    Public Function CheckDtlmodel() As Boolean
        Return True
    End Function

    Public Function CheckDtlCalc() As Boolean
        Return True
    End Function

    Public Function CheckDsnModel() As Boolean
        Return True
    End Function

End Class
End Namespace
