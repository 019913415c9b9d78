''' <summary>
''' A straight line (an edge) between two tg_Point, as CalreVik.Point.Point_is_on_Area lists the
''' edges of an area. The code declares lists of it and uses no member yet.
''' </summary>
Public Class tg_line
End Class
