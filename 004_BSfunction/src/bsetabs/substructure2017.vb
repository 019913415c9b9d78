Imports SunnyUI.Common
Imports ETABSv1

Namespace bsetabs
''' <summary>
''' Helpers for the ETABS connection and for list values, as CalreVik.General does them for SAP2000.
''' </summary>
Public Class General
    Private _sapmodel As cSapModel

    ''' <summary>
    ''' The model that linkETABS gave, or that the caller set.
    ''' </summary>
    Public Property sapmodel
        Get
            Return _sapmodel
        End Get
        Set(value)
            _sapmodel = value
        End Set
    End Property

    ''' <summary>
    ''' 连接到Etabs
    ''' </summary>
    Public Function linkETABS()
        ' Attaches to the running ETABS through its API ProgID (CreateObject: GetObject(, ...) cannot
        ' attach under Mono) and returns its model, or shows a message and returns Nothing.
        Dim EtabsObject As cOAPI = CreateObject("CSI.ETABS.API.ETABSObject")
        If EtabsObject Is Nothing Then
            MsgBox("错误：ETABS没有打开!")
            Return Nothing
        End If
        _sapmodel = EtabsObject.SapModel
        Return _sapmodel

    End Function
    ''' <summary>
    ''' Plain maximum with signs kept, so {−5, 3} gives 3; an empty list throws.
    ''' </summary>
    Public Function GetABSmax(a As List(Of Double))
        Return a.Max()

    End Function
    Public Function GetABSmax1(a As List(Of Double)) As Double
        Return a.Max()

    End Function
    ''' <summary>
    ''' Cyclic left shift by num, so {A, B, C, D} with num 1 gives {B, C, D, A}.
    ''' </summary>
    Public Function ShiftIndex(a As List(Of String), num As Integer)
        Return a.Skip(num).Concat(a.Take(num)).ToArray()

    End Function

End Class

''' <summary>
''' Frame queries on the model given to the constructor, as CalreVik.Frame makes them in SAP2000.
''' </summary>
Public Class Frame
    Dim sapmodel As cSapModel
    Public Sub New(sapmodel As cSapModel)
        Me.sapmodel = sapmodel
    End Sub
    ''' <summary>
    ''' Every selected object name in selection order (the type is not checked).
    ''' </summary>
    Public Function get_SelectedFrame()
        Dim n As Integer
        Dim types() As Integer = Nothing
        Dim names() As String = Nothing
        sapmodel.SelectObj.GetSelected(n, types, names)
        Return names.Take(n).ToList

    End Function

    Public Function get_SelectedArea()
        Return get_SelectedFrame()

    End Function

    Public Function get_AllFrame()
        Dim n As Integer
        Dim names() As String = Nothing
        sapmodel.FrameObj.GetNameList(n, names)
        Return names.Take(n).ToList

    End Function

    ''' <summary>
    ''' A frame counts as a column when both ends have exactly the same X and Y (as in CalreVik).
    ''' </summary>
    Public Function iscolumn(framename As String) As Boolean
        Dim p = Ends(framename)
        Return p(0) = p(3) AndAlso p(1) = p(4)
    End Function

    ''' <summary>
    ''' The YJK member whose two ends ("x,y,z" in yjk_i_coordlist and yjk_j_coordlist) lie at the
    ''' frame's ends, either way round, within 10 (compare2point); "" when none does.
    ''' </summary>
    Public Function Map_Coord_between_YJK_and_ETABS(etabsframename As String,
    yjk_id_list As List(Of String), yjk_i_coordlist As List(Of String), yjk_j_coordlist As List(Of String)) As String
        Dim p = Ends(etabsframename)
        For k = 0 To yjk_id_list.Count - 1
            Dim i = yjk_i_coordlist(k).Split(","c).Select(Function(v) Val(v)).ToArray()
            Dim j = yjk_j_coordlist(k).Split(","c).Select(Function(v) Val(v)).ToArray()
            If compare2point(p(0), p(1), p(2), p(3), p(4), p(5), i(0), i(1), i(2), j(0), j(1), j(2)) Then
                Return yjk_id_list(k)
            End If
        Next
        Return ""

    End Function

    ''' <summary>
    ''' True when the line (x1, y1, z1)–(x2, y2, z2) has its ends at (x3, y3, z3) and (x4, y4, z4),
    ''' either way round, each within limitl (10 by default).
    ''' </summary>
    Public Function compare2point(x1 As Double, y1 As Double, z1 As Double,
                                  x2 As Double, y2 As Double, z2 As Double,
                                  x3 As Double, y3 As Double, z3 As Double,
                                  x4 As Double, y4 As Double, z4 As Double,
                                  Optional limitl As Double = 10) As Boolean
        Dim d = Function(ax As Double, ay As Double, az As Double, bx As Double, by As Double, bz As Double) Math.Sqrt((ax - bx) ^ 2 + (ay - by) ^ 2 + (az - bz) ^ 2)
        Return (d(x1, y1, z1, x3, y3, z3) <= limitl AndAlso d(x2, y2, z2, x4, y4, z4) <= limitl) OrElse
               (d(x1, y1, z1, x4, y4, z4) <= limitl AndAlso d(x2, y2, z2, x3, y3, z3) <= limitl)
    End Function

    Public Function get_FrameLength(framename As String)
        Dim p = Ends(framename)
        Return Math.Sqrt((p(0) - p(3)) ^ 2 + (p(1) - p(4)) ^ 2 + (p(2) - p(5)) ^ 2)

    End Function

    ''' <summary>
    ''' True when the two frames run the same way or opposite ways (cross product of their unit
    ''' directions shorter than 1e-6).
    ''' </summary>
    Public Function isParallel(f1 As String, f2 As String)
        Dim ax, ay, az, bx, by, bz As Double
        getDirection(f1, ax, ay, az)
        getDirection(f2, bx, by, bz)
        Return BSfunction.GeoObject.AreParallel(ax, ay, az, bx, by, bz)

    End Function
    ''' <summary>
    ''' The unit vector from the frame's first end to its second.
    ''' </summary>
    Public Sub getDirection(framename As String, ByRef vx As Double, ByRef vy As Double, ByRef vz As Double)
        Dim p = Ends(framename)
        Dim l As Double = get_FrameLength(framename)
        vx = (p(3) - p(0)) / l
        vy = (p(4) - p(1)) / l
        vz = (p(5) - p(2)) / l

    End Sub
    ''' <summary>
    ''' The plan angle from the global X axis, in degrees from 0 up to 180.
    ''' </summary>
    Public Function getBeamDirection(beamname As String)
        Dim vx, vy, vz As Double
        getDirection(beamname, vx, vy, vz)
        Return BSfunction.GeoObject.PlanAngle(vx, vy)

    End Function

    ''' <summary>
    ''' The coordinates {x1, y1, z1, x2, y2, z2} of the frame's two ends.
    ''' </summary>
    Private Function Ends(framename As String) As Double()
        Dim s1, s2 As String
        Dim p(5) As Double
        sapmodel.FrameObj.GetPoints(framename, s1, s2)
        sapmodel.PointObj.GetCoordCartesian(s1, p(0), p(1), p(2))
        sapmodel.PointObj.GetCoordCartesian(s2, p(3), p(4), p(5))
        Return p
    End Function
End Class

''' <summary>
''' Area queries on the model given to the constructor, as CalreVik.Area makes them in SAP2000.
''' </summary>
Public Class Area
    Dim sapmodel As cSapModel
    Public Sub New(sapmodel As ETABSv1.cSapModel)
        Me.sapmodel = sapmodel
    End Sub
    Public Function GetAllArea()
        Dim n As Integer
        Dim names() As String = Nothing
        sapmodel.AreaObj.GetNameList(n, names)
        Return names.Take(n).ToList

    End Function
    ''' <summary>
    ''' Every selected object name in selection order (the type is not checked).
    ''' </summary>
    Public Function GetSelectedArea()
        Return New Frame(sapmodel).get_SelectedFrame()

    End Function
    ''' <summary>
    ''' The longest horizontal distance between two corners, and the height from the lowest corner to
    ''' the highest.
    ''' </summary>
    Public Sub get_Area_LandW(areanm As String, ByRef wwidth As Double, ByRef wheight As Double)
        Dim c = Corners(areanm)
        wwidth = c.SelectMany(Function(a) c.Select(Function(b) Math.Sqrt((a(0) - b(0)) ^ 2 + (a(1) - b(1)) ^ 2))).Max
        wheight = c.Max(Function(a) a(2)) - c.Min(Function(a) a(2))

    End Sub
    ''' <summary>
    ''' The thickness and material of the area's shell section.
    ''' </summary>
    Public Sub get_AreaThick(an As String, ByRef thick As Double, ByRef matname As String)
        Dim name As String = ""
        Dim shelltype, color As Integer, drilling As Boolean, ang, bending As Double, notes, guid As String
        sapmodel.AreaObj.GetProperty(an, name)
        sapmodel.PropArea.GetShell_1(name, shelltype, drilling, matname, ang, thick, bending, color, notes, guid)
    End Sub
    ''' <summary>
    ''' The edges as pairs of corner names, {first, second} up to {last, first}.
    ''' </summary>
    Public Function get_Edges(areaname As String)
        Dim n As Integer
        Dim an() As String = Nothing
        sapmodel.AreaObj.GetPoints(areaname, n, an)
        Return Enumerable.Range(0, n).Select(Function(i) New List(Of String) From {an(i), an((i + 1) Mod n)}).ToList

    End Function

    ''' <summary>
    ''' The coordinates {x, y, z} of the area's corners in order.
    ''' </summary>
    Friend Function Corners(areanm As String) As List(Of Double())
        Dim n As Integer
        Dim an() As String = Nothing
        sapmodel.AreaObj.GetPoints(areanm, n, an)
        Dim c As New List(Of Double())
        For Each nm In an
            Dim p(2) As Double
            sapmodel.PointObj.GetCoordCartesian(nm, p(0), p(1), p(2))
            c.Add(p)
        Next
        Return c
    End Function
End Class

''' <summary>
''' Link queries, and link-restrained walls and braces built in the model given to the constructor,
''' as CalreVik.Link makes them in SAP2000.
''' </summary>
Public Class Link
    Dim sapmodel As cSapModel
    Public Sub New(sapmodel As cSapModel)
        Me.sapmodel = sapmodel
    End Sub

    Public Function get_SelectedLink()
        Return New Frame(sapmodel).get_SelectedFrame()

    End Function

    Public Function get_Linklength(linknm As String) As Double
        Dim n1, n2 As String
        Dim x1, y1, z1, x2, y2, z2 As Double
        sapmodel.LinkObj.GetPoints(linknm, n1, n2)
        sapmodel.PointObj.GetCoordCartesian(n1, x1, y1, z1)
        sapmodel.PointObj.GetCoordCartesian(n2, x2, y2, z2)
        Return Math.Sqrt((x1 - x2) ^ 2 + (y1 - y2) ^ 2 + (z1 - z2) ^ 2)
    End Function

    ''' <summary>
    ''' True when either end of the link lies on the area (Point.Point_is_on_Area with diff).
    ''' </summary>
    Public Function Link_is_linkto_Area(linkname As String, areaname As String, Optional diff As Double = 0) As Boolean
        Dim n1 As String = "", n2 As String = ""
        sapmodel.LinkObj.GetPoints(linkname, n1, n2)
        Dim pt As New Point(sapmodel)
        Return pt.Point_is_on_Area(areaname, n1, diff) OrElse pt.Point_is_on_Area(areaname, n2, diff)

    End Function
    ''' <summary>
    ''' A link-restrained wall along frame f1 up to frame f2 above it (GenWallLink_ByFloorHeightAnd2Point
    ''' from f1's ends, the floor height being the height of f2 over f1).
    ''' </summary>
    Public Sub GenWallLinkByFrame(f1 As String, f2 As String, wallwidth As Double, linkheight As Double, offsetval As Double,
                             wallprop As String, linkprop As String, Optional setAngle As Boolean = False)
        Dim a1, a2, b1, b2 As String
        sapmodel.FrameObj.GetPoints(f1, a1, a2)
        sapmodel.FrameObj.GetPoints(f2, b1, b2)
        Dim p1 = Coord(a1), p2 = Coord(a2)
        GenWallLink_ByFloorHeightAnd2Point(p1, p2, Coord(b1).z - p1.z, wallwidth, linkheight, offsetval, wallprop, linkprop, setAngle)
    End Sub
    ''' <summary>
    ''' 以两个空间点坐标按照Z轴坐标成对生成Link
    ''' </summary>
    ''' <param name="pt1">几何点1，包含（X,Y,Z)</param>
    ''' <param name="pt2">几何点2，包含（X,Y,Z)</param>
    ''' <param name="wallwidth">墙宽（短肢）</param>
    Public Sub GenWallLinkByPointFrame(f1 As String, pt1 As String, pt2 As String, wallwidth As Double, linkheight As Double, offsetval As Double,
                             propwall As String, proplink As String, Optional setAngle As Boolean = False)
        ' The wall goes from point pt1 towards pt2 up to frame f1 above them.
        Dim a1, a2 As String
        sapmodel.FrameObj.GetPoints(f1, a1, a2)
        Dim p1 = Coord(pt1), p2 = Coord(pt2)
        GenWallLink_ByFloorHeightAnd2Point(p1, p2, Coord(a1).z - p1.z, wallwidth, linkheight, offsetval, propwall, proplink, setAngle)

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
        ' A wall (area of propwall) from offsetval along pt1 → pt2, wallwidth wide and floorheight −
        ' linkheight high, and a link of proplink from the middle of its top up to the floor above.
        Dim vec As New tg_Vector(pt1, New tg_Point(pt2.x, pt2.y, pt1.z))
        Dim p1 = tg_Point.OffsetByDistance(pt1, vec, offsetval)
        Dim p2 = tg_Point.OffsetByDistance(p1, vec, wallwidth)
        Dim wallheight = floorheight - linkheight
        Dim corners = {AddPoint(p1), AddPoint(p2), AddPoint(New tg_Point(p2.x, p2.y, p2.z + wallheight)), AddPoint(New tg_Point(p1.x, p1.y, p1.z + wallheight))}
        Dim wallname As String = ""
        sapmodel.AreaObj.AddByPoint(4, corners, wallname, propwall)
        Dim cx = (p1.x + p2.x) / 2, cy = (p1.y + p2.y) / 2
        AddLink(AddPoint(New tg_Point(cx, cy, p1.z + wallheight)), AddPoint(New tg_Point(cx, cy, p1.z + floorheight)), proplink, setAngle, pt1, pt2)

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
        ' Chevron: two frames from the floor points offsetval and offsetval + wallwidth from pt1 up to
        ' their middle at half the floor height, and a link from there up to the floor above.
        Dim vec As New tg_Vector(pt1, New tg_Point(pt2.x, pt2.y, pt1.z))
        Dim a = tg_Point.OffsetByDistance(pt1, vec, offsetval)
        Dim b = tg_Point.OffsetByDistance(a, vec, wallwidth)
        Dim cn = AddPoint(New tg_Point((a.x + b.x) / 2, (a.y + b.y) / 2, a.z + floorheight / 2))
        Dim fname As String = ""
        sapmodel.FrameObj.AddByPoint(AddPoint(a), cn, fname, propFrame)
        sapmodel.FrameObj.AddByPoint(AddPoint(b), cn, fname, propFrame)
        AddLink(cn, AddPoint(New tg_Point((a.x + b.x) / 2, (a.y + b.y) / 2, a.z + floorheight)), proplink, setAngle, pt1, pt2)

    End Sub

    ''' <summary>
    ''' 根据斜点的位置生成Link
    ''' </summary>
    Public Sub GenBraceLink_ByFloorHeightAnd2Point2(pt1 As tg_Point, pt2 As tg_Point, floorheight As Double, linkheight As Double, wallwidth As Double,
                                        offsetval As Double, propFrame As String, proplink As String, Optional setAngle As Boolean = False)
        ' A diagonal from the floor point offsetval from pt1 to the point wallwidth further on at the
        ' floor above: a frame, and a link as its top linkheight.
        Dim vec As New tg_Vector(pt1, New tg_Point(pt2.x, pt2.y, pt1.z))
        Dim a = tg_Point.OffsetByDistance(pt1, vec, offsetval)
        Dim b = tg_Point.OffsetByDistance(a, vec, wallwidth)
        b.z = a.z + floorheight
        Dim diag As New tg_Vector(a, b)
        Dim mn = AddPoint(tg_Point.OffsetByDistance(a, diag, diag.GetLength() - linkheight))
        Dim fname As String = ""
        sapmodel.FrameObj.AddByPoint(AddPoint(a), mn, fname, propFrame)
        AddLink(mn, AddPoint(b), proplink, setAngle, pt1, pt2)

    End Sub

    ''' <summary>
    ''' get the Start Point and End point of link object.
    ''' </summary>
    Public Function CenterPoint(linkname As String) As List(Of Double)
        ' The midpoint {x, y, z} of the link's start and end points.
        Dim n1, n2 As String
        sapmodel.LinkObj.GetPoints(linkname, n1, n2)
        Dim a = Coord(n1), b = Coord(n2)
        Return New List(Of Double) From {(a.x + b.x) / 2, (a.y + b.y) / 2, (a.z + b.z) / 2}
    End Function

    ''' <summary>
    ''' Where the link's midpoint lies between the floor levels FlrZ (ascending): 1 in the upper half
    ''' of its storey, 0 in the lower half (the middle counts as lower), -1 outside the floors.
    ''' </summary>
    Public Function Position(linkname As String, FlrZ As List(Of Double)) As Integer
        Return BSfunction.GeoObject.HalfOfStorey(CenterPoint(linkname)(2), FlrZ)

    End Function

    Private Function Coord(pointname As String) As tg_Point
        Dim x, y, z As Double
        sapmodel.PointObj.GetCoordCartesian(pointname, x, y, z)
        Return New tg_Point(x, y, z)
    End Function

    Private Function AddPoint(p As tg_Point) As String
        Dim name As String = ""
        sapmodel.PointObj.AddCartesian(p.x, p.y, p.z, name)
        Return name
    End Function

    ''' <summary>
    ''' Adds a link of proplink; with setAngle its local axes turn by the plan angle of pt1 → pt2.
    ''' </summary>
    Private Sub AddLink(n1 As String, n2 As String, proplink As String, setAngle As Boolean, pt1 As tg_Point, pt2 As tg_Point)
        Dim name As String = ""
        sapmodel.LinkObj.AddByPoint(n1, n2, name, False, proplink)
        If setAngle Then
            sapmodel.LinkObj.SetLocalAxes(name, Math.Atan2(pt2.y - pt1.y, pt2.x - pt1.x) * 180 / Math.PI)
        End If
    End Sub

