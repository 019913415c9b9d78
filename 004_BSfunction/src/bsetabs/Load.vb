Namespace bsetabs
''' <summary>
''' Lists load cases by type or by analysis status for the result readers and combo-box fillers.
''' </summary>
Public Class Load
    Private ReadOnly mymodel As ETABSv1.cSapModel

    Sub New(ByVal sapmodel As ETABSv1.cSapModel)
        mymodel = sapmodel
    End Sub
    ''' <summary>
    ''' Returns the names of linear history cases when type is 0, and nonlinear history cases when
    ''' type is 1, in model order. Any other type returns an empty array.
    ''' </summary>
    Public Function get_historycase(Optional ByVal type As Integer = 0) As String()
        Dim n As Integer = 0
        Dim nameti As String()
        Array.Resize(nameti, 0)
        Dim totalcase As Integer
        Dim casename() As String
        Dim casetype As ETABSv1.eLoadCaseType
        Dim subtype As Integer
        Dim designtype As ETABSv1.eLoadPatternType
        Dim designtypeoption As Integer
        Dim isauto As Integer
        mymodel.LoadCases.GetNameList(totalcase, casename)
        Dim his As Integer = 0

        For n = 0 To totalcase - 1
            If type = 0 Then
                mymodel.LoadCases.GetTypeOAPI_1(casename(n), casetype, subtype, designtype, designtypeoption, isauto)
                If casetype = ETABSv1.eLoadCaseType.LinearHistory Then
                    his = his + 1
                    ' The array grows by one slot per match, so his always equals its length and
                    ' indexes the new last slot.
                    Array.Resize(nameti, nameti.Count + 1)
                    nameti(his - 1) = casename(n)
                End If
            ElseIf type = 1 Then
                mymodel.LoadCases.GetTypeOAPI_1(casename(n), casetype, subtype, designtype, designtypeoption, isauto)
                If casetype = ETABSv1.eLoadCaseType.NonlinearHistory Then
                    his = his + 1
                    Array.Resize(nameti, nameti.Count + 1)
                    nameti(his - 1) = casename(n)
                End If
            End If
        Next
        Return nameti
    End Function

    ''' <summary>
    ''' Returns the nonlinear history cases as a List.
    ''' </summary>
    Public Function getHistorycase2() As List(Of String)
        Dim Historycase As List(Of String) = New List(Of String)
        Historycase.AddRange(get_historycase(1))

        Return Historycase

    End Function
    ''' <summary>
    ''' Returns the cases whose analysis status is 4, the status for a finished run. The status is
    ''' found by looking up each name's position in the name array.
    ''' </summary>
    Public Function getFinishedLoadCase() As List(Of String)
        Dim mymodel As ETABSv1.cSapModel = Me.mymodel
        Dim Case_NumberNames As Integer
        Dim MyName() As String
        Dim Casestatus() As Integer
        Dim Result As Integer
        Result = mymodel.Analyze.GetCaseStatus(Case_NumberNames, MyName, Casestatus)

        Dim CaseList As New List(Of String)
        For Each s As String In MyName
            If 4 = Casestatus(Array.IndexOf(MyName, s)) Then
                CaseList.Add(s)
            End If
        Next
        Return CaseList
    End Function
End Class
End Namespace
