''' <summary>
''' Holds the full path of a yjk output report in one read-write property, with no validation.
''' </summary>
Public Class BS_yjkout_base

    Private m_yjkpath As String

    ''' <summary>
    ''' yjk输出报告的完整路径
    ''' </summary>
    Public Property yjkpath As String
        Get
            Return Me.m_yjkpath
        End Get
        Set(Value As String)
            Me.m_yjkpath = Value
        End Set
    End Property

End Class
