Namespace bsfdm
Partial Public Class Element
    ''' <summary>
    ''' The kind of member the element models, as numbered by BS_YJK_Enum.objectName (6 is a link).
    ''' </summary>
    Public Property FemType As Integer

    ''' <summary>
    ''' The element's two nodes, Node1 then Node2.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerable(Of Node)
        Return {Node1, Node2}
    End Function
End Class
End Namespace