End Class

''' <summary>
''' Point queries on the model given to the constructor, as CalreVik.Point makes them in SAP2000.
''' </summary>
Public Class Point
    Dim sapmodel As cSapModel
    Public Sub New(sapmodel As cSapModel)
        Me.sapmodel = sapmodel
    End Sub
    ''' <summary>
    ''' 获取选中的点
    ''' </summary>
    Public Function get_SelectedPoint() As List(Of String)
        Return New Frame(sapmodel).get_SelectedFrame()
    End Function

    ''' <summary>
    ''' For each link of linelist, {link name, "True" or "False"}: whether the point lies on the line
    ''' through the link's ends, its three coordinate ratios agreeing within diff (strictly), as in
    ''' CalreVik. A link whose ends coincide is left Nothing.
    ''' </summary>
    Public Function Point_is_on_Line(linelist As List(Of String), pointname As String, Optional diff As Double = 0)
        Dim flag(linelist.Count - 1) As Object
        Dim p = GetPointCoord(pointname)
        For i As Integer = 0 To linelist.Count - 1
            Dim n1, n2 As String
            sapmodel.LinkObj.GetPoints(linelist(i), n1, n2)
            Dim a = GetPointCoord(n1), b = GetPointCoord(n2)
            If Math.Sqrt((a(0) - b(0)) ^ 2 + (a(1) - b(1)) ^ 2 + (a(2) - b(2)) ^ 2) < 0.001 Then Continue For
            Dim v1 As Double = (p(0) - a(0)) / (b(0) - a(0))
            Dim v2 As Double = (p(1) - a(1)) / (b(1) - a(1))
            Dim v3 As Double = (p(2) - a(2)) / (b(2) - a(2))
            Dim v = {v1, v2, v3}.Where(Function(t) Not Double.IsNaN(t)).ToList()
            flag(i) = New List(Of String) From {linelist(i), If(v.All(Function(t) Math.Abs(t - v(0)) < diff), "True", "False")}
        Next
        Return flag

    End Function

    ''' <summary>
    ''' True when point ptnm lies within diff (strictly) of the line through the two given points.
    ''' </summary>
    Public Function Point_is_on_Line2(x1 As String, y1 As String, z1 As String, x2 As String, y2 As String, z2 As String, ptnm As String, Optional diff As Double = 0)
        Dim p = GetPointCoord(ptnm)
        Dim ux As Double = x2 - x1, uy As Double = y2 - y1, uz As Double = z2 - z1
        Dim wx As Double = p(0) - x1, wy As Double = p(1) - y1, wz As Double = p(2) - z1
        Return Math.Sqrt((uy * wz - uz * wy) ^ 2 + (uz * wx - ux * wz) ^ 2 + (ux * wy - uy * wx) ^ 2) / Math.Sqrt(ux * ux + uy * uy + uz * uz) < diff

    End Function

    ''' <summary>
    ''' True when the point lies within diff of the area's plane and inside its outline or on an edge.
    ''' </summary>
    Public Function Point_is_on_Area(Areanm As String, ptnm As String, Optional diff As Double = 0) As Boolean
        Dim c = New Area(sapmodel).Corners(Areanm)
        Dim p = GetPointCoord(ptnm)
        Dim nx = (c(1)(1) - c(0)(1)) * (c(2)(2) - c(0)(2)) - (c(1)(2) - c(0)(2)) * (c(2)(1) - c(0)(1))
        Dim ny = (c(1)(2) - c(0)(2)) * (c(2)(0) - c(0)(0)) - (c(1)(0) - c(0)(0)) * (c(2)(2) - c(0)(2))
        Dim nz = (c(1)(0) - c(0)(0)) * (c(2)(1) - c(0)(1)) - (c(1)(1) - c(0)(1)) * (c(2)(0) - c(0)(0))
        If Math.Abs(((p(0) - c(0)(0)) * nx + (p(1) - c(0)(1)) * ny + (p(2) - c(0)(2)) * nz) / Math.Sqrt(nx * nx + ny * ny + nz * nz)) > diff Then Return False
        Dim a As Integer = If(Math.Abs(nx) >= Math.Abs(ny) AndAlso Math.Abs(nx) >= Math.Abs(nz), 1, 0)
        Dim b As Integer = If(Math.Abs(nz) >= Math.Abs(nx) AndAlso Math.Abs(nz) >= Math.Abs(ny), 1, 2)
        Dim inside = False
        For i = 0 To c.Count - 1
            Dim s = c(i), e = c((i + 1) Mod c.Count)
            Dim cross = (e(a) - s(a)) * (p(b) - s(b)) - (e(b) - s(b)) * (p(a) - s(a))
            Dim dot = (p(a) - s(a)) * (e(a) - p(a)) + (p(b) - s(b)) * (e(b) - p(b))
            If Math.Abs(cross) <= diff * Math.Sqrt((e(a) - s(a)) ^ 2 + (e(b) - s(b)) ^ 2) AndAlso dot >= 0 Then Return True
            If (s(b) > p(b)) <> (e(b) > p(b)) AndAlso p(a) < s(a) + (p(b) - s(b)) * (e(a) - s(a)) / (e(b) - s(b)) Then inside = Not inside
        Next
        Return inside
    End Function

    ''' <summary>
    ''' For each height of z, the names of the points whose Z lies within offvalue of it, in the order
    ''' of pointname.
    ''' </summary>
    Public Function PointGroupByZ(pointname As List(Of String), z As List(Of Double), Optional offvalue As Double = 0)
        Dim pz = pointname.Select(Function(nm) GetPointCoord(nm)(2)).ToList
        Return z.Select(Function(zj) Enumerable.Range(0, pointname.Count).Where(Function(i) Math.Abs(pz(i) - zj) <= offvalue).Select(Function(i) pointname(i)).ToList).ToList
    End Function

    ''' <summary>
    ''' 根据点的编号获取点的坐标
    ''' </summary>
    Private Function GetPointCoord(ptname As String)
        ' The coordinates {x, y, z} of the point.
        Dim p(2) As Double
        sapmodel.PointObj.GetCoordCartesian(ptname, p(0), p(1), p(2))
        Return p
    End Function

End Class

End Namespace
