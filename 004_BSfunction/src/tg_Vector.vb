''' <summary>
''' Represents a directed segment between two tg_Point objects, holding references to those points
''' rather than copies.
''' </summary>
Public Class tg_Vector
    Private m_p1 As tg_Point
    Private m_p2 As tg_Point

    Public Property p1() As tg_Point
        Get
            Return Me.m_p1
        End Get
        Set(ByVal value As tg_Point)
            Me.m_p1 = value
        End Set
    End Property

    Public Property p2() As tg_Point
        Get
            Return Me.m_p2
        End Get
        Set(ByVal value As tg_Point)
            Me.m_p2 = value
        End Set
    End Property

    Public Sub New(point1 As tg_Point, point2 As tg_Point)
        Me.m_p1 = point1
        Me.m_p2 = point2
    End Sub

    Public Function GetLength() As Double
        Dim length As Double
        ' Euclidean distance between the end points. For example, (0,0,0) to (3,4,0) gives 5.
        length = Math.Sqrt(Math.Pow(Me.p2.x - Me.p1.x, 2.0) + Math.Pow(Me.p2.y - Me.p1.y, 2.0) + Math.Pow(Me.p2.z - Me.p1.z, 2.0))
        Return length
    End Function

    Public Function Reverse() As tg_Vector
        Dim reversed As tg_Vector
        ' The result shares the same point objects, swapped, so moving a point also moves it in
        ' the reversed vector.
        reversed = New tg_Vector(Me.p2, Me.p1)
        Return reversed
    End Function
End Class
