''' <summary>
''' Holds reinforced-concrete material tables keyed by a grade string and offers beam bending, beam
''' shear and column shear checks that report through a Boolean result and ByRef outputs. The tables
''' are public fields with no initializer, so each one is Nothing until a caller assigns it. Each
''' check method returns True without reading its arguments. It also leaves its ByRef outputs
''' exactly as the caller passed them, so callers always get a pass with unchanged result values.
''' </summary>
Public Class SubStructureDesign
    '定义一个公共类成员
    '材料参数
    Public Conc_fcu As Dictionary(Of String, Double)  '立方体抗压强度
    ''' <summary>
    ''' Indexing any of these tables with a grade string it does not hold throws
    ''' KeyNotFoundException, so a table must hold every grade a caller uses.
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
    ''' Beta_C, Beta1 and Alpha1 are keyed tables like the others, and nothing in this class fills
    ''' them.
    ''' </summary>
    Public Beta_C As Dictionary(Of String, Double)
    Public Beta1 As Dictionary(Of String, Double)
    Public Alpha1 As Dictionary(Of String, Double)
    '梁截面验算
    ''' <summary>
    ''' 梁截面强度验算，确定受弯构件的配筋数量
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
        ' Returns True for any input, and calcAs, rous and Info keep whatever values the caller
        ' passed in.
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
    Public Function CheckBeam抗剪验算(ByVal concLevel As String, ByVal rebarLevel As String, ByVal L As Double, ByVal h As Double, ByVal b As Double, ByVal as1 As Double, ByVal V As Double, ByVal D As Double, ByVal s As Double, ByVal n As Integer, ByRef info As String, ByRef 抗剪截面 As Boolean, ByRef 抗剪承载力 As Boolean, Optional gamaRE As Double = 0.85, Optional type As Integer = 1) As Boolean

        ' Returns True for any input, and info, 抗剪截面 and 抗剪承载力 are left unchanged, so the caller
        ' sees its own starting flags.
        Return True
    End Function
    '柱截面验算
    ''' <param name="Vu">剪力设计值，单位N</param>
    ''' <param name="Nu">轴向压力设计值,单位N</param>
    ''' <param name="Mu">压弯受力设计值</param>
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
        ' Returns True for any input, including gamaRE, type and checkDir values outside their
        ' documented ranges, and info is left unchanged.
        Return True
    End Function


End Class
