' Wraps the one ZedGraphControl passed to the constructor. initial_graph and
' initial_graph_withoutDefineLimit optionally clear the curves, then set titles, grid lines, Y
' step sizes and auto-scale flags, and then call AxisChange. PlotCurve and PlotLimitLine add
' curves to the same pane. Neither plotting method calls AxisChange or refreshes the control, so
' new curves appear with fitted scales only after the caller does so.
Imports ZedGraph

Namespace BSfunction
Public Class GraphObject
    Private Property zedgrp As ZedGraphControl

    Public Sub New(zedcon As ZedGraphControl)
        zedgrp = zedcon
    End Sub
    '初始换画布
    Public Sub initial_graph(ByVal title As String, Optional ByVal xAXtitle As String = "", Optional ByVal YAXtitle As String = "", Optional ByVal ystepmajor As Integer = 1, Optional ByVal ystepminor As Integer = 1,
                             Optional xmag As Boolean = True, Optional ymag As Boolean = True, Optional xmig As Boolean = False, Optional ymig As Boolean = False, Optional clean As Boolean = True, Optional SettingFlag As Boolean = True)
        Dim g As ZedGraph.GraphPane = zedgrp.GraphPane
        ' With clean left True every existing curve is removed, so this belongs before plotting,
        ' not after.
        If clean Then g.CurveList.Clear()
        g.Title.Text = title
        g.XAxis.Title.Text = xAXtitle
        g.YAxis.Title.Text = YAXtitle
        If SettingFlag Then
            With g.YAxis
                .MajorGrid.IsVisible = True
                .MinorGrid.IsVisible = True
                ' Grid lines and Y steps are applied only while SettingFlag is True; otherwise the
                ' pane keeps its earlier grid and step settings.
                .Scale.MajorStep = ystepmajor
                .Scale.MinorStep = ystepminor
            End With

            With g.XAxis
                .MajorGrid.IsVisible = True
                .MinorGrid.IsVisible = True
            End With
        End If
        g.XAxis.Scale.MagAuto = xmag
        g.YAxis.Scale.MagAuto = ymag
        ' MinAuto defaults to False here, so the axis minimum stays at the current Scale.Min value
        ' instead of being fitted to the data.
        g.YAxis.Scale.MinAuto = ymig
        g.XAxis.Scale.MinAuto = xmig
        zedgrp.AxisChange()
    End Sub


    '初始换画布
    Public Sub initial_graph_withoutDefineLimit(ByVal title As String, Optional ByVal xAXtitle As String = "", Optional ByVal YAXtitle As String = "", Optional ByVal ystepmajor As Integer = 1, Optional ByVal ystepminor As Integer = 1,
                             Optional xmag As Boolean = True, Optional ymag As Boolean = True, Optional xmig As Boolean = False, Optional ymig As Boolean = False, Optional clean As Boolean = True, Optional SettingFlag As Boolean = True)
        ' Runs the same steps as initial_graph.
        Dim g As ZedGraph.GraphPane = zedgrp.GraphPane
        If clean Then g.CurveList.Clear()
        g.Title.Text = title
        g.XAxis.Title.Text = xAXtitle
        g.YAxis.Title.Text = YAXtitle

        If SettingFlag Then
            With g.YAxis
                .MajorGrid.IsVisible = True
                .MinorGrid.IsVisible = True
                .Scale.MajorStep = ystepmajor
                .Scale.MinorStep = ystepminor
            End With

            With g.XAxis
                .MajorGrid.IsVisible = True
                .MinorGrid.IsVisible = True
            End With
        End If
        g.XAxis.Scale.MagAuto = xmag
        g.YAxis.Scale.MagAuto = ymag
        g.YAxis.Scale.MinAuto = ymig
        g.XAxis.Scale.MinAuto = xmig
        zedgrp.AxisChange()
    End Sub


    '画图
    Public Sub PlotCurve(ByVal x As Double(), ByVal y As Double(), ByVal curvecolor As Color, Optional ByVal curvewidth As Integer = 1, Optional ByVal curvelabel As String = "",
                         Optional ByVal curvesymbol As SymbolType = SymbolType.None, Optional symbolisfill As Boolean = True, Optional clean As Boolean = False, Optional linevisible As Boolean = True, Optional symbolsize As Integer = 5)
        Dim lineitem As LineItem
        Dim g As ZedGraph.GraphPane = zedgrp.GraphPane
        '必须要先画出去，才能修改标题和label
        lineitem = g.AddCurve(curvelabel, x, y, curvecolor, curvesymbol)

        With lineitem
            .Label.Text = curvelabel
            .Color = curvecolor
            .Line.Width = curvewidth
            ' Together these let a curve show only markers (linevisible False) or only a plain
            ' line (SymbolType.None).
            .Symbol.Fill.IsVisible = symbolisfill
            .Line.IsVisible = linevisible
            .Symbol.Size = symbolsize
        End With
    End Sub
    '单一画条线
    Public Sub PlotLimitLine(ByVal curvec As Color, xl As Double, xu As Double, yl As Double, yu As Double, Optional linewidth As Integer = 2, Optional curvetitle As String = "")

        Dim g As ZedGraph.GraphPane = zedgrp.GraphPane
        ' A two-point curve from (xl, yl) to (xu, yu); the label given to AddCurve is replaced
        ' with curvetitle right after.
        Dim lineitem = g.AddCurve("linemarker", New Double() {xl, xu}, New Double() {yl, yu}, curvec)
        With lineitem
            .Label.Text = curvetitle
            .Color = curvec
            .Line.Width = linewidth
            .Symbol.Fill.IsVisible = True
        End With
    End Sub

End Class
End Namespace
