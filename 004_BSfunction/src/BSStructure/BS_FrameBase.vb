Imports BSStructure

Namespace BSStructure
    Public Class BS_FrameBase
        Inherits BS_Base

        ''' <summary>
        ''' Starts as True for every new instance and is never changed by the code shown, so any
        ''' caller that filters on it keeps every member unless it clears the flag.
        ''' </summary>
        Property MatchFlag As Boolean = True

        Property ZZZJM As Integer
        Property ZZXJM As Integer
        Property DZZJM As Integer
        Property DZXJM As Integer
        Property uuidtext As Integer
        Property Sectype As Integer

        ''' <summary>
        ''' KZDJ and KZDJGZ keep the governing load case as text. Each also has two Integer
        ''' companions, one ending in _Countour and one in _int, and nothing here keeps the text and
        ''' the integers in sync.
        ''' </summary>
        Property KZDJ As String '控制工况
        Property KZDJ_Countour As Integer
        Property KZDJGZ As String '控制工况
        Property KZDJGZ_Countour As Integer

        Property KZDJ_int As Integer '控制工况
        Property KZDJGZ_int As Integer '控制工况
        Property Fmax As Double
        Property Dmax As Double
        Property jybratio As Double '剪压比
        Property jyb As Double '剪压比
        Property jybmax As Double '剪压比
        Property JD1 As ptBase '节点1
        Property JD2 As ptBase '节点2
        Property Section As String '截面名称

        Sub getCoord(framename As String,
                              ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef z2 As Double)
            x1 = JD1.x : y1 = JD1.y : z1 = JD1.z
            x2 = JD2.x : y2 = JD2.y : z2 = JD2.z

        End Sub

        Sub New(frame As String, sec As String, j1 As ptBase, j2 As ptBase)
            name = frame
            Section = sec
            JD1 = j1
            JD2 = j2
        End Sub
        Sub New()

        End Sub


        ''' <summary>
        ''' Has no initializer, so it is Nothing until assigned, and adding a key before then
        ''' throws.
        ''' </summary>
        Property KZDJ_Dic As Dictionary(Of String, Integer) '控制工况计数器
        '截面类型：名称（如"矩形"）或编号
        Public Function getSecKind(shapeVal As String) As Integer
            Return CInt([Enum].Parse(GetType(BS_YJK_Enum.SecKind), shapeVal.Trim()))
        End Function
        '材料类型：名称（如"混凝土"）或编号
        Public Function getMatKind(shapeVal As String) As Integer
            Return CInt([Enum].Parse(GetType(BS_YJK_Enum.MatKind), shapeVal.Trim()))
        End Function

        ''' <summary>
        ''' Enum properties default to the member whose value is zero.
        ''' </summary>
        Property MatKind As BS_YJK_Enum.MatKind
        Property SecKind As BS_YJK_Enum.SecKind
        Property JKB As Double '剪扭比
        ''' <summary>
        ''' 构件的X向抗剪承载能力
        ''' </summary>
        ''' <returns></returns>
        Property ShearCapacityX As Double
        ''' <summary>
        ''' ShearCapacityMax is stored on its own and is not computed from the X and Y values.
        ''' </summary>
        Property ShearCapacityY As Double
        Property ShearCapacityMax As Double
        ''' <summary>
        ''' Each ratio in this group has an F-prefixed partner, and all of them stay 0 until set.
        ''' </summary>
        Property UpMStrenP As Double
        Property UpFMStrenP As Double
        Property UpMStrenT As Double
        Property UpFMStrenT As Double
        Property DwMStrenP As Double
        Property DwFMStrenP As Double
        Property DwMStrenT As Double
        Property DwFMStrenT As Double
        Property UpMSta As Double
        Property UpFMSta As Double
        Property DwMSta As Double
        Property DwFMSta As Double


        Property VStren As Double
        Property FVStren As Double
        Property Stren As Double
        Property FStren As Double
        Property XSta As Double
        Property FXSta As Double
        Property YSta As Double
        Property FYSta As Double
        Property SteelStressRatio_QD As Double
        Property SteelStressRatio_WD As Double
        Property SteelStressRatio_SJ As Double
        ''' <summary>
        ''' The control ratio is stored independently of the three ratios above it.
        ''' </summary>
        Property SteelStressRatio_Control As Double

    End Class
End Namespace
