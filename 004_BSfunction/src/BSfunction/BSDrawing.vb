' Draws a polygon from X and Y coordinate lists into a PictureBox. drawpologon parses the strings
' and RatioCalc picks one scale that fits the spread of the points into the box.
' drawpologonByPointF then scales, flips and shifts the points onto a fresh bitmap that replaces
' the box image.
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Math

Namespace BSfunction
Public Class BSDrawing
    '按坐标画多边形，缩放到图框大小
    Public Sub drawpologon(picbox As PictureBox, x As List(Of String), y As List(Of String))
        Dim ptF = x.Select(Function(k, i) New PointF(CSng(k), CSng(y(i)))).ToList()
        Dim ratio = RatioCalc(picbox, ptF)
        Dim bmp As New Bitmap(picbox.Width, picbox.Height)
        Using g = Graphics.FromImage(bmp)
            drawpologonByPointF(g, ptF, ratio)
        End Using
        picbox.Image = bmp
    End Sub
    Public Sub drawpologonByPointF(graph As Graphics, ptF As List(Of PointF), Optional ratio As Single = 1.0, Optional isfill As Boolean = False, Optional penwidth As Integer = 1)

        ' Y is negated so that a larger model Y sits higher on screen, then each axis is shifted
        ' by its minimum so the shape starts at the corner: (0,0),(10,5) at ratio 2 become
        ' (0,0),(20,-10), then (0,10),(20,0).
        Dim transptF As List(Of PointF) = ptF.Select(Function(x) New PointF(x.X * ratio, -x.Y * ratio)).ToList()
        Dim OffsetX As Single = transptF.Select(Function(x) x.X).Min
        Dim OffsetY As Single = transptF.Select(Function(x) x.Y).Min

        For i = 0 To transptF.Count - 1
            transptF(i) += New SizeF(-OffsetX, -OffsetY)
        Next
        If isfill Then
            graph.FillPolygon(Brushes.Blue, transptF.ToArray())
        Else
            Using redPen As New Pen(Color.Red, penwidth)
                graph.DrawPolygon(redPen, transptF.ToArray())
            End Using
        End If
    End Sub
    Public Function RatioCalc(picbox As PictureBox, ptf As List(Of PointF))
        Dim picSize = picbox.GetPreferredSize(picbox.Size)
        Dim minX = CType(PointTransForm(ptf, 1, 0), List(Of Double)())(0).Min
        Dim maxX = CType(PointTransForm(ptf, 1, 0), List(Of Double)())(0).Max
        Dim minY = CType(PointTransForm(ptf, 0, 1), List(Of Double)())(1).Min
        Dim maxY = CType(PointTransForm(ptf, 0, 1), List(Of Double)())(1).Max
        ' The smaller of the two ratios keeps the aspect: a 400 by 300 box over an X span of 200
        ' and a Y span of 50 gives 2 and 6, so 2 is used.
        Dim ratiox = picSize.Width / (maxX - minX)
        Dim ratioy = picSize.Height / (maxY - minY)
        Return {ratiox, ratioy}.Min
    End Function
    Public Function pointtransform(pt As List(Of PointF), x As Double, y As Double)
        Return {pt.Select(Function(k) x * k.X).ToList(), pt.Select(Function(k) y * k.Y).ToList()}
    End Function
End Class
End Namespace
