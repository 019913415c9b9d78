' Moving 10 along (3,4,0), a vector of length 5, is expected to give (6,8,0).
Imports BSfunction
Imports Xunit

Public Class GeoObjectTests
    <Fact>
    Public Sub OffsetsAlongAVectorByADistance()
        Dim dx, dy, dz As Double
        Call New GeoObject().offsetDistanceByVector(3, 4, 0, 10, dx, dy, dz)
        Assert.Equal({6.0, 8.0, 0.0}, {dx, dy, dz})
    End Sub
End Class
