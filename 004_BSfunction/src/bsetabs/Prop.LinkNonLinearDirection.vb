Namespace bsetabs
Partial Public Class Prop
    ''' <summary>
    ''' Which directions of link property linkprop are in use: keys "Ke1" to "Ke6" (U1, U2, U3, R1,
    ''' R2, R3) give 1 for a direction the property has, 0 otherwise, from the property's degrees of
    ''' freedom in the model.
    ''' </summary>
    Private Function LinkNonLinearDirection(ByVal linkprop As String) As Dictionary(Of String, Integer)
        Dim subtype, operation As Integer
        Dim percent As Double
        Dim opt(1), Ke(5), Ce(5), Kac(5), Kae(5), Cac(5), Cae(5), Sm(5), Sc(5), Se(5), Yield(5), ratio(5), postyield(5), stiff(5) As Double
        Dim dof(5) As Boolean
        Dim stifftype(5) As Integer
        Mymodel.PropLink.GetNLLinear(linkprop, subtype, operation, percent, opt, dof, Ke, Ce, Kac, Kae, Cac, Cae, Sm, Sc, Se,
                                     Yield, ratio, postyield, stiff, stifftype)
        Dim directions As New Dictionary(Of String, Integer)
        For i = 0 To 5
            directions.Add("Ke" & (i + 1).ToString, If(i < dof.Length AndAlso dof(i), 1, 0))
        Next
        Return directions
    End Function
End Class
End Namespace
