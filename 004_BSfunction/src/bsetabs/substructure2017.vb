Imports SunnyUI.Common
Imports ETABSv1

Namespace bsetabs
''' <summary>
''' Helpers for the ETABS connection and for list values. Every member returns its type's default:
''' the property and the untyped functions give Nothing, and GetABSmax1 gives 0.
''' </summary>
Public Class General
    Private _sapmodel As cSapModel

    ''' <summary>
    ''' Get always returns Nothing and Set discards value, so _sapmodel is never assigned through
    ''' this property.
    ''' </summary>
    Public Property sapmodel
        Get
            Return Nothing
        End Get
        Set(value)
        End Set
    End Property

    ''' <summary>
    ''' 连接到Etabs
    ''' </summary>
    Public Function linkETABS()

    End Function
    Public Function GetABSmax(a As List(Of Double))

    End Function
    ''' <summary>
    ''' It is declared As Double but has no Return, so it yields 0 for any list, including an empty
    ''' list or Nothing.
    ''' </summary>
    Public Function GetABSmax1(a As List(Of Double)) As Double

    End Function
    Public Function ShiftIndex(a As List(Of String), num As Integer)

    End Function

End Class

''' <summary>
''' The constructor does not store its argument, so the sapmodel field stays Nothing. iscolumn
''' returns True for any name, and the untyped functions and Map_Coord_between_YJK_and_ETABS return
''' Nothing.
''' </summary>
Public Class Frame
    Dim sapmodel As cSapModel
    Public Sub New(sapmodel As cSapModel)
    End Sub
    Public Function get_SelectedFrame()

    End Function

    Public Function get_SelectedArea()

    End Function

    Public Function get_AllFrame()

    End Function

    Public Function iscolumn(framename As String) As Boolean
        Return True
    End Function

    Public Function Map_Coord_between_YJK_and_ETABS(etabsframename As String,
    yjk_id_list As List(Of String), yjk_i_coordlist As List(Of String), yjk_j_coordlist As List(Of String)) As String

    End Function

    ''' <summary>
    ''' The result is True whatever the four points or the limitl tolerance, which defaults to 10.
    ''' </summary>
    Public Function compare2point(x1 As Double, y1 As Double, z1 As Double,
                                  x2 As Double, y2 As Double, z2 As Double,
                                  x3 As Double, y3 As Double, z3 As Double,
                                  x4 As Double, y4 As Double, z4 As Double,
                                  Optional limitl As Double = 10) As Boolean
        Return True
    End Function

    Public Function get_FrameLength(framename As String)

    End Function

    Public Function isParallel(f1 As String, f2 As String)

    End Function
    ''' <summary>
    ''' vx, vy and vz are never written, so the caller reads back the values it passed in.
    ''' </summary>
    Public Sub getDirection(framename As String, ByRef vx As Double, ByRef vy As Double, ByRef vz As Double)

    End Sub
    Public Function getBeamDirection(beamname As String)

    End Function
End Class

''' <summary>
''' As with Frame, the model passed to the constructor is not kept, and GetAllArea, GetSelectedArea
''' and get_Edges return Nothing.
''' </summary>
Public Class Area
    Dim sapmodel As cSapModel
    Public Sub New(sapmodel As ETABSv1.cSapModel)
    End Sub
    Public Function GetAllArea()

    End Function
    Public Function GetSelectedArea()

    End Function
    ''' <summary>
    ''' None of the ByRef outputs here or in get_AreaThick is assigned, so width, height, thickness
    ''' and material name keep the caller's values.
    ''' </summary>
    Public Sub get_Area_LandW(areanm As String, ByRef wwidth As Double, ByRef wheight As Double)

    End Sub
    Public Sub get_AreaThick(an As String, ByRef thick As Double, ByRef matname As String)
    End Sub
    Public Function get_Edges(areaname As String)

    End Function
End Class

