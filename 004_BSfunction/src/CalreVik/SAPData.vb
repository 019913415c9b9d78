Namespace CalreVik
''' <summary>
''' Reductions of SAP2000 result arrays used by POST.
''' </summary>
Public Module SAPData
    ''' <summary>
    ''' The resultant (合力) of each result row of a single force component: its magnitude, one
    ''' value per row in row order, so {-120, 40} gives {120, 40}.
    ''' </summary>
    Public Function GetSAPData(values As Double()) As List(Of Double)
        Return values.Select(Function(v) Math.Abs(v)).ToList()
    End Function
End Module
End Namespace
