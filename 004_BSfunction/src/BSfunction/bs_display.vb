Imports Sunny.UI

Namespace BSfunction
Public Class BS_Display
    '用于保存控件显示数据,一般为list类型数据
    Private mColorList As List(Of Color)
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Get returns Nothing and Set discards the value. mColorList is never assigned and addColor
    ''' does nothing.
    ''' </summary>
    Public Property colorlist
        Get
            Return Nothing
        End Get
        Set(value)
        End Set
    End Property

    Public Sub addColor()

    End Sub

End Class
End Namespace
