Namespace BSStructure
''' <summary>
''' Mutable 3D point; as a class, shared instances change together.
''' </summary>
Public Class ptBase
    Public Property x As Double
    Public Property y As Double
    Public Property z As Double
    Public Sub New(ptx As Double, pty As Double, ptz As Double)
        x = ptx
        y = pty
        z = ptz
    End Sub
End Class
End Namespace
