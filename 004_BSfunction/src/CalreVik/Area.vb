Imports System.Math
Imports SAP2000v1
Namespace CalreVik
Public Class Area
    ''' <summary>
    ''' Model handle given by the caller; each method queries it directly.
    ''' </summary>
    Dim mSapModel As cSapModel

    Public Sub New(ByVal sapmodel As cSapModel)
        mSapModel = sapmodel
    End Sub


    ''' <summary>
    ''' The names of the selected areas (ObjectType 5) in selection order; selected frames or joints
    ''' are left out, and an empty selection gives an empty list.
    ''' </summary>
    Public Function get_SelectedArea() As List(Of String)
        Dim ret As Integer
        Dim NumberItems As New Integer
        Dim ObjectType() As Integer = Nothing
        Dim ObjectName() As String = Nothing
        ret = mSapModel.SelectObj.GetSelected(NumberItems, ObjectType, ObjectName)
        Dim list As New List(Of String)
        For i As Integer = 0 To NumberItems - 1
            If ObjectType(i) = 5 Then list.Add(ObjectName(i))
        Next
        Return list
    End Function

    ''' <summary>
    ''' The area's width, the longest horizontal distance between two of its corners, and its height,
    ''' from its lowest corner to its highest. A wall from (0,0,0) to (4,0,3) gives 4 and 3.
    ''' </summary>
    Public Sub get_Area_LandW(ByVal areanm As String, ByRef wwidth As Double, ByRef wheight As Double)
        Dim x1, y1, z1, x2, y2, z2, x3, y3, z3 As Double
        Dim pointnm(), door_name, pl1, pl2, pnm As String
        Dim vx, vy, vz, vxt, vy2, vz2, vx3, vy3, vz3, xn, yn, zn, x, y, z As Double
        Dim ret As Integer
        Dim i As Integer
        ret = mSapModel.AreaObj.GetPoints(areanm, i, pointnm)
        Dim zs As New List(Of Double)
        wwidth = 0
        For Each pl1 In pointnm
            mSapModel.PointObj.GetCoordCartesian(pl1, x1, y1, z1)
            zs.Add(z1)
            For Each pl2 In pointnm
                mSapModel.PointObj.GetCoordCartesian(pl2, x2, y2, z2)
                wwidth = Math.Max(wwidth, Sqrt((x1 - x2) ^ 2 + (y1 - y2) ^ 2))
            Next
        Next
        wheight = zs.Max - zs.Min
    End Sub

    ''' <summary>
    ''' The thickness and material of the shell section that the area is assigned.
    ''' </summary>
    Public Sub get_AreaThick(ByVal an As String, ByRef thick As Double, ByRef matname As String)
        '获取area的厚度,本方法获取面上的属性，适用于复合楼板以及其它本工程未知板类型
        Dim ret As Integer
        Dim outp As String, li As Double
        Dim name As String
        Dim shelltype, color As Integer, drilling As Boolean, notes, guid As String
        ret = mSapModel.AreaObj.GetProperty(an, name)
        ret = mSapModel.PropArea.GetShell_1(name, shelltype, drilling, matname, li, thick, li, color, notes, guid)
    End Sub
    ''' <summary>
    ''' The names of all areas of the model.
    ''' </summary>
    Public Function get_AllArea()
        '选择所有的panel
        Dim n As Integer
        Dim names() As String = Nothing
        mSapModel.AreaObj.GetNameList(n, names)
        Return names.Take(n).ToList
    End Function

    ''' <summary>
    ''' The edges of the area as pairs of corner names, {first, second} up to {last, first}.
    ''' </summary>
    Public Function get_Edges(ByVal areaname As String)
        Dim ret As Integer
        Dim an(), point1, point2, point3, point4 As String
        Dim n As Integer
        ret = mSapModel.AreaObj.GetPoints(areaname, n, an)
        Dim edges As New List(Of List(Of String))
        For i = 0 To n - 1
            point1 = an(i)
            point2 = an((i + 1) Mod n)
            edges.Add(New List(Of String) From {point1, point2})
        Next
        Return edges
    End Function

    ''' <summary>
    ''' Matches the corners of a SAP area to the corners of a YJK slab, given as "x,y,z" in the order
    ''' left bottom, right bottom, right top, left top: for each YJK corner the nearest corner of the
    ''' area, so the list gives the area's corner names in YJK's order.
    ''' </summary>
    Public Function map_Area_with_YJK(ByVal saparea As String, ByVal yjk_jtlb As String, ByVal yjk_jtrb As String, ByVal yjk_jtrt As String, ByVal yjk_jtlt As String)
        'This function map sap element model for yjk slab element
        'the main purpose of this function is to create the points that left to right from 3d coordinate
        Dim ret As Integer
        Dim p() As String
        Dim pa() As String
        Dim pa1() As String, pa2() As String
        Dim d1, d2, d3, d4 As Double
        Dim list_left, list_right, list As New List(Of String)
        Dim list_left_coord, list_right_coord As New List(Of tg_Point)
        Dim l_x, l_y, r_x, r_y As Double
        Dim n As Integer
        ret = mSapModel.AreaObj.GetPoints(saparea, n, p)
        For Each pnm In p
            mSapModel.PointObj.GetCoordCartesian(pnm, d1, d2, d3)
            list_left_coord.Add(New tg_Point(d1, d2, d3))
        Next
        For Each yjk In {yjk_jtlb, yjk_jtrb, yjk_jtrt, yjk_jtlt}
            pa = yjk.Split(","c)
            Dim target As New tg_Point(Val(pa(0)), Val(pa(1)), Val(pa(2)))
            Dim nearest = Enumerable.Range(0, n).OrderBy(Function(k) target.DistanceWith(list_left_coord(k)).GetLength()).First
            list.Add(p(nearest))
        Next
        Return list
    End Function


End Class
End Namespace
