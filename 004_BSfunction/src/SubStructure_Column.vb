''' <summary>
''' Holds a rectangular concrete column section for a design check: b and h, as1 and as2, concrete
''' and rebar grades, stirrup diameter, spacing and leg count, plus bar counts and diameters used
''' for drawing. The constructor sets only the section, grade and stirrup values (ConcLevel is the
''' base class's). initialNMData sets the bars, h0, b0 and the steel areas; getNM gives the N-M
''' interaction curve of the section (GB50010 6.2), N in N (compression positive) and M in N*mm.
''' </summary>
Public Class SubStructure_Column
    Inherits SubStructureDesign
    Public Property b As Double
    Public Property h As Double

    Public Property as1 As Double
    Public Property as2 As Double

    ''' <summary>
    ''' The constructor never creates M or V, so both lists are Nothing until a caller assigns them.
    ''' </summary>
    Public Property M As List(Of Double) '不同方向的内力
    Public Property V As List(Of Double) '不同方向的内力

    Public Property maxM As Double
    Public Property maxV As Double

    Public Property RebarLevel As String

    Public Property 箍筋D As Integer
    Public Property 箍筋s As Double
    Public Property 箍筋肢数n As Integer

    Public Property areas As Double
    Public Property areas1 As Double

    Sub New(_b As Double, _h As Double, _as1 As Double, _as2 As Double, _conclevel As String, _rebarlevel As String,
            D As Integer, s As Double, n As Integer)
        b = _b
        h = _h
        as1 = _as1
        as2 = _as2
        ConcLevel = _conclevel
        RebarLevel = _rebarlevel
        箍筋D = D
        箍筋s = s
        箍筋肢数n = n
    End Sub

    Public Property h0 As Double
    Public Property b0 As Double

    ''' <summary>
    ''' 角筋 nc 根（直径 dc），b 边每边中部筋 nb 根（直径 db），h 边每边中部筋 nh 根（直径 dh）
    ''' </summary>
    Public Sub initialNMData(nc As Integer, nb As Integer, nh As Integer, dc As Integer, db As Integer, dh As Integer)
        nConerRebar = nc : nBRebar = nb : nHRebar = nh
        d_ConerRebar = dc : d_nBRebar = db : d_nHRebar = dh
        ASC = nc * Math.PI * dc * dc / 4
        ASB = nb * Math.PI * db * db / 4
        ASH = nh * Math.PI * dh * dh / 4
        h0 = h - as1
        b0 = b - as1
        areas = ASC + 2 * ASB + 2 * ASH '全截面纵筋面积
        areas1 = b * h
    End Sub

    ''' <param name="ty">计算连梁时ty=1</param>
    Public Function check抗剪(Vu As Double, Nu As Double, Mu As Double,
                              ByRef info As String, ty As Integer, checkDir As Integer) As Boolean
        Return CheckColumn抗剪验算(Vu, Nu, Mu, ConcLevel, RebarLevel, as1, as2, 箍筋D, 箍筋s, 箍筋肢数n, b, h, info, type:=ty, checkDir:=checkDir)
    End Function

    '正截面混凝土极限压应变 6.2.1
    Public Function epsilocu(fcuk As Double) As Double
        Return Math.Min(0.0033, 0.0033 - (fcuk - 50) * 0.00001)
    End Function

    '相对界限受压区高度 ξb 6.2.7
    Public Function jetab(fy As Double) As Double
        Return Beta1(ConcLevel) / (1 + fy / (Rebar_Es(RebarLevel) * epsilocu(Conc_fcu(ConcLevel))))
    End Function

    ''' <summary>
    ''' N-M 曲线：受压区高度 x 从 0 到截面高度取 50 点，钢筋应力 σs=Es·εcu(β1·d/x-1)（6.2.8），限于 ±fy；
    ''' 首点为轴心受拉，末点为轴心受压。Seis_Dirction=0 时截面高度为 h，1 时为 b。需先调用 initialNMData。
    ''' </summary>
    Public Sub getNM(fc As Double, fy As Double, ByRef oNlist As Double(), ByRef oMlist As Double(), Optional Seis_Dirction As Integer = 0)
        Dim depth = If(Seis_Dirction = 0, h, b)
        Dim width = If(Seis_Dirction = 0, b, h)
        '钢筋层：深度与面积。受压、受拉两面为角筋一半加该面中部筋，侧面中部筋均分在两层之间
        Dim faceArea = ASC / 2 + If(Seis_Dirction = 0, ASB, ASH)
        Dim sideN = If(Seis_Dirction = 0, nHRebar, nBRebar)
        Dim sideBar = If(Seis_Dirction = 0, ASH, ASB) / Math.Max(sideN, 1)
        Dim layerD As New List(Of Double) From {as1, depth - as1}
        Dim layerA As New List(Of Double) From {faceArea, faceArea}
        For i = 1 To sideN
            layerD.Add(as1 + (depth - 2 * as1) * i / (sideN + 1))
            layerA.Add(2 * sideBar)
        Next
        Dim a1 = Alpha1(ConcLevel)
        Dim b1 = Beta1(ConcLevel)
        Dim Es = Rebar_Es(RebarLevel)
        Dim ecu = epsilocu(Conc_fcu(ConcLevel))
        Dim steel = layerA.Sum
        Dim Ns As New List(Of Double) From {-fy * steel}
        Dim Ms As New List(Of Double) From {0}
        Dim nstep = 50
        For k = 1 To nstep
            Dim x = depth * k / nstep
            Dim N = a1 * fc * width * x
            Dim M = a1 * fc * width * x * (depth / 2 - x / 2)
            For j = 0 To layerD.Count - 1
                Dim sigma = Math.Max(-fy, Math.Min(fy, Es * ecu * (b1 * layerD(j) / x - 1))) '受拉为正
                N -= sigma * layerA(j)
                M += sigma * layerA(j) * (layerD(j) - depth / 2)
            Next
            Ns.Add(N)
            Ms.Add(M)
        Next
        Ns.Add(a1 * fc * width * depth + fy * steel)
        Ms.Add(0)
        oNlist = Ns.ToArray
        oMlist = Ms.ToArray
    End Sub


#Region "DRAW"
    Public Property nConerRebar As Integer
    Public Property nBRebar As Integer
    Public Property nHRebar As Integer
    Public Property d_ConerRebar As Double
    Public Property d_nBRebar As Double
    Public Property d_nHRebar As Double
    Public Property ea1 As Double
    Public Property ea2 As Double
    Public Property ASC As Double
    Public Property ASB As Double
    Public Property ASH As Double

#End Region

End Class
