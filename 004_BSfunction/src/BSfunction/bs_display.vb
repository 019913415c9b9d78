' Holds a display color list exposed untyped through colorlist. addColor creates the list when
' absent and appends all of BS_Color's colors, so repeated calls add duplicates.
Imports Sunny.UI

Namespace BSfunction
Public Class BS_Display
    '用于保存控件显示数据,一般为list类型数据
    Private mColorList As List(Of Color)
    Public Sub New()
    End Sub

    Public Property colorlist
        Get
            Return mColorList
        End Get
        Set(value)
            mColorList = value
        End Set
    End Property

    '加入 BS_Color 的全部颜色
    Public Sub addColor()
        If mColorList Is Nothing Then mColorList = New List(Of Color)
        mColorList.AddRange(New BS_Color().ColorList())
    End Sub

End Class
End Namespace
