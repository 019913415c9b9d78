Imports SunnyUI
Imports Sunny.UI
Imports SAP2000v1

Namespace CalreVik
Public Class Link
    ''' <summary>
    ''' Model handle given by the caller. Every method reads it, and none opens or releases the
    ''' model.
    ''' </summary>
    Dim mSapModel As cSapModel
    Public Sub New(ByVal sapmodel As cSapModel)
        mSapModel = sapmodel
    End Sub

    ''' <summary>
    ''' Same query as Frame.get_SelectedFrame, for the selected links (ObjectType 7), in selection
    ''' order. It is returned as Object because no return type is declared. An empty selection gives
    ''' an empty list.
    ''' </summary>
    Public Function get_SelectedLink()
        Dim ret As Integer
        Dim NumberItems As New Integer
        Dim ObjectType() As Integer = Nothing
        Dim ObjectName() As String = Nothing
        ret = mSapModel.SelectObj.GetSelected(NumberItems, ObjectType, ObjectName)
        Dim list As New List(Of String)
        For i = 0 To NumberItems - 1
            If ObjectType(i) = 7 Then list.Add(ObjectName(i))
        Next
        Return list
    End Function
    ''' <summary>
    ''' Distance between the link's end joints in the model's current length units. A power of 0.5
    ''' is a square root, so Abs changes nothing. Example: ends (0,0,0) and (1,2,2) give Sqrt(9) =
    ''' 3.
    ''' </summary>
    Public Function get_Linklength(ByVal linknm As String) As Double
        '获取link的长度-》sap中，就是len
        Dim s As String, sd As Double
        Dim link1, link2, n1, n2 As String
        Dim x1, x2, y1, y2, z1, z2 As Double
        Dim ass As String
        link1 = linknm
        mSapModel.LinkObj.GetPoints(link1, n1, n2)
        mSapModel.PointObj.GetCoordCartesian(n1, x1, y1, z1)
        mSapModel.PointObj.GetCoordCartesian(n2, x2, y2, z2)
        sd = Math.Abs(Math.Pow(Math.Pow(x1 - x2, 2) + Math.Pow(y1 - y2, 2) + Math.Pow(z1 - z2, 2), 0.5))
        Return sd
    End Function
    ''' <summary>
    ''' True when either end of the link lies on the area (Point.Point_is_on_Area with diff).
    ''' </summary>
    Public Function Link_is_linkto_Area(ByVal linkname As String, ByVal areaname As String, Optional diff As Double = 0.0) As Boolean

        '作用:此函数用于判断一根链接杆件，是否链接到一块面上
        '返回值:bool

        Dim PointName1 As String = "", PointName2 As String = ""
        Dim retcode As Integer
        Dim Time1 As Integer = Environment.TickCount
        retcode = mSapModel.LinkObj.GetPoints(linkname, PointName1, PointName2)
        Dim Time2 As Integer = Environment.TickCount
        Dim myPointclass As New CalreVik.Point(mSapModel)
        Return myPointclass.Point_is_on_Area(areaname, PointName1, diff) OrElse myPointclass.Point_is_on_Area(areaname, PointName2, diff)
    End Function

    ''' <summary>
    ''' Builds a link-restrained wall along frame f1 up to frame f2 above it: the floor height is the
    ''' height of f2 over f1 (GenWallLink_ByFloorHeightAnd2Point from f1's ends).
    ''' </summary>
    Public Sub GenWallLinkByFrame(ByVal f1 As String, ByVal f2 As String, ByVal wallwidth As Double, ByVal linkheight As Double, ByVal offsetval As Double, ByVal wallprop As String, ByVal linkprop As String, Optional ByVal setAngle As Boolean = False)
        '![重要备注]创建一个可能作为墙变量,具有一定墙宽和墙高，link会沿着墙面进行转换，即对平面墙有效,该墙单元，用杆件来进行约束
        'offset跟wallwidth符号相同时，为墙内侧，符号不同时，为墙外侧，偏移
        '所谓的框架墙就是在墙的宽度方向上布置梁柱，并在墙面上布置linkobj，以用于约束墙轴向，

        Dim LinkName1 As String = "Default"
        Dim T(2) As Double
        Dim Propertyname As String = "Default"
        Dim dx, dy, dz, fdx, fdy, fdz, dpx, dpy, dpz, dl As Double
        Dim ang As Double
        Dim ptn1, ptn2 As String
        Dim x11, y11, z11 As Double
        dpx = 0
        dpy = 0
        dpz = 0
        '先判断墙的偏移情况
        Dim p1 As Integer, p2 As Integer, pl As Integer
        Dim myframeclass As New CalreVik.Frame(mSapModel)
        myframeclass.get_Point(f1, ptn1, ptn2)
        ' Both coordinate calls write into x11, y11 and z11, so only the second end's coordinates
        ' are kept.
        mSapModel.PointObj.GetCoordCartesian(ptn1, x11, y11, z11)
        ' pl is never assigned and stays 0, so (pl + 1) / 2 is the Double 0.5. The Integer
        ' conversion rounds that to even, making both p1 and p2 equal to 0.
        p1 = (pl + 1) / 2
        mSapModel.PointObj.GetCoordCartesian(ptn2, x11, y11, z11)
        p2 = (pl + 1) / 2
        '墙沿f1布置，层高为f2与f1的高差
        Dim bx1, by1, bz1, bx2, by2, bz2, tz As Double
        Dim ptf2, ptf22 As String
        mSapModel.PointObj.GetCoordCartesian(ptn1, bx1, by1, bz1)
        mSapModel.PointObj.GetCoordCartesian(ptn2, bx2, by2, bz2)
        myframeclass.get_Point(f2, ptf2, ptf22)
        mSapModel.PointObj.GetCoordCartesian(ptf2, dx, dy, tz)
        GenWallLink_ByFloorHeightAnd2Point(New tg_Point(bx1, by1, bz1), New tg_Point(bx2, by2, bz2), tz - bz1, wallwidth, linkheight, offsetval, wallprop, linkprop, setAngle)
    End Sub
    ''' <summary>
    ''' Builds a link-restrained wall from point pt1 towards pt2 up to frame f1 above them: the floor
    ''' height is the height of f1 over pt1 (GenWallLink_ByFloorHeightAnd2Point). When the Y values
    ''' of pt1 and pt2 agree within 0.001 model units, f1's end joints are also ordered into AFnm1.
    ''' </summary>
    Public Sub GenWallLink_ByPointFrame(ByVal f1 As String, ByVal pt1 As String, ByVal pt2 As String, ByVal wallwidth As Double, ByVal linkheight As Double, ByVal offsetval As Double, ByVal propwall As String, ByVal proplink As String, Optional ByVal setAngle As Boolean = False)
        Dim s As String, sd As Double
        Dim ptn1, ptn2 As String
        Dim linknamezg As String = ""
        Dim link1, link2, n1, n2 As String
        ' As New Double gives 0, the same as a plain Double declaration.
        Dim dx As New Double, fdx As New Double
        Dim ptx1 As New Double, Pty1 As New Double
        Dim ptx2 As New Double, Pty2 As New Double
        Dim ang As Double, tx1 As Double, ty1 As Double, ang1 As Double
        Dim px1 As New Double, py1 As New Double
        Dim px2 As New Double, py2 As New Double
        Dim ptz1, ptz2 As Double
        Dim offpx As Double, offpy As Double
        Dim I1 As Integer
        Dim I2 As Integer
        Dim t(2) As Double
        Dim curnm As Double
        Dim info As String, info2() As String
        Dim pnm1, pnm2 As String
        Dim Lx1, Ly1, Lx2, Ly2 As Double
        Dim f1x1, f1y1, f1z1, f1x2, f1y2, f1z2 As Double
        Dim px(1), py(1) As Double
        Dim APx1, APy1, APz1, APx2, APy2, APz2, pz(1) As Double
        Dim AFnm1(1), AFnm2(1) As String
        '先获取点的坐标
        mSapModel.PointObj.GetCoordCartesian(pt1, px1, py1, ptz1)
        mSapModel.PointObj.GetCoordCartesian(pt2, px2, py2, ptz2)
        Dim MY_point As New Point(mSapModel)
        Dim myframeclass As New CalreVik.Frame(mSapModel)
        ' Example: py1 = 5.0 and py2 = 5.0004 differ by 0.0004, so they take this branch.
        If Math.Abs(py1 - py2) < 0.001 Then
            myframeclass.get_Point(f1, ptn1, ptn2)
            mSapModel.PointObj.GetCoordCartesian(ptn1, Lx1, Ly1, f1z1)
            mSapModel.PointObj.GetCoordCartesian(ptn2, Lx2, Ly2, f1z2)
            ' Pty1 and Pty2 are never set and stay 0, so this compares Abs(Ly1) with Abs(Ly2). The
            ' end nearer Y = 0 goes first, and a tie puts ptn2 first.
            If Math.Abs(Ly1 - Pty1) < Math.Abs(Ly2 - Pty2) Then
                AFnm1(0) = ptn1
                AFnm1(1) = ptn2
            Else
                AFnm1(0) = ptn2
                AFnm1(1) = ptn1
            End If
        End If
        '层高为f1与pt1的高差
        myframeclass.get_Point(f1, ptn1, ptn2)
        mSapModel.PointObj.GetCoordCartesian(ptn1, Lx1, Ly1, f1z1)
        GenWallLink_ByFloorHeightAnd2Point(New tg_Point(px1, py1, ptz1), New tg_Point(px2, py2, ptz2), f1z1 - ptz1, wallwidth, linkheight, offsetval, propwall, proplink, setAngle)
    End Sub


#Region "link内部的程序"

    ''' <summary>
    ''' Adds a wall (an area of propwall) from the floor at pt1 towards pt2, starting offsetval from
    ''' pt1 and wallwidth wide, floorheight − linkheight high, and a link of proplink from the middle
    ''' of its top up to the floor above. tg_Point and Tg_Point are one type, since Visual Basic
    ''' names are case-insensitive.
    ''' </summary>
    Public Sub GenWallLink_ByFloorHeightAnd2Point(ByVal pt1 As tg_Point, ByVal pt2 As tg_Point, ByVal floorheight As Double, ByVal wallwidth As Double, ByVal linkheight As Double, ByVal offsetval As Double, ByVal propwall As String, ByVal proplink As String, Optional ByVal setAngle As Boolean = False)
        '![用途]  根据一段长度，创建一堵墙,可以直接选择用哪根构件约束，进行定义，以适应不同的情况，这也是之所以创建link约束墙的原因
        '![参数]  尤其需要注意,framepoint是从左到右,offset取正
        Dim s As String, sd As Double
        Dim ptn1 As String
        Dim linknamezg As String = ""
        Dim link1, link2, n1, n2 As String
        Dim dx As New Double, fdx As New Double
        Dim ptx1 As New Double, Pty1 As New Double
        Dim ptx2 As New Double, Pty2 As New Double
        Dim ang As Double, tx1 As Double, ty1 As Double, ang1 As Double
        Dim px1 As New Double, py1 As New Double
        Dim px2 As New Double, py2 As New Double
        Dim ptz1, ptz2 As Double
        Dim offpx As Double, offpy As Double
        Dim I1 As Integer
        Dim I2 As Integer
        Dim t(2) As Double
        Dim curnm As Double
        Dim info As String, info2() As String
        Dim pnm1, pnm2 As String
        Dim Lx1, Ly1, Lx2, Ly2 As Double
        Dim f1x1, f1y1, f1z1, f1x2, f1y2, f1z2 As Double
        Dim px(1), py(1), pz(1) As Double
        Dim AFnm1(1), AFnm2(1) As String
        '定义接口
        Dim wallheight As Double
        Dim p1 As New Tg_Point, p2 As New Tg_Point, p3 As New Tg_Point, p4 As New Tg_Point, p5 As New Tg_Point, p6 As New Tg_Point
        Dim p11, p22 As New Tg_Point
        Dim pgx As New List(Of Tg_Node)
        Dim pgy As New List(Of Tg_Node)
        Dim pgz As New List(Of Tg_Node)
        Dim pg As New List(Of Tg_Node)
        Dim dz As New List(Of Double)
        Dim lx As String = "", ly As String = ""
        Dim lz As String = ""
        Dim n1nm As String = ""
        Dim n2nm As String
        Dim lxnm As Double = 1, lynm As Double = 1
        Dim lxnmt As Double = 1, lynmt As Double = 1
        Dim n1z, n2z As Double
        Dim flrz(1) As Double
        Dim abxx As Integer
        Dim linkn As Integer
        Dim linkn2 As Integer

        Dim ptzz As Double
        Dim SapGpName, WrItem() As String, DataName() As String, TableVersion As Integer, FieldsKeysIncluded() As String, NumberRecords As Integer, TableData() As String
        '![重要]sap文件中，顶部点的坐标，高于底部点的坐标，注意
        Dim ptz(1) As Double
        Dim pz1, pz2 As Double
        Dim pty(1), ptx(1) As Double
        Dim pnml1, pnml2, pnml3 As String
        Dim mpoint() As String = Nothing
        Dim nwallcount As Integer
        Dim pn As Integer
        Dim ln As Integer
        Dim num As Integer
        Dim PointNameArray() As String = Nothing
        Dim ret As Integer
        Dim PointCount As Integer
        Dim nsp As Integer
        Dim myPointclass As New CalreVik.Point(mSapModel)
        '获取平面相关信息
        Dim xlist As New List(Of Double)
        Dim ylist As New List(Of Double)
        Dim anglelist As New List(Of Double)
        '获取用到的点乘法的信息
        '获取选择的杆件
        Dim wallx, wally As Double '墙宽度方向
        Dim linkangle_x, linkangle_y As Double '{link的角度}
        '设置梁柱方向
        '柱的方向，没有多大关系，就用单位向量(0,0,1)就好了
        Dim col_x, col_y, col_z, angle_link_x, angle_link_y As Double
        '墙的方向
        Dim wall_local_x, wall_local_y As Double
        ' '梁的方向
        Dim beam_x, beam_y, Beam_z, angle_wall_y As Double
        Dim linknm_Array() As String = Nothing
        'myPointclass 在系统中是新创建的还是，已存在的
        'linkangle是 线的方向，wallangle是墙的方向
        Dim rt() As Double
        Dim linkcopy, linklist As List(Of String)
        linkcopy = linklist
        '墙底两点：自pt1沿pt1→pt2偏移offsetval，宽wallwidth；墙高为层高减去link高度，link自墙顶中点至层顶
        Dim wallvec As New tg_Vector(pt1, New tg_Point(pt2.x, pt2.y, pt1.z))
        wallheight = floorheight - linkheight
        p1 = tg_Point.OffsetByDistance(pt1, wallvec, offsetval)
        p2 = tg_Point.OffsetByDistance(p1, wallvec, wallwidth)
        p3 = New tg_Point(p2.x, p2.y, p2.z + wallheight)
        p4 = New tg_Point(p1.x, p1.y, p1.z + wallheight)
        p5 = New tg_Point((p3.x + p4.x) / 2, (p3.y + p4.y) / 2, p3.z)
        p6 = New tg_Point(p5.x, p5.y, p1.z + floorheight)
        mpoint = {AddPoint(p1), AddPoint(p2), AddPoint(p3), AddPoint(p4)}
        mSapModel.AreaObj.AddByPoint(4, mpoint, pnml1, propwall)
        AddLink(AddPoint(p5), AddPoint(p6), proplink, setAngle, pt1, pt2)
    End Sub

    ''' <summary>
    ''' Adds a chevron brace: two frames of propFrame from the floor points offsetval and
    ''' offsetval + wallwidth from pt1 (towards pt2) up to their middle at half the floor height, and
    ''' a link of proplink from there up to the floor above.
    ''' </summary>
    Public Sub GenKBraceLink_ByFloorHeightAnd2Point(ByVal pt1 As tg_Point, ByVal pt2 As tg_Point, ByVal floorheight As Double, ByVal wallwidth As Double, ByVal offsetval As Double, ByVal propFrame As String, ByVal proplink As String, Optional ByVal setAngle As Boolean = False)
        '人字撑：两根支撑自底部两点交于半层高处的中点，link自交点竖向至层顶
        Dim vec As New tg_Vector(pt1, New tg_Point(pt2.x, pt2.y, pt1.z))
        Dim a = tg_Point.OffsetByDistance(pt1, vec, offsetval)
        Dim b = tg_Point.OffsetByDistance(a, vec, wallwidth)
        Dim c As New tg_Point((a.x + b.x) / 2, (a.y + b.y) / 2, a.z + floorheight / 2)
        Dim t As New tg_Point(c.x, c.y, a.z + floorheight)
        Dim cn = AddPoint(c)
        Dim fname As String = ""
        mSapModel.FrameObj.AddByPoint(AddPoint(a), cn, fname, propFrame)
        mSapModel.FrameObj.AddByPoint(AddPoint(b), cn, fname, propFrame)
        AddLink(cn, AddPoint(t), proplink, setAngle, pt1, pt2)
    End Sub

    ''' <summary>
    ''' Adds a diagonal brace from the floor point offsetval from pt1 (towards pt2) to the point
    ''' wallwidth further on at the floor above: a frame of propFrame, and a link of proplink as its
    ''' top linkheight.
    ''' </summary>
    Public Sub GenBraceLink_ByFloorHeightAnd2Point2(ByVal pt1 As tg_Point, ByVal pt2 As tg_Point, ByVal floorheight As Double, ByVal linkheight As Double, ByVal wallwidth As Double, ByVal offsetval As Double, ByVal propFrame As String, ByVal proplink As String, Optional ByVal setAngle As Boolean = False)
        '斜撑：自底部点(偏移offsetval)至顶部点(再沿墙宽wallwidth)，顶端linkheight长的一段为link
        Dim vec As New tg_Vector(pt1, New tg_Point(pt2.x, pt2.y, pt1.z))
        Dim a = tg_Point.OffsetByDistance(pt1, vec, offsetval)
        Dim b = tg_Point.OffsetByDistance(a, vec, wallwidth)
        b.z = a.z + floorheight
        Dim diag As New tg_Vector(a, b)
        Dim m = tg_Point.OffsetByDistance(a, diag, diag.GetLength() - linkheight)
        Dim mn = AddPoint(m)
        Dim fname As String = ""
        mSapModel.FrameObj.AddByPoint(AddPoint(a), mn, fname, propFrame)
        AddLink(mn, AddPoint(b), proplink, setAngle, pt1, pt2)
    End Sub

    ''' <summary>
    ''' The name of the model's point at p, added when there is none.
    ''' </summary>
    Private Function AddPoint(ByVal p As tg_Point) As String
        Dim name As String = ""
        mSapModel.PointObj.AddCartesian(p.x, p.y, p.z, name)
        Return name
    End Function

    ''' <summary>
    ''' Adds a link of property proplink; with setAngle its local axes turn by the plan angle of the
    ''' line pt1 → pt2, so that they follow the wall.
    ''' </summary>
    Private Sub AddLink(ByVal n1 As String, ByVal n2 As String, ByVal proplink As String, ByVal setAngle As Boolean, ByVal pt1 As tg_Point, ByVal pt2 As tg_Point)
        Dim name As String = ""
        mSapModel.LinkObj.AddByPoint(n1, n2, name, False, proplink)
        If setAngle Then
            mSapModel.LinkObj.SetLocalAxes(name, Math.Atan2(pt2.y - pt1.y, pt2.x - pt1.x) * 180 / Math.PI)
        End If
    End Sub

    ''' <summary>
    ''' The midpoint {x, y, z} of the link's two ends.
    ''' </summary>
    Public Function CenterPoint(ByVal linkname As String) As List(Of Double)
        Dim n1, n2 As String
        Dim x1, y1, z1, x2, y2, z2 As Double
        mSapModel.LinkObj.GetPoints(linkname, n1, n2)
        mSapModel.PointObj.GetCoordCartesian(n1, x1, y1, z1)
        mSapModel.PointObj.GetCoordCartesian(n2, x2, y2, z2)
        Return New List(Of Double) From {(x1 + x2) / 2, (y1 + y2) / 2, (z1 + z2) / 2}
    End Function
    ''' <summary>
    ''' Where the link's midpoint lies between the floor levels FlrZ (ascending): 1 in the upper half
    ''' of its storey, 0 in the lower half (the middle counts as lower), -1 outside the floors.
    ''' </summary>
    Public Function Position(ByVal linkname As String, ByVal FlrZ As List(Of Double)) As Integer
        '用于判断link在相邻楼层的上部还是下部
        Return BSfunction.GeoObject.HalfOfStorey(CenterPoint(linkname)(2), FlrZ)
    End Function
#End Region
End Class
End Namespace
