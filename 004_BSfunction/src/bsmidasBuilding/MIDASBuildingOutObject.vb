Imports SunnyUI
Imports Sunny.UI
Imports yjk_out
Namespace bsmidasBuilding
Public Class MIDASBuildingOutObject
    ''' <summary>
    ''' Public and never assigned in this class, so it is Nothing until a caller sets it.
    ''' </summary>
    Public bso As gengeralFunc
    ''' <summary>
    ''' Each Get function takes the report as a list of text lines, and the first two also take a
    ''' case name. With no declared return type each returns Object, and every one here returns True
    ''' without reading its arguments.
    ''' </summary>
    Public Function Get层间位移角(ByVal textlist As List(Of String), ByVal casename As String)
        Return True
    End Function
    Public Function Get扭转位移比(ByVal textlist As List(Of String), ByVal casename As String)
        Return True
    End Function
    Public Function Get周期(ByVal textlist As List(Of String))
        Return True
    End Function
    Public Function Get质量参与系数(ByVal textlist As List(Of String))
        Return True
    End Function
    Public Function Get周期比(ByVal textlist As List(Of String))
        Return True
    End Function
    Public Function Get剪重比X(ByVal textlist As List(Of String))
        Return True
    End Function

    Public Function Get剪重比Y(ByVal textlist As List(Of String))
        Return True
    End Function

    Public Function Get结构质量(ByVal textlist As List(Of String))
        Return True
    End Function

    Public Function Get倾覆验算(ByVal textlist As List(Of String))
        Return True
    End Function

    Public Function Get刚重比(ByVal textlist As List(Of String))
        Return True
    End Function

    Public Function Get地下室层数(ByVal textlist As List(Of String))
        Return True
    End Function
    Public Function Get刚度比X(ByVal textlist As List(Of String))
        Return True
    End Function
    Public Function Get刚度比Y(ByVal textlist As List(Of String))
        Return True
    End Function
End Class
End Namespace
