Namespace bsfdm
''' <summary>
''' Two-node bar with area and modulus. Length is stored as given and not derived from the nodes.
''' </summary>
Public Class Element
    Public Property Node1 As Node
    Public Property Node2 As Node
    Public Property Area As Double
    Public Property Length As Double
    Public Property EModulus As Double
End Class
End Namespace
