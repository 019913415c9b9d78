Imports System.Data.SQLite

Namespace yjk_sql
Partial Public Class BS_YJK_SQL_dsnModel
    Inherits BS_YJK_sql_base

    ''' <summary>
    ''' Each getter in this class takes a member's TotID and reports only through ByRef parameters.
    ''' When the database or the member's row is missing, the body assigns none of them, so every
    ''' argument comes back holding the value the caller passed in.
    ''' </summary>
    Public Sub getColumnJYB(ByVal TotID As Integer, ByRef JYB As Double, ByRef JYBMax As Double)
        Dim r = RowByTotID("dsnColumn", TotID, "JYB", "JYBMax")
        If r Is Nothing Then Return
        JYB = ToDouble(r(0)) : JYBMax = ToDouble(r(1))
    End Sub
    Public Sub getColumnKZDJ(ByVal TotID As Integer, ByRef KZDJ As Integer, ByRef KZDJGZ As Integer)
        Dim r = RowByTotID("dsnColumn", TotID, "KZDJ", "KZDJGZ")
        If r Is Nothing Then Return
        KZDJ = CInt(ToDouble(r(0))) : KZDJGZ = CInt(ToDouble(r(1)))
    End Sub

    Public Sub getCoLumnInf(ByVal TotID As Integer, ByRef JKB As Double, ByRef ShearCapacityX As Double, ByRef ShearCapacityY As Double, ByRef ZYB As Double)
        Dim r = RowByTotID("dsnColumn", TotID, "JKB", "ShearCapacityX", "ShearCapacityY", "ZYB")
        If r Is Nothing Then Return
        JKB = ToDouble(r(0)) : ShearCapacityX = ToDouble(r(1)) : ShearCapacityY = ToDouble(r(2)) : ZYB = ToDouble(r(3))
    End Sub
    Public Sub getKZXN_Column(ByVal TotID As Integer, ByRef ZZZJM As Integer, ByRef ZZXJM As Integer, ByRef DZZJM As Integer, ByRef DZXJM As Integer)
        KZXN("dsnColumn", TotID, ZZZJM, ZZXJM, DZZJM, DZXJM)
    End Sub
    Public Sub getAs_Column(ByVal TotID As Integer, ByRef AsX As Double, ByRef AsY As Double, ByRef AsCorner As Double, ByRef AsVX As Double, ByRef AsVY As Double, ByRef MinAsVRatio As Double)
        Dim r = RowByTotID("dsnColumn", TotID, "AsX", "AsY", "AsCorner", "AsVX", "AsVY", "MinAsVRatio")
        If r Is Nothing Then Return
        AsX = ToDouble(r(0)) : AsY = ToDouble(r(1)) : AsCorner = ToDouble(r(2)) : AsVX = ToDouble(r(3)) : AsVY = ToDouble(r(4)) : MinAsVRatio = ToDouble(r(5))
    End Sub

    Public Sub getBeamKZDJ(ByVal TotID As Integer, ByRef KZDJ As Integer, ByRef KZDJGZ As Integer)
        Dim r = RowByTotID("dsnBeam", TotID, "KZDJ", "KZDJGZ")
        If r Is Nothing Then Return
        KZDJ = CInt(ToDouble(r(0))) : KZDJGZ = CInt(ToDouble(r(1)))
    End Sub

    Public Sub getBeamJYB(ByVal TotID As Integer, ByRef JYB As Double, ByRef JYBMax As Double)
        Dim r = RowByTotID("dsnBeam", TotID, "JYB", "JYBMax")
        If r Is Nothing Then Return
        JYB = ToDouble(r(0)) : JYBMax = ToDouble(r(1))
    End Sub
    ''' <summary>
    ''' The four Double outputs are ByRef value types, so the caller sees them only if the method
    ''' writes directly to those parameters. A local copy would not reach the caller.
    ''' </summary>
    Public Sub getBeamDsn_Con(ByVal TotID As Integer, ByRef UpAsRatio As Double, ByRef DwAsRatio As Double, ByRef AsVTRatio As Double, ByRef XI As Double)
        Dim r = RowByTotID("dsnBeam", TotID, "UpAsRatio", "DwAsRatio", "AsVTRatio", "XI")
        If r Is Nothing Then Return
        UpAsRatio = ToDouble(r(0)) : DwAsRatio = ToDouble(r(1)) : AsVTRatio = ToDouble(r(2)) : XI = ToDouble(r(3))
    End Sub
    Public Sub getKZXN_Beam(ByVal TotID As Integer, ByRef ZZZJM As Integer, ByRef ZZXJM As Integer, ByRef DZZJM As Integer, ByRef DZXJM As Integer)
        KZXN("dsnBeam", TotID, ZZZJM, ZZXJM, DZZJM, DZXJM)
    End Sub

    Public Sub getBraceKZDJ(ByVal TotID As Integer, ByRef KZDJ As Integer, ByRef KZDJGZ As Integer)
        Dim r = RowByTotID("dsnBrace", TotID, "KZDJ", "KZDJGZ")
        If r Is Nothing Then Return
        KZDJ = CInt(ToDouble(r(0))) : KZDJGZ = CInt(ToDouble(r(1)))
    End Sub
    Public Sub getBraceInf(ByVal TotID As Integer, ByRef ZYB As Double, ByRef ZYB_ZH As Double, ByRef JKB As Double, ByRef ShearCapacityX As Double, ByRef ShearCapacityY As Double)
        Dim r = RowByTotID("dsnBrace", TotID, "ZYB", "ZYB_ZH", "JKB", "ShearCapacityX", "ShearCapacityY")
        If r Is Nothing Then Return
        ZYB = ToDouble(r(0)) : ZYB_ZH = ToDouble(r(1)) : JKB = ToDouble(r(2)) : ShearCapacityX = ToDouble(r(3)) : ShearCapacityY = ToDouble(r(4))
    End Sub
    Public Sub getKZXN_Brace(ByVal TotID As Integer, ByRef ZZZJM As Integer, ByRef ZZXJM As Integer, ByRef DZZJM As Integer, ByRef DZXJM As Integer)
        KZXN("dsnBrace", TotID, ZZZJM, ZZXJM, DZZJM, DZXJM)
    End Sub

    Public Sub getWallColKZDJ(ByVal TotID As Integer, ByRef KZDJ As Integer, ByRef KZDJGZ As Integer)
        Dim r = RowByTotID("dsnWallCol", TotID, "KZDJ", "KZDJGZ")
        If r Is Nothing Then Return
        KZDJ = CInt(ToDouble(r(0))) : KZDJGZ = CInt(ToDouble(r(1)))
    End Sub

    Public Sub getWallJYB(ByVal TotID As Integer, ByRef JYB As Double, ByRef JYBMax As Double)
        Dim r = RowByTotID("dsnWallCol", TotID, "JYB", "JYBMax")
        If r Is Nothing Then Return
        JYB = ToDouble(r(0)) : JYBMax = ToDouble(r(1))
    End Sub

    Public Sub getWallInf(ByVal TotID As Integer, ByRef ZYB As Double, ByRef ZYB_ZH As Double, ByRef JKB As Double, ByRef ShearCapacityX As Double, ByRef ShearCapacityY As Double)
        Dim r = RowByTotID("dsnWallCol", TotID, "ZYB", "ZYB_ZH", "JKB", "ShearCapacityX", "ShearCapacityY")
        If r Is Nothing Then Return
        ZYB = ToDouble(r(0)) : ZYB_ZH = ToDouble(r(1)) : JKB = ToDouble(r(2)) : ShearCapacityX = ToDouble(r(3)) : ShearCapacityY = ToDouble(r(4))
    End Sub

    Public Sub getWalldsn_Con(ByVal TotID As Integer, ByRef AsH As Double, ByRef AsS As Double, ByRef AsE As Double)
        Dim r = RowByTotID("dsnWallCol", TotID, "AsH", "AsS", "AsE")
        If r Is Nothing Then Return
        AsH = ToDouble(r(0)) : AsS = ToDouble(r(1)) : AsE = ToDouble(r(2))
    End Sub


    Public Sub getKZXN_WallColu(ByVal TotID As Integer, ByRef ZZZJM As Integer, ByRef ZZXJM As Integer, ByRef DZZJM As Integer, ByRef DZXJM As Integer)
        KZXN("dsnWallCol", TotID, ZZZJM, ZZXJM, DZZJM, DZXJM)
    End Sub
    Public Sub getKZXN_WallBeam(ByVal TotID As Integer, ByRef ZZZJM As Integer, ByRef ZZXJM As Integer, ByRef DZZJM As Integer, ByRef DZXJM As Integer)
        KZXN("dsnWallBeam", TotID, ZZZJM, ZZXJM, DZZJM, DZXJM)
    End Sub

    ''' <summary>
    ''' The fourteen outputs are independent ByRef Doubles, so the order of arguments at the call
    ''' site must match this signature exactly. Any two outputs swapped by position would compile
    ''' without a warning.
    ''' </summary>
    Public Sub getBeamDsn_Steel(ByVal TotID As Integer, ByRef UpMStrenP As Double, ByRef UpFMStrenP As Double, ByRef UpMStrenT As Double,
                                ByRef UpFMStrenT As Double, ByRef DwMStrenP As Double, ByRef DwFMStrenP As Double, ByRef DwMStrenT As Double,
                                ByRef DwFMStrenT As Double, ByRef UpMSta As Double, ByRef UpFMSta As Double, ByRef DwMSta As Double,
                                ByRef DwFMSta As Double, ByRef VStren As Double, ByRef FVStren As Double)
        Dim r = RowByTotID("dsnBeam", TotID, "UpMStrenP", "UpFMStrenP", "UpMStrenT", "UpFMStrenT", "DwMStrenP", "DwFMStrenP", "DwMStrenT", "DwFMStrenT",
                           "UpMSta", "UpFMSta", "DwMSta", "DwFMSta", "VStren", "FVStren")
        If r Is Nothing Then Return
        UpMStrenP = ToDouble(r(0)) : UpFMStrenP = ToDouble(r(1)) : UpMStrenT = ToDouble(r(2)) : UpFMStrenT = ToDouble(r(3))
        DwMStrenP = ToDouble(r(4)) : DwFMStrenP = ToDouble(r(5)) : DwMStrenT = ToDouble(r(6)) : DwFMStrenT = ToDouble(r(7))
        UpMSta = ToDouble(r(8)) : UpFMSta = ToDouble(r(9)) : DwMSta = ToDouble(r(10)) : DwFMSta = ToDouble(r(11))
        VStren = ToDouble(r(12)) : FVStren = ToDouble(r(13))
    End Sub
    Public Sub getColDsn_Steel(ByVal TotID As Integer, ByRef Stren As Double, ByRef FStren As Double, ByRef VStren As Double, ByRef FVStren As Double, ByRef XSta As Double, ByRef FXSta As Double, ByRef YSta As Double, ByRef FYSta As Double)
        Dim r = RowByTotID("dsnColumn", TotID, "Stren", "FStren", "VStren", "FVStren", "XSta", "FXSta", "YSta", "FYSta")
        If r Is Nothing Then Return
        Stren = ToDouble(r(0)) : FStren = ToDouble(r(1)) : VStren = ToDouble(r(2)) : FVStren = ToDouble(r(3))
        XSta = ToDouble(r(4)) : FXSta = ToDouble(r(5)) : YSta = ToDouble(r(6)) : FYSta = ToDouble(r(7))
    End Sub

    ''' <summary>
    ''' If a caller leaves out TowNo, the compiler passes 1 in its place. JGTX is still reported
    ''' only through the ByRef parameter.
    ''' </summary>
    Public Sub getJGTX(ByRef JGTX As Integer, Optional ByVal TowNo As Integer = 1)
        Dim rows = QueryRows("select JGTX from dsnTower where TowNo = @t", "@t", TowNo)
        If rows.Count > 0 Then JGTX = CInt(ToDouble(rows(0)(0)))
    End Sub

    ''' <summary>
    ''' The List parameters are ByRef, so the method may replace the caller's list object itself
    ''' rather than only fill it. Code that keeps another reference to the old list would not see
    ''' the replacement. PeriodRatio and the other scalars come back the same way as single Doubles.
    ''' </summary>
    Public Sub getPeriod(ByVal Model As BS_YJK_Enum.ModelKind, ByRef Period As List(Of Double), ByRef PDXSInfo As List(Of String),
                         ByRef NZXS As List(Of Double), ByRef PeriodRatio As Double, ByRef _1stNz As Double, ByRef _1stPD As Double, ByRef parMx As Double, ByRef parMy As Double)
        Dim rows = QueryRows("select Period, PDXS, NZXS, MassX, MassY from dsnPeriod where ModelKind = @m order by ModeNo", "@m", CInt(Model))
        Period = rows.Select(Function(r) ToDouble(r(0))).ToList()
        PDXSInfo = rows.Select(Function(r) Convert.ToString(r(1))).ToList()
        NZXS = rows.Select(Function(r) ToDouble(r(2))).ToList()
        ' 第一扭转周期：扭转系数大于0.5的第一个振型；第一平动周期：其余振型中的第一个
        Dim iNz = NZXS.FindIndex(Function(x) x > 0.5)
        Dim iPd = NZXS.FindIndex(Function(x) x <= 0.5)
        _1stNz = If(iNz >= 0, Period(iNz), 0)
        _1stPD = If(iPd >= 0, Period(iPd), 0)
        PeriodRatio = If(_1stPD > 0, _1stNz / _1stPD, 0)
        ' 有效质量系数：各振型参与质量之和
        parMx = rows.Sum(Function(r) ToDouble(r(3)))
        parMy = rows.Sum(Function(r) ToDouble(r(4)))
    End Sub

    ''' <summary>
    ''' Dead and Live are ByRef lists, so the caller's variables may be rebound to new lists.
    ''' Callers should therefore read them only after the call returns.
    ''' </summary>
    Public Sub getMass(ByRef Dead As List(Of Double), ByRef Live As List(Of Double))
        Dead = FloorColumn("Dead")
        Live = FloorColumn("Live")
    End Sub

    Public Sub getJZB(ByRef xlist As List(Of Double), ByRef ylist As List(Of Double))
        xlist = FloorColumn("JZBX")
        ylist = FloorColumn("JZBY")
    End Sub

    ''' <summary>
    ''' If selIndex is left out, it defaults to 1. The four force lists follow the same ByRef
    ''' rebinding rule as the other list outputs.
    ''' </summary>
    Public Sub getSeisForce(ByRef Vx As List(Of Double), ByRef Vy As List(Of Double), ByRef Fx As List(Of Double), ByRef Fy As List(Of Double), Optional ByVal selIndex As Integer = 1)
        Dim rows = QueryRows("select Vx, Vy, Fx, Fy from dsnSeisForce where CaseNo = @c order by FlrNo", "@c", selIndex)
        Vx = rows.Select(Function(r) ToDouble(r(0))).ToList()
        Vy = rows.Select(Function(r) ToDouble(r(1))).ToList()
        Fx = rows.Select(Function(r) ToDouble(r(2))).ToList()
        Fy = rows.Select(Function(r) ToDouble(r(3))).ToList()
    End Sub

    Public Sub getRat(ByRef Ratx As List(Of Double), ByRef Raty As List(Of Double), ByRef Ratx1 As List(Of Double), ByRef Raty1 As List(Of Double), ByRef Ratx2 As List(Of Double), ByRef Raty2 As List(Of Double))
        Ratx = FloorColumn("Ratx") : Raty = FloorColumn("Raty")
        Ratx1 = FloorColumn("Ratx1") : Raty1 = FloorColumn("Raty1")
        Ratx2 = FloorColumn("Ratx2") : Raty2 = FloorColumn("Raty2")
    End Sub

    ''' <summary>
    ''' Xlist and Ylist are lists of strings, while RatioX and RatioY are Doubles. Callers pairing
    ''' them by index rely on all four being filled to the same length.
    ''' </summary>
    Public Sub getShearCapacity(ByRef Xlist As List(Of String), ByRef Ylist As List(Of String), ByRef RatioX As List(Of Double), ByRef RatioY As List(Of Double))
        Dim rows = QueryRows("select ShearCapX, ShearCapY from dsnFloor order by FlrNo")
        Xlist = rows.Select(Function(r) Convert.ToString(r(0))).ToList()
        Ylist = rows.Select(Function(r) Convert.ToString(r(1))).ToList()
        RatioX = FloorColumn("ShearRatioX")
        RatioY = FloorColumn("ShearRatioY")
    End Sub

    Public Sub getGZB(ByRef SeisX As List(Of Double), ByRef SeisY As List(Of Double), ByRef WindX As List(Of Double), ByRef WindY As List(Of Double))
        SeisX = FloorColumn("GZBSeisX") : SeisY = FloorColumn("GZBSeisY")
        WindX = FloorColumn("GZBWindX") : WindY = FloorColumn("GZBWindY")
    End Sub

    ''' <summary>
    ''' The four control counts (ZZZJM, ZZXJM, DZZJM, DZXJM) of the member TotID in table.
    ''' </summary>
    Private Sub KZXN(table As String, TotID As Integer, ByRef ZZZJM As Integer, ByRef ZZXJM As Integer, ByRef DZZJM As Integer, ByRef DZXJM As Integer)
        Dim r = RowByTotID(table, TotID, "ZZZJM", "ZZXJM", "DZZJM", "DZXJM")
        If r Is Nothing Then Return
        ZZZJM = CInt(ToDouble(r(0))) : ZZXJM = CInt(ToDouble(r(1))) : DZZJM = CInt(ToDouble(r(2))) : DZXJM = CInt(ToDouble(r(3)))
    End Sub

    Public Sub getFlrAssembly(ByRef Level As List(Of Double), ByRef Height As List(Of Double), ByRef Top As List(Of Double), ByRef stdFlrID As List(Of Integer))
        Level = FloorColumn("Level")
        Height = FloorColumn("Height")
        Top = FloorColumn("Top")
        stdFlrID = FloorColumn("StdFlrID").Select(Function(x) CInt(x)).ToList()
    End Sub

End Class
End Namespace
