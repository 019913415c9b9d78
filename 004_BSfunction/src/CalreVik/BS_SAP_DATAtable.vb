Imports BS_YJK_Enum
Imports SAP2000v1

Namespace CalreVik
''' <summary>
''' Holds one model and reads hinge results from it for a chosen case.
''' </summary>
Public Class BS_SAP_DATAtable
    '信息沟通，将传输 过来的sapmodel，转换为对应的属性，各种属性
    Property sapmodel As cSapModel


    Sub New(ByVal spmd As cSapModel)
        sapmodel = spmd
    End Sub

    ''' <summary>
    ''' Selects only casename and reads hinge results (frame, case, assigned and generated hinge
    ''' names) and then hinge states, returning lists matched by index. The frame, case and hinge
    ''' lists come from the first call and the states from the second.
    ''' </summary>
    Public Sub getHingeState(ByVal casename As String, ByRef Frame As List(Of String),
                         ByRef OutputCase As List(Of String), ByRef AssignHinge As List(Of String),
                         ByRef GenHinge As List(Of String), ByRef HingeState As List(Of String), ByRef HingeStatus As List(Of String))
        Dim Hingeidentity As Integer
        Dim N As Integer

        Dim Obj As String()
        Dim Casein As String()
        Dim StepType As String()
        Dim AssignHingeArr As String()
        Dim U1Plastic As Double()
        Dim U2Plastic As Double()
        Dim U3Plastic As Double()
        Dim R1Plastic As Double()
        Dim R2Plastic As Double()
        Dim R3Plastic As Double()
        Dim StepNum As Double()
        Dim Dist As Double()
        Dim U1 As Integer()
        Dim U2 As Integer()
        Dim U3 As Integer()
        Dim R1 As Integer()
        Dim R2 As Integer()
        Dim R3 As Integer()
        Dim GenHingeArr As String()

        '选择要提取数据的输出工况
        sapmodel.Results.Setup.DeselectAllCasesAndCombosForOutput
        '{12}选择恰当的工况名称，可以是时程工况，也可以是静力工况，主要根据自己的分析目的选择
        sapmodel.Results.Setup.SetCaseSelectedForOutput(casename)
        sapmodel.Results.Hinge(N, Obj, Dist, AssignHingeArr, GenHingeArr, Casein, StepType, StepNum, U1Plastic, U2Plastic, U3Plastic, R1Plastic, R2Plastic, R3Plastic)
        Frame = Obj.ToList
        OutputCase = Casein.ToList
        AssignHinge = AssignHingeArr.ToList
        GenHinge = GenHingeArr.ToList
        ' This second call rewrites N, Obj, Dist, Casein, StepType and StepNum, but only the U2
        ' state array is used afterwards.
        sapmodel.Results.HingeState(N, Obj, Dist, Casein, StepType, StepNum, U1, U2, U3, R1, R2, R3)
        Dim HS = U2.ToList
        ' The state is kept as the text of the absolute U2 value, so −3 becomes "3".
        HingeState = HS.Select(Function(x) CStr(Math.Abs(x))).ToList
        Dim j As Integer
        Dim HTS As New List(Of String)
        For j = 0 To HingeState.Count - 1
            ' The text is compared numerically with 1 to 7 and mapped to a description. Any other
            ' value, such as 0, adds an empty entry, so HingeStatus keeps the same length as
            ' HingeState and their indexes match.
            If HingeState(j) = 1 Then
                HTS.Add("used to be elastic, but now behaves plastically ")

            ElseIf HingeState(j) = 2 Then
                HTS.Add("the point reached the A value for the hinge ")

            ElseIf HingeState(j) = 3 Then
                HTS.Add("the point reached the B value for the hinge ")


            ElseIf HingeState(j) = 4 Then
                HTS.Add("the point reached the C value for the hinge ")
            ElseIf HingeState(j) = 5 Then
                HTS.Add("the point reached the D value for the hinge ")
            ElseIf HingeState(j) = 6 Then
                HTS.Add("the point reached the E value for the hinge ")
            ElseIf HingeState(j) = 7 Then
                HTS.Add("the point is beyond the E value for the hinge ")
            Else
                HTS.Add("")
            End If
        Next
        HingeStatus = HTS
        HS = Nothing

    End Sub
End Class
End Namespace
