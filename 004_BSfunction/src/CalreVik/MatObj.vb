' Wraps a SAP2000 cSapModel for material definitions.
Imports SAP2000v1.eFrameLoadType
Imports SAP2000v1.eFrameLoadDir
Imports SAP2000v1.eLoadPatternType
Imports SAP2000v1.eCSysOption
Imports SAP2000v1

Namespace CalreVik
''' <summary>
''' Material setters: the same definitions as Prop.set_Mat_Concrete, set_MatSteel and set_MatRebar,
''' which they call.
''' </summary>
Public Class MatObj
    Private mSapModel As cSapModel
    Public Sub New(ByVal sapmodel As cSapModel)
        mSapModel = sapmodel
    End Sub

    Public Sub SetMatConcrete(ByVal conc As String, Optional ByVal QZ As String = "", Optional ByVal clr As Boolean = False)
        ' Each setter builds a fresh Prop on the stored model and forwards its arguments
        ' unchanged. Any validation and results therefore come from Prop, and an empty QZ with clr
        ' False are the defaults passed when omitted.
        Call New Prop(mSapModel).set_Mat_Concrete(conc, QZ, clr)
    End Sub

    Public Sub SetMatSteel(ByVal level As String, Optional ByVal clr As Boolean = False)
        Call New Prop(mSapModel).set_MatSteel(level, clr)
    End Sub

    Public Sub SetMatRebar(Optional ByVal clr As Boolean = False)
        Call New Prop(mSapModel).set_MatRebar(clr)
    End Sub



End Class
End Namespace
