Namespace bsfdm
Partial Public Class Node
    ''' <summary>
    ''' The nodes with distinct coordinates: of nodes at the same X, Y and Z only the first is kept.
    ''' </summary>
    Public Shared Function UniqueByXYZ(nodes As List(Of Node)) As List(Of Node)
        Return nodes.GroupBy(Function(n) Tuple.Create(n.X, n.Y, n.Z)).Select(Function(g) g.First()).ToList
    End Function
End Class
End Namespace
