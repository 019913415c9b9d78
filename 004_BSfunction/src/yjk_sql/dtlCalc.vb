Imports yjk_sql.SQLGeneral
Imports System.Data.SQLite
Imports System.IO

Namespace yjk_sql
''' <summary>
''' Finds dtlCalculate.db3 in the dtlCalculate subfolder of the project folder and hands out
''' connections to it. The other members return their outputs through ByRef parameters or return
''' values.
''' </summary>
Public Class dtlCalc

    ''' <summary>
    ''' Fixed in New. Later changes to yjkpath do not move this file, even though dtlCalcpath does
    ''' follow them.
    ''' </summary>
    Private m_dbFile As String

    Private m_dbPath As String

    Private m_yjkpath As String

    ''' <summary>
    ''' Private and not assigned anywhere in this class, so OpenDB always takes its Else branch.
    ''' </summary>
    Private _sqliteconn As SQLiteConnection

    Public Property yjkpath() As String
        Get

            yjkpath = m_yjkpath
        End Get
        Set(ByVal value As String)

            m_yjkpath = value
        End Set
    End Property

    ''' <summary>
    ''' Recomputed from m_yjkpath on every read. The Set accessor throws away the value it is given.
    ''' </summary>
    Public Property dtlCalcpath() As String
        Get

            dtlCalcpath = Path.Combine(m_yjkpath, "dtlCalculate")
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    ''' <summary>
    ''' Each call returns a new, unopened connection. Nothing here keeps a reference to it, so the
    ''' caller must Open it and later close it through CloseDB.
    ''' </summary>
    Public Function OpenDB() As SQLiteConnection
        If _sqliteconn IsNot Nothing Then
            Return _sqliteconn
        Else
            Return New SQLite.SQLiteConnection("Data Source=" & m_dbFile & ";Version=3;Synchronous=OFF;Journal Mode=MEMORY")
        End If
    End Function

    Public Sub CloseDB(ByVal conn As SQLiteConnection)
        conn.Close()
    End Sub

    ''' <summary>
    ''' m_yjkpath must be assigned before dtlCalcpath is read, because that property combines
    ''' m_yjkpath. For yjkpath "proj", m_dbFile becomes "proj\dtlCalculate\dtlCalculate.db3". If the
    ''' two lines were reversed, Path.Combine would receive Nothing and throw ArgumentNullException.
    ''' </summary>
    Public Sub New(ByVal yjkpath As String)

        m_yjkpath = yjkpath
        m_dbFile = Path.Combine(dtlCalcpath, "dtlCalculate.db3")

    End Sub

    ''' <summary>
    ''' The number in dtlmodel (MdlNo) of the member whose total ID is Totid, from the member tables
    ''' of this project's dtlCalculate.db3; -1 when no member has that TotID or there is no database.
    ''' </summary>
    Public Function GetIDByTotID(ByVal Totid As Integer) As Integer

        GetIDByTotID = -1
        Dim r = Rows(String.Join(" union all ", {"tblBeam", "tblColumn", "tblBrace", "tblWallCol", "tblWallBeam"}.Select(Function(t) "select MdlNo from " & t & " where ID = @id")), "@id", Totid)
        If r.Count > 0 Then GetIDByTotID = Convert.ToInt32(r(0)(0))

    End Function

    Public Function checkdtlCalcExist() As Boolean
        Return File.Exists(m_dbFile)
    End Function

    Public Function get_BeamID() As List(Of String)
        Return Texts("select ID from tblBeam order by ID")
    End Function

    Public Function get_ColumnID() As List(Of String)
        Return Texts("select ID from tblColumn order by ID")
    End Function

    Public Sub get_BeamInfo(ByRef jt1 As List(Of String), ByRef jt2 As List(Of String), ByRef mdflr As List(Of String), ByRef MdlNo As List(Of String))
        Dim r = Rows("select Jt1, Jt2, MdlFlr, MdlNo from tblBeam order by ID")
        jt1 = Col(r, 0) : jt2 = Col(r, 1) : mdflr = Col(r, 2) : MdlNo = Col(r, 3)
    End Sub

    Public Sub get_BeamAs(ByRef astop As List(Of String), ByRef asbottom As List(Of String))
        Dim r = Rows("select d.AsTop, d.AsBtm from tblBeam b left join tblRCBeamDsn d on d.ID = b.ID order by b.ID")
        astop = Col(r, 0) : asbottom = Col(r, 1)
    End Sub

    ''' <summary>
    ''' astop and asbottom are ByRef Strings. Strings cannot be changed in place, so a result can
    ''' only reach the caller by reassigning these parameters.
    ''' </summary>
    Public Sub get_BeamAs_ByID(ByVal bid As String, ByRef astop As String, ByRef asbottom As String)
        Dim r = Rows("select AsTop, AsBtm from tblRCBeamDsn where ID = @id", "@id", bid)
        If r.Count = 0 Then Return
        astop = Convert.ToString(r(0)(0)) : asbottom = Convert.ToString(r(0)(1))
    End Sub

    Public Sub get_BeamDSN_ByID(ByVal bid As String, ByRef astop As String, ByRef asbottom As String, ByRef asv As String)
        Dim r = Rows("select AsTop, AsBtm, Asv from tblRCBeamDsn where ID = @id", "@id", bid)
        If r.Count = 0 Then Return
        astop = Convert.ToString(r(0)(0)) : asbottom = Convert.ToString(r(0)(1)) : asv = Convert.ToString(r(0)(2))
    End Sub

    Public Sub get_WallBeamDSN_ByID(ByVal wbid As Object, ByRef astop As String, ByRef asbottom As String, ByRef asv As String)
        Dim r = Rows("select AsTop, AsBtm, Asv from tblRCWallBeamDsn where ID = @id", "@id", wbid)
        If r.Count = 0 Then Return
        astop = Convert.ToString(r(0)(0)) : asbottom = Convert.ToString(r(0)(1)) : asv = Convert.ToString(r(0)(2))
    End Sub

    Public Sub get_BeamCoord(ByRef j1 As List(Of String), ByRef j2 As List(Of String))
        Dim r = Rows("select " & JtCoord("Jt1") & ", " & JtCoord("Jt2") & " from tblBeam e order by e.ID")
        j1 = Col(r, 0) : j2 = Col(r, 1)
    End Sub

    Public Sub get_ColumnInfo(ByRef jt1Coord As List(Of String), ByRef jt2Coord As List(Of String), ByRef MdlFlr As List(Of String), ByRef MdlNo As List(Of String))
        Dim r = Rows("select " & JtCoord("Jt1") & ", " & JtCoord("Jt2") & ", MdlFlr, MdlNo from tblColumn e order by e.ID")
        jt1Coord = Col(r, 0) : jt2Coord = Col(r, 1) : MdlFlr = Col(r, 2) : MdlNo = Col(r, 3)
    End Sub

    Public Sub get_BeamMat(ByRef beammat As List(Of String))
        beammat = Texts("select Mat from tblBeam order by ID")
    End Sub

    Public Sub get_ColumnMat(ByRef colmat As List(Of String))
        colmat = Texts("select Mat from tblColumn order by ID")
    End Sub

    Public Sub get_ColumnJTID(ByRef jt1id As List(Of Integer), ByRef jt2id As List(Of Integer))
        Dim r = Rows("select Jt1, Jt2 from tblColumn order by ID")
        jt1id = r.Select(Function(x) Convert.ToInt32(x(0))).ToList() : jt2id = r.Select(Function(x) Convert.ToInt32(x(1))).ToList()
    End Sub

    Public Sub get_BraceJTID(ByRef jt1id As List(Of Integer), ByRef jt2id As List(Of Integer))
        Dim r = Rows("select Jt1, Jt2 from tblBrace order by ID")
        jt1id = r.Select(Function(x) Convert.ToInt32(x(0))).ToList() : jt2id = r.Select(Function(x) Convert.ToInt32(x(1))).ToList()
    End Sub

    Public Sub get_ColumnAsDsn(ByRef asx As List(Of String), ByRef asy As List(Of String), ByRef asvx As List(Of String), ByRef asvy As List(Of String))
        Dim r = Rows("select d.Asx, d.Asy, d.Asvx, d.Asvy from tblColumn c left join tblRCColDsn d on d.ID = c.ID order by c.ID")
        asx = Col(r, 0) : asy = Col(r, 1) : asvx = Col(r, 2) : asvy = Col(r, 3)
    End Sub

    ''' <summary>
    ''' SecType is the only Integer output among Strings. Callers converting the String outputs to
    ''' numbers must handle text that does not parse.
    ''' </summary>
    Public Sub get_ColumnAsDsn_ByID(ByVal cid As String, ByRef asx As String, ByRef asy As String, ByRef asvx As String, ByRef asvy As String, ByRef ZYB As String, ByRef JKB As String, ByRef SecType As Integer, ByRef asCorner As String)
        Dim r = Rows("select Asx, Asy, Asvx, Asvy, ZYB, JKB, SecType, AsCorner from tblRCColDsn where ID = @id", "@id", cid)
        If r.Count = 0 Then Return
        Dim v = r(0)
        asx = Convert.ToString(v(0)) : asy = Convert.ToString(v(1)) : asvx = Convert.ToString(v(2)) : asvy = Convert.ToString(v(3))
        ZYB = Convert.ToString(v(4)) : JKB = Convert.ToString(v(5)) : SecType = Convert.ToInt32(v(6)) : asCorner = Convert.ToString(v(7))
    End Sub

    Public Sub get_BraceDsn_ByID(ByVal cid As String, ByRef asx As String, ByRef asy As String, ByRef asvx As String, ByRef asvy As String, ByRef ZYB As String, ByRef JKB As String, ByRef SecType As Integer, ByRef asCorner As String)
        Dim r = Rows("select Asx, Asy, Asvx, Asvy, ZYB, JKB, SecType, AsCorner from tblRCBraceDsn where ID = @id", "@id", cid)
        If r.Count = 0 Then Return
        Dim v = r(0)
        asx = Convert.ToString(v(0)) : asy = Convert.ToString(v(1)) : asvx = Convert.ToString(v(2)) : asvy = Convert.ToString(v(3))
        ZYB = Convert.ToString(v(4)) : JKB = Convert.ToString(v(5)) : SecType = Convert.ToInt32(v(6)) : asCorner = Convert.ToString(v(7))
    End Sub

    Public Sub get_BraceForceEmax(ByVal braceid As String, ByRef fmax As Double)
        ' 地震工况下支撑轴力绝对值的最大值；没有地震工况内力时不改动 fmax
        Dim r = Rows("select max(abs(f.N)) from tblBraceForce f join tblLoadCase c on c.ID = f.LoadCase where c.Kind = @kind and f.ID = @id", "@kind", "EQ", "@id", braceid)
        If r.Count > 0 AndAlso Not IsDBNull(r(0)(0)) Then fmax = Convert.ToDouble(r(0)(0))
    End Sub

    Public Sub get_BraceMat(ByRef mat As List(Of String))
        mat = Texts("select Mat from tblBrace order by ID")
    End Sub

    Public Sub get_BraceCoord(ByRef coordi As List(Of String), ByRef coordj As List(Of String), ByRef lenth As List(Of Double))
        Dim r = Rows("select " & JtCoord("Jt1") & ", " & JtCoord("Jt2") & " from tblBrace e order by e.ID")
        coordi = Col(r, 0) : coordj = Col(r, 1)
        lenth = New List(Of Double)
        For i = 0 To coordi.Count - 1
            Dim p1 = coordi(i).Split(","c).Select(Function(x) Double.Parse(x, Globalization.CultureInfo.InvariantCulture)).ToArray()
            Dim p2 = coordj(i).Split(","c).Select(Function(x) Double.Parse(x, Globalization.CultureInfo.InvariantCulture)).ToArray()
            lenth.Add(Math.Sqrt((p2(0) - p1(0)) ^ 2 + (p2(1) - p1(1)) ^ 2 + (p2(2) - p1(2)) ^ 2))
        Next
    End Sub

    Public Sub get_BracePara(ByRef id As List(Of String), ByRef MdlNo As List(Of String), ByRef FlrNo As List(Of String))
        Dim r = Rows("select ID, MdlNo, MdlFlr from tblBrace order by ID")
        id = Col(r, 0) : MdlNo = Col(r, 1) : FlrNo = Col(r, 2)
    End Sub

    Public Sub get_LoadCaseID_earthquake(ByRef id As List(Of String))
        id = Texts("select ID from tblLoadCase where Kind = @kind order by ID", "@kind", "EQ")
    End Sub

    ''' <summary>
    ''' The seven input lists are ByVal, which copies only the reference: the method cannot rebind
    ''' the caller's variables, but any change to their contents would be visible to the caller.
    ''' dtlCalc_shapeval is ByRef, so the caller's variable itself may be replaced.
    ''' </summary>
    Public Sub MapSection_between_dtlCalc_and_dtlmodel(ByVal dtlCalc_modelnumber As List(Of String), ByVal dtlCalc_flrnumber As List(Of String),
                                                       ByVal dtlmodel_modelnumber As List(Of String), ByVal dtlmodel_bzc As List(Of String),
                                                       ByVal dtlmodel_shape As List(Of String),
                                                       ByVal dtlmodel_flr_bzc As List(Of String), ByRef dtlCalc_shapeval As List(Of String))
        ' 构件所在自然层（从1起）在 dtlmodel_flr_bzc 中查到标准层号，再在该标准层上按构件号找截面
        dtlCalc_shapeval = New List(Of String)
        For i = 0 To dtlCalc_modelnumber.Count - 1
            Dim flr = CInt(dtlCalc_flrnumber(i))
            Dim shapeval = ""
            If flr >= 1 AndAlso flr <= dtlmodel_flr_bzc.Count Then
                Dim bzc = dtlmodel_flr_bzc(flr - 1)
                For Each j In CType(AllIndexof(dtlmodel_modelnumber, dtlCalc_modelnumber(i)), List(Of Integer))
                    If dtlmodel_bzc(j) = bzc Then
                        shapeval = dtlmodel_shape(j)
                        Exit For
                    End If
                Next
            End If
            dtlCalc_shapeval.Add(shapeval)
        Next
    End Sub


    Public Function AllIndexof(ByVal a As List(Of String), ByVal item As String)
        Dim indexes As New List(Of Integer)
        For i = 0 To a.Count - 1
            If a(i) = item Then indexes.Add(i)
        Next
        Return indexes
    End Function

    Public Sub get_BeamInfonew(ByRef mdlno As List(Of String), ByRef flrno As List(Of String), ByRef j1coord As List(Of String), ByRef j2coord As List(Of String), ByRef id As List(Of String))
        Dim r = Rows("select MdlNo, MdlFlr, " & JtCoord("Jt1") & ", " & JtCoord("Jt2") & ", e.ID from tblBeam e order by e.ID")
        mdlno = Col(r, 0) : flrno = Col(r, 1) : j1coord = Col(r, 2) : j2coord = Col(r, 3) : id = Col(r, 4)
    End Sub

    Public Sub get_ColumnInfonew(ByRef mdlno As List(Of String), ByRef flrno As List(Of String), ByRef j1coord As List(Of String), ByRef j2coord As List(Of String), ByRef id As List(Of String))
        Dim r = Rows("select MdlNo, MdlFlr, " & JtCoord("Jt1") & ", " & JtCoord("Jt2") & ", e.ID from tblColumn e order by e.ID")
        mdlno = Col(r, 0) : flrno = Col(r, 1) : j1coord = Col(r, 2) : j2coord = Col(r, 3) : id = Col(r, 4)
    End Sub

    Public Sub get_WallInfo(ByRef ID As List(Of Integer), ByRef JtLB As List(Of String), ByRef JtRB As List(Of String), ByRef JtRT As List(Of String), ByRef JtLT As List(Of String),
                           ByRef MdlFlr As List(Of String), ByRef MdlNo As List(Of String))
        Dim r = Rows("select e.ID, " & JtCoord("JtLB") & ", " & JtCoord("JtRB") & ", " & JtCoord("JtRT") & ", " & JtCoord("JtLT") & ", MdlFlr, MdlNo from tblWallCol e order by e.ID")
        ID = r.Select(Function(x) Convert.ToInt32(x(0))).ToList()
        JtLB = Col(r, 1) : JtRB = Col(r, 2) : JtRT = Col(r, 3) : JtLT = Col(r, 4) : MdlFlr = Col(r, 5) : MdlNo = Col(r, 6)
    End Sub

    Public Sub GetAllWallID(ByRef TotID As List(Of Integer))
        TotID = Rows("select ID from tblWallCol order by ID").Select(Function(x) Convert.ToInt32(x(0))).ToList()
    End Sub

    ''' <summary>
    ''' The four corner outputs are ByRef Strings and the Boolean return is separate from them. A
    ''' caller testing only the return value still gets back whatever strings it passed in.
    ''' </summary>
    Public Function GetWallJTCoordByID(ByVal wallTotID As Integer, ByRef jtLb As String, ByRef jtRb As String, ByRef jtRt As String, ByRef jtLt As String) As Boolean
        Dim r = Rows("select " & JtCoord("JtLB") & ", " & JtCoord("JtRB") & ", " & JtCoord("JtRT") & ", " & JtCoord("JtLT") & " from tblWallCol e where e.ID = @id", "@id", wallTotID)
        If r.Count = 0 Then Return False
        jtLb = Convert.ToString(r(0)(0)) : jtRb = Convert.ToString(r(0)(1)) : jtRt = Convert.ToString(r(0)(2)) : jtLt = Convert.ToString(r(0)(3))
        Return True
    End Function

    Public Function GetWall_MdlFlr_ByTotID(ByVal TotID As Integer, ByRef mdlFlr As Integer) As Boolean
        Dim r = Rows("select MdlFlr from tblWallCol where ID = @id", "@id", TotID)
        If r.Count = 0 Then Return False
        mdlFlr = Convert.ToInt32(r(0)(0))
        Return True
    End Function

    Public Function GetWall_MdlNo_ByTotID(ByVal TotID As Integer, ByRef mdlNos As Integer) As Boolean
        Dim r = Rows("select MdlNo from tblWallCol where ID = @id", "@id", TotID)
        If r.Count = 0 Then Return False
        mdlNos = Convert.ToInt32(r(0)(0))
        Return True
    End Function

    Public Function GetWall_JTID_ByTotID(ByVal TotID As Integer, ByRef JtLB As Integer, ByRef JtRB As Integer, ByRef JtRT As Integer, ByRef JtLT As Integer) As Boolean
        Dim r = Rows("select JtLB, JtRB, JtRT, JtLT from tblWallCol where ID = @id", "@id", TotID)
        If r.Count = 0 Then Return False
        JtLB = Convert.ToInt32(r(0)(0)) : JtRB = Convert.ToInt32(r(0)(1)) : JtRT = Convert.ToInt32(r(0)(2)) : JtLT = Convert.ToInt32(r(0)(3))
        Return True
    End Function

    Public Sub Get_Wall_JTID(ByRef JtLB As List(Of Integer), ByRef JtRB As List(Of Integer), ByRef JtRT As List(Of Integer), ByRef JtLT As List(Of Integer))
        Dim r = Rows("select JtLB, JtRB, JtRT, JtLT from tblWallCol order by ID")
        JtLB = r.Select(Function(x) Convert.ToInt32(x(0))).ToList() : JtRB = r.Select(Function(x) Convert.ToInt32(x(1))).ToList()
        JtRT = r.Select(Function(x) Convert.ToInt32(x(2))).ToList() : JtLT = r.Select(Function(x) Convert.ToInt32(x(3))).ToList()
    End Sub

    Public Sub get_WallBeamInfo(ByRef ID As List(Of Integer), ByRef Jt1 As List(Of String), ByRef Jt2 As List(Of String), ByRef B As List(Of String), ByRef H As List(Of String),
                           ByRef MdlFlr As List(Of String), ByRef MdlNo As List(Of String))
        Dim r = Rows("select e.ID, " & JtCoord("Jt1") & ", " & JtCoord("Jt2") & ", B, H, MdlFlr, MdlNo from tblWallBeam e order by e.ID")
        ID = r.Select(Function(x) Convert.ToInt32(x(0))).ToList()
        Jt1 = Col(r, 1) : Jt2 = Col(r, 2) : B = Col(r, 3) : H = Col(r, 4) : MdlFlr = Col(r, 5) : MdlNo = Col(r, 6)
    End Sub


    Public Sub get_tblRCColDsnbyID(ByVal ID As Integer, ByRef AsDsnT As String, ByRef AsDsnB As String)
        Dim r = Rows("select AsDsnT, AsDsnB from tblRCColDsn where ID = @id", "@id", ID)
        If r.Count = 0 Then Return
        AsDsnT = Convert.ToString(r(0)(0)) : AsDsnB = Convert.ToString(r(0)(1))
    End Sub

    Public Sub get_tblRCWALLColDsnbyID(ByVal ID As Integer, ByRef Astotal As String, ByRef Asratio As String, ByRef ZYB As String)
        Dim r = Rows("select AsTotal, AsRatio, ZYB from tblRCWallColDsn where ID = @id", "@id", ID)
        If r.Count = 0 Then Return
        Astotal = Convert.ToString(r(0)(0)) : Asratio = Convert.ToString(r(0)(1)) : ZYB = Convert.ToString(r(0)(2))
    End Sub

    Public Sub get_tblRCBeamDsnbyID(ByVal ID As String, ByRef AsTop As String, ByRef AsBtm As String)
        Dim r = Rows("select AsTop, AsBtm from tblRCBeamDsn where ID = @id", "@id", ID)
        If r.Count = 0 Then Return
        AsTop = Convert.ToString(r(0)(0)) : AsBtm = Convert.ToString(r(0)(1))
    End Sub

    ''' <summary>
    ''' val is a ByRef String, so any result must come back by reassigning val.
    ''' </summary>
    Public Sub get_ColumnForceByID(ByVal loadKind As Integer, ByVal TotID As String, ByRef val As String)
        Dim r = Rows("select Force from tblColForce where ID = @id and LoadCase = @lc", "@id", TotID, "@lc", loadKind)
        If r.Count = 0 Then Return
        val = Convert.ToString(r(0)(0))
    End Sub

    ''' <summary>
    ''' Force kinds of one section position in a force text: N, Vx, Vy, T, Mx, My.
    ''' </summary>
    Private Const ForceKindCount As Integer = 6

    ''' <summary>
    ''' The rows of a query on dtlCalculate.db3, each as its column values; parameters are given as
    ''' name, value, name, value... No rows when the database is missing.
    ''' </summary>
    Private Function Rows(sql As String, ParamArray nameValues As Object()) As List(Of Object())
        Dim result As New List(Of Object())
        If Not checkdtlCalcExist() Then Return result
        Dim conn = OpenDB()
        conn.Open()
        Try
            result = SQLGeneral.QueryRows(conn, sql, nameValues)
        Finally
            CloseDB(conn)
        End Try
        Return result
    End Function

    Private Function Texts(sql As String, ParamArray nameValues As Object()) As List(Of String)
        Return Col(Rows(sql, nameValues), 0)
    End Function

    ''' <summary>
    ''' SQL for the coordinate text "x,y,z" of the joint whose ID is in column jtColumn of the
    ''' element row e.
    ''' </summary>
    Private Shared Function JtCoord(jtColumn As String) As String
        Return "(select X || ',' || Y || ',' || Z from tblJoint where tblJoint.ID = e." & jtColumn & ")"
    End Function

    Public Function getForceByVal(ByVal val As String, ByVal postion As Integer, ByVal forceKindIndex As Integer) As Double
        ' val 为 "N,Vx,Vy,T,Mx,My" 按截面位置依次排列
        Dim parts = val.Split(","c)
        Return Double.Parse(parts(postion * ForceKindCount + forceKindIndex), Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
End Namespace
