''' <summary>
''' Colors for curves, in the order they are used.
''' </summary>
Public Class BS_Color
    Public Function ColorList() As List(Of System.Drawing.Color)
        Return New List(Of System.Drawing.Color) From {Color.Red, Color.Blue, Color.Green, Color.Orange, Color.Purple, Color.Brown,
            Color.Magenta, Color.DarkCyan, Color.Black, Color.Gray, Color.DarkGreen, Color.Navy}

    End Function
End Class
