Partial Public Class BS_yjkout_base
    ''' <summary>
    ''' Folder that holds the YJK reports of the model at yjkpath (WDISP.OUT, wmass.out,
    ''' REVIEW\v02q.out): the part of yjkpath before its last separator, where IsPass looks for them.
    ''' The wdisp, wmass and v02q readers load from it when they are made.
    ''' </summary>
    Public ReadOnly Property yjkfilespath As String
        Get
            Return yjk_out.getletter(yjkpath)
        End Get
    End Property
End Class
