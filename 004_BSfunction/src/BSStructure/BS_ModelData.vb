Namespace BSStructure
''' <summary>
''' A plain data holder with no validation or constructor logic, so every list and array stays
''' Nothing until a caller assigns it. The System.ComponentModel attributes decide how a
''' PropertyGrid shows each property: Category groups rows in categorized view, DisplayName replaces
''' the property name as the row label, Description fills the help pane, and ReadOnly blocks
''' editing. Properties without attributes still appear, under their own identifier and in the
''' grid's default category.
''' </summary>
Public Class BS_ModelData
    ''' <summary>
    ''' These four are public fields, not properties. A PropertyGrid lists only properties, so these
    ''' parsed result objects never show in the grid, yet any caller can read or replace them
    ''' directly.
    ''' </summary>
    Public bswmass As yjk_out.wmassObject
    Public bsdis As yjk_out.wdispObject
    Public bswzq As yjk_out.wzqObject
    Public bsv02q As yjk_out.v02qObject
    ''' <summary>
    ''' ReadOnly(True) only stops the grid from editing the path. The setter stays public, so code
    ''' can still assign it.
    ''' </summary>
    <System.ComponentModel.ReadOnly(True)>
    <System.ComponentModel.Category("基础属性")>
    <System.ComponentModel.DisplayName("盈建科路径")>
    Public Property yjkpath As String

    ''' <summary>
    ''' 模型数据 (model data) is the category shared by every per-floor check below, so in categorized
    ''' view all of them sort into one group, apart from the path and the 经济指标 quantities.
    ''' </summary>
    <System.ComponentModel.DisplayName("墙率")>
    <System.ComponentModel.Category("模型数据")>
    Public Property wallRatio As List(Of Double)
    ''' <summary>
    ''' From here down to Ratx no member carries attributes, so each one is listed under its raw
    ''' identifier. Single values such as MassAll and PeriodRatio show as one editable cell, while
    ''' List(Of ...) members show as collections.
    ''' </summary>
    Public Property MassAll As Double
    Public Property Period As List(Of Double)
    Public Property PDXSInfo As List(Of String)
    Public Property NZXS As List(Of Double)
    Public Property Anglelist As List(Of Double)
    Public Property CoeffInf As List(Of Double)
    Public Property PeriodRatio As Double
    Public Property PeriodRatioInf As String
    Public Property FirstNZPeriod As Double
    Public Property FirstPDPeriod As Double

    Public Property ParticipateMX As Double
    Public Property ParticipateMY As Double
    Public Property ParticipateMassInfo_X As String
    Public Property ParticipateMassInfo_Y As String
    ''' <summary>
    ''' The grid labels JZBX and JZBY as shear-to-weight ratio per direction. jzbx_Model and
    ''' jzby_Model are separate String properties, not views of these lists.
    ''' </summary>
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("剪重比X")>
    Public Property JZBX As List(Of Double)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("剪重比Y")>
    Public Property JZBY As List(Of Double)
    Public Property jzbx_Model As String
    Public Property jzby_Model As String
    Public Property SeisForceX As List(Of Double)
    Public Property SeisForceY As List(Of Double)
    ''' <summary>
    ''' The grid labels these as X and Y seismic floor shear. The matching FloorMoment lists below
    ''' carry no attributes, so they appear only under their identifiers.
    ''' </summary>
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("X地震楼层剪力")>
    Public Property FloorForce_SeisX As List(Of Double)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("Y地震楼层剪力")>
    Public Property FloorForce_SeisY As List(Of Double)
    Public Property FloorMoment_SeisX As List(Of Double)
    Public Property FloorMoment_SeisY As List(Of Double)

    Public Property JGTX As String
    Public Property JGTX_int As Integer
    Public Property DXSNumber As Integer
    Public Property DSNumber As Integer
    Public Property FlrNumber As Integer
    Public Property FloorList As List(Of String)
    Public Property FloorList_JZB As List(Of String)
    Public Property FloorList_Dis As List(Of String)
    Public Property TowerList As List(Of String)
    Public Property NDead As List(Of Double)
    Public Property NLive As List(Of Double)
    Public Property StiffShearDisXInf As Double
    Public Property StiffShearDisYInf As Double
    Public Property StiffShearCutXInf As Double
    Public Property StiffShearCutYInf As Double
    Public Property StiffBendXInf As Double
    Public Property StiffBendYInf As Double
    Public Property CZLXInf As Double
    Public Property CZLYInf As Double
    ''' <summary>
    ''' Per its Description, each entry divides a floor's lateral stiffness by that of the floor
    ''' below. For example, 150 against 120 gives 1.25. Raty carries the same text for Y.
    ''' </summary>
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("X剪切刚度")>
    <System.ComponentModel.Description("X，Y 方向本层塔侧移刚度与下一层相应塔侧移刚度的比值(剪切刚度)")>
    Public Property Ratx As List(Of Double)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.Description("X，Y 方向本层塔侧移刚度与下一层相应塔侧移刚度的比值(剪切刚度)")>
    <System.ComponentModel.DisplayName("Y剪切刚度")>
    Public Property Raty As List(Of Double)
    ''' <summary>
    ''' Per its Description, each entry is the smaller of two ratios: stiffness over 70% of the
    ''' floor above, and stiffness over 80% of the three-floor average above. With 100 against 120
    ''' above and an average of 110, that is 100/84 ≈ 1.19 and 100/88 ≈ 1.14, so 1.14 is kept.
    ''' </summary>
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("X侧向刚度")>
    <System.ComponentModel.Description("X，Y 方向本层塔侧移刚度与上一层相应塔侧移刚度70%的比值或上三层平均侧移刚度80%的比值中之较小者")>
    Public Property Ratx1 As List(Of Double)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.Description("X，Y 方向本层塔侧移刚度与上一层相应塔侧移刚度70%的比值或上三层平均侧移刚度80%的比值中之较小者")>
    <System.ComponentModel.DisplayName("Y侧向刚度")>
    Public Property Raty1 As List(Of Double)
    ''' <summary>
    ''' Per its Description, the divisor is 90%, 110% or 150% of the floor above. 110% applies when
    ''' this storey is more than 1.5 times as tall as the one above, and 150% applies at the
    ''' embedment floor. For example, 100 against 100 under the 90% case gives 100/90 ≈ 1.11.
    ''' </summary>
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("X侧向刚度(层高修正)")>
    <System.ComponentModel.Description(" X，Y 方向本层塔侧移刚度与上一层相应塔侧移刚度90%、110%或者150%比值。110%指当本层层高大于相邻上层层高1.5倍时，150%指嵌固层")>
    Public Property Ratx2 As List(Of Double)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("Y侧向刚度(层高修正)")>
    <System.ComponentModel.Description(" X，Y 方向本层塔侧移刚度与上一层相应塔侧移刚度90%、110%或者150%比值。110%指当本层层高大于相邻上层层高1.5倍时，150%指嵌固层")>
    Public Property Raty2 As List(Of Double)
    Public Property StifX_SeisInf As Double
    Public Property StifY_SeisInf As Double
    Public Property StifX_WindInf As Double
    Public Property StifY_WindInf As Double

    ''' <summary>
    ''' VB accepts Unicode identifiers, so the Chinese suffixes are part of the names. Code that
    ''' refers to these properties by string name must match them exactly.
    ''' </summary>
    Public Property CoeX_SeisInf_刚重比 As Double
    Public Property CoeY_SeisInf_刚重比 As Double
    Public Property CoeX_WindInf_刚重比 As Double
    Public Property CoeY_WindInf_刚重比 As Double

    Public Property SeisMXInf As Double
    Public Property SeisMYInf As Double
    Public Property SeisRMXInf As Double
    Public Property SeisRMYInf As Double
    Public Property WindMXInf As Double
    Public Property WindMYInf As Double
    Public Property WindRMXInf As Double
    Public Property WindRMYInf As Double
    ''' <summary>
    ''' These wall overturning-moment shares come in the same plain, ZL and ZLGJ variants as the
    ''' column lists below. Having no attributes, they appear under their raw names rather than next
    ''' to the labelled column rows.
    ''' </summary>
    Public Property SWall_QFLJRatio_X_Wind As List(Of String)
    Public Property SWall_QFLJRatio_Y_Wind As List(Of String)
    Public Property SWall_QFLJRatio_X_ZL_Wind As List(Of String)
    Public Property SWall_QFLJRatio_Y_ZL_Wind As List(Of String)
    Public Property SWall_QFLJRatio_X_ZLGJ_Wind As List(Of String)
    Public Property SWall_QFLJRatio_Y_ZLGJ_Wind As List(Of String)
    ''' <summary>
    ''' The grid labels give the column share of overturning moment under wind, in three forms. The
    ''' plain form comes first, followed by the 轴力方式 (axial-force method) and 改进轴力方式 (improved
    ''' axial-force method) forms. Each form has an X and a Y list.
    ''' </summary>
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("柱X风倾覆力矩占比")>
    Public Property CoLu_QFLJRatio_X_Wind As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("柱Y风倾覆力矩占比")>
    Public Property CoLu_QFLJRatio_Y_Wind As List(Of String)
    <System.ComponentModel.DisplayName("柱X风倾覆力矩占比(轴力方式)")>
    <System.ComponentModel.Category("模型数据")>
    Public Property CoLu_QFLJRatio_X_ZL_Wind As List(Of String)
    <System.ComponentModel.DisplayName("柱Y风倾覆力矩占比(轴力方式)")>
    <System.ComponentModel.Category("模型数据")>
    Public Property CoLu_QFLJRatio_Y_ZL_Wind As List(Of String)
    <System.ComponentModel.DisplayName("柱X风倾覆力矩占比(改进轴力方式)")>
    <System.ComponentModel.Category("模型数据")>
    Public Property CoLu_QFLJRatio_X_ZLGJ_Wind As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("柱Y风倾覆力矩占比(改进轴力方式)")>
    Public Property CoLu_QFLJRatio_Y_ZLGJ_Wind As List(Of String)

    ''' <summary>
    ''' These are the seismic counterparts of the wall wind lists above, again unlabelled. The
    ''' labelled column seismic shares follow in the same order: plain, ZL and ZLGJ.
    ''' </summary>
    Public Property SWall_QFLJRatio_X_Seis As List(Of String)
    Public Property SWall_QFLJRatio_Y_Seis As List(Of String)
    Public Property SWall_QFLJRatio_X_ZL_Seis As List(Of String)
    Public Property SWall_QFLJRatio_Y_ZL_Seis As List(Of String)
    Public Property SWall_QFLJRatio_X_ZLGJ_Seis As List(Of String)
    Public Property SWall_QFLJRatio_Y_ZLGJ_Seis As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("柱X地震倾覆力矩占比")>
    Public Property CoLu_QFLJRatio_X_Seis As List(Of String)
    <System.ComponentModel.DisplayName("柱Y地震倾覆力矩占比")>
    <System.ComponentModel.Category("模型数据")>
    Public Property CoLu_QFLJRatio_Y_Seis As List(Of String)
    <System.ComponentModel.DisplayName("柱X地震倾覆力矩占比(轴力方式)")>
    <System.ComponentModel.Category("模型数据")>
    Public Property CoLu_QFLJRatio_X_ZL_Seis As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("柱Y地震倾覆力矩占比(轴力方式)")>
    Public Property CoLu_QFLJRatio_Y_ZL_Seis As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("柱X地震倾覆力矩占比(改进轴力方式)")>
    Public Property CoLu_QFLJRatio_X_ZLGJ_Seis As List(Of String)
    <System.ComponentModel.DisplayName("柱Y地震倾覆力矩占比(改进轴力方式)")>
    <System.ComponentModel.Category("模型数据")>
    Public Property CoLu_QFLJRatio_Y_ZLGJ_Seis As List(Of String)

    ''' <summary>
    ''' The grid labels these as the column share of shear in X and Y. Like the moment shares, they
    ''' are stored as text rather than as Double.
    ''' </summary>
    <System.ComponentModel.DisplayName("柱X剪力占比")>
    <System.ComponentModel.Category("模型数据")>
    Public Property CoLu_Seis_VRatio_X As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("柱Y剪力占比")>
    Public Property CoLu_Seis_VRatio_Y As List(Of String)
    Public Property Colu_Moment_X_Seis As List(Of String)
    Public Property Colu_Moment_Y_Seis As List(Of String)
    Public Property Colu_Moment_X_Wind As List(Of String)
    Public Property Colu_Moment_Y_Wind As List(Of String)
    Public Property All_Moment_X As List(Of String)
    Public Property All_Moment_Y As List(Of String)
    Public Property Colu_MomentRatio_WindX As List(Of String)
    Public Property Colu_MomentRatio_Windy As List(Of String)
    ''' <summary>
    ''' 零应力区 in these identifiers is paired with a seismic or wind direction, mirroring the 刚重比
    ''' group above. They are plain Doubles, so 0 is the value until one is assigned.
    ''' </summary>
    Public Property CoeX_SeisInf_零应力区 As Double
    Public Property CoeY_SeisInf_零应力区 As Double
    Public Property CoeX_WindInf_零应力区 As Double
    Public Property CoeY_WindInf_零应力区 As Double
    Public Property ShearCapacityX As List(Of String)
    ''' <summary>
    ''' The grid labels these as X and Y shear-capacity ratios. They are List(Of Double), while
    ''' ShearCapacityX and ShearCapacityY beside them are List(Of String), so the two pairs cannot
    ''' be swapped without converting.
    ''' </summary>
    <System.ComponentModel.DisplayName("X抗剪承载力之比")>
    <System.ComponentModel.Category("模型数据")>
    Public Property ShearCapacityRatioX As List(Of Double)
    <System.ComponentModel.DisplayName("Y抗剪承载力之比")>
    <System.ComponentModel.Category("模型数据")>
    Public Property ShearCapacityRatioY As List(Of Double)
    Public Property ShearCapacityY As List(Of String)
    Public Property MassRatio As List(Of String)
    Public Property MassInUnitArea As List(Of String)
    Public Property GDBX_Min As String
    Public Property GDBY_Min As String
    Public Property BaseGDBx As String
    Public Property BaseGDBy As String
    Public Property SeiS_GZBX As String
    Public Property SeiS_GZBY As String
    Public Property Wind_GZBX As String
    Public Property Wind_GZBY As String
    Public Property Seis_GZBtips As List(Of String)
    Public Property Wind_GZBtips As List(Of String)
    Public Property IsModifyV02 As String
    Public Property ModifyV02Fac_X As List(Of String)
    Public Property ModifyV02Fac_Y As List(Of String)
    Public Property V02_Uound As String
    Public Property ShearWallAreaX As List(Of String)
    Public Property ShearWallAreaY As List(Of String)
    Public Property FloorArea As List(Of String)
    ''' <summary>
    ''' Both flags start as True on every new instance because of the auto-property initializers.
    ''' Seismic and wind data are therefore treated as wanted unless a caller clears them.
    ''' </summary>
    Public Property CalcSeis As Boolean = True
    Public Property CalcWind As Boolean = True
    ''' <summary>
    ''' The grid labels these as displacement ratio and storey displacement ratio per direction.
    ''' Each group of four is repeated below under labels marked +5% and -5%, giving twelve separate
    ''' lists with no link between them.
    ''' </summary>
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("位移比X")>
    Public Property WYB_x As List(Of Double)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("层间位移比X")>
    Public Property WYB_dx As List(Of Double)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("位移比Y")>
    Public Property WYB_y As List(Of Double)
    <System.ComponentModel.DisplayName("层间位移比Y")>
    <System.ComponentModel.Category("模型数据")>
    Public Property WYB_dy As List(Of Double)
    <System.ComponentModel.DisplayName("位移比X+5%")>
    <System.ComponentModel.Category("模型数据")>
    Public Property WYB_xPlus5 As List(Of Double)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("层间位移比X+5%")>
    Public Property WYB_dxPlus5 As List(Of Double)
    <System.ComponentModel.DisplayName("位移比Y+5%")>
    <System.ComponentModel.Category("模型数据")>
    Public Property WYB_yPlus5 As List(Of Double)
    <System.ComponentModel.DisplayName("层间位移比Y+5%")>
    <System.ComponentModel.Category("模型数据")>
    Public Property WYB_dyPlus5 As List(Of Double)
    <System.ComponentModel.DisplayName("位移比X-5%")>
    <System.ComponentModel.Category("模型数据")>
    Public Property WYB_xNeg5 As List(Of Double)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("层间位移比X-5%")>
    Public Property WYB_dxNeg5 As List(Of Double)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("位移比Y-5%")>
    Public Property WYB_yNeg5 As List(Of Double)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("层间位移比Y-5%")>
    Public Property WYB_dyNeg5 As List(Of Double)
    ''' <summary>
    ''' The grid labels these as storey drift angles under X and Y earthquake. The LLzhejian pair
    ''' carries the (LL折减) reduced label, and the wind pairs are labelled by direction and sign.
    ''' </summary>
    <System.ComponentModel.DisplayName("X地震层间位移角")>
    <System.ComponentModel.Category("模型数据")>
    Public Property FloorDrift_Seis_X As List(Of String)
    <System.ComponentModel.DisplayName("Y地震层间位移角")>
    <System.ComponentModel.Category("模型数据")>
    Public Property FloorDrift_Seis_Y As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("X地震层间位移角(LL折减)")>
    Public Property FloorDrift_Seis_X_LLzhejian As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("Y地震层间位移角(LL折减)")>
    Public Property FloorDrift_Seis_Y_LLzhejian As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("X+风层间位移角")>
    Public Property FloorDrift_Wind_XZ As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("Y+风层间位移角")>
    Public Property FloorDrift_Wind_YZ As List(Of String)
    <System.ComponentModel.DisplayName("X-风层间位移角")>
    <System.ComponentModel.Category("模型数据")>
    Public Property FloorDrift_Wind_XF As List(Of String)
    <System.ComponentModel.DisplayName("Y-风层间位移角")>
    <System.ComponentModel.Category("模型数据")>
    Public Property FloorDrift_Wind_YF As List(Of String)
    ''' <summary>
    ''' The grid labels these as storey displacement differences, both reduced and unreduced, for
    ''' earthquake and wind. Rows come from DisplayName, so the identifiers here do not decide where
    ''' a row lands in the grid.
    ''' </summary>
    <System.ComponentModel.DisplayName("X地震层间位移(折减)")>
    <System.ComponentModel.Category("模型数据")>
    Public Property FloordetltaDis_Seis_X_LLzhejian As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("Y地震层间位移(折减)")>
    Public Property FloordetltaDis_Seis_Y_LLzhejian As List(Of String)
    <System.ComponentModel.DisplayName("X地震层间位移")>
    <System.ComponentModel.Category("模型数据")>
    Public Property FloordetltaDis_Seis_X As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("Y地震层间位移")>
    Public Property FloordetltaDis_Seis_Y As List(Of String)
    <System.ComponentModel.DisplayName("X+风层间位移")>
    <System.ComponentModel.Category("模型数据")>
    Public Property FloordetltaDis_Wind_XZ As List(Of String)
    <System.ComponentModel.DisplayName("X-风层间位移")>
    <System.ComponentModel.Category("模型数据")>
    Public Property FloordetltaDis_Wind_YZ As List(Of String)
    <System.ComponentModel.DisplayName("Y+风层间位移")>
    <System.ComponentModel.Category("模型数据")>
    Public Property FloordetltaDis_Wind_XF As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("Y-风层间位移")>
    Public Property FloordetltaDis_Wind_YF As List(Of String)
    ''' <summary>
    ''' The grid labels these as total floor displacements. They follow the same seismic,
    ''' reduced-seismic and four-wind layout as the drift and storey displacement groups above.
    ''' </summary>
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("X地震楼层位移(折减)")>
    Public Property FloorDis_Seis_X_LLzhejian As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("Y地震楼层位移(折减)")>
    Public Property FloorDis_Seis_Y_LLzhejian As List(Of String)
    <System.ComponentModel.DisplayName("X地震楼层位移")>
    <System.ComponentModel.Category("模型数据")>
    Public Property FloorDis_Seis_X As List(Of String)
    <System.ComponentModel.DisplayName("Y地震楼层位移")>
    <System.ComponentModel.Category("模型数据")>
    Public Property FloorDis_Seis_Y As List(Of String)
    <System.ComponentModel.DisplayName("X+风楼层位移")>
    <System.ComponentModel.Category("模型数据")>
    Public Property FloorDis_Wind_XZ As List(Of String)
    <System.ComponentModel.DisplayName("X-风楼层位移")>
    <System.ComponentModel.Category("模型数据")>
    Public Property FloorDis_wind_YZ As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("Y+风楼层位移")>
    Public Property FloorDis_Wind_XF As List(Of String)
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("Y-风楼层位移")>
    Public Property FloorDis_wind_YF As List(Of String)
    ''' <summary>
    ''' These are all Integers without attributes, so each shows as a single number cell under its
    ''' identifier. KZDJ_Dic further down maps String keys to Integer values of the same kind.
    ''' </summary>
    Public Property KZDJ As Integer
    Public Property KZDJ_int As Integer
    Public Property KZDJ_contour As Integer
    Public Property KZDJGZ As Integer
    Public Property KZDJGZ_contour As Integer

    ''' <summary>
    ''' The 经济指标 (economic indicators) group uses fixed-size Double() arrays rather than lists. The
    ''' grid shows each array as an expandable row with one entry per element, and a Nothing array
    ''' shows as an empty cell.
    ''' </summary>
    <System.ComponentModel.Category("经济指标")>
    <System.ComponentModel.DisplayName("砼")>
    Public Property concrete_Quantity As Double()
    <System.ComponentModel.DisplayName("墙钢筋")>
    <System.ComponentModel.Category("经济指标")>
    Public Property rebar_Quantity_wall As Double()
    <System.ComponentModel.Category("经济指标")>
    <System.ComponentModel.DisplayName("柱钢筋")>
    Public Property rebar_Quantity_colu As Double()
    <System.ComponentModel.DisplayName("梁钢筋")>
    <System.ComponentModel.Category("经济指标")>
    Public Property rebar_Quantity_beam As Double()
    <System.ComponentModel.DisplayName("板钢筋")>
    <System.ComponentModel.Category("经济指标")>
    Public Property rebar_Quantity_slab As Double()
    <System.ComponentModel.Category("经济指标")>
    <System.ComponentModel.DisplayName("支撑钢筋")>
    Public Property rebar_Quantity_brace As Double()
    <System.ComponentModel.DisplayName("楼层面积")>
    <System.ComponentModel.Category("经济指标")>
    Public Property FloorArea_Quantity As Double()
    <System.ComponentModel.Category("经济指标")>
    <System.ComponentModel.DisplayName("钢")>
    Public Property steel_Quantity As Double()
    ''' <summary>
    ''' This is the only scalar in the 经济指标 group, a floor count. Nothing in this class ties its
    ''' value to the length of the quantity arrays above.
    ''' </summary>
    <System.ComponentModel.Category("经济指标")>
    <System.ComponentModel.DisplayName("楼层数")>
    Public Property FloorNumber_Quantity As Integer
    Public Property yjkpostDataLabel As List(Of String)
    ''' <summary>
    ''' With a Dictionary, Add on an existing key throws, while assigning through the indexer
    ''' overwrites the value. Fill code must choose between the two accordingly.
    ''' </summary>
    Public Property KZDJ_Dic As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Each axial compression ratio is held twice: nested lists without attributes, and a flat list
    ''' that the grid shows as 柱轴压比 or 墙轴压比. The _id and _idFlatten properties follow the same
    ''' nested/flat split. Code that updates one shape must also update the other, or the grid will
    ''' show stale values.
    ''' </summary>
    Public Property ZYB_CoLu As List(Of List(Of String))
    <System.ComponentModel.Category("模型数据")>
    <System.ComponentModel.DisplayName("柱轴压比")>
    Public Property ZYB_CoLuFlatten As List(Of String)
    Public Property ZYB_CoLu_id As List(Of List(Of String))
    Public Property ZYB_CoLu_idFlatten As List(Of String)
    Public Property ZYB_Wall As List(Of List(Of String))
    <System.ComponentModel.DisplayName("墙轴压比")>
    <System.ComponentModel.Category("模型数据")>
    Public Property ZYB_WallFlatten As List(Of String)
    Public Property ZYB_Wall_id As List(Of List(Of String))
    Public Property ZYB_Wall_idFlatten As List(Of String)
    ''' <summary>
    ''' This property's type matches the return type of Extract_WallPL_FromOut, so that function's
    ''' result can be assigned to it directly.
    ''' </summary>
    Public Property WallPLObjects As List(Of BS_WallPLObject)
    ''' <summary>
    ''' Sets yjkpostDataLabel to the names of the properties in the 模型数据 category, in
    ''' declaration order: the per-floor results that YJK post-processing shows.
    ''' </summary>
    Public Sub getPropForYJKPost()
        yjkpostDataLabel = New List(Of String)
        For Each p In Me.GetType().GetProperties()
            Dim cat = CType(Attribute.GetCustomAttribute(p, GetType(System.ComponentModel.CategoryAttribute)), System.ComponentModel.CategoryAttribute)
            If cat IsNot Nothing AndAlso cat.Category = "模型数据" Then
                yjkpostDataLabel.Add(p.Name)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds one property name to yjkpostDataLabel (made when still Nothing) unless it is listed.
    ''' </summary>
    Public Sub addPropForYJKPost(name As String)
        If yjkpostDataLabel Is Nothing Then yjkpostDataLabel = New List(Of String)
        If Not yjkpostDataLabel.Contains(name) Then yjkpostDataLabel.Add(name)
    End Sub
    ''' <summary>
    ''' The list is created inside the call, so each call returns a separate instance owned by the
    ''' caller. Changing the returned list does not alter any property of yjkmodel.
    ''' </summary>
    Public Function getValueListByPropName(propname As String, yjkmodel As BS_ModelData) As List(Of Double)
        Dim dataList As New List(Of Double)
        '逐项转为数值，文字按 Val 读
        For Each item In PropValues(propname, yjkmodel)
            dataList.Add(If(TypeOf item Is String, Val(item), Convert.ToDouble(item)))
        Next

        Return dataList
    End Function

    ''' <summary>
    ''' This is the String version of getValueListByPropName, matching the many List(Of String)
    ''' properties above. It also returns a fresh list on every call.
    ''' </summary>
    Public Function getValueListByPropName_String(propname As String, yjkmodel As BS_ModelData) As List(Of String)
        Dim dataList As New List(Of String)
        For Each item In PropValues(propname, yjkmodel)
            dataList.Add(Convert.ToString(item))
        Next

        Return dataList
    End Function

    ''' <summary>
    ''' The folder path is passed ByVal, so reassigning it inside the method never changes the
    ''' caller's variable. The same applies to the rebar overload below.
    ''' </summary>
    Public Sub Extrac_EcoDataFromOut_SuperQuatity(ByVal yjkFoldPath As String)
        ' yjkFoldPath & ".OUT\上部工程量.txt"：楼层数取 get_FlrNumber；各层“小计”行的砼、钢、面积
        ' 列依次存入 concrete_Quantity、steel_Quantity、FloorArea_Quantity。没有报告或某列时保持原值
        Dim q As New yjk_out.上部工程量Object(yjkFoldPath)
        If Not q.FileExist() Then Return
        FloorNumber_Quantity = q.get_FlrNumber()
        Dim text = CType(q.get_outtext_all(), String())
        Dim rows As List(Of Integer) = q.get_小计RowIndex()
        concrete_Quantity = ColumnOf(text, rows, "砼", concrete_Quantity)
        steel_Quantity = ColumnOf(text, rows, "钢", steel_Quantity)
        FloorArea_Quantity = ColumnOf(text, rows, "面积", FloorArea_Quantity)
    End Sub

    Public Sub Extrac_EcoDataFromOut_SuperQuatity_Rebar(ByVal yjkFolderpath As String)
        ' yjkFolderpath & ".OUT\全楼钢筋SDS.TXT"：get_gjtext_list 的各层行中墙、柱、梁、板、支撑列的
        ' 毛重存入对应的 rebar_Quantity_*。没有报告或某列时保持原值
        Dim g As New yjk_out.全楼钢筋用量Object(yjkFolderpath)
        If Not g.FileExist() Then Return
        Dim text = CType(g.get_gjtext_ALL(), String())
        Dim rows = CType(g.get_gjtext_list(), List(Of String)).Select(Function(x) Array.IndexOf(text, x)).ToList()
        rebar_Quantity_wall = ColumnOf(text, rows, "墙", rebar_Quantity_wall)
        rebar_Quantity_colu = ColumnOf(text, rows, "柱", rebar_Quantity_colu)
        rebar_Quantity_beam = ColumnOf(text, rows, "梁", rebar_Quantity_beam)
        rebar_Quantity_slab = ColumnOf(text, rows, "板", rebar_Quantity_slab)
        rebar_Quantity_brace = ColumnOf(text, rows, "支撑", rebar_Quantity_brace)
    End Sub

    ''' <summary>
    ''' The value of the column whose title starts with key on each of the rows of a report table:
    ''' the titles are on the nearest line above the row that has such a title, and titles and
    ''' values line up from the right. Gives old when there are no rows or a row has no such column.
    ''' </summary>
    Private Shared Function ColumnOf(text As String(), rows As List(Of Integer), key As String, old As Double()) As Double()
        Dim cells = Function(line As String) line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim values As New List(Of Double)
        For Each r In rows
            Dim t = r - 1
            While t >= 0 AndAlso Not cells(text(t)).Any(Function(x) x.StartsWith(key))
                t -= 1
            End While
            If t < 0 Then Return old
            Dim titles = cells(text(t)), row = cells(text(r))
            Dim c = Array.FindIndex(titles, Function(x) x.StartsWith(key)) - titles.Length + row.Length
            If c < 0 Then Return old
            values.Add(Val(row(c)))
        Next
        Return If(values.Count = 0, old, values.ToArray())
    End Function

    ''' <summary>
    ''' 从 yjkpath 的 dtlCalculate.db3（柱、墙及其所在自然层）和 dsnModelData.db3（轴压比）取柱、墙
    ''' 轴压比，按楼层自下而上分组（ZYB_CoLu、ZYB_Wall 及其 _id），并拍平（...Flatten）。
    ''' </summary>
    Public Sub ExtractZYB()
        Dim calc As New yjk_sql.dtlCalc(yjkpath)
        Dim dsn As New yjk_sql.BS_YJK_SQL_dsnModel(yjkpath)
        Dim mdlno, flrno, j1, j2, id As List(Of String)
        calc.get_ColumnInfonew(mdlno, flrno, j1, j2, id)
        Dim colZyb = id.Select(Function(x)
                                   Dim jkb, scx, scy, zyb As Double
                                   dsn.getCoLumnInf(CInt(x), jkb, scx, scy, zyb)
                                   Return zyb.ToString()
                               End Function).ToList()
        GroupByFloor(flrno, id, colZyb, ZYB_CoLu_id, ZYB_CoLu)
        Dim wid As List(Of Integer), lb, rb, rt, lt, wflr, wno As List(Of String)
        calc.get_WallInfo(wid, lb, rb, rt, lt, wflr, wno)
        Dim wallZyb = wid.Select(Function(x)
                                     Dim zyb, zh, jkb, scx, scy As Double
                                     dsn.getWallInf(x, zyb, zh, jkb, scx, scy)
                                     Return zyb.ToString()
                                 End Function).ToList()
        GroupByFloor(wflr, wid.Select(Function(x) x.ToString()).ToList(), wallZyb, ZYB_Wall_id, ZYB_Wall)
        ZYB_CoLuFlatten = DealYJK_ZYB(ZYB_CoLu)
        ZYB_CoLu_idFlatten = DealYJK_ZYB(ZYB_CoLu_id)
        ZYB_WallFlatten = DealYJK_ZYB(ZYB_Wall)
        ZYB_Wall_idFlatten = DealYJK_ZYB(ZYB_Wall_id)
    End Sub

    ''' <summary>
    ''' Groups ids and values by floor number, floors in ascending order.
    ''' </summary>
    Private Shared Sub GroupByFloor(flr As List(Of String), ids As List(Of String), values As List(Of String), ByRef idGroups As List(Of List(Of String)), ByRef valueGroups As List(Of List(Of String)))
        idGroups = New List(Of List(Of String))
        valueGroups = New List(Of List(Of String))
        For Each f In flr.Select(Function(x) CInt(x)).Distinct().OrderBy(Function(x) x)
            Dim idx = Enumerable.Range(0, flr.Count).Where(Function(i) CInt(flr(i)) = f).ToList()
            idGroups.Add(idx.Select(Function(i) ids(i)).ToList())
            valueGroups.Add(idx.Select(Function(i) values(i)).ToList())
        Next
    End Sub

    ''' <summary>
    ''' The value of the property propname of yjkmodel as a sequence: a list or array item by item,
    ''' a single value as one item, Nothing as none.
    ''' </summary>
    Private Shared Function PropValues(propname As String, yjkmodel As BS_ModelData) As IEnumerable(Of Object)
        Dim p = GetType(BS_ModelData).GetProperty(propname)
        If p Is Nothing Then Throw New ArgumentException("没有这个属性: " & propname, NameOf(propname))
        Dim value = p.GetValue(yjkmodel)
        If value Is Nothing Then Return New List(Of Object)
        If TypeOf value Is IEnumerable AndAlso Not TypeOf value Is String Then Return CType(value, IEnumerable).Cast(Of Object)()
        Return New List(Of Object) From {value}
    End Function
    ''' <summary>
    ''' The signature takes nested rows and returns one flat list, the same shapes as
    ''' ZYB_CoLu/ZYB_CoLuFlatten and ZYB_Wall/ZYB_WallFlatten. flatList is the instance that gets
    ''' returned.
    ''' </summary>
    Public Function DealYJK_ZYB(zybdata As List(Of List(Of String))) As List(Of String)
        Dim flowStringListList As New List(Of List(Of String))
        Dim flatList As New List(Of String)
        '各层去掉空项后依次拼接
        For Each row In zybdata
            flowStringListList.Add(row.Where(Function(x) Not String.IsNullOrWhiteSpace(x)).ToList())
        Next
        For Each row In flowStringListList
            flatList.AddRange(row)
        Next

        Return flatList
    End Function
    ''' <summary>
    ''' This takes the folder path with default ByVal passing, the same as the two Extrac_ methods
    ''' above.
    ''' </summary>
    Public Sub ExtractDataFromOut(yjkFoldPath As String)
        ' wmass.out、WDISP.OUT、REVIEW\v02q.out 从 yjkFoldPath 所在的文件夹读，wzq.out 从
        ' yjkFoldPath & ".OUT" 读；报告或其中某段不存在时，对应属性保持原值
        yjkpath = yjkFoldPath
        bswmass = New yjk_out.wmassObject(yjkFoldPath)
        bsdis = New yjk_out.wdispObject(yjkFoldPath)
        bswzq = New yjk_out.wzqObject(yjkFoldPath)
        bsv02q = New yjk_out.v02qObject(yjkFoldPath)
        bswzq.get_wzqtxt()
        Dim m = bswmass, q = bswzq, v = bsv02q
        Fill(Sub() DXSNumber = CInt(Val(m.get_DXSnumber())))
        Fill(Sub() CalcSeis = m.get_Calc地震())
        Fill(Sub() CalcWind = (m.get_Calc风() = "计算风"))
        Fill(Sub()
                 Dim ax, ay As List(Of String)
                 m.get_ShearWallArea(ax, ay)
                 ShearWallAreaX = ax : ShearWallAreaY = ay
             End Sub)
        Fill(Sub()
                 Dim area As List(Of String)
                 m.get_各层楼层面积(area)
                 FloorArea = area
             End Sub)
        Fill(Sub()
                 Dim flr, ratio, dead, live As List(Of String)
                 m.get_MassRatio(flr, ratio, dead, live)
                 MassRatio = ratio
                 NDead = dead.Select(Function(x) Val(x)).ToList() : NLive = live.Select(Function(x) Val(x)).ToList()
             End Sub)
        Fill(Sub()
                 Dim mass As String = Nothing
                 m.get_MassAll(mass)
                 MassAll = Val(mass)
             End Sub)
        Fill(Sub()
                 Dim flr, tower As List(Of String)
                 m.get_楼层属性(flr, tower)
                 FloorList = flr : TowerList = tower : FlrNumber = flr.Count
             End Sub)
        Fill(Sub()
                 SeiS_GZBX = m.get_刚重比X("地震") : SeiS_GZBY = m.get_刚重比Y("地震")
                 Wind_GZBX = m.get_刚重比X("风") : Wind_GZBY = m.get_刚重比Y("风")
             End Sub)
        Fill(Sub() IsModifyV02 = m.isModifyV02())
        Fill(Sub() V02_Uound = m.get_V02Ubound())
        Fill(Sub()
                 Dim flr, fx, fy As List(Of String)
                 m.get_02V0Factor(flr, fx, fy)
                 ModifyV02Fac_X = fx : ModifyV02Fac_Y = fy
             End Sub)
        Fill(Sub()
                 Dim flr As List(Of String), rx, ry As List(Of Double)
                 m.get_KJCZLRatio(flr, rx, ry)
                 ShearCapacityRatioX = rx : ShearCapacityRatioY = ry
             End Sub)
        Fill(Sub()
                 Dim x As String = Nothing, y As String = Nothing
                 q.get_MassPaticipateInfo(x, y)
                 ParticipateMassInfo_X = x : ParticipateMassInfo_Y = y
             End Sub)
        Fill(Sub()
                 Dim zq, pdxs As List(Of String), nzxs As New List(Of String)
                 q.get_Period(zq, pdxs, nzxs)
                 Period = zq.Select(Function(x) Val(x)).ToList() : PDXSInfo = pdxs
             End Sub)
        Fill(Sub()
                 Dim flr, jzb, dzjl, mx, df As List(Of String)
                 q.get_JZB_X(flr, jzb, dzjl, mx, df)
                 Dim rows = flr.Select(Function(x) x.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)).Where(Function(x) x.Contains("X-Z")).ToList()
                 FloorList_JZB = rows.Select(Function(x) x(0)).ToList() : JZBX = rows.Select(Function(x) Val(x.Last())).ToList()
             End Sub)
        Fill(Sub()
                 Dim flr, jzb, dzjl, my, df As List(Of String)
                 q.get_JZB_Y(flr, jzb, dzjl, my, df)
                 JZBY = flr.Select(Function(x) x.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)).Where(Function(x) x.Contains("Y-Z")).Select(Function(x) Val(x.Last())).ToList()
             End Sub)
        Fill(Sub()
                 ' get_V adds to the lists it is given.
                 Dim vx As New List(Of String), vy As New List(Of String), fx As New List(Of String), fy As New List(Of String)
                 v.get_V(vx, vy, fx, fy)
                 CoLu_Seis_VRatio_X = vx : CoLu_Seis_VRatio_Y = vy
             End Sub)
        Fill(Sub()
                 Dim flr, cmx, tmx, rx, cmy, tmy, ry As List(Of String)
                 v.Get柱风倾覆力矩占比(flr, cmx, tmx, rx, cmy, tmy, ry)
                 CoLu_QFLJRatio_X_Wind = rx : CoLu_QFLJRatio_Y_Wind = ry
             End Sub)
    End Sub

    ''' <summary>
    ''' Runs one extraction step of ExtractDataFromOut; a step whose report or section is missing
    ''' (the parser throws) leaves its properties as they were.
    ''' </summary>
    Private Shared Sub Fill(dataStep As Action)
        Try
            dataStep()
        Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is NullReferenceException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is IndexOutOfRangeException OrElse TypeOf ex Is InvalidOperationException
        End Try
    End Sub
    ''' <summary>
    ''' A new list is returned on each call, so assigning the result to WallPLObjects replaces the
    ''' stored list rather than sharing one.
    ''' </summary>
    Public Function Extract_WallPL_FromOut() As List(Of BS_WallPLObject)
        Dim li As New List(Of BS_WallPLObject)
        ' 各层设计结果 wpj1.out、wpj2.out…（yjkpath 所在的文件夹下，到第一个缺少的为止）中的
        ' 每片墙：墙号、所在层、墙厚、墙长、两端节点号，ftk 由墙的混凝土等级得到。墙的内力、组合值和
        ' 拉应力比不在这些报告里，留给调用方填
        Dim bso As New yjk_out.gengeralFunc
        Dim n = 1
        While yjk_out.InspectFileExist(yjk_out.getletter(yjkpath) & "\wpj" & n & ".out")
            Dim wpj As New wpjObject(yjk_out.getletter(yjkpath) & "\wpj" & n & ".out")
            wpj.get_wpjtxt()
            Dim iid As New List(Of Integer), jid As New List(Of Integer)
            wpj.GetWallJTID(iid, jid)
            For i = 0 To wpj.bso.Wall_list.Count - 1
                ' 墙厚、墙长直接取自 bso：Get墙厚高层高aa 不给最上一层的墙层高
                li.Add(New BS_WallPLObject With {
                    .wallid = wpj.bso.Wall_list(i).Wall_id, .Floor = CInt(wpj.bso.Wall_list(i).kernal_d_max),
                    .Thick = wpj.bso.Wall_part_list(i).Wall_kz.thick, .Length = wpj.bso.mesh_Wall(i).len,
                    .WallJTID1 = iid(i), .WallJTID2 = jid(i),
                    .ftk = bso.conc2Ftk(wpj.bso.part_list_Wa(i).Wall_part_kz.concrete_level.ToString())})
            Next
            n += 1
        End While
        Return li
    End Function
End Class
End Namespace
