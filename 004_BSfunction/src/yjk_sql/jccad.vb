Imports yjk_sql.SQLGeneral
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
        Dim r = Rows("select ID, X, Y, Z, Kind, Ex, Ey, Angle, Pier, Hgh from tblColumnApp order by ID")
        cid = Col(r, 0) : x = Col(r, 1) : y = Col(r, 2) : z = Col(r, 3) : kind = Col(r, 4)
        ex = Col(r, 5) : ey = Col(r, 6) : angle = Col(r, 7) : pier = Col(r, 8) : hgh = Col(r, 9)
    End Sub

    Public Sub get_ColumnPierDef(ByRef pid As List(Of String), ByRef ix As List(Of String), ByRef iy As List(Of String), ByRef iH As List(Of String), ByRef iH1 As List(Of String), ByRef ikind As List(Of String))
        Dim r = Rows("select ID, X, Y, H, H1, Kind from tblColumnPierDef order by ID")
        pid = Col(r, 0) : ix = Col(r, 1) : iy = Col(r, 2) : iH = Col(r, 3) : iH1 = Col(r, 4) : ikind = Col(r, 5)
    End Sub

    ''' <summary>
    ''' ptsx and ptsy are ByRef lists of lists, so the caller's outer variables may be rebound and
    ''' each inner list is a separate object.
    ''' </summary>
    Public Sub get_tblRaft(ByRef ID As List(Of String), ByRef RaftID As List(Of String), ByRef nMainRaftId As List(Of String), ByRef thick As List(Of String),
                           ByRef BotElevat As List(Of String), ByRef ptsx As List(Of List(Of Double)), ByRef ptsy As List(Of List(Of Double)),
                           ByRef nCeng As List(Of String), ByRef b_h As List(Of String), ByRef lOutB As List(Of String), ByRef lBotH As List(Of String))
        Dim r = Rows("select ID, RaftID, nMainRaftId, Thick, BotElevat, Pts, nCeng, b_h, lOutB, lBotH from tblRaft order by ID")
        ID = Col(r, 0) : RaftID = Col(r, 1) : nMainRaftId = Col(r, 2) : thick = Col(r, 3) : BotElevat = Col(r, 4)
        nCeng = Col(r, 6) : b_h = Col(r, 7) : lOutB = Col(r, 8) : lBotH = Col(r, 9)
        ' 轮廓点按 x0, y0, x1, y1 ... 存放
        ptsx = New List(Of List(Of Double))
        ptsy = New List(Of List(Of Double))
        For Each row In r
            Dim pts As Double() = ConverBytetoDouble(BlobOf(row(5)))
            ptsx.Add(pts.Where(Function(v, i) i Mod 2 = 0).ToList())
            ptsy.Add(pts.Where(Function(v, i) i Mod 2 = 1).ToList())
        Next
    End Sub

    Public Sub get_PileApp(ByRef ID As List(Of String), ByRef nRaft_CT As List(Of String), ByRef xx As List(Of String), ByRef yy As List(Of String), ByRef kind As List(Of String), ByRef ang As List(Of String), ByRef len As List(Of String))
        Dim r = Rows("select ID, nRaft_CT, X, Y, Kind, Ang, Len from tblPileApp order by ID")
        ID = Col(r, 0) : nRaft_CT = Col(r, 1) : xx = Col(r, 2) : yy = Col(r, 3) : kind = Col(r, 4) : ang = Col(r, 5) : len = Col(r, 6)
    End Sub

    Public Sub get_PileDef(ByRef ID As List(Of String), ByRef B As List(Of String), ByRef H As List(Of String), ByRef F1 As List(Of String), ByRef F0 As List(Of String), ByRef F2 As List(Of String),
                           ByRef means As List(Of String), ByRef topd As List(Of String), ByRef w As List(Of String), ByRef r2 As List(Of String),
                           ByRef toph_u As List(Of String), ByRef toph_m As List(Of String), ByRef toph_b As List(Of String))
        Dim r = Rows("select ID, B, H, F1, F0, F2, Means, TopD, W, R2, TopH_U, TopH_M, TopH_B from tblPileDef order by ID")
        ID = Col(r, 0) : B = Col(r, 1) : H = Col(r, 2) : F1 = Col(r, 3) : F0 = Col(r, 4) : F2 = Col(r, 5) : means = Col(r, 6)
        topd = Col(r, 7) : w = Col(r, 8) : r2 = Col(r, 9) : toph_u = Col(r, 10) : toph_m = Col(r, 11) : toph_b = Col(r, 12)
    End Sub

    Public Sub get_DujiApp(ByRef ID As List(Of String), ByRef x As List(Of String), ByRef y As List(Of String), ByRef z As List(Of String), ByRef kind As List(Of String), ByRef ex As List(Of String), ByRef ey As List(Of String), ByRef ang As List(Of String), ByRef dBotElevat As List(Of String))
        Dim r = Rows("select ID, X, Y, Z, Kind, Ex, Ey, Ang, dBotElevat from tblDujiApp order by ID")
        ID = Col(r, 0) : x = Col(r, 1) : y = Col(r, 2) : z = Col(r, 3) : kind = Col(r, 4) : ex = Col(r, 5) : ey = Col(r, 6) : ang = Col(r, 7) : dBotElevat = Col(r, 8)
    End Sub

    Public Sub get_DujiDef(ByRef ID As List(Of String), ByRef kind As List(Of String), ByRef n As List(Of String), ByRef ak As List(Of String),
                             ByRef ecx As List(Of String), ByRef ecy As List(Of String), ByRef s As List(Of List(Of Double)),
                             ByRef b As List(Of List(Of Double)), ByRef h As List(Of List(Of Double)))
        Dim r = Rows("select ID, Kind, N, Ak, Ecx, Ecy, S, B, H from tblDujiDef order by ID")
        ID = Col(r, 0) : kind = Col(r, 1) : n = Col(r, 2) : ak = Col(r, 3) : ecx = Col(r, 4) : ecy = Col(r, 5)
        s = New List(Of List(Of Double))
        b = New List(Of List(Of Double))
        h = New List(Of List(Of Double))
        For Each row In r
            s.Add(CType(ConverBytetoDouble(BlobOf(row(6))), Double()).ToList())
            b.Add(CType(ConverBytetoDouble(BlobOf(row(7))), Double()).ToList())
            h.Add(CType(ConverBytetoDouble(BlobOf(row(8))), Double()).ToList())
        Next
    End Sub

    ''' <summary>
    ''' The rows of a query on jzdmx, each as its column values; no rows when the file is missing.
    ''' The cached connection is opened for the query and closed again.
    ''' </summary>
    Private Function Rows(sql As String) As List(Of Object())
        Dim result As New List(Of Object())
        If Not File.Exists(m_jzdmxPath) Then Return result
        Dim conn As SQLiteConnection = OpenDB()
        conn.Open()
        Try
            result = SQLGeneral.QueryRows(conn, sql)
        Finally
            CloseDB(conn)
        End Try
        Return result
    End Function

    Private Shared Function BlobOf(value As Object) As Byte()
        If IsDBNull(value) Then Return New Byte() {}
        Return CType(value, Byte())
    End Function

    Public Function ConverBytetoDouble(ByVal bytelist As Byte())
        ' 每8个字节为一个双精度数（小端），不足8字节的尾部不计
        Dim values(bytelist.Length \ 8 - 1) As Double
        For i = 0 To values.Length - 1
            values(i) = BitConverter.ToDouble(bytelist, i * 8)
        Next
        Return values
    End Function

End Class
End Namespace
