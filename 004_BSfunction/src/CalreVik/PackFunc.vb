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
    ''' Adds the history cases of Load.get_historycase.
    ''' </summary>
    Public Sub HistoryCase_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0, Optional ByVal clean As Boolean = True)
        If clean Then
            cb.Items.Clear()
        End If
        For Each x As String In New Load(mSapModel).get_historycase()
            cb.Items.Add(x)
        Next
        cb.SelectedIndex = selectedindex
    End Sub

    ''' <summary>
    ''' Adds only cases whose type is LinearStatic.
    ''' </summary>
    Public Sub LinearStaticCase_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0, Optional ByVal clean As Boolean = True)
        If clean Then
            cb.Items.Clear()
        End If
        For Each x As String In CasesOfType(eLoadCaseType.LinearStatic)
            cb.Items.Add(x)
        Next
        cb.SelectedIndex = selectedindex
    End Sub

    Public Sub AllCase_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0, Optional ByVal clean As Boolean = True)
        Dim n As Integer
        Dim casename() As String
        mSapModel.LoadCases.GetNameList(n, casename)
        If clean Then
            cb.Items.Clear()
        End If
        For Each x As String In casename
            cb.Items.Add(x)
        Next
        cb.SelectedIndex = selectedindex
    End Sub

    ''' <summary>
    ''' Adds the cases of Load.getFinishedLoadCase (analysis status 4).
    ''' </summary>
    Public Sub AllFinishedCase_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0, Optional ByVal clean As Boolean = True)
        If clean Then
            cb.Items.Clear()
        End If
        For Each x As String In New Load(mSapModel).getFinishedLoadCase()
            cb.Items.Add(x)
        Next
        cb.SelectedIndex = selectedindex
    End Sub

    ''' <summary>
    ''' Always clears the box, then adds the cases whose type has the numeric value casetype (1 is
    ''' LinearStatic).
    ''' </summary>
    Public Sub CaseByType_Combobox(ByVal cb As UIComboBox, Optional ByVal casetype As Integer = 1, Optional ByVal selectedindex As Integer = 0)
        cb.Items.Clear()
        For Each x As String In CasesOfType(casetype)
            cb.Items.Add(x)
        Next
        cb.SelectedIndex = selectedindex
    End Sub

    ''' <summary>
    ''' [TYPE] is bracketed because Type is a reserved word in Visual Basic. TYPE 1 adds all materials
    ''' (and leaves the selection as it is), 2 concrete then steel, 3 rebar.
    ''' </summary>
    Public Sub AllMat_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0, Optional ByVal clean As Boolean = True, Optional ByVal [TYPE] As Integer = 1)
        If clean Then
            cb.Items.Clear()
        End If
        Dim kinds = If([TYPE] = 1, {0}, If([TYPE] = 2, {eMatType.Concrete, eMatType.Steel}, If([TYPE] = 3, {eMatType.Rebar}, {})))
        Dim n As Integer
        Dim names() As String
        For Each kind In kinds
            mSapModel.PropMaterial.GetNameList(n, names, kind)
            For Each item As String In names
                cb.Items.Add(item)
            Next
        Next
        If [TYPE] <> 1 Then
            cb.SelectedIndex = selectedindex
        End If
    End Sub
    Public Sub AllPropRebar_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0, Optional ByVal clean As Boolean = True)
        AllMat_Combobox(cb, selectedindex, clean, 3)
    End Sub

    ''' <summary>
    ''' The names of the load cases whose type has the numeric value casetype, in model order.
    ''' </summary>
    Private Function CasesOfType(ByVal casetype As Integer) As List(Of String)
        Dim n As Integer
        Dim casename() As String
        Dim case_type As eLoadCaseType
        Dim sub_type, design_option, is_auto As Integer
        Dim design_type As eLoadPatternType
        mSapModel.LoadCases.GetNameList(n, casename)
        Dim cases As New List(Of String)
        For Each x As String In casename
            mSapModel.LoadCases.GetTypeOAPI_1(x, case_type, sub_type, design_type, design_option, is_auto)
            If case_type = casetype Then
                cases.Add(x)
            End If
        Next
        Return cases
    End Function

#End Region

End Class
End Namespace
