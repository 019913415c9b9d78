''' <summary>
''' Shows a window filled by a chart control that supports zooming and panning with the mouse.
''' </summary>
Public Class ZedGraphForm

End Class
