<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZedGraphForm
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ZedGraphControl1 = New ZedGraph.ZedGraphControl()
        Me.SuspendLayout()
        '
        'ZedGraphControl1
        '
        Me.ZedGraphControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZedGraphControl1.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.ZedGraphControl1.IsAutoScrollRange = False
        Me.ZedGraphControl1.IsEnableHPan = True
        Me.ZedGraphControl1.IsEnableVPan = True
        Me.ZedGraphControl1.IsEnableZoom = True
        Me.ZedGraphControl1.IsPrintFillPage = True
        Me.ZedGraphControl1.IsPrintKeepAspectRatio = True
        Me.ZedGraphControl1.IsScrollY2 = False
        'Me.ZedGraphControl1.IsScrollY2Synchronized = False ' not in ZedGraph 5.2.1
        Me.ZedGraphControl1.IsShowContextMenu = True
        Me.ZedGraphControl1.IsShowCopyMessage = True
        Me.ZedGraphControl1.IsShowCursorValues = False
        Me.ZedGraphControl1.IsShowHScrollBar = False
        Me.ZedGraphControl1.IsShowPointValues = False
        Me.ZedGraphControl1.IsShowVScrollBar = False
        Me.ZedGraphControl1.IsSynchronizeXAxes = False
        Me.ZedGraphControl1.IsSynchronizeYAxes = False
        Me.ZedGraphControl1.IsZoomOnMouseCenter = False
        Me.ZedGraphControl1.LinkButtons = System.Windows.Forms.MouseButtons.Left
        Me.ZedGraphControl1.LinkModifierKeys = System.Windows.Forms.Keys.None
        Me.ZedGraphControl1.Location = New System.Drawing.Point(0, 0)
        Me.ZedGraphControl1.Name = "ZedGraphControl1"
        Me.ZedGraphControl1.PanButtons = System.Windows.Forms.MouseButtons.Left
        Me.ZedGraphControl1.PanButtons2 = System.Windows.Forms.MouseButtons.Middle
        Me.ZedGraphControl1.PanModifierKeys = System.Windows.Forms.Keys.None
        Me.ZedGraphControl1.PanModifierKeys2 = System.Windows.Forms.Keys.None
        Me.ZedGraphControl1.PointDateFormat = "g"
        Me.ZedGraphControl1.PointValueFormat = "G"
        'Me.ZedGraphControl1.PrintScale = 1.0! ' not in ZedGraph 5.2.1
        Me.ZedGraphControl1.ScrollMaxX = 0R
        Me.ZedGraphControl1.ScrollMaxY = 0R
        Me.ZedGraphControl1.ScrollMaxY2 = 0R
        Me.ZedGraphControl1.ScrollMinX = 0R
        Me.ZedGraphControl1.ScrollMinY = 0R
        Me.ZedGraphControl1.ScrollMinY2 = 0R
        'Me.ZedGraphControl1.ScrollStepSize = 5R ' not in ZedGraph 5.2.1
        Me.ZedGraphControl1.Size = New System.Drawing.Size(800, 450)
        Me.ZedGraphControl1.TabIndex = 0
        Me.ZedGraphControl1.ZoomButtons = System.Windows.Forms.MouseButtons.Left
        Me.ZedGraphControl1.ZoomButtons2 = System.Windows.Forms.MouseButtons.None
        Me.ZedGraphControl1.ZoomModifierKeys = System.Windows.Forms.Keys.None
        Me.ZedGraphControl1.ZoomModifierKeys2 = System.Windows.Forms.Keys.None
        Me.ZedGraphControl1.ZoomStepFraction = 0.1R
        '
        'ZedGraphForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.ZedGraphControl1)
        Me.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.Name = "ZedGraphForm"
        Me.Text = "ZedGraphForm"
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents ZedGraphControl1 As ZedGraph.ZedGraphControl
End Class
