Imports SunnyUI
Imports Sunny.UI
Imports SAP2000v1

Namespace CalreVik
Public Class Frame
    ''' <summary>
    ''' Model handle given by the caller. Every query here goes through it, and none opens or
    ''' releases the model.
    ''' </summary>
    Dim mSapModel As cSapModel
    Public Sub New(ByVal sapmodel As cSapModel)
        mSapModel = sapmodel
    End Sub

    ''' <summary>
    ''' Returns the names of the selected frames (ObjectType 2) in selection order; joints, areas or
    ''' links selected along with them are left out. An empty selection gives an empty list.
    ''' </summary>
    Public Function get_SelectedFrame() As List(Of String)
        Dim ret As Integer
        Dim NumberItems As New Integer
        Dim ObjectType() As Integer = Nothing
        Dim ObjectName() As String = Nothing
        ret = mSapModel.SelectObj.GetSelected(NumberItems, ObjectType, ObjectName)
        Dim list As New List(Of String)
        For i = 0 To NumberItems - 1
            If ObjectType(i) = 2 Then list.Add(ObjectName(i))
        Next
        Return list
    End Function

    ''' <summary>
    ''' The beam's direction in plan: the angle from the global X axis to the line from its first to
    ''' its second end, in degrees from 0 up to 180 (a beam along Y gives 90, either way round).
    ''' </summary>
    Function getBeamDirection(ByVal beamname As String)
        '获取梁的方向
        Dim vx, vy, vz As Double
        getDirection(beamname, vx, vy, vz)
        Return BSfunction.GeoObject.PlanAngle(vx, vy)
    End Function
    ''' <summary>
    ''' Straight-line distance between the frame's end joints in the model's current units, returned
    ''' as Object. Example: ends (0,0,0) and (0,0,3) give 3.
    ''' </summary>
    Public Function get_FrameLength(ByVal framename As String)
        Dim ret As Integer
        Dim s1, s2 As String
        Dim dist As Double
        Dim x1, y1, z1, x2, y2, z2 As Double
        ret = mSapModel.FrameObj.GetPoints(framename, s1, s2)
        ret = mSapModel.PointObj.GetCoordCartesian(s1, x1, y1, z1)
        ret = mSapModel.PointObj.GetCoordCartesian(s2, x2, y2, z2)
        dist = Math.Sqrt((x1 - x2) * (x1 - x2) + (y1 - y2) * (y1 - y2) + (z1 - z2) * (z1 - z2))
        Return dist
    End Function
    Public Sub get_Point(ByVal framename As String, ByRef Point1 As String, ByRef Point2 As String)
        Dim ret As Integer
        ret = mSapModel.FrameObj.GetPoints(framename, Point1, Point2)
    End Sub

    ''' <summary>
    ''' Returns the end Z values sorted low to high, or Nothing if a model call throws. The literal
    ''' 0 arguments receive X and Y in temporaries that are then discarded. Example: ends at z = 3
    ''' and z = 0 give {0, 3}.
    ''' </summary>
    Public Function get_Column_I_Zcoord(ByVal framename As String)
        Try
            Dim ret As Integer
            Dim s1, s2 As String
            Dim d1, d2 As Double
            ret = mSapModel.FrameObj.GetPoints(framename, s1, s2)
            ret = mSapModel.PointObj.GetCoordCartesian(s1, 0, 0, d1)
            ret = mSapModel.PointObj.GetCoordCartesian(s2, 0, 0, d2)
            If d1 > d2 Then
                Dim list As New List(Of Double)
                list.Add(d2)
                list.Add(d1)
                Return list
            Else
                Dim list As New List(Of Double)
                list.Add(d1)
                list.Add(d2)
                Return list
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns a copy of fnlist and, through sortedz, the distinct lower-end Z values in ascending
    ''' order. Example: columns spanning 0–3, 3–6 and 0–3 give sortedz {0, 3}. A name whose lookup
    ''' returned Nothing throws when it is indexed.
    ''' </summary>
    Function GroupByPoint1(ByVal fnlist As List(Of String), ByRef sortedz As List(Of Double))
        Dim list As New List(Of String)
        Dim list2 As New List(Of Double)
        Dim list3 As New List(Of Double)
        For i = 0 To fnlist.Count - 1
            list.Add(fnlist(i))
        Next
        For i = 0 To list.Count - 1
            list2.Add(get_Column_I_Zcoord(list(i))(0))
            list3.Add(get_Column_I_Zcoord(list(i))(1))
        Next
        sortedz = list2.OrderBy(Function(zval) zval).Distinct.ToList
        Return list
    End Function

    ''' <summary>
    ''' A frame counts as a column when both ends have exactly the same X and Y; Z lands in the
    ''' throwaway sa. Because the test is exact Double equality, ends that differ by any rounding
    ''' amount are not columns.
    ''' </summary>
    Public Function iscolumn(ByVal framename As String) As Boolean
        Dim i, j, sa, yi, yj As Double
        Dim ret As Integer
        Dim s1, s2 As String
        ret = mSapModel.FrameObj.GetPoints(framename, s1, s2)
        ret = mSapModel.PointObj.GetCoordCartesian(s1, i, yi, sa)
        '获取节点2
        ret = mSapModel.PointObj.GetCoordCartesian(s2, j, yj, sa)
        If i = j AndAlso yi = yj Then

            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' The X and Y test comes first, so a short frame whose ends share X and Y still returns 2. Example: ends
    ''' (0,0,0) and (4,0,0) give 1, (2,0,0) and (2,0,3) give 2, and (0,0,0) and (0.3,0,0) give 0.
    ''' </summary>
    Public Function getFrameType(ByVal framename As String) As Integer
        'get sap frame type
        '1-梁，2-柱，0-其它
        Dim i, j, sa, yi, yj As Double
        Dim ret As Integer
        Dim s1, s2 As String
        ' get point1
        ret = mSapModel.FrameObj.GetPoints(framename, s1, s2)
        ret = mSapModel.PointObj.GetCoordCartesian(s1, i, yi, sa)
        '获取节点2
        ret = mSapModel.PointObj.GetCoordCartesian(s2, j, yj, sa)
        If i = j AndAlso yi = yj Then
            Return 2
        ElseIf get_FrameLength(framename) < 0.5 Then
            Return 0
        Else
            Return 1
        End If

    End Function

    ''' <summary>
    ''' Returns all frame names in the order GetNameList supplies them; nmprop receives the count
    ''' and bounds the copy.
    ''' </summary>
    Function get_AllFrame() As List(Of String) '获取所有杆件
        Dim ret As Integer
        Dim Prop As String
        Dim nmprop As New Integer
        Dim propn() As String
        ret = mSapModel.FrameObj.Count
        Dim StringArray As String() = Nothing
        ret = mSapModel.FrameObj.GetNameList(nmprop, StringArray)
        Dim list As New List(Of String)
        For k = 0 To nmprop - 1
            list.Add(StringArray(k))
        Next

        Return list
    End Function

    ''' <summary>
    ''' The unit vector from the frame's first end to its second.
    ''' </summary>
    Sub getDirection(ByVal framename As String, ByRef vx As Double, ByRef vy As Double, ByRef vz As Double)
        Dim s1, s2 As String
        Dim x1, y1, z1, x2, y2, z2 As Double
        mSapModel.FrameObj.GetPoints(framename, s1, s2)
        mSapModel.PointObj.GetCoordCartesian(s1, x1, y1, z1)
        mSapModel.PointObj.GetCoordCartesian(s2, x2, y2, z2)
        Dim l As Double = get_FrameLength(framename)
        vx = (x2 - x1) / l
        vy = (y2 - y1) / l
        vz = (z2 - z1) / l
    End Sub

    ''' <summary>
    ''' True when the two frames run the same way or opposite ways: the cross product of their unit
    ''' directions is shorter than 1e-6.
    ''' </summary>
    Function isParallel(ByVal f1 As String, ByVal f2 As String)
        '判断两根线是不是平行
        Dim ax, ay, az, bx, by, bz As Double
        getDirection(f1, ax, ay, az)
        getDirection(f2, bx, by, bz)
        Return BSfunction.GeoObject.AreParallel(ax, ay, az, bx, by, bz)
    End Function

End Class
End Namespace
