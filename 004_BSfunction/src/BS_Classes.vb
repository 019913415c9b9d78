Imports BSStructure

''' <summary>
''' Every property is a plain auto-property, so nothing here derives one value from another, such as
''' Mass from Weight or Area from the radii.
''' </summary>
Public Class BS_SeisIsolator

    Inherits BS_Base

    Public Sub New(p1 As ptBase, p2 As ptBase)
        MyBase.New
        PointU = p1
        PointD = p2
    End Sub

    ''' <summary>
    ''' All properties start at Nothing or zero after this constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New

    End Sub

    Property PointU As ptBase
    Property PointD As ptBase
    '橡胶支座
    Property RubberIsolator As BS_RubberIsolator
    '缝隙
    Property Gap As BS_Gap
    ''''支座重量
    Property Weight As Double
    ''''支座质量
    Property Mass As Double

    '橡胶半径
    Public Property R1 As Double
    '锥心半径
    Public Property R2 As Double
    '构件半径
    Public Property R3 As Double

    ''''构件长度
    Public Property Length As Double
    '构件横截面面积
    Public Property Area As Double
    Public Property ZZArea As Double
    Public Property ZZD As Double
End Class

'房建中关键点
Public Class BS_PointObject

    '关键点位置
    Public Property center As ptBase
    Public Property name As String
    '节点
    Public Property uuid As Integer
    '实体
    Public Property uuidSolid As Integer
    Public Property uuidtext As Integer

    '填充：板、墙、支座
    Public Property baseobj
    ''' <summary>
    ''' Declared without a type, so like baseobj it is Object and any member access on it is
    ''' late-bound.
    ''' </summary>
    Public Property Solidobj
    '质心
    Public Property MassCoord As ptBase
    Public Property RatCoord As ptBase
    '橡胶支座
    Public Property RubberIsolatorName As String
    ''' <summary>
    ''' Names are stored apart from the objects below; nothing in this class keeps a name and its
    ''' object in step.
    ''' </summary>
    Public Property GapName As String
    Public Property RubberIsolator As BS_RubberIsolator
    ' '''缝隙
    Public Property Gap As BS_Gap
    ''''地震隔震支座
    Public Property SeisIsolator As BS_SeisIsolator

    ''' <summary>
    ''' UInteger, unlike the Integer uuid properties, so assigning between them needs a conversion
    ''' under Option Strict On.
    ''' </summary>
    Public Property uuiddim1 As UInteger
    Public Property uuiddim2 As UInteger

End Class
Public Class BS_TimeHistoryObject
    Public Sub New()
        MyBase.New
    End Sub
    ''' <summary>
    ''' Sets only the name; times and value stay Nothing until lists are assigned.
    ''' </summary>
    Public Sub New(iname As String)
        MyBase.New
        Me.name = iname
    End Sub

    Property name As String
    Public Property dir As Integer

    ''' <summary>
    ''' Nothing here keeps times and value the same length.
    ''' </summary>
    Public Property times As List(Of Double)
    Public Property value As List(Of Double)

End Class
Public Class BS_WallPLObject

    Public Sub New()
        MyBase.New
    End Sub
    Property comboN As String

    Property wallid As String
    '楼层
    Property Floor As Integer

    Property Dead As Double
    Property Live As Double
    Property Seis As Double
    Property Thick As Double
    Property Length As Double
    ''' <summary>
    ''' Stored as given, not computed from Dead, Live and Seis.
    ''' </summary>
    Property Combination As Double
    Property ftk As Double
    Dim _PLratio As Double
    ''' <summary>
    ''' The setter stores any value unchanged, with no range check.
    ''' </summary>
    Public Property PLratio As Double
        Get
            Return _PLratio
        End Get
        Set(value As Double)
            _PLratio = value

        End Set
    End Property

    Public Property status As String


    ''' <summary>
    ''' Not created by the constructor, so it is Nothing until assigned.
    ''' </summary>
    Public Property outputInfo As List(Of String)

    Dim _WallJTID1 As Integer
    Public Property WallJTID1 As Integer
        Get
            Return _WallJTID1
        End Get
        Set(value As Integer)
            _WallJTID1 = value
        End Set
    End Property
    Dim _WallJTID2 As Integer
    Public Property WallJTID2 As Integer
        Get
            Return _WallJTID2
        End Get
        Set(value As Integer)
            _WallJTID2 = value
        End Set
    End Property

End Class
