Imports SAP2000v1

Namespace CalreVik
''' <summary>
''' 荷载类
''' </summary>
Public Class Load
    Private mSapModel As cSapModel

    Sub New(ByVal sapmodel As cSapModel)
        mSapModel = sapmodel
    End Sub

    Function get_historycase(Optional ByVal type As Integer = 0) As String()
        '提取数据:
        'Type = 0：所有时程工况
        '1：线性时程
        '2：非线性时程
        Dim mynum, i As Integer
        ' Counts names from Func.GetNameList that start with "TH" and are shorter than six
        ' characters ("THX01" counts, "THX001" does not), then copies them in order. ReDim(i - 1)
        ' makes exactly i slots, so the returned array holds only the matching names. Type 1 or 2
        ' first keeps only the names whose load case is a linear or a nonlinear history.
        Dim Name(), lnkname() As String
        Dim Strname(), PyType(), ThType() As String
        Dim loadname As String
        Dim Count As Integer


        mSapModel.Func.GetNameList(mynum, Name)
        Dim casetype As eLoadCaseType, designtype As eLoadPatternType, subtype, designtypeoption, isauto As Integer
        If type <> 0 Then Name = Array.FindAll(Name, Function(n) mSapModel.LoadCases.GetTypeOAPI_1(n, casetype, subtype, designtype, designtypeoption, isauto) = 0 AndAlso casetype = If(type = 1, eLoadCaseType.LinearHistory, eLoadCaseType.NonlinearHistory))
        i = 0
        For Each loadname In Name
            If loadname.StartsWith("TH", StringComparison.Ordinal) AndAlso loadname.Length < 6 Then
                i += 1
            End If
        Next
        Count = 0

        ReDim Strname(i - 1), PyType(i - 1), ThType(i - 1)
        For Each loadname In Name
            If loadname.StartsWith("TH", StringComparison.Ordinal) AndAlso loadname.Length < 6 Then
                Strname(Count) = loadname
                Count = Count + 1
            End If
        Next
        get_historycase = Strname
    End Function

    ''' <summary>
    ''' 获取完成的时程工况
    ''' </summary>
    ''' <returns></returns>
    Function getHistorycase2() As List(Of String)
        ' Filters TH names the same way, selects each of them for output and returns the
        ' filtered names.
        Dim Name As String()
        Dim Strname As String()
        Dim PyType As String()
        Dim ThType As String()
        Dim N As Integer
        Dim lnkname As String()
        mSapModel.Func.GetNameList(N, Name)
        Dim Hiscase As New List(Of String)
        Dim i As Integer
        Dim Ret, Ncase, sn As Integer
        For i = 0 To N - 1
            If Name(i).StartsWith("TH", StringComparison.Ordinal) AndAlso Name(i).Length < 6 Then
                Hiscase.Add(Name(i))
            End If
        Next
        For Each hc In Hiscase
            Ret = mSapModel.Results.Setup.SetCaseSelectedForOutput(hc)
        Next

        Ret = mSapModel.Results.GetLoadCasesSelectedForDisplay(Ncase, Strname)
        Dim th As New List(Of String)
        For Each thst In Hiscase
            th.Add(thst)
        Next

        getHistorycase2 = th
    End Function

    ''' <summary>
    ''' The cases whose analysis status is 4 (run and finished), in model order.
    ''' </summary>
    Function getFinishedLoadCase() As List(Of String)
        '提取工况后面分析出结果的的所有设置了输出的时程，静力工况  （(添加自动构建/合并)的工况可能设置了保存，可能未设置保存也有结果）
        Dim n As Integer
        Dim casename() As String
        Dim status() As Integer
        mSapModel.Analyze.GetCaseStatus(n, casename, status)
        Dim finished As New List(Of String)
        For i = 0 To n - 1
            If status(i) = 4 Then
                finished.Add(casename(i))
            End If
        Next
        Return finished
    End Function

End Class
End Namespace
