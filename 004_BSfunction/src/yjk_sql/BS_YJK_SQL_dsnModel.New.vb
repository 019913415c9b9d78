Namespace yjk_sql
Partial Public Class BS_YJK_SQL_dsnModel
    ''' <summary>
    ''' Works on the design data (dsnModelData) of the YJK project folder yjkpath.
    ''' </summary>
    Public Sub New(ByVal yjkpath As String)
        MyBase.New(yjkpath)
    End Sub
End Class
End Namespace
