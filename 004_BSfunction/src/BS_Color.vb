''' <summary>
''' ColorList has no Return, so it yields Nothing rather than a list of colors.
''' </summary>
Public Class BS_Color
    Public Function ColorList() As List(Of System.Drawing.Color)


    End Function
End Class
