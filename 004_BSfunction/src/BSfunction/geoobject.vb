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
End Class
End Namespace
