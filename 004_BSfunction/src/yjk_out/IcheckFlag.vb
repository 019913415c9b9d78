Namespace yjk_out
''' <summary>
''' What every YJK report reader offers: get_txt loads its report, IsPass says whether the report
''' for a model path is there to be read.
''' </summary>
Public Interface IcheckFlag
    ''' <summary>
    ''' Loads the reader's report into the reader.
    ''' </summary>
    Sub get_txt()
    ''' <summary>
    ''' True when the report belonging to the model at iyjkpath can be read.
    ''' </summary>
    Function IsPass(iyjkpath As String) As Boolean
End Interface
End Namespace
