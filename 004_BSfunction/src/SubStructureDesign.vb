''' <summary>
''' Holds reinforced-concrete material tables keyed by a grade string (GB50010-2010 4.1 and 4.2,
''' concrete "C15" to "C80", rebar "HPB300", "HRB335", "HRB400", "HRB500"; strengths in N/mm2) and
''' offers beam bending, beam shear and column shear checks to GB50010 that report through a Boolean
''' result (True: the check passes) and ByRef outputs. Forces are in N, lengths in mm.
''' </summary>
Public Class SubStructureDesign
    '定义一个公共类成员
    '材料参数
    Public Conc_fcu As Dictionary(Of String, Double)  '立方体抗压强度
    ''' <summary>
    ''' Indexing any of these tables with a grade string it does not hold throws
    ''' KeyNotFoundException.
    ''' </summary>
    Public Conc_fuck As Dictionary(Of String, Double)  '轴心抗压强度标准值
    Public Conc_ftk As Dictionary(Of String, Double)  '轴心抗拉强度标准值
    Public Conc_fc As Dictionary(Of String, Double)  '轴心抗压强度设计值
    Public Conc_ft As Dictionary(Of String, Double)  '轴心抗拉强度设计值
    Public Conc_ftu As Dictionary(Of String, Double)  '极限抗拉强度

    Public Rebar_fst As Dictionary(Of String, Double)  '钢筋强度标准值
    Public Rebar_fy As Dictionary(Of String, Double)  '钢筋抗拉强度设计值
    Public Rebar_Es As Dictionary(Of String, Double)  '钢筋弹性模量
    ''' <summary>
    ''' βc (6.3.1), β1 and α1 (6.2.6) by concrete grade.
    ''' </summary>
    Public Beta_C As Dictionary(Of String, Double)
    Public Beta1 As Dictionary(Of String, Double)
    Public Alpha1 As Dictionary(Of String, Double)

    ''' <summary>
    ''' 混凝土等级（抗弯验算用）
    ''' </summary>
    Public Property ConcLevel As String

    Public Sub New()
        Dim grades = {15, 20, 25, 30, 35, 40, 45, 50, 55, 60, 65, 70, 75, 80}
        Dim fck = {10.0, 13.4, 16.7, 20.1, 23.4, 26.8, 29.6, 32.4, 35.5, 38.5, 41.5, 44.5, 47.4, 50.2}
        Dim ftk = {1.27, 1.54, 1.78, 2.01, 2.2, 2.39, 2.51, 2.64, 2.74, 2.85, 2.93, 2.99, 3.05, 3.11}
        Dim fc = {7.2, 9.6, 11.9, 14.3, 16.7, 19.1, 21.1, 23.1, 25.3, 27.5, 29.7, 31.8, 33.8, 35.9}
        Dim ft = {0.91, 1.1, 1.27, 1.43, 1.57, 1.71, 1.8, 1.89, 1.96, 2.04, 2.09, 2.14, 2.18, 2.22}
        Conc_fcu = New Dictionary(Of String, Double) : Conc_fuck = New Dictionary(Of String, Double) : Conc_ftk = New Dictionary(Of String, Double)
        Conc_fc = New Dictionary(Of String, Double) : Conc_ft = New Dictionary(Of String, Double)
        Beta_C = New Dictionary(Of String, Double) : Beta1 = New Dictionary(Of String, Double) : Alpha1 = New Dictionary(Of String, Double)
        For i = 0 To grades.Length - 1
            Dim g = "C" & grades(i)
            Dim over50 = Math.Max(0, grades(i) - 50) / 30 '超过C50时在C50与C80之间线性插值
            Conc_fcu(g) = grades(i) : Conc_fuck(g) = fck(i) : Conc_ftk(g) = ftk(i) : Conc_fc(g) = fc(i) : Conc_ft(g) = ft(i)
            Beta_C(g) = 1.0 - 0.2 * over50
            Beta1(g) = 0.8 - 0.06 * over50
            Alpha1(g) = 1.0 - 0.06 * over50
        Next
        Rebar_fst = New Dictionary(Of String, Double) From {{"HPB300", 300}, {"HRB335", 335}, {"HRB400", 400}, {"HRB500", 500}}
        Rebar_fy = New Dictionary(Of String, Double) From {{"HPB300", 270}, {"HRB335", 300}, {"HRB400", 360}, {"HRB500", 435}}
        Rebar_Es = New Dictionary(Of String, Double) From {{"HPB300", 210000.0}, {"HRB335", 200000.0}, {"HRB400", 200000.0}, {"HRB500", 200000.0}}
    End Sub
    '梁截面验算
    ''' <summary>
    ''' 梁截面强度验算，确定受弯构件的配筋数量
    ''' 单筋矩形截面（GB50010 6.2.10），混凝土等级取 ConcLevel；ξ>ξb 时返回 False
    ''' </summary>
    ''' <param name="M">单位 N*m,</param>
    ''' <param name="rebarLevel">普通钢筋等级 HRB 400级 HRB435 等</param>
    ''' <param name="as1">单位 毫米</param>
    ''' <param name="as2">混凝土净保护层厚度 单位 毫米</param>
    ''' <param name="calcAs">计算配筋面积</param>
    ''' <param name="rous">计算最小配筋率</param>
    ''' <param name="Info">信息包括验算结果与计算过程</param>
    ''' <param name="type">计算类型 type=1:地震组合，type=2：设计组合，type=3，耐久性组合</param>
    Public Function CheckBeam抗弯验算(ByVal M As Double, ByVal V As Double, ByVal rebarLevel As String, ByVal as1 As Double, ByVal as2 As Double, ByVal b As Double, ByVal h As Double, ByRef calcAs As Double, ByRef rous As Double, ByRef Info As String, Optional type As Integer = 1) As Boolean
        Dim fc = Conc_fc(ConcLevel)
        Dim ft = Conc_ft(ConcLevel)
        Dim fy = Rebar_fy(rebarLevel)
        Dim h0 = h - as1
        Dim gamaRE = If(type = 1, 0.75, 1.0) '地震组合受弯 γRE=0.75
        Dim ecu = Math.Min(0.0033, 0.0033 - (Conc_fcu(ConcLevel) - 50) * 0.00001)
        Dim xib = Beta1(ConcLevel) / (1 + fy / (Rebar_Es(rebarLevel) * ecu))
        Dim alphas = gamaRE * Math.Abs(M) * 1000 / (Alpha1(ConcLevel) * fc * b * h0 * h0)
        Dim xi = 1 - Math.Sqrt(1 - 2 * alphas)
        rous = Math.Max(0.002, 0.45 * ft / fy) '最小配筋率 8.5.1
        Info = String.Format("h0={0}mm, αs={1:0.####}, ξ={2:0.####}, ξb={3:0.####}, ρmin={4:0.#####}", h0, alphas, xi, xib, rous)
        If Double.IsNaN(xi) OrElse xi > xib Then
            Info &= ", ξ>ξb，截面不足"
            Return False
        End If
        calcAs = Math.Max(Alpha1(ConcLevel) * fc * b * xi * h0 / fy, rous * b * h)
        Info &= String.Format(", As={0:0.#}mm2", calcAs)
        Return True
    End Function
    ''' <summary>
    ''' 梁截面强度验算，确定受弯构件的配筋数量
    ''' </summary>
    ''' <param name="concLevel">混凝土等级</param>
    ''' <param name="rebarLevel">普通钢筋等级 HRB 400级 HRB435 等</param>
    ''' <param name="L">计算跨度,单位 mm</param>
    ''' <param name="h">梁截面高度</param>
    ''' <param name="b">梁截面宽度</param>
    ''' <param name="type">计算类型 type=1:地震组合，type=2：设计组合，type=3，耐久性组合</param>
    ''' <param name="D">箍筋直径，单位 毫米；s 箍筋间距，n 箍筋肢数，V 剪力设计值，单位 N</param>
    Public Function CheckBeam抗剪验算(ByVal concLevel As String, ByVal rebarLevel As String, ByVal L As Double, ByVal h As Double, ByVal b As Double, ByVal as1 As Double, ByVal V As Double, ByVal D As Double, ByVal s As Double, ByVal n As Integer, ByRef info As String, ByRef 抗剪截面 As Boolean, ByRef 抗剪承载力 As Boolean, Optional gamaRE As Double = 0.85, Optional type As Integer = 1) As Boolean

        Dim fc = Conc_fc(concLevel)
        Dim ft = Conc_ft(concLevel)
        Dim fyv = Math.Min(Rebar_fy(rebarLevel), 360) '箍筋 fyv 不大于 360 (4.2.3)
        Dim h0 = h - as1
        Dim Asv = n * Math.PI * D * D / 4
        Dim Vsec, Vcap As Double
        If type = 1 Then
            '地震组合 11.3.3、11.3.4
            Vsec = If(L / h > 2.5, 0.2, 0.15) * Beta_C(concLevel) * fc * b * h0 / gamaRE
            Vcap = (0.6 * 0.7 * ft * b * h0 + fyv * Asv / s * h0) / gamaRE
        Else
            '6.3.1、6.3.4
            Dim k = If(h0 / b <= 4, 0.25, If(h0 / b >= 6, 0.2, 0.25 - 0.025 * (h0 / b - 4)))
            Vsec = k * Beta_C(concLevel) * fc * b * h0
            Vcap = 0.7 * ft * b * h0 + fyv * Asv / s * h0
        End If
        抗剪截面 = V <= Vsec
        抗剪承载力 = V <= Vcap
        info = String.Format("V={0:0}N, 截面限值={1:0}N{2}, 受剪承载力={3:0}N{4}", V, Vsec, If(抗剪截面, "", " 不满足"), Vcap, If(抗剪承载力, "", " 不满足"))
        Return 抗剪截面 AndAlso 抗剪承载力
    End Function
    '柱截面验算（GB50010 11.4.6、11.4.7、11.4.8）
    ''' <param name="Vu">剪力设计值，单位N</param>
    ''' <param name="Nu">轴向压力设计值,单位N</param>
    ''' <param name="Mu">压弯受力设计值，单位 N*mm（剪跨比 λ=Mu/(Vu*h0)，取 1 到 3）</param>
    ''' <param name="concLevel">混凝土等级</param>
    ''' <param name="rebarLevel">钢筋等级</param>
    ''' <param name="D">箍筋直径，单位 毫米</param>
    ''' <param name="s">箍筋间距</param>
    ''' <param name="n">柱内箍筋肢数</param>
    ''' <param name="b">柱宽度</param>
    ''' <param name="h">柱高度</param>
    ''' <param name="gamaRE">柱抗震调整系数，默认为0.85</param>
    ''' <param name="type">抗震等级,默认为1，表示抗震等级为一级</param>
    ''' <param name="checkDir">0：表示短边验算，1：表示长边验算</param>
    Public Function CheckColumn抗剪验算(ByVal Vu As Double, ByVal Nu As Double, ByVal Mu As Double, ByVal concLevel As String, ByVal rebarLevel As String, ByVal as1 As Double, ByVal as2 As Double, ByVal D As Integer, ByVal s As Double, ByVal n As Integer, ByVal b As Double, ByVal h As Double, ByRef info As String, Optional gamaRE As Double = 0.85, Optional type As Integer = 1, Optional checkDir As Integer = 0) As Boolean
        Dim fc = Conc_fc(concLevel)
        Dim ft = Conc_ft(concLevel)
        Dim fyv = Math.Min(Rebar_fy(rebarLevel), 360)
        '短边验算时截面高度取短边
        Dim depth = If(checkDir = 0, Math.Min(b, h), Math.Max(b, h))
        Dim width = If(checkDir = 0, Math.Max(b, h), Math.Min(b, h))
        Dim h0 = depth - as1
        Dim Asv = n * Math.PI * D * D / 4
        Dim lamda = Math.Min(3, Math.Max(1, Math.Abs(Mu) / (Math.Abs(Vu) * h0)))
        Dim Vsec = If(lamda > 2, 0.2, 0.15) * Beta_C(concLevel) * fc * width * h0 / gamaRE
        Dim Vs = fyv * Asv / s * h0
        Dim Vcap As Double
        If Nu >= 0 Then
            Vcap = (1.05 / (lamda + 1) * ft * width * h0 + Vs + 0.056 * Math.Min(Nu, 0.3 * fc * b * h)) / gamaRE
        Else
            '偏心受拉
            Vcap = Math.Max(1.05 / (lamda + 1) * ft * width * h0 + Vs + 0.2 * Nu, Vs) / gamaRE
        End If
        info = String.Format("抗震等级{0}, λ={1:0.##}, V={2:0}N, 截面限值={3:0}N, 受剪承载力={4:0}N", type, lamda, Math.Abs(Vu), Vsec, Vcap)
        If Math.Abs(Vu) > Vsec Then info &= ", 截面不满足"
        If Math.Abs(Vu) > Vcap Then info &= ", 承载力不满足"
        Return Math.Abs(Vu) <= Vsec AndAlso Math.Abs(Vu) <= Vcap
    End Function


End Class
