' Covers three UI helpers: a ZedGraph chart window filled through GraphObject, a polygon that
' BSDrawing draws into a PictureBox image, and text coloured by TxtObject in a UIRichTextBox. Each
' test checks the control's state afterwards.
Imports System.Drawing
Imports System.Windows.Forms
Imports BSfunction
Imports Sunny.UI
Imports Xunit

''' <summary>
''' The chart window, polygons in a picture box and coloured text.
''' </summary>
Public Class ChartTests
    <Fact>
    Public Sub ChartWindowShowsTheCurves()
        Dim display As New BS_Display
        ' addColor fills colorlist; the first entry is expected to be red.
        display.addColor()
        Using form As New ZedGraphForm
            Dim graph As New GraphObject(form.ZedGraphControl1)
            graph.initial_graph("Drift", "θ", "Floor")
            graph.PlotCurve({0.001, 0.002}, {1, 2}, display.colorlist(0), curvelabel:="X")
            graph.PlotLimitLine(display.colorlist(1), 0.002, 0.002, 0, 2, curvetitle:="1/500")
            ' Showing the form and pumping messages lets the control finish its layout before the
            ' pane is read.
            form.Show()
            Application.DoEvents()
            Dim pane = form.ZedGraphControl1.GraphPane
            Assert.Equal({"X", "1/500"}, pane.CurveList.Select(Function(c) c.Label.Text))
            Assert.Equal(Color.Red, pane.CurveList(0).Color)
            Assert.Equal("Drift", pane.Title.Text)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PolygonIsDrawnToFitThePictureBox()
        Using box As New PictureBox With {.Width = 100, .Height = 60}
            Call New BSDrawing().drawpologon(box, New List(Of String) From {"0", "10", "10", "0"}, New List(Of String) From {"0", "0", "5", "5"})
            Dim bmp = CType(box.Image, Bitmap)
            Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(50, 0).ToArgb)
            ' the ratio is min(100/10, 60/5) = 10: y = 5 flipped to the top edge, y = 0 to y = 50
            Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(0, 25).ToArgb)
            Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(50, 50).ToArgb)
            ' The inside pixel (50,25) is expected to be fully transparent, so only the outline is
            ' drawn.
            Assert.Equal(0, bmp.GetPixel(50, 25).A)
        End Using
    End Sub

    <Fact>
    Public Sub EveryMatchIsColoured()
        Using rb As New UIRichTextBox With {.Text = "ok NG ok NG"}
            Call New TxtObject().SetColor("NG", rb, Color.Red)
            ' Index 9 is the second NG; index 0 is the first ok, which must keep its colour.
            rb.Select(9, 2)
            Assert.Equal(Color.Red.ToArgb, rb.SelectionColor.ToArgb)
            rb.Select(0, 2)
            Assert.NotEqual(Color.Red.ToArgb, rb.SelectionColor.ToArgb)
        End Using
    End Sub
End Class
