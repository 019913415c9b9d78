Imports SAP2000v1.eFrameLoadType
Imports SAP2000v1.eFrameLoadDir
Imports SAP2000v1.eLoadPatternType
Imports SAP2000v1.eCSysOption
Imports SAP2000v1

Namespace CalreVik
''' <summary>
''' The constructor stores the model handle. The three setters have empty bodies, so calling them
''' defines no concrete, steel or rebar material whatever flags are passed.
''' </summary>
Public Class MatObj
    Private mSapModel As cSapModel
    Public Sub New(ByVal sapmodel As cSapModel)
        mSapModel = sapmodel
    End Sub

    Public Sub SetMatConcrete(ByVal conc As String, Optional ByVal QZ As String = "", Optional ByVal clr As Boolean = False)

    End Sub

    Public Sub SetMatSteel(ByVal level As String, Optional ByVal clr As Boolean = False)

    End Sub

    Public Sub SetMatRebar(Optional ByVal clr As Boolean = False)

    End Sub



End Class
End Namespace
