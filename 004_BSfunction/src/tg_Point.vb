''' <summary>
''' Represents a mutable 3D point that defaults to the origin. It pairs with tg_Vector to build
''' directions and to offset points along them.
''' </summary>
Public Class tg_Point
    Private m_x As Double
    Private m_y As Double
    Private m_z As Double

    Public Property x() As Double
        Get
            Return Me.m_x
        End Get
        Set(ByVal value As Double)
            Me.m_x = value
        End Set
    End Property

    Public Property y() As Double
        Get
            Return Me.m_y
        End Get
        Set(ByVal value As Double)
            Me.m_y = value
        End Set

    End Property

    Public Property z() As Double
        Get
            Return Me.m_z
        End Get
        Set(ByVal value As Double)
            Me.m_z = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        Me.m_x = 0
        Me.m_y = 0
        Me.m_z = 0
    End Sub

    Public Sub New(ix As Double, iy As Double, iz As Double)
        MyBase.New()
        Me.m_x = ix
        Me.m_y = iy
        Me.m_z = iz
    End Sub
    ''' <summary>
    ''' 以当前点为起始，求目标点的向量
    ''' </summary>
    ''' <param name="p1"></param>
    ''' <returns></returns>
    Public Function DistanceWith(p1 As tg_Point)

        ' Returns a tg_Vector from this point to p1, not a scalar distance. With no declared
        ' return type, callers receive it as Object.
        Dim ff = New tg_Vector(Me, p1)

        Return ff

    End Function
    ''' <summary>
    ''' 以某点为起点，某方向延伸一段长度取到一个新的点
    ''' </summary>
    ''' <param name="p1">起始点</param>
    ''' <param name="vec">方向向量</param>
    ''' <param name="distance">长度距离</param>
    ''' <returns></returns>
    Public Shared Function OffsetByDistance(p1 As tg_Point, vec As tg_Vector, distance As Double) As tg_Point
        ' Divides each component by the vector's length and scales it by distance. For example, p1
        ' (0,0,0), a vector from (0,0,0) to (3,4,0) of length 5, and distance 10 give (6,8,0). A
        ' zero-length vector yields NaN coordinates.
        Dim vecLength = vec.GetLength()
        Dim P2 As New tg_Point(p1.x + (vec.p2.x - vec.p1.x) / vecLength * distance,
                               p1.y + (vec.p2.y - vec.p1.y) / vecLength * distance,
                               p1.z + (vec.p2.z - vec.p1.z) / vecLength * distance)

        Return P2

    End Function

End Class
