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
    ''' Every selected object name in selection order. ObjectType is not checked, so selected frames
    ''' or joints also appear, and an empty selection gives an empty list.
    ''' </summary>
    Public Function get_SelectedArea() As List(Of String)
        Dim ret As Integer
        Dim NumberItems As New Integer
        Dim ObjectType() As Integer = Nothing
        Dim ObjectName() As String = Nothing
        ret = mSapModel.SelectObj.GetSelected(NumberItems, ObjectType, ObjectName)
        Dim list As New List(Of String)
        For i As Integer = 0 To NumberItems - 1
            list.Add(ObjectName(i))
        Next
        Return list
    End Function

    ''' <summary>
    ''' Fetches the area's corner joint names into pointnm and their count into i, then returns.
    ''' wwidth and wheight keep whatever values the caller passed.
    ''' </summary>
    Public Sub get_Area_LandW(ByVal areanm As String, ByRef wwidth As Double, ByRef wheight As Double)
        Dim x1, y1, z1, x2, y2, z2, x3, y3, z3 As Double
        Dim pointnm(), door_name, pl1, pl2, pnm As String
        Dim vx, vy, vz, vxt, vy2, vz2, vx3, vy3, vz3, xn, yn, zn, x, y, z As Double
        Dim ret As Integer
        Dim i As Integer
        ret = mSapModel.AreaObj.GetPoints(areanm, i, pointnm)

    End Sub

    ''' <summary>
    ''' Contains only declarations, so thick and matname come back unchanged.
    ''' </summary>
    Public Sub get_AreaThick(ByVal an As String, ByRef thick As Double, ByRef matname As String)
        '获取area的厚度,本方法获取面上的属性，适用于复合楼板以及其它本工程未知板类型
        Dim ret As Integer
        Dim outp As String, li As Double
        Dim name As String
    End Sub
    ''' <summary>
    ''' Returns Nothing, so callers must test for Nothing before using the result.
    ''' </summary>
    Public Function get_AllArea()
        '选择所有的panel
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing for any area name.
    ''' </summary>
    Public Function get_Edges(ByVal areaname As String)
        Dim ret As Integer
        Dim an(), point1, point2, point3, point4 As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing for every input. The four yjk_ corner names are not read and no points are
    ''' created.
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
        Return Nothing
    End Function


End Class
End Namespace
