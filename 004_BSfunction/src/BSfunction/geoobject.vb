Imports Sunny.UI
Imports excel = Microsoft.Office.Interop.Excel
Namespace BSfunction
Public Class GeoObject
    ''' <summary>
    ''' Euclidean distance between the two points. Sqrt never returns a negative, so Abs leaves the
    ''' value unchanged. Example: (0,0,0) to (3,4,0) gives 5.
    ''' </summary>
    Function DistancebyPointCoord(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double) As Double
        Return Math.Abs(Math.Sqrt((x - x1) * (x - x1) + (y - y1) * (y - y1) + (z - z1) * (z - z1)))
    End Function
    ''' <summary>
    ''' Scales the vector to length offset and returns its parts through dx, dy and dz. Example:
    ''' (3,4,0) with offset 10 gives (6,8,0). A zero vector makes p zero, so all three results are
    ''' NaN.
    ''' </summary>
    Public Sub offsetDistanceByVector(ByVal vecx As Double, ByVal vecy As Double, ByVal vecz As Double, ByVal offset As Double, ByRef dx As Double, ByRef dy As Double, ByRef dz As Double)
        Dim p As Double = DistancebyPointCoord(0, 0, 0, vecx, vecy, vecz)
        dx = vecx / p * offset
        dy = vecy / p * offset
        dz = vecz / p * offset
    End Sub
    ''' <summary>
    ''' True when the unit vectors a and b run the same way or opposite ways: their cross product is
    ''' shorter than 1e-6.
    ''' </summary>
    Public Shared Function AreParallel(ax As Double, ay As Double, az As Double, bx As Double, by As Double, bz As Double) As Boolean
        Return Math.Sqrt((ay * bz - az * by) ^ 2 + (az * bx - ax * bz) ^ 2 + (ax * by - ay * bx) ^ 2) < 0.000001
    End Function
    ''' <summary>
    ''' The plan angle of the vector (vx, vy) from the global X axis, in degrees from 0 up to 180 (a
    ''' vector along Y gives 90, either way round).
    ''' </summary>
    Public Shared Function PlanAngle(vx As Double, vy As Double) As Double
        Dim ang As Double = Math.Round(Math.Atan2(vy, vx) * 180 / Math.PI, 9)
        If ang < 0 Then ang += 180
        If ang >= 180 Then ang -= 180
        Return ang
    End Function
    ''' <summary>
    ''' Where the height z lies between the floor levels FlrZ (ascending): 1 in the upper half of its
    ''' storey, 0 in the lower half (the middle counts as lower), -1 outside the floors.
    ''' </summary>
    Public Shared Function HalfOfStorey(z As Double, FlrZ As List(Of Double)) As Integer
        For i = 0 To FlrZ.Count - 2
            If z >= FlrZ(i) AndAlso z <= FlrZ(i + 1) Then
                Return If(z - FlrZ(i) > FlrZ(i + 1) - z, 1, 0)
            End If
        Next
        Return -1
    End Function
End Class
End Namespace
