Imports SAP2000v1

Namespace CalreVik
''' <summary>
''' 后处理
''' </summary>
Public Class POST
    ''' <summary>
    ''' The open model that every query in this class goes through. Each result method first clears
    ''' the model's output case selection and then selects its own case, so the selection left
    ''' behind is the one made by the last call.
    ''' </summary>
    Private mSapModel As cSapModel
    Sub New(ByVal sapmodel As cSapModel)
        mSapModel = sapmodel
    End Sub
    ''' <summary>
    ''' Clears every output selection and selects only modelhistname. It then reads generalized
    ''' displacement GDname and returns the first result row through Val, which turns "0.0125" into
    ''' 0.0125 and text without a leading number into 0.
    ''' </summary>
    Function get_modelhis_Abs_GeneralizedDispl(ByVal modelhistname As String, ByVal GDname As String, Optional ByVal Thtype As Integer = 0) As Double
        Dim NumberResults As Integer
        Dim LoadCase(), AbsDsep() As String
        ' Deselecting first keeps rows of previously selected cases out of the result arrays.
        mSapModel.Results.Setup.DeselectAllCasesAndCombosForOutput()
        mSapModel.Results.Setup.SetCaseSelectedForOutput(modelhistname)
        mSapModel.Results.GeneralizedDispl(GDname, NumberResults, LoadCase, AbsDsep)
        ' Only the first row is read, and an empty result set makes this index throw.
        get_modelhis_Abs_GeneralizedDispl = Val(AbsDsep(0))
    End Function
    ''' <summary>
    ''' Performs the same steps as get_modelhis_Abs_GeneralizedDispl for casename.
    ''' </summary>
    Function get_case_Abs_GeneralizedDispl(ByVal casename As String, ByVal GDname As String) As Double
        Dim NumberResults As Integer
        Dim LoadCase(), AbsDsep() As String
        mSapModel.Results.Setup.DeselectAllCasesAndCombosForOutput()
        mSapModel.Results.Setup.SetCaseSelectedForOutput(casename)
        mSapModel.Results.GeneralizedDispl(GDname, NumberResults, LoadCase, AbsDsep)
        get_case_Abs_GeneralizedDispl = Val(AbsDsep(0))
    End Function

    ''' <summary>
    ''' 获取Link力和位移
    ''' </summary>
    ''' <param name="Hiscase">时程工况名</param>
    ''' <param name="Linkname">Link名称</param>
    ''' <param name="Fmax">绝对值最大值 U1</param>
    ''' <param name="Dismax">绝对值最大值</param>
    ''' <remarks></remarks>
    Sub get_Link_FandDis_HistoryCase_U1(ByVal Hiscase As String, ByVal Linkname As String, ByRef Fmax As Double, ByRef Dismax As Double, Optional ByVal histype As Integer = 0)
        ' Reads the link's joint results for Hiscase and reduces them to one peak force and one
        ' peak displacement. NumberResults from LinkJoint sizes the work arrays.
        Dim NumberResults As Integer
        Dim Obj(), Elm(), LoadCase() As String
        Dim ElmStep(), U1(), U2(), U3(), R1(), R2(), R3(), P(), V2(), V3(), T(), M2(), M3() As Double
        Dim FmaxL(), DismaxL() As Double
        Dim F As New List(Of Double)
        Dim i As Integer '' 提前声明变量以备用
        mSapModel.Results.Setup.DeselectAllCasesAndCombosForOutput() '' 将所有要输出的荷载工况全部设置为“不导出”
        mSapModel.Results.Setup.SetCaseSelectedForOutput(Hiscase) '' 逐个将要输出的荷载工况设置为“要导出”
        mSapModel.Results.LinkJoint(Linkname, NumberResults, Obj, Elm, LoadCase, ElmStep, U1, U2, U3, R1, R2, R3, P, V2, V3, T, M2, M3) '' 关键步骤，提取数据
        ' With zero results these become empty arrays, and the Max calls at the end throw
        ' InvalidOperationException.
        ReDim FmaxL(NumberResults - 1)
        ReDim DismaxL(NumberResults - 1)
        ' F is indexed up to NumberResults − 1 below, so GetSAPData must give back at least as
        ' many items as there are result rows.
        F = GetSAPData(P)
        For i = 0 To NumberResults - 1
            With mSapModel.Results
                FmaxL(i) = F(i) '合力
                ' GetABSmax1 returns the plain maximum of the whole U1 series, so every entry gets
                ' the same value. Dismax is therefore the largest signed U1: for U1 = {−3.2, 2.1}
                ' it is 2.1, not 3.2.
                DismaxL(i) = New General().GetABSmax1(U1.ToList())
            End With
        Next
        ' The peak force is the largest of the per-row F values.
        Fmax = FmaxL.Max
        Dismax = DismaxL.Max
    End Sub
    Sub get_Link_FandDis_HistoryCase_U2(ByVal Hiscase As String, ByVal Linkname As String, ByRef Fmax As Double, ByRef Dismax As Double, Optional ByVal Histype As Integer = 0)
        ' Same read as the U1 variant, but force and displacement are taken as resultants in the
        ' link's 2–3 plane.
        Dim NumberResults As Integer
        Dim Obj(), Elm(), LoadCase() As String
        Dim ElmStep(), U1(), U2(), U3(), R1(), R2(), R3(), P(), V2(), V3(), T(), M2(), M3() As Double
        Dim FmaxL(), DismaxL() As Double
        Dim i As Integer
        mSapModel.Results.Setup.DeselectAllCasesAndCombosForOutput()
        mSapModel.Results.Setup.SetCaseSelectedForOutput(Hiscase)
        mSapModel.Results.LinkJoint(Linkname, NumberResults, Obj, Elm, LoadCase, ElmStep, U1, U2, U3, R1, R2, R3, P, V2, V3, T, M2, M3)
        ReDim FmaxL(NumberResults - 1)
        ReDim DismaxL(NumberResults - 1)
        For i = 0 To NumberResults - 1
            With mSapModel.Results
                ' Resultant shear per row: V2 = 3 and V3 = 4 give 5. Squaring drops the sign, so
                ' the peaks below are peak magnitudes.
                FmaxL(i) = Math.Sqrt(V2(i) ^ 2 + V3(i) ^ 2)
                ' Resultant of U2 and U3: 0.006 and 0.008 give 0.01.
                DismaxL(i) = Math.Sqrt(U2(i) ^ 2 + U3(i) ^ 2)
            End With
        Next
        Fmax = FmaxL.Max
        Dismax = DismaxL.Max
    End Sub
    Sub get_Link_FandDis_HistoryCase_U3(ByVal hiscase As String, ByVal linkname As String, ByRef Fmax As Double, ByRef Dismax As Double, Optional ByVal Histype As Integer = 0)
        ' Same read again, but here force and displacement are the magnitudes along the link's
        ' local 3 axis, V3 and U3.
        Dim NumberResults As Integer
        Dim Obj(), Elm(), LoadCase() As String
        Dim ElmStep(), U1(), U2(), U3(), R1(), R2(), R3(), P(), V2(), V3(), T(), M2(), M3() As Double
        Dim FmaxL(), DismaxL() As Double
        Dim i As Integer
        mSapModel.Results.Setup.DeselectAllCasesAndCombosForOutput()
        mSapModel.Results.Setup.SetCaseSelectedForOutput(hiscase)
        mSapModel.Results.LinkJoint(linkname, NumberResults, Obj, Elm, LoadCase, ElmStep, U1, U2, U3, R1, R2, R3, P, V2, V3, T, M2, M3)
        ReDim FmaxL(NumberResults - 1)
        ReDim DismaxL(NumberResults - 1)
        For i = 0 To NumberResults - 1
            With mSapModel.Results
                ' |V3| per row, so the sign is lost and the maximum is the largest magnitude.
                FmaxL(i) = Math.Abs(V3(i))
                DismaxL(i) = Math.Abs(U3(i))
            End With
        Next
        Fmax = FmaxL.Max
        Dismax = DismaxL.Max
    End Sub
    Sub get_Link_FandDis_HistoryCase_U2U3(ByVal hiscase As String, ByVal linkname As String, ByRef Fmax As Double, ByRef Dismax As Double, ByRef Dir As String, Optional ByVal histype As Integer = 0)
        ' Computes the same V2/V3 and U2/U3 resultants as get_Link_FandDis_HistoryCase_U2, with
        ' the same empty-result behaviour.
        Dim NumberResults As Integer
        Dim Obj(), Elm(), LoadCase() As String
        Dim ElmStep(), U1(), U2(), U3(), R1(), R2(), R3(), P(), V2(), V3(), T(), M2(), M3() As Double
        Dim FmaxL(), DismaxL() As Double
        Dim i As Integer
        mSapModel.Results.Setup.DeselectAllCasesAndCombosForOutput()
        mSapModel.Results.Setup.SetCaseSelectedForOutput(hiscase)
        mSapModel.Results.LinkJoint(linkname, NumberResults, Obj, Elm, LoadCase, ElmStep, U1, U2, U3, R1, R2, R3, P, V2, V3, T, M2, M3)
        ReDim FmaxL(NumberResults - 1)
        ReDim DismaxL(NumberResults - 1)
        For i = 0 To NumberResults - 1
            With mSapModel.Results
                FmaxL(i) = Math.Sqrt(V2(i) ^ 2 + V3(i) ^ 2)
                DismaxL(i) = Math.Sqrt(U2(i) ^ 2 + U3(i) ^ 2)
            End With
        Next
        Fmax = FmaxL.Max
        Dismax = DismaxL.Max
    End Sub

    '' {-----------层间力------------------------}
    Sub get_FloorForce_His(ByRef Seccut As List(Of String), ByRef Fx As List(Of List(Of Double)), ByRef Fy As List(Of List(Of Double)),
                           ByRef THcaseX As List(Of String), ByRef THcaseY As List(Of String), Optional ByVal Thtype As Integer = 0)
        '' 获取剪力墙构件力
        Dim Seccutlist As New List(Of String)
        ' Builds a matrix of section-cut forces. There is one row per X history case holding the
        ' FX of every cut, and one row per Y case holding FY, both in the order of Seccut.
        Dim fx_p_part As New List(Of Double)
        Dim FyL As New List(Of Double)
        Dim fxL As New List(Of Double)
        Dim Fxp As New List(Of List(Of Double))
        Seccutlist = Seccut
        '查找X向的时程工况
        Dim Fxcase As New List(Of String)
        Dim Fyase As New List(Of String)
        ' Case names are the time-history names that getHistorycase2 filters.
        Dim Hiscase = New Load(mSapModel).getHistorycase2()
        For j = 0 To Hiscase.Count - 1
            ' A case counts as X when its name starts with "TH" and its third character is X, and
            ' as Y when that character is Y. So "THX01" goes to X, "THY2" goes to Y, and "DEAD"
            ' goes to neither. A name that is exactly "TH" makes Substring throw.
            If Hiscase(j).Substring(0, 2) = "TH" AndAlso Hiscase(j).Substring(2, 1) = "X" Then
                Fxcase.Add(Hiscase(j))
            ElseIf Hiscase(j).Substring(0, 2) = "TH" AndAlso Hiscase(j).Substring(2, 1) = "Y" Then
                Fyase.Add(Hiscase(j))
            End If
        Next
        THcaseX = Fxcase
        THcaseY = Fyase
        '遍历所有X向的时程工况,x向按设定截面切的力，y向不变，保存x向第一个时程工况的截面力
        For i = 0 To Fxcase.Count - 1
            ' get_FloorForce_His1 replaces fxL and FyL on each call, and only FX is kept for X
            ' cases.
            get_FloorForce_His1(Fxcase(i), Seccut, fxL, FyL, Thtype)
            For Each Fxai As Double In fxL
                fx_p_part.Add(Fxai)
            Next
            Fxp.Add(fx_p_part)
            ' A new list per case keeps each row a separate object. Reusing one list would make
            ' every row the same list.
            fx_p_part = New List(Of Double)
        Next
        Dim FxSet As New List(Of Double)
        Dim Fysed As New List(Of Double)
        Dim FySec As New List(Of List(Of Double))
        For jj = 0 To Fyase.Count - 1
            ' For Y cases only the FY values of the same cuts are kept.
            get_FloorForce_His1(Fyase(jj), Seccut, fxL, FyL, Thtype)
            For Each Fya As Double In FyL
                Fysed.Add(Fya)
            Next
            FySec.Add(Fysed)
            Fysed = New List(Of Double)
        Next
        ' Fx(i)(k) is the FX at cut Seccut(k) under THcaseX(i), and Fy is indexed the same way
        ' against THcaseY.
        Fx = Fxp
        Fy = FySec
    End Sub


    ''' <summary>
    ''' Single-case form in which both FX and FY come from casename. Thtype is not handed on, so
    ''' get_FloorForce_His1 runs with its default.
    ''' </summary>
    Sub get_FloorForce_His_ByCase(ByRef Seccut As List(Of String), ByRef Fxx As List(Of Double), ByRef Fyy As List(Of Double), ByVal casename As String, Optional ByVal Thtype As Integer = 0)
        Dim Segnamelist As New List(Of String)
        Dim Fxlist As New List(Of Double)
        Dim Fylist As New List(Of Double)
        Segnamelist = Seccut
        get_FloorForce_His1(casename, Segnamelist, Fxlist, Fylist)
        Fxx = Fxlist
        Fyy = Fylist
    End Sub


    ''' <summary>
    ''' Selects thcasename alone for output. For each section cut it calls GroupJointForce once per
    ''' storey with group "All" and that cut, then records one FX and one FY for the cut.
    ''' </summary>
    Sub get_FloorForce_His1(ByVal thcasename As String, ByVal seccutlist As List(Of String), ByRef Fx As List(Of Double), ByRef Fy As List(Of Double), Optional ByVal Thtype As Integer = 0)
        Dim StoryNum As Integer
        Dim StoryName, SecCut As String
        Dim GroupName(0), StepType As String
        Dim StepNum, GlobalFX, GlobalFY, GlobalMZ As Double
        With mSapModel.Results.Setup
            '' 将所有要输出的荷载工况全部设置为“不导出”
            .DeselectAllCasesAndCombosForOutput()
            '' 逐个将要输出的荷载工况设置为“要导出”
            .SetCaseSelectedForOutput(thcasename)
        End With
        GroupName(0) = "All"
        Dim mov As New List(Of Double)
        Dim my As New List(Of Double)
        For kk = 0 To seccutlist.Count - 1

            SecCut = seccutlist(kk)
            Dim mov1 As Double
            Dim my1 As Double
            '' 获取计算结果层数目
            StoryNum = mSapModel.Story.GetNumberStories()
            '' 依次读取各楼层校审结果
            For i = 1 To StoryNum
                '' 关键步骤，提取数据
                mSapModel.Results.GroupJointForce(GroupName(0), SecCut, StoryName, StepType, StepNum, GlobalFX, GlobalFY, GlobalMZ)
            Next

            ' Values are rounded to two decimals (1234.567 → 1234.57) and added in the order of
            ' seccutlist. They are whatever GlobalFX and GlobalFY hold after the storey loop.
            mov.Add(Math.Round(GlobalFX, 2))
            my.Add(Math.Round(GlobalFY, 2))

        Next
        ' The caller's lists are replaced, not appended to.
        Fx = mov
        Fy = my
    End Sub
    ''' <summary>
    ''' Turns the per-case cut forces of get_FloorForce_His into differences between neighbouring
    ''' cuts, with the same case lists handed back.
    ''' </summary>
    Sub get_FloorForce_His_层间(ByRef Seccut As List(Of String), ByRef dFx As List(Of List(Of Double)), ByRef dFy As List(Of List(Of Double)), ByRef THcaseX As List(Of String), ByRef THcaseY As List(Of String), Optional ByVal thtpye As Integer = 0)
        Dim fxlist As New List(Of List(Of Double))
        Dim fylist As New List(Of List(Of Double))

        get_FloorForce_His(Seccut, fxlist, fylist, THcaseX, THcaseY, thtpye)

        Dim delta_fxlist As New List(Of List(Of Double))
        Dim delta_fylist As New List(Of List(Of Double))
        ' A row of n values gives n − 1 differences, each wrapped as a one-item list and appended
        ' to one flat list, so the rows of all cases follow one another. The row {500, 320, 100}
        ' adds {180} and {220}, and a row with fewer than two values adds nothing.
        For Each intem As List(Of Double) In fxlist
            For i = 0 To intem.Count - 2
                Dim mm As New List(Of Double)
                mm.Add(intem(i) - intem(i + 1))
                delta_fxlist.Add(mm)
            Next
        Next
        For Each intem As List(Of Double) In fylist
            For i = 0 To intem.Count - 2
                Dim mm As New List(Of Double)
                mm.Add(intem(i) - intem(i + 1))
                delta_fylist.Add(mm)
            Next
        Next
        dFx = delta_fxlist
        dFy = delta_fylist
    End Sub

    ''' <summary>
    ''' Same differences for one case: fxlist {500, 320, 100} gives dFx {180, 220}. Both lists have
    ''' one entry per cut, so they have equal length.
    ''' </summary>
    Sub get_FloorForce_His_层间_ByCase(ByRef Seccut As List(Of String), ByRef dFx As List(Of Double), ByRef dFy As List(Of Double), ByVal casename As String, Optional ByVal thtpye As Integer = 0)
        Dim fxlist As New List(Of Double)
        Dim fylist As New List(Of Double)
        get_FloorForce_His_ByCase(Seccut, fxlist, fylist, casename, thtpye)
        Dim delta_fx2 As New List(Of Double)
        Dim delta_fy2 As New List(Of Double)
        For i = 0 To fxlist.Count - 2
            delta_fx2.Add(fxlist(i) - fxlist(i + 1))
            delta_fy2.Add(fylist(i) - fylist(i + 1))
        Next

        dFx = delta_fx2
        dFy = delta_fy2
    End Sub
    ''' <summary>
    ''' Collects peak joint displacements per history case. X cases give rows of X displacement and
    ''' Y cases give rows of Y displacement, each row ordered like the coordinates in pointar(1).
    ''' </summary>
    Sub get_PointDisplace_His(ByVal pointar As List(Of List(Of String)), ByRef disxg As List(Of List(Of Double)), ByRef disyg As List(Of List(Of Double)), ByRef THX As List(Of String), ByRef THY As List(Of String), Optional ByVal histype As Integer = 0)
        '' 查找X向的时程工况
        Dim Fxcase As New List(Of String)
        Dim Fycase As New List(Of String)
        ' Uses the same TH/X/Y name split as get_FloorForce_His, with the same name-length limits.
        Dim Hiscase = New Load(mSapModel).getHistorycase2()
        For j = 0 To Hiscase.Count - 1
            If Hiscase(j).Substring(0, 2) = "TH" AndAlso Hiscase(j).Substring(2, 1) = "X" Then
                Fxcase.Add(Hiscase(j))
            ElseIf Hiscase(j).Substring(0, 2) = "TH" AndAlso Hiscase(j).Substring(2, 1) = "Y" Then
                Fycase.Add(Hiscase(j))
            End If
        Next
        THX = Fxcase
        THY = Fycase
        '' 遍历所有X向的时程工况,x向按设定截面切的力，y向不变，保存x向第一个时程工况的截面力
        Dim fxdis, fydis As New List(Of Double)
        Dim fxpar As List(Of List(Of Double)) = New List(Of List(Of Double))
        For i = 0 To Fxcase.Count - 1
            ' get_PointDisplace_His_ByCase assigns fresh lists to fxdis and fydis on every call,
            ' so each row added here is a separate list.
            get_PointDisplace_His_ByCase(pointar, fxdis, fydis, Fxcase(i), histype)
            fxpar.Add(fxdis)

        Next
        disxg = fxpar

        Dim fysed As List(Of List(Of Double)) = New List(Of List(Of Double))
        For i = 0 To Fycase.Count - 1
            get_PointDisplace_His_ByCase(pointar, fxdis, fydis, Fycase(i), histype)
            ' Y cases keep only the Y displacement list.
            fysed.Add(fydis)
        Next

        disyg = fysed
    End Sub
    ''' <summary>
    ''' For each target X coordinate in pointar(1), walks the entries of pointar(2) and reads each
    ''' point's coordinates. At the first point lying within 100 of the target, it takes the largest
    ''' U1 and U2 over all result rows of casename.
    ''' </summary>
    Sub get_PointDisplace_His_ByCase(ByVal pointar As List(Of List(Of String)), ByRef disx As List(Of Double), ByRef disy As List(Of Double), ByVal casename As String, Optional ByVal histype As Integer = 0)
        Dim NumberResults, reulttype, count, pointcount As Integer
        Dim Obj(), Elm(), LoadCase() As String
        Dim ObjSta(), ElmSta(), U1(), U2(), U3(), R1(), R2(), R3() As Double
        Dim pointdatax, DistB As Double
        Dim Pointname As String
        Dim Modalar As Integer  '读取集中修改系数：用于搜寻结构坐标范围内的所有分离模型
        pointcount = 0
        ' Only the number of entries in pointar(0) is used. It sets how many entries of pointar(2)
        ' are tried per target, so pointar(2) needs at least that many.
        Dim ModalAr_G = From i As Integer In pointar(0) Select i
        ' Coordinates are parsed with Val and multiplied by 1000, so "3.5" becomes 3500.
        Dim PointAr1 = From item In pointar(1) Select Val(item) * 1000    '获取目标工程的点数组，用于循环,并转换坐标单位
        ' There is one slot per target coordinate, and a target with no matching point keeps 0.
        Dim fmaxl(PointAr1.Count - 1), fmaxp(PointAr1.Count - 1), Fmax, fmaxx(PointAr1.Count - 1), fmaxy(PointAr1.Count - 1) As Double
        mSapModel.Results.Setup.DeselectAllCasesAndCombosForOutput()
        mSapModel.Results.Setup.SetCaseSelectedForOutput(casename)
        For Each item In PointAr1
            Modalar = 0
            For Each Modaln In ModalAr_G
                pointdatax = item
                Pointname = pointar(2)(Modalar)   '' 获取目标工程的点对应的模型名称，用于搜寻目标点
                ''  须循环查找其中的真正的模型,找到目标
                With mSapModel.PointObj
                    ''  获取距离
                    Dim datax As Double
                    Dim datay As Double
                    Dim dataz As Double
                    .GetCoordCartesian(Pointname, datax, datay, dataz)
                    ''   遍历所有点
                    DistB = Math.Abs(datax - pointdatax)

                    ' A point matches when its X coordinate is within 100 of the target, for
                    ' example target 3500 and point X 3420, a distance of 80.
                    If DistB <= 100 Then    '判断是否为目标点
                        mSapModel.Results.JointDispl(Pointname, 0, NumberResults, Obj, Elm, LoadCase, ObjSta, ElmSta, U1, U2, U3, R1, R2, R3)

                        Dim u_x As List(Of Double) = U1.ToList()
                        Dim u_y As List(Of Double) = U2.ToList()
                        ' Signed maxima over the result rows, rounded to six decimals: the series
                        ' {−0.012, 0.004} gives 0.004.
                        fmaxx(pointcount) = Math.Round(u_x.Max(), 6)
                        fmaxy(pointcount) = Math.Round(u_y.Max(), 6)
                        Exit For  '' 目标点搜寻到，跳出循环,找到目标位移
                    End If
                End With

                Modalar += 1
            Next
            ' pointcount advances for every target whether it matched or not, so disx(i) always
            ' belongs to pointar(1)(i).
            pointcount += 1
        Next
        disx = fmaxx.ToList()
        disy = fmaxy.ToList()
    End Sub
    Sub get_PointDisplace_His_层间_ByCase(ByVal pointar As List(Of List(Of String)), ByRef delta_disx As List(Of Double), ByRef delta_disy As List(Of Double), ByVal casename As String, Optional ByVal histype As Integer = 0)
        ' Differences between neighbouring target points: disx {0.030, 0.021, 0.010} gives {0.009,
        ' 0.011}. Fewer than two points give empty lists.
        Dim disx As New List(Of Double)
        Dim disy As New List(Of Double)

        get_PointDisplace_His_ByCase(pointar, disx, disy, casename, histype)

        Dim delta_dx As New List(Of Double)
        Dim delta_dy As New List(Of Double)
        For i = 0 To disx.Count - 2
            delta_dx.Add(disx(i) - disx(i + 1))
            delta_dy.Add(disy(i) - disy(i + 1))
        Next
        delta_disx = delta_dx
        delta_disy = delta_dy
    End Sub

    ''' <summary>
    ''' Reads frame forces for FrameName under Hiscase and returns one signed maximum per component.
    ''' P, V2 and T are negated first; V3, M2 and M3 are not.
    ''' </summary>
    Sub get_FrameForce(ByVal Hiscase As String, ByVal FrameName As String, ByRef Pmax As Double, ByRef V2max As Double, ByRef V3max As Double, ByRef Tmax As Double, ByRef M2max As Double, ByRef M3max As Double, Optional ByVal histype As Integer = 0)
        Dim NumberResults As Integer
        Dim Obj(), Elm(), LoadCase() As String
        Dim ElmStep(), U1(), U2(), U3(), R1(), R2(), R3() As Double
        Dim P() As Double
        Dim V2() As Double
        Dim V3() As Double
        Dim T() As Double
        Dim M2() As Double
        Dim M3() As Double
        Dim ML2, ML3, MJ2, MJ3 As New List(Of List(Of Double))
        Dim MLa2, MLa3, MJa2, MJa3, VL2, VL3, VJ2, VJ3, TL, TJ As New List(Of Double)
        Dim PI As New List(Of Double)
        Dim Pj As New List(Of Double)
        Dim VLi2 As New List(Of Double)
        Dim VJi2 As New List(Of Double)
        Dim VLi3 As New List(Of Double)
        Dim VJi3 As New List(Of Double)
        Dim TLi As New List(Of Double)
        Dim TJi As New List(Of Double)

        Dim Pmaxl(), P2maxl(), P3maxl(), Tmaxl(), M2maxl(), M3maxl() As Double
        Dim i, j As Integer '提前声明变量以备用
        Dim sk As Integer = 0
        mSapModel.Results.Setup.DeselectAllCasesAndCombosForOutput() '将所有要输出的荷载工况全部设置为“不导出”
        mSapModel.Results.Setup.SetCaseSelectedForOutput(Hiscase) '逐个将要输出的荷载工况设置为“要导出”
        mSapModel.Results.FrameForce(FrameName, 2, NumberResults, Obj, ElmStep, Elm, LoadCase, 12,
         P, V2, V3, T, M2, M3) '关键步骤，提取数据

        ' With the sign flipped, Pmax is the largest of −P: P = {−120, 40} becomes {120, −40}, so
        ' Pmax is 120.
        P = P.Select(Function(x) x * (-1)).ToArray()
        V2 = V2.Select(Function(x) x * (-1)).ToArray()
        T = T.Select(Function(x) x * (-1)).ToArray()

        P3maxl = P.ToArray()
        ' All maxima are signed, and an empty result array makes Max throw.
        V2max = V2.Max()
        V3max = V3.Max()
        Tmax = T.Max()
        M2max = M2.Max()
        M3max = M3.Max()

        Pmax = P3maxl.Max

    End Sub
    ''' <summary>
    ''' Same query as get_FrameForce, but it returns every result row unreduced and without the sign
    ''' flips. P, V2 and T here therefore have the opposite sign to the values get_FrameForce
    ''' maximises.
    ''' </summary>
    Sub get_FrameForce_Step(ByVal Hiscase As String, ByVal FrameName As String, ByRef Plist As List(Of Double), ByRef V2list As List(Of Double), ByRef V3list As List(Of Double), ByRef Tlist As List(Of Double), ByRef M2list As List(Of Double), ByRef M3list As List(Of Double), ByRef timeset As List(Of Double), Optional ByVal histype As Integer = 0)
        Dim NumberResults As Integer
        Dim Obj(), Elm(), LoadCase() As String
        Dim ElmStep(), U1(), U2(), U3(), R1(), R2(), R3() As Double
        Dim P() As Double
        Dim V2() As Double
        Dim V3() As Double
        Dim T() As Double
        Dim M2() As Double
        Dim M3() As Double
        Dim ML2, ML3, MJ2, MJ3 As New List(Of List(Of Double))
        Dim MLa2, MLa3, MJa2, MJa3, VL2, VL3, VJ2, VJ3, TL, TJ As New List(Of Double)
        Dim PI As New List(Of Double)
        Dim Pj As New List(Of Double)
        Dim VLi2 As New List(Of Double)
        Dim VJi2 As New List(Of Double)
        Dim VLi3 As New List(Of Double)
        Dim VJi3 As New List(Of Double)
        Dim TLi As New List(Of Double)
        Dim TJi As New List(Of Double)

        Dim Pmaxl(), P2maxl(), P3maxl(), Tmaxl(), M2maxl(), M3maxl() As Double
        Dim i, j As Integer '提前声明变量以备用
        Dim sk As Integer = 0
        mSapModel.Results.Setup.DeselectAllCasesAndCombosForOutput() '将所有要输出的荷载工况全部设置为“不导出”
        mSapModel.Results.Setup.SetCaseSelectedForOutput(Hiscase) '逐个将要输出的荷载工况设置为“要导出”
        mSapModel.Results.FrameForce(FrameName, 2, NumberResults, Obj, ElmStep, Elm, LoadCase, 12,
         P, V2, V3, T, M2, M3) '关键步骤，提取数据
        Plist = P.ToList()
        V2list = V2.ToList()
        V3list = V3.ToList()
        Tlist = T.ToList()
        M2list = M2.ToList()
        M3list = M3.ToList()
        ' timeset lines up index by index with the six force lists.
        timeset = ElmStep.ToList()


    End Sub
End Class
End Namespace
