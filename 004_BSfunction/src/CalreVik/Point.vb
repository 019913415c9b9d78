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
    ''' Every selected object name of any type, in selection order. An empty selection gives an
    ''' empty list.
    ''' </summary>
    Public Function get_SelectedPoint() As List(Of String)
        Dim ret As Integer
        Dim NumberItems As New Integer
        Dim ObjectType() As Integer = Nothing
        Dim ObjectName() As String = Nothing
        ret = mSapModel.SelectObj.GetSelected(NumberItems, ObjectType, ObjectName)
        Dim list As New List(Of String)
        For i = 0 To NumberItems - 1
            list.Add(ObjectName(i))
        Next
        Return list
    End Function

    ''' <summary>
    ''' Tests the point against the line through each link's end joints. It returns an Object array
    ''' with one {link name, "True" or "False"} list per entry. The names go to LinkObj.GetPoints,
    ''' so linelist must hold link objects. The ratios must agree within diff under a strict
    ''' less-than, so the default diff of 0 yields "False" for every link.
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
            ' Coincident ends end the whole call at once, leaving this entry and all later entries
            ' Nothing.
            If v0 < 0.001 Then Return flag     '如果向量为0，表明端点重合，无法确定方向
            '过点1，2的方程:(x-x1)/(x2-x1)=(y-y1)/(y2-y1)=(z-z1)/(z2-z1)  '使用点方向式将 点px，py 代入方程，满足相等则推断位于直线上
            Dim v01 As Double = (px - x1) / (x2 - x1)               '使用比例分别求出三个轴上的比例系数
            Dim v02 As Double = (py - y1) / (y2 - y1)
            Dim v03 As Double = (pz - z1) / (z2 - z1)
            Try
                If Abs(v01 - v02) < diff And Abs(v01 - v03) < diff Then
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
    ''' Reads ptnm's coordinates six times into the same variables, forms ratios of the point's own
    ''' coordinates, and returns Nothing. The arguments x1 through z2 and diff are not read.
    ''' </summary>
    Public Function Point_is_on_Line2(ByVal x1 As String, ByVal y1 As String, ByVal z1 As String, ByVal x2 As String, ByVal y2 As String, ByVal z2 As String, ByVal ptnm As String, Optional diff As Double = 0.0)
        Dim d1 As Double, d2 As Double, d3 As Double, d4 As Double
        Dim i As Integer
        For i = 0 To 5
            Dim flag = Nothing
            mSapModel.PointObj.GetCoordCartesian(ptnm, d1, d2, d3)
        Next
        Dim d11 As Double = Sqrt(Pow(d1 - d2, 2) + Pow(d2 - d3, 2) + Pow(d3 - d1, 2))     '向量长度
        Dim d22 As Double = (d1 - d2) / (d2 - d3)               '使用比例分别求出三个轴上的比例系数
        Dim d33 As Double = (d1 - d2) / (d3 - d1)
        Dim d44 As Double = (d2 - d3) / (d3 - d1)
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads ptnm's coordinates and returns True for any area and diff.
    ''' </summary>
    Public Function Point_is_on_Area(ByVal Areanm As String, ByVal ptnm As String, Optional ByVal diff As Double = 0.0) As Boolean

        Dim area1, pointstring As String
        Dim px1, py1, px, py, pz, px2, py2, pz2 As Double
        Dim line_is_on_area, line_is_on_area2 As Boolean
        Dim edges As List(Of tg_line)
        mSapModel.PointObj.GetCoordCartesian(ptnm, px, py, pz)


        Return True
    End Function

    ''' <summary>
    ''' Returns Nothing whatever point names and heights are passed.
    ''' </summary>
    Public Function PointGroupByZ(ByVal pointname As List(Of String), ByVal z As List(Of Double), Optional ByVal offvalue As Double = 0.0)
        '按层高分组，返回值，层高坐标，节点名称
        Dim list As New List(Of String)
        Dim d1, d2, d3 As Double
        Dim i, j As Integer
        Dim list2 As New List(Of Double)
        Dim list3 As New List(Of Double)
        Return Nothing
    End Function
    Private Function ParsePoint(ByVal pointname As String)
        Return Nothing
    End Function


End Class
End Namespace
