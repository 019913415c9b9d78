Namespace bsfdm
''' <summary>
''' Plain data holder for one point: coordinates, applied force and displacement, each split into X,
''' Y and Z. It has no behavior.
''' </summary>
Public Class Node
    Public Property X As Double
    Public Property Y As Double
    Public Property Z As Double
    Public Property ForceX As Double
    Public Property ForceY As Double
    Public Property ForceZ As Double
    Public Property DisplaceX As Double
    Public Property DisplaceY As Double
    Public Property DisplaceZ As Double
End Class
End Namespace
