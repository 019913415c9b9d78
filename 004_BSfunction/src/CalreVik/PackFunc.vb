Imports SunnyUI
Imports Sunny.UI
Imports SAP2000v1
Namespace CalreVik
Public Class PackFunc
    ''' <summary>
    ''' Model handle given by the caller.
    ''' </summary>
    Private mSapModel As cSapModel
    Public Sub New(ByVal sapmodel As cSapModel)
        mSapModel = sapmodel
    End Sub
#Region "简化1次以上代码的函数"

    ''' <summary>
    ''' Every filler in this region has an empty body, so cb keeps its current items and selection
    ''' whatever selectedindex, clean or casetype is passed.
    ''' </summary>
    Public Sub HistoryCase_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0, Optional ByVal clean As Boolean = True)

    End Sub

    Public Sub LinearStaticCase_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0, Optional ByVal clean As Boolean = True)

    End Sub

    Public Sub AllCase_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0, Optional ByVal clean As Boolean = True)

    End Sub

    Public Sub AllFinishedCase_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0, Optional ByVal clean As Boolean = True)

    End Sub

    Public Sub CaseByType_Combobox(ByVal cb As UIComboBox, Optional ByVal casetype As Integer = 1, Optional ByVal selectedindex As Integer = 0)

    End Sub

    ''' <summary>
    ''' [TYPE] is bracketed because Type is a reserved word in Visual Basic; its value is not read.
    ''' </summary>
    Public Sub AllMat_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0, Optional ByVal clean As Boolean = True, Optional ByVal [TYPE] As Integer = 1)

    End Sub
    Public Sub AllPropRebar_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0, Optional ByVal clean As Boolean = True)

    End Sub

#End Region

End Class
End Namespace
