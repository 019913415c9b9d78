Partial Public Class BS_yjkout_base
    ''' <summary>
    ''' Folder that holds the YJK reports of the model being read (WDISP.OUT, wmass.out,
    ''' REVIEW\v02q.out). It is shared by all readers: the wdisp, wmass and v02q readers load from it
    ''' when they are made, so the application sets it first.
    ''' </summary>
    Public Shared Property yjkfilespath As String
End Class
