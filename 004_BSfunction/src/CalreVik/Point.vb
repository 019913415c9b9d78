Imports System.Math
Imports SunnyUI
Imports Sunny.UI
Imports SAP2000v1

Namespace CalreVik
Public Class Point
    ''' <summary>
    ''' Model handle given by the caller and used for every coordinate query.
    ''' </summary>
    Private mSapModel As cSapModel
    Public Sub New(ByVal sapmodel As cSapModel)
        mSapModel = sapmodel
    End Sub

    ''' <summary>
    ''' The names of the selected joints (ObjectType 1), in selection order. An empty selection gives
    ''' an empty list.
    ''' </summary>
    Public Function get_SelectedPoint() As List(Of String)
        Dim ret As Integer
        Dim NumberItems As New Integer
        Dim ObjectType() As Integer = Nothing
        Dim ObjectName() As String = Nothing
        ret = mSapModel.SelectObj.GetSelected(NumberItems, ObjectType, ObjectName)
        Dim list As New List(Of String)
        For i = 0 To NumberItems - 1
            If ObjectType(i) = 1 Then list.Add(ObjectName(i))
        Next
        Return list
    End Function

    ''' <summary>
    ''' Tests the point against the line through each link's end joints. It returns an Object array
    ''' with one {link name, "True" or "False"} list per entry (Nothing for a link whose ends
    ''' coincide). The names go to LinkObj.GetPoints, so linelist must hold link objects. The ratios
    ''' must agree within diff under a strict less-than, so the default diff of 0 yields "False" for
    ''' every link.
    ''' </summary>
    Public Function Point_is_on_Line(ByVal linelist As List(Of String), ByVal pointname As String, Optional diff As Double = 0.0)
        '判断点是不是位于该结构线上
        Dim retcode As Integer
        Dim x As String = ""
        Dim y As String = ""
        Dim Pnm1, Pnm2 As String
        Dim x1, y1, z1, x2, y2, z2, px, py, pz As Double
        ' For an empty list the bound is -1, which gives a zero-length array; the next check
        ' returns it.
        Dim flag(linelist.Count - 1) As Object
        If linelist.Count = 0 Then Return flag
        retcode = mSapModel.PointObj.GetCoordCartesian(pointname, px, py, pz)
        For i As Integer = 0 To linelist.Count - 1
            retcode = mSapModel.LinkObj.GetPoints(linelist(i), Pnm1, Pnm2)
            retcode = mSapModel.PointObj.GetCoordCartesian(Pnm1, x1, y1, z1)
            retcode = mSapModel.PointObj.GetCoordCartesian(Pnm2, x2, y2, z2)
            Dim v0 As Double = Sqrt(Pow(x1 - x2, 2) + Pow(y1 - y2, 2) + Pow(z1 - z2, 2))     '向量长度
            ' Coincident ends leave this entry Nothing and go on to the next link.
            If v0 < 0.001 Then Continue For     '如果向量为0，表明端点重合，无法确定方向
            '过点1，2的方程:(x-x1)/(x2-x1)=(y-y1)/(y2-y1)=(z-z1)/(z2-z1)  '使用点方向式将 点px，py 代入方程，满足相等则推断位于直线上
            Dim v01 As Double = (px - x1) / (x2 - x1)               '使用比例分别求出三个轴上的比例系数
            Dim v02 As Double = (py - y1) / (y2 - y1)
            Dim v03 As Double = (pz - z1) / (z2 - z1)
            ' 0/0 (NaN): the line keeps that coordinate and so does the point, so that axis is left out.
            Dim v = {v01, v02, v03}.Where(Function(t) Not Double.IsNaN(t)).ToList()
            Try
                If v.All(Function(t) Abs(t - v(0)) < diff) Then
                    y = "True"
                    flag(i) = New List(Of String) From {linelist(i), y}
                Else
                    y = "False"
                    flag(i) = New List(Of String) From {linelist(i), y}
                End If
            Catch ex As Exception
                y = "False"
                flag(i) = New List(Of String) From {linelist(i), y}
            End Try
        Next
        Return flag
    End Function

    ''' <summary>
    ''' True when point ptnm lies on the straight line through (x1, y1, z1) and (x2, y2, z2): its
    ''' distance from the line is less than diff.
    ''' </summary>
    Public Function Point_is_on_Line2(ByVal x1 As String, ByVal y1 As String, ByVal z1 As String, ByVal x2 As String, ByVal y2 As String, ByVal z2 As String, ByVal ptnm As String, Optional diff As Double = 0.0)
        Dim d1 As Double, d2 As Double, d3 As Double, d4 As Double
        Dim i As Integer
        mSapModel.PointObj.GetCoordCartesian(ptnm, d1, d2, d3)
        Dim ux As Double = x2 - x1, uy As Double = y2 - y1, uz As Double = z2 - z1
        Dim wx As Double = d1 - x1, wy As Double = d2 - y1, wz As Double = d3 - z1
        Dim d11 As Double = Sqrt(Pow(ux, 2) + Pow(uy, 2) + Pow(uz, 2))     '向量长度
        d4 = Sqrt(Pow(uy * wz - uz * wy, 2) + Pow(uz * wx - ux * wz, 2) + Pow(ux * wy - uy * wx, 2)) / d11
        Return d4 < diff
    End Function

    ''' <summary>
    ''' True when point ptnm lies on the area: within diff of the area's plane and inside its
    ''' outline or on an edge.
    ''' </summary>
    Public Function Point_is_on_Area(ByVal Areanm As String, ByVal ptnm As String, Optional ByVal diff As Double = 0.0) As Boolean

        Dim area1, pointstring As String
        Dim px1, py1, px, py, pz, px2, py2, pz2 As Double
        Dim line_is_on_area, line_is_on_area2 As Boolean
        Dim edges As List(Of tg_line)
        mSapModel.PointObj.GetCoordCartesian(ptnm, px, py, pz)
        Dim n As Integer, corners() As String
        mSapModel.AreaObj.GetPoints(Areanm, n, corners)
        Dim c = corners.Select(Function(nm) ParsePoint(nm)).ToList
        '面的法向量
        Dim nx = (c(1)(1) - c(0)(1)) * (c(2)(2) - c(0)(2)) - (c(1)(2) - c(0)(2)) * (c(2)(1) - c(0)(1))
        Dim ny = (c(1)(2) - c(0)(2)) * (c(2)(0) - c(0)(0)) - (c(1)(0) - c(0)(0)) * (c(2)(2) - c(0)(2))
        Dim nz = (c(1)(0) - c(0)(0)) * (c(2)(1) - c(0)(1)) - (c(1)(1) - c(0)(1)) * (c(2)(0) - c(0)(0))
        Dim nl = Sqrt(nx * nx + ny * ny + nz * nz)
        If Abs(((px - c(0)(0)) * nx + (py - c(0)(1)) * ny + (pz - c(0)(2)) * nz) / nl) > diff Then Return False
        '投影到法向量最大分量以外的两个轴上
        Dim a As Integer = If(Abs(nx) >= Abs(ny) AndAlso Abs(nx) >= Abs(nz), 1, 0)
        Dim b As Integer = If(Abs(nz) >= Abs(nx) AndAlso Abs(nz) >= Abs(ny), 1, 2)
        Dim p = {px, py, pz}
        line_is_on_area = False
        For i = 0 To n - 1
            Dim s = c(i), e = c((i + 1) Mod n)
            Dim cross = (e(a) - s(a)) * (p(b) - s(b)) - (e(b) - s(b)) * (p(a) - s(a))
            Dim dot = (p(a) - s(a)) * (e(a) - p(a)) + (p(b) - s(b)) * (e(b) - p(b))
            If Abs(cross) <= diff * Sqrt((e(a) - s(a)) ^ 2 + (e(b) - s(b)) ^ 2) AndAlso dot >= 0 Then Return True '位于边上
            If (s(b) > p(b)) <> (e(b) > p(b)) AndAlso p(a) < s(a) + (p(b) - s(b)) * (e(a) - s(a)) / (e(b) - s(b)) Then
                line_is_on_area = Not line_is_on_area
            End If
        Next
        Return line_is_on_area
    End Function

    ''' <summary>
    ''' Groups the points by floor: for each height of z, the names of the points whose Z lies within
    ''' offvalue of it, in the order of pointname.
    ''' </summary>
    Public Function PointGroupByZ(ByVal pointname As List(Of String), ByVal z As List(Of Double), Optional ByVal offvalue As Double = 0.0)
        '按层高分组，返回值，层高坐标，节点名称
        Dim list As New List(Of String)
        Dim d1, d2, d3 As Double
        Dim i, j As Integer
        Dim list2 As New List(Of Double)
        Dim list3 As New List(Of Double)
        Dim groups As New List(Of List(Of String))
        For i = 0 To pointname.Count - 1
            mSapModel.PointObj.GetCoordCartesian(pointname(i), d1, d2, d3)
            list3.Add(d3)
        Next
        For j = 0 To z.Count - 1
            list = New List(Of String)
            For i = 0 To pointname.Count - 1
                If Abs(list3(i) - z(j)) <= offvalue Then list.Add(pointname(i))
            Next
            groups.Add(list)
        Next
        Return groups
    End Function
    ''' <summary>
    ''' The point's coordinates {x, y, z}.
    ''' </summary>
    Private Function ParsePoint(ByVal pointname As String)
        Dim x, y, z As Double
        mSapModel.PointObj.GetCoordCartesian(pointname, x, y, z)
        Return New Double() {x, y, z}
    End Function


End Class
End Namespace
