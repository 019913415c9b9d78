#Region "分析设计用单元基类"
''' <summary>
''' Gap link record. The three Boolean lists and four Double lists sit side by side, and nothing
''' checks that their lengths match. dj2 and dj3 are single values that apply to the whole record
''' rather than to each entry.
''' </summary>
Public Class BS_Gap
    Public Property name As String
    Public Property DOF As List(Of Boolean)
    Public Property Fixed As List(Of Boolean)
    Public Property NonLinear As List(Of Boolean)
    Public Property Ke As List(Of Double)
    Public Property Ce As List(Of Double)
    Public Property K As List(Of Double)
    Public Property Dis As List(Of Double)
    Public Property dj2 As Double
    Public Property dj3 As Double
    ''' <summary>
    ''' Each list argument is stored by reference, not copied, so later edits the caller makes to
    ''' those lists show through this object. Nothing is accepted for any argument.
    ''' </summary>
    Sub New(ByVal iname As String, ByVal idof As List(Of Boolean), ByVal iFixed As List(Of Boolean), ByVal iNonLinear As List(Of Boolean), ByVal iKe As List(Of Double), ByVal iCe As List(Of Double), ByVal iK As List(Of Double), ByVal iDis As List(Of Double), ByVal idj2 As Double, ByVal idj3 As Double)
        name = iname
        DOF = idof
        Fixed = iFixed
        NonLinear = iNonLinear
        Ke = iKe
        Ce = iCe
        K = iK
        Dis = iDis
        dj2 = idj2
        dj3 = idj3
    End Sub
End Class

Public Class BS_RubberIsolator
    Public Property name As String
    Public Property DOF As List(Of Boolean)
    Public Property Fixed As List(Of Boolean)
    Public Property NonLinear As List(Of Boolean)
    Public Property Ke As List(Of Double)
    Public Property Ce As List(Of Double)
    Public Property K As List(Of Double)
    Public Property Yield As List(Of Double)
    Public Property Ratio As List(Of Double)
    Public Property dj2 As Double
    Public Property dj3 As Double
    ''' <summary>
    ''' cx, cy and cz are not set by the constructor, so they stay 0 until a caller assigns them.
    ''' </summary>
    Public Property cx As Integer
    Public Property cy As Integer
    Public Property cz As Integer


    ''' <summary>
    ''' Uses the same storage rule as BS_Gap: list arguments are kept by reference, with Yield and
    ''' Ratio taking the place of Dis.
    ''' </summary>
    Sub New(ByVal iname As String, ByVal idof As List(Of Boolean), ByVal iFixed As List(Of Boolean), ByVal iNonLinear As List(Of Boolean), ByVal iKe As List(Of Double), ByVal iCe As List(Of Double), ByVal iK As List(Of Double), ByVal iYield As List(Of Double), ByVal iRatio As List(Of Double), ByVal idj2 As Double, ByVal idj3 As Double)
        name = iname
        DOF = idof
        Fixed = iFixed
        NonLinear = iNonLinear
        Ke = iKe
        Ce = iCe
        K = iK
        Yield = iYield
        Ratio = iRatio
        dj2 = idj2
        dj3 = idj3
    End Sub
End Class
#End Region
#Region "多节点单元"
Public Class BS_XNElement_WallLink
    ''' <summary>
    ''' uuid is not set by the constructor and stays Nothing until a caller assigns it.
    ''' </summary>
    Public Property uuid As String
    Public Property UpWall As BSStructure.BS_AreaBase
    Public Property DownWall As BSStructure.BS_AreaBase
    Public Property Link As BSStructure.BS_Link

    ''' <summary>
    ''' Links two wall areas through one link object, and all three are stored by reference.
    ''' </summary>
    Sub New(ByVal iupwall As BSStructure.BS_AreaBase, ByVal idownwall As BSStructure.BS_AreaBase, ByVal ilink As BSStructure.BS_Link)
        UpWall = iupwall : DownWall = idownwall : Link = ilink
    End Sub

End Class
#End Region
