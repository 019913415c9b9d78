''' <summary>
''' Holds per-floor data as separate string lists plus an integer uuid; each list is Nothing until
''' assigned.
''' </summary>
Public Class BS_Floor
    Public ZRC As System.Collections.Generic.List(Of String)
    Public StdFlrID As System.Collections.Generic.List(Of String)
    Public LevelB As System.Collections.Generic.List(Of String)
    Public Height As System.Collections.Generic.List(Of String)
    Public ConcreteLevel As System.Collections.Generic.List(Of String)
    Public uuid As Integer
End Class
