Imports Sunny.UI

Namespace bsetabs
''' <summary>
''' Fills SunnyUI combo boxes with names read from the model: load cases filtered by type or status,
''' and materials filtered by type.
''' </summary>
Public Class PackFunc
    Public Sub New(ByVal mymodel As ETABSv1.cSapModel)
        Me.sapmodel = mymodel
    End Sub

    Private sapmodel As ETABSv1.cSapModel

    ''' <summary>
    ''' Adds linear history cases, since get_historycase uses type 0 by default. When clean is False
    ''' they are appended after existing items. selectedindex must point to an item that exists
    ''' after filling.
    ''' </summary>
    Public Sub HistoryCase_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0,
                                    Optional ByVal clean As Boolean = True)
        If clean Then
            cb.Items.Clear()
        End If
        Dim load1 As Load = New Load(sapmodel)
        For Each x As String In load1.get_historycase()
            Dim item As String = x
            cb.Items.Add(item)
        Next
        cb.SelectedIndex = selectedindex
    End Sub

    ''' <summary>
    ''' Adds only cases whose type is LinearStatic.
    ''' </summary>
    Public Sub LinearStaticCase_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0,
                                         Optional clean As Boolean = True)
        Dim n As Integer
        Dim casename() As String
        Dim case_type As ETABSv1.eLoadCaseType
        Dim sub_type As Integer
        Dim design_type As ETABSv1.eLoadPatternType
        Dim design_option As Integer
        Dim is_auto As Integer
        sapmodel.LoadCases.GetNameList(n, casename)
        If clean Then
            cb.Items.Clear()
        End If

        ' The type is looked up once per case name, so the case list is walked a single time.
        For Each x As String In casename
            sapmodel.LoadCases.GetTypeOAPI_1(x, case_type, sub_type, design_type, design_option, is_auto)
            If case_type = ETABSv1.eLoadCaseType.LinearStatic Then
                cb.Items.Add(x)
            End If
        Next
        cb.SelectedIndex = selectedindex
    End Sub

    ''' <summary>
    ''' Adds every load case name, unfiltered, in model order.
    ''' </summary>
    Public Sub AllCase_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0,
                                Optional clean As Boolean = True)
        Dim n As Integer
        Dim casename() As String
        sapmodel.LoadCases.GetNameList(n, casename)
        If clean Then
            cb.Items.Clear()
        End If
        For Each x As String In casename
            cb.Items.Add(x)
        Next
        cb.SelectedIndex = selectedindex
    End Sub


    ''' <summary>
    ''' Adds cases whose analysis status is 4, finished, using the same rule as
    ''' Load.getFinishedLoadCase.
    ''' </summary>
    Public Sub AllFinishedCase_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0,
                                        Optional clean As Boolean = True)
        Dim n As Integer
        Dim casename() As String
        Dim status() As Integer
        sapmodel.Analyze.GetCaseStatus(n, casename, status)
        If clean Then
            cb.Items.Clear()
        End If
        For i As Integer = 0 To n - 1
            If status(i) = 4 Then
                cb.Items.Add(casename(i))
            End If
        Next
        cb.SelectedIndex = selectedindex
    End Sub


    ''' <summary>
    ''' Always clears the box, then adds the cases whose type enum has the numeric value casetype.
    ''' The default 1 matches LinearStatic.
    ''' </summary>
    Public Sub CaseByType_Combobox(ByVal cb As UIComboBox, Optional ByVal casetype As Integer = 1,
                                   Optional ByVal selectedindex As Integer = 0)
        'casetype 1 liner static
        'casetype 2 time history
        Dim n As Integer
        Dim casename() As String
        Dim case_type As ETABSv1.eLoadCaseType
        Dim sub_type As Integer
        Dim design_type As ETABSv1.eLoadPatternType
        Dim design_option As Integer
        Dim is_auto As Integer
        sapmodel.LoadCases.GetNameList(n, casename)
        cb.Items.Clear()
        For Each x As String In casename
            sapmodel.LoadCases.GetTypeOAPI_1(x, case_type, sub_type, design_type, design_option, is_auto)
            If case_type = casetype Then
                cb.Items.Add(x)
            End If
        Next
        cb.SelectedIndex = selectedindex
    End Sub

    ''' <summary>
    ''' TYPE 1 adds all materials, TYPE 2 adds concrete then steel, and TYPE 3 adds rebar.
    ''' </summary>
    Public Sub AllMat_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0,
                               Optional clean As Boolean = True, Optional TYPE As Integer = 1)
        ' TYPE 1 create san all type 2 create sand sue 3 crate rebar

        Dim isteel As Integer = 1
        Dim iconc As Integer = 2
        Dim irebar As Integer = 6
        Dim ret As Integer
        Dim nummat As Integer = 0
        Dim namesetallstring() As String
        ' 材料的类型：MAT_STEEL=1,
        'MAT_CONCRETE=2,
        'MAT_NODESIGN=3,
        'MAT_ALUMINUM=4,
        'MAT_COLDFORMED=5,
        'MAT_REBAR=6
        If clean Then
            cb.Items.Clear()
        End If
        If TYPE = 1 Then
            ret = sapmodel.PropMaterial.GetNameList(nummat, namesetallstring)
            For Each item As String In namesetallstring
                cb.Items.Add(item)
            Next
            ' Jumps past the selection, so with TYPE 1 the selected index is not set.
            GoTo fnine
        End If
        If TYPE = 2 Then
            ' The third argument filters by material type code, 2 for concrete here and 1 for
            ' steel below.
            ret = sapmodel.PropMaterial.GetNameList(nummat, namesetallstring, iconc)
            For Each item As String In namesetallstring
                cb.Items.Add(item)
            Next
            ret = sapmodel.PropMaterial.GetNameList(nummat, namesetallstring, isteel)
            For Each item As String In namesetallstring
                cb.Items.Add(item)
            Next
            GoTo fnine1
        End If
        If TYPE = 3 Then
            ret = sapmodel.PropMaterial.GetNameList(nummat, namesetallstring, irebar)
            For Each item As String In namesetallstring
                cb.Items.Add(item)
            Next
            GoTo fnine1
        End If
' Any TYPE other than 1, 2 or 3 adds nothing but still sets the selected index.
fnine1:
        cb.SelectedIndex = selectedindex
fnine:
    End Sub

    ''' <summary>
    ''' Lists materials of type code 6 (rebar). It gives the same result as AllMat_Combobox with
    ''' TYPE 3, and always sets the selected index.
    ''' </summary>
    Public Sub AllPropRebar_Combobox(ByVal cb As UIComboBox, Optional ByVal selectedindex As Integer = 0,
                                     Optional clean As Boolean = True)


        Dim irebar As Integer = 6
        Dim ret As Integer
        Dim nummat As Integer = 0
        Dim propertyNames() As String
        ' 材料的类型：MAT_STEEL=1,
        'MAT_CONCRETE=2,
        'MAT_NODESIGN=3,
        'MAT_ALUMINUM=4,
        'MAT_COLDFORMED=5,
        'MAT_REBAR=6
        If clean Then
            cb.Items.Clear()
        End If
        ret = sapmodel.PropMaterial.GetNameList(nummat, propertyNames, irebar)
        For Each item As String In propertyNames
            cb.Items.Add(item)
        Next

        cb.SelectedIndex = selectedindex
    End Sub
End Class
End Namespace
