Namespace bsetabs
''' <summary>
''' Results of FNA (fast nonlinear) time-history cases, as POST reads them.
''' </summary>
Public Module Result_CaseforFNA
    ''' <summary>
    ''' Called before each read of link results. POST reads every value straight from the model on
    ''' each call and keeps none here, so there is nothing held over to clear.
    ''' </summary>
    Public Sub clear_var_bf_getval()
    End Sub
End Module
End Namespace