''' <summary>
''' The constructor ignores its model. Link length is always 0, Link_is_linkto_Area is always True,
''' and the Gen subs make no change to the model.
''' </summary>
Public Class Link
    Dim sapmodel As cSapModel
    Public Sub New(sapmodel As cSapModel)
    End Sub

    Public Function get_SelectedLink()

    End Function

    Public Function get_Linklength(linknm As String) As Double
        Return 0
    End Function

    ''' <summary>
    ''' True is returned for any link, any area and any diff tolerance.
    ''' </summary>
    Public Function Link_is_linkto_Area(linkname As String, areaname As String, Optional diff As Double = 0) As Boolean
        Return True

    End Function
    Public Sub GenWallLinkByFrame(f1 As String, f2 As String, wallwidth As Double, linkheight As Double, offsetval As Double,
                             wallprop As String, linkprop As String, Optional setAngle As Boolean = False)
    End Sub
    ''' <summary>
    ''' 以两个空间点坐标按照Z轴坐标成对生成Link
    ''' </summary>
    ''' <param name="pt1">几何点1，包含（X,Y,Z)</param>
    ''' <param name="pt2">几何点2，包含（X,Y,Z)</param>
    ''' <param name="wallwidth">墙宽（短肢）</param>
    Public Sub GenWallLinkByPointFrame(f1 As String, pt1 As String, pt2 As String, wallwidth As Double, linkheight As Double, offsetval As Double,
                             propwall As String, proplink As String, Optional setAngle As Boolean = False)

    End Sub

    ''' <summary>
    ''' 以两个空间点坐标按照Z轴坐标成对生成Link
    ''' </summary>
    ''' <param name="pt1">几何点1，包含（X,Y,Z)</param>
    ''' <param name="pt2">几何点2，包含（X,Y,Z)</param>
    ''' <param name="floorheight">层高</param>
    ''' <param name="wallwidth">墙宽（短肢）</param>
    Public Sub GenWallLink_ByFloorHeightAnd2Point(pt1 As tg_Point, pt2 As tg_Point, floorheight As Double, wallwidth As Double, linkheight As Double,
                                        offsetval As Double, propwall As String, proplink As String, Optional setAngle As Boolean = False)

    End Sub

    ''' <summary>
    ''' 以两个空间点坐标按照Z轴坐标成对生成Link
    ''' </summary>
    ''' <param name="pt1">几何点1，包含（X,Y,Z)</param>
    ''' <param name="pt2">几何点2，包含（X,Y,Z)</param>
    ''' <param name="floorheight">层高</param>
    ''' <param name="wallwidth">墙宽（短肢）</param>
    Public Sub GenKBraceLink_ByFloorHeightAnd2Point(pt1 As tg_Point, pt2 As tg_Point, floorheight As Double, wallwidth As Double,
                                        offsetval As Double, propFrame As String, proplink As String, Optional setAngle As Boolean = False)

    End Sub

    ''' <summary>
    ''' 根据斜点的位置生成Link
    ''' </summary>
    Public Sub GenBraceLink_ByFloorHeightAnd2Point2(pt1 As tg_Point, pt2 As tg_Point, floorheight As Double, linkheight As Double, wallwidth As Double,
                                        offsetval As Double, propFrame As String, proplink As String, Optional setAngle As Boolean = False)

    End Sub

    ''' <summary>
    ''' get the Start Point and End point of link object.
    ''' </summary>
    Public Function CenterPoint(linkname As String) As List(Of Double)
        ' This returns Nothing, so a caller that indexes the list for start and end coordinates
        ' must check for Nothing first.
        Return Nothing
    End Function

    ''' <summary>
    ''' With no Return statement, the Integer result is 0 for any link name and any list of floor
    ''' levels.
    ''' </summary>
    Public Function Position(linkname As String, FlrZ As List(Of Double)) As Integer


    End Function

End Class

''' <summary>
''' The constructor does not keep the model. Point lookups return Nothing and Point_is_on_Area
''' returns True.
''' </summary>
Public Class Point
    Dim sapmodel As cSapModel
    Public Sub New(sapmodel As cSapModel)
    End Sub
    ''' <summary>
    ''' 获取选中的点
    ''' </summary>
    Public Function get_SelectedPoint() As List(Of String)
        Return Nothing
    End Function

    ''' <summary>
    ''' Both line tests lack a return type and a Return, so their result is Nothing rather than a
    ''' Boolean False.
    ''' </summary>
    Public Function Point_is_on_Line(linelist As List(Of String), pointname As String, Optional diff As Double = 0)


    End Function

    Public Function Point_is_on_Line2(x1 As String, y1 As String, z1 As String, x2 As String, y2 As String, z2 As String, ptnm As String, Optional diff As Double = 0)


    End Function

    Public Function Point_is_on_Area(Areanm As String, ptnm As String, Optional diff As Double = 0) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' This returns Nothing for any point list, level list and offset, so no grouping by Z is
    ''' produced.
    ''' </summary>
    Public Function PointGroupByZ(pointname As List(Of String), z As List(Of Double), Optional offvalue As Double = 0)
        Return Nothing
    End Function

    ''' <summary>
    ''' 根据点的编号获取点的坐标
    ''' </summary>
    Private Function GetPointCoord(ptname As String)
        ' This function is private and returns Nothing, so no coordinates reach the other members.
        Return Nothing
    End Function

End Class

End Namespace
