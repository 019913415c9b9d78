Imports System.Data.SQLite

Namespace yjk_sql
Partial Public Class BS_YJK_SQL_dsnModel
    Inherits BS_YJK_sql_base

    ''' <summary>
    ''' Each getter in this class takes a member's TotID and reports only through ByRef parameters.
    ''' As written, the body assigns none of them, so every argument comes back holding the value
    ''' the caller passed in.
    ''' </summary>
    Public Sub getColumnJYB(ByVal TotID As Integer, ByRef JYB As Double, ByRef JYBMax As Double)
    End Sub
    Public Sub getColumnKZDJ(ByVal TotID As Integer, ByRef KZDJ As Integer, ByRef KZDJGZ As Integer)
    End Sub

    Public Sub getCoLumnInf(ByVal TotID As Integer, ByRef JKB As Double, ByRef ShearCapacityX As Double, ByRef ShearCapacityY As Double, ByRef ZYB As Double)
    End Sub
    Public Sub getKZXN_Column(ByVal TotID As Integer, ByRef ZZZJM As Integer, ByRef ZZXJM As Integer, ByRef DZZJM As Integer, ByRef DZXJM As Integer)
    End Sub
    Public Sub getAs_Column(ByVal TotID As Integer, ByRef AsX As Double, ByRef AsY As Double, ByRef AsCorner As Double, ByRef AsVX As Double, ByRef AsVY As Double, ByRef MinAsVRatio As Double)

    End Sub

    Public Sub getBeamKZDJ(ByVal TotID As Integer, ByRef KZDJ As Integer, ByRef KZDJGZ As Integer)
    End Sub

    Public Sub getBeamJYB(ByVal TotID As Integer, ByRef JYB As Double, ByRef JYBMax As Double)
    End Sub
    ''' <summary>
    ''' The four Double outputs are ByRef value types, so the caller sees them only if the method
    ''' writes directly to those parameters. A local copy would not reach the caller.
    ''' </summary>
    Public Sub getBeamDsn_Con(ByVal TotID As Integer, ByRef UpAsRatio As Double, ByRef DwAsRatio As Double, ByRef AsVTRatio As Double, ByRef XI As Double)

    End Sub
    Public Sub getKZXN_Beam(ByVal TotID As Integer, ByRef ZZZJM As Integer, ByRef ZZXJM As Integer, ByRef DZZJM As Integer, ByRef DZXJM As Integer)
    End Sub

    Public Sub getBraceKZDJ(ByVal TotID As Integer, ByRef KZDJ As Integer, ByRef KZDJGZ As Integer)
    End Sub
    Public Sub getBraceInf(ByVal TotID As Integer, ByRef ZYB As Double, ByRef ZYB_ZH As Double, ByRef JKB As Double, ByRef ShearCapacityX As Double, ByRef ShearCapacityY As Double)
    End Sub
    Public Sub getKZXN_Brace(ByVal TotID As Integer, ByRef ZZZJM As Integer, ByRef ZZXJM As Integer, ByRef DZZJM As Integer, ByRef DZXJM As Integer)
    End Sub

    Public Sub getWallColKZDJ(ByVal TotID As Integer, ByRef KZDJ As Integer, ByRef KZDJGZ As Integer)

    End Sub

    Public Sub getWallJYB(ByVal TotID As Integer, ByRef JYB As Double, ByRef JYBMax As Double)
    End Sub

    Public Sub getWallInf(ByVal TotID As Integer, ByRef ZYB As Double, ByRef ZYB_ZH As Double, ByRef JKB As Double, ByRef ShearCapacityX As Double, ByRef ShearCapacityY As Double)
    End Sub

    Public Sub getWalldsn_Con(ByVal TotID As Integer, ByRef AsH As Double, ByRef AsS As Double, ByRef AsE As Double)

    End Sub


    Public Sub getKZXN_WallColu(ByVal TotID As Integer, ByRef ZZZJM As Integer, ByRef ZZXJM As Integer, ByRef DZZJM As Integer, ByRef DZXJM As Integer)
    End Sub
    Public Sub getKZXN_WallBeam(ByVal TotID As Integer, ByRef ZZZJM As Integer, ByRef ZZXJM As Integer, ByRef DZZJM As Integer, ByRef DZXJM As Integer)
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

    End Sub
    Public Sub getColDsn_Steel(ByVal TotID As Integer, ByRef Stren As Double, ByRef FStren As Double, ByRef VStren As Double, ByRef FVStren As Double, ByRef XSta As Double, ByRef FXSta As Double, ByRef YSta As Double, ByRef FYSta As Double)

    End Sub

    ''' <summary>
    ''' If a caller leaves out TowNo, the compiler passes 1 in its place. JGTX is still reported
    ''' only through the ByRef parameter.
    ''' </summary>
    Public Sub getJGTX(ByRef JGTX As Integer, Optional ByVal TowNo As Integer = 1)

    End Sub

    ''' <summary>
    ''' The List parameters are ByRef, so the method may replace the caller's list object itself
    ''' rather than only fill it. Code that keeps another reference to the old list would not see
    ''' the replacement. PeriodRatio and the other scalars come back the same way as single Doubles.
    ''' </summary>
    Public Sub getPeriod(ByVal Model As BS_YJK_Enum.ModelKind, ByRef Period As List(Of Double), ByRef PDXSInfo As List(Of String),
                         ByRef NZXS As List(Of Double), ByRef PeriodRatio As Double, ByRef _1stNz As Double, ByRef _1stPD As Double, ByRef parMx As Double, ByRef parMy As Double)

    End Sub

    ''' <summary>
    ''' Dead and Live are ByRef lists, so the caller's variables may be rebound to new lists.
    ''' Callers should therefore read them only after the call returns.
    ''' </summary>
    Public Sub getMass(ByRef Dead As List(Of Double), ByRef Live As List(Of Double))

    End Sub

    Public Sub getJZB(ByRef xlist As List(Of Double), ByRef ylist As List(Of Double))
    End Sub

    ''' <summary>
    ''' If selIndex is left out, it defaults to 1. The four force lists follow the same ByRef
    ''' rebinding rule as the other list outputs.
    ''' </summary>
    Public Sub getSeisForce(ByRef Vx As List(Of Double), ByRef Vy As List(Of Double), ByRef Fx As List(Of Double), ByRef Fy As List(Of Double), Optional ByVal selIndex As Integer = 1)
    End Sub

    Public Sub getRat(ByRef Ratx As List(Of Double), ByRef Raty As List(Of Double), ByRef Ratx1 As List(Of Double), ByRef Raty1 As List(Of Double), ByRef Ratx2 As List(Of Double), ByRef Raty2 As List(Of Double))

    End Sub

    ''' <summary>
    ''' Xlist and Ylist are lists of strings, while RatioX and RatioY are Doubles. Callers pairing
    ''' them by index rely on all four being filled to the same length.
    ''' </summary>
    Public Sub getShearCapacity(ByRef Xlist As List(Of String), ByRef Ylist As List(Of String), ByRef RatioX As List(Of Double), ByRef RatioY As List(Of Double))
    End Sub

    Public Sub getGZB(ByRef SeisX As List(Of Double), ByRef SeisY As List(Of Double), ByRef WindX As List(Of Double), ByRef WindY As List(Of Double))
    End Sub

    Public Sub getFlrAssembly(ByRef Level As List(Of Double), ByRef Height As List(Of Double), ByRef Top As List(Of Double), ByRef stdFlrID As List(Of Integer))
    End Sub

End Class
End Namespace
