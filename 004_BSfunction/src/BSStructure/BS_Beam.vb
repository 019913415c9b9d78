Namespace BSStructure
    ''' <summary>
    ''' 梁
    ''' </summary>
    Public Class BS_Beam
        Inherits BS_FrameBase

        Public Sub New(Frame As String, Sec As String, j1 As ptBase, j2 As ptBase)
            MyBase.New(Frame, Sec, j1, j2)
        End Sub

        Public Sub New()

        End Sub

        ''' <summary>
        ''' These eight values start at 0 or Nothing, and no code in this class derives one from
        ''' another, so the caller must set ratios, areas and their text together.
        ''' </summary>
        Public Property UpAsRatio As Double
        Public Property DwAsRatio As Double
        Public Property AsVTRatio As Double
        Public Property XI As Double
        Public Property Ast_info As String
        Public Property Asb_info As String
        Public Property Ast As Double
        Public Property Asb As Double

    End Class
End Namespace
