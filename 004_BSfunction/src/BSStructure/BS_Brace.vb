' Defines a brace member that hands its frame name, section and two end points to BS_FrameBase,
' then adds two numeric properties and a brace kind.
Namespace BSStructure
    ''' <summary>
    ''' 通用支撑
    ''' </summary>
    Public Class BS_Brace
        Inherits BS_FrameBase

        ''' <summary>
        ''' Keeps no state of its own: every argument is passed unchanged to the base constructor.
        ''' </summary>
        Public Sub New(frame As String, sec As String, j1 As ptBase, j2 As ptBase)
            MyBase.New(frame, sec, j1, j2)
        End Sub

        ''' <summary>
        ''' 造型长度（也称跨度，计算屈曲长度为1.2倍，而刚建模长度为1.1）
        ''' </summary>
        Public Property ZYB As Double
        ''' <summary>
        ''' 钢构件，钢支撑组合箱项目，根据不同的【因子】得到不同的设计方案。
        ''' </summary>
        Public Property ZYB_ZH As Double


        Public Property BraceKind As BS_YJK_Enum.BraceKind

    End Class
End Namespace
