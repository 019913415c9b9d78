Imports System.Data.SQLite
Imports System.IO

Namespace yjk_sql
''' <summary>
''' Opens the jzdmx database under the project folder and keeps one cached connection per instance.
''' The get_ members hand back their results through ByRef lists.
''' </summary>
Public Class jccad

    ''' <summary>
    ''' yjkpath combined with "jzdmx" in New. OpenDB uses this path itself as the data source, with
    ''' no file extension added.
    ''' </summary>
    Private m_jzdmxPath As String

    ''' <summary>
    ''' Built the same way with "jzdsx". OpenDB does not use it.
    ''' </summary>
    Private m_jzdsxPath As String

    ''' <summary>
    ''' Filled on the first OpenDB call and returned by every later one, so all callers of one
    ''' instance share a single connection object.
    ''' </summary>
    Private m_conn As SQLiteConnection

    Private m_yjkpath As String

    ''' <summary>
    ''' Changing this after construction moves neither m_jzdmxPath nor m_jzdsxPath, and does not
    ''' change a connection that is already cached.
    ''' </summary>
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
        m_jzdmxPath = Path.Combine(m_yjkpath, "jzdmx")
        m_jzdsxPath = Path.Combine(m_yjkpath, "jzdsx")

    End Sub

    ''' <summary>
    ''' Unlike the other classes' OpenDB, this one stores the new connection before returning it. It
    ''' still does not open it, so the first user must call Open.
    ''' </summary>
    Public Function OpenDB()
        If m_conn IsNot Nothing Then
            Return m_conn
        Else
            m_conn = New SQLiteConnection("Data Source=" & m_jzdmxPath & ";Version=3;Synchronous=OFF;Journal Mode=MEMORY")
            Return m_conn
        End If
    End Function

    ''' <summary>
    ''' Closing the cached m_conn leaves it stored, so OpenDB keeps returning that closed object and
    ''' the next user must reopen it.
    ''' </summary>
    Public Sub CloseDB(ByVal conn As SQLiteConnection)
        conn.Close()
    End Sub

    Public Sub get_ColumnApp(ByRef cid As List(Of String), ByRef x As List(Of String), ByRef y As List(Of String), ByRef z As List(Of String),
                             ByRef kind As List(Of String), ByRef ex As List(Of String), ByRef ey As List(Of String),
                             ByRef angle As List(Of String), ByRef pier As List(Of String), ByRef hgh As List(Of String))

    End Sub

    Public Sub get_ColumnPierDef(ByRef pid As List(Of String), ByRef ix As List(Of String), ByRef iy As List(Of String), ByRef iH As List(Of String), ByRef iH1 As List(Of String), ByRef ikind As List(Of String))

    End Sub

    ''' <summary>
    ''' ptsx and ptsy are ByRef lists of lists, so the caller's outer variables may be rebound and
    ''' each inner list is a separate object.
    ''' </summary>
    Public Sub get_tblRaft(ByRef ID As List(Of String), ByRef RaftID As List(Of String), ByRef nMainRaftId As List(Of String), ByRef thick As List(Of String),
                           ByRef BotElevat As List(Of String), ByRef ptsx As List(Of List(Of Double)), ByRef ptsy As List(Of List(Of Double)),
                           ByRef nCeng As List(Of String), ByRef b_h As List(Of String), ByRef lOutB As List(Of String), ByRef lBotH As List(Of String))

    End Sub

    Public Sub get_PileApp(ByRef ID As List(Of String), ByRef nRaft_CT As List(Of String), ByRef xx As List(Of String), ByRef yy As List(Of String), ByRef kind As List(Of String), ByRef ang As List(Of String), ByRef len As List(Of String))

    End Sub

    Public Sub get_PileDef(ByRef ID As List(Of String), ByRef B As List(Of String), ByRef H As List(Of String), ByRef F1 As List(Of String), ByRef F0 As List(Of String), ByRef F2 As List(Of String),
                           ByRef means As List(Of String), ByRef topd As List(Of String), ByRef w As List(Of String), ByRef r2 As List(Of String),
                           ByRef toph_u As List(Of String), ByRef toph_m As List(Of String), ByRef toph_b As List(Of String))

    End Sub

    Public Sub get_DujiApp(ByRef ID As List(Of String), ByRef x As List(Of String), ByRef y As List(Of String), ByRef z As List(Of String), ByRef kind As List(Of String), ByRef ex As List(Of String), ByRef ey As List(Of String), ByRef ang As List(Of String), ByRef dBotElevat As List(Of String))

    End Sub

    Public Sub get_DujiDef(ByRef ID As List(Of String), ByRef kind As List(Of String), ByRef n As List(Of String), ByRef ak As List(Of String),
                             ByRef ecx As List(Of String), ByRef ecy As List(Of String), ByRef s As List(Of List(Of Double)),
                             ByRef b As List(Of List(Of Double)), ByRef h As List(Of List(Of Double)))

    End Sub

    Public Function ConverBytetoDouble(ByVal bytelist As Byte())

        Return Nothing

    End Function

End Class
End Namespace
