Namespace bsetabs
''' <summary>
''' Reads analysis results. Each method follows the same order: deselect all cases and combos,
''' select one case, set units to kgf-cm-C, then call a result function. Results reflect only the
''' selected case and are in those units.
''' </summary>
Public Class POST
    ' 定义一个私有成员对象   

    Private ReadOnly Mymodel As ETABSv1.cSapModel

    Public Sub New(ByVal sapmodel As ETABSv1.cSapModel)
        Mymodel = sapmodel
    End Sub

    ''' <summary>
    ''' Returns the largest value in the Abs result array of the named generalized displacement for
    ''' one case. Errors show a message box and return 0.
    ''' </summary>
    Public Function get_modelhis_Abs_GeneralizedDispl(ByVal modelhistname As String, ByVal GDname As String,
                                                  Optional ByVal Thtype As Integer = 0) As Double
        Dim ret As Integer
        ret = Mymodel.Results.Setup.DeselectAllCasesAndCombosForOutput()
        Mymodel.Results.Setup.SetCaseSelectedForOutput(modelhistname)
        ' Units are set after case selection but before the results call, so the returned values
        ' are in kgf and cm.
        Mymodel.SetPresentUnits(ETABSv1.eUnits.kgf_cm_C)

        Dim GD() As String
        Dim LoadCase() As String
        Dim StepType() As String
        Dim StepNum() As Double
        Dim DType() As String
        Dim Abs() As Double
        Dim NtypeRslts As Integer = 0

        ' 获取模态时程分析结果
        ret = Mymodel.Results.GeneralizedDispl(GDname, NtypeRslts, GD, LoadCase, StepType, StepNum, DType, Abs)
        ' A nonzero return code from the results call is treated as failure and shown as "Error".
        If ret > 0 Then
            MsgBox("Error")
            Return 0
        End If
        Dim loaddef As Load = New Load(Mymodel)
        ' The case-type check runs after the results have been read. Thtype 0 accepts linear
        ' history cases and 1 accepts nonlinear ones, as get_historycase defines.
        If Not loaddef.get_historycase(Thtype).Contains(modelhistname) Then
            MsgBox("不是模态时程工况")
            Return 0
        End If
        ' Max takes the largest signed value, not the largest magnitude: {-5, 3} returns 3.
        Return Abs.Max
    End Function


    ''' <summary>
    ''' Same as get_modelhis_Abs_GeneralizedDispl, but it shows no message and does not check the
    ''' case type; any case name is accepted, and failure returns 0 silently.
    ''' </summary>
    Public Function get_case_Abs_GeneralizedDispl(ByVal casename As String, GDname As String) As Double
        Dim ret As Integer
        ret = Mymodel.Results.Setup.DeselectAllCasesAndCombosForOutput()
        Mymodel.Results.Setup.SetCaseSelectedForOutput(casename)
        Mymodel.SetPresentUnits(ETABSv1.eUnits.kgf_cm_C)

        Dim GD() As String
        Dim LoadCase() As String
        Dim StepType() As String
        Dim StepNum() As Double
        Dim DType() As String
        Dim Abs() As Double
        Dim NtypeRslts As Integer = 0

        ' 获取模态时程分析结果
        ret = Mymodel.Results.GeneralizedDispl(GDname, NtypeRslts, GD, LoadCase, StepType, StepNum, DType, Abs)
        If ret > 0 Then
            Return 0
        End If

        Return Abs.Max
    End Function


    ''' <summary>
    ''' Fmax and Dismax are both input and output. The incoming value is a magnitude threshold, and
    ''' the output is the result of largest magnitude above it, with its sign kept. For example,
    ''' Fmax 0 and F1 {3, -5, 2} give -5. If no entry exceeds the threshold, the input value is left
    ''' unchanged.
    ''' </summary>
    Public Sub get_Link_FandDis_HistoryCase_U1(ByVal Hiscase As String, ByVal Linkname As String,
                                               ByRef Fmax As Double, ByRef Dismax As Double, Optional histype As Integer = 0)
        Mymodel.SetPresentUnits(ETABSv1.eUnits.kgf_cm_C)
        Dim ret As Integer
        ret = Mymodel.Results.Setup.DeselectAllCasesAndCombosForOutput()
        Dim NumberResults As Integer
        Dim Obj() As String
        Dim Elm() As String
        Dim Uniquename() As String
        Dim Loadcase() As String
        Dim Steptype() As String
        Dim stepnum() As Double
        Dim u1() As Double
        Dim u2() As Double
        Dim u3() As Double
        Dim r1() As Double
        Dim r2() As Double
        Dim r3() As Double
        Dim F1() As Double
        Dim F2() As Double
        Dim F3() As Double
        Dim M1() As Double
        Dim M2() As Double
        Dim M3() As Double
        ret = Mymodel.Results.Setup.SetCaseSelectedForOutput(Hiscase)

        Mymodel.SetPresentUnits(ETABSv1.eUnits.kgf_cm_C)
        Result_CaseforFNA.clear_var_bf_getval()

        ' histype is passed where LinkForce takes its item type, so the default 0 treats Linkname
        ' as an object name.
        ret = Mymodel.Results.LinkForce(Linkname, histype, NumberResults, Obj, Elm, Uniquename, Loadcase, Steptype, stepnum,
                                        F1, F2, F3, M1, M2, M3)
        If ret > 0 Then
            Exit Sub
        End If

        ' The ByRef value is copied to a local because a VB lambda cannot use a ByRef parameter.
        Dim fmaxcur As Double = Fmax
        Dim fmaxlog As List(Of Double) = F1.ToList.FindAll(Function(x) Math.Abs(x) > fmaxcur)
        If fmaxlog.Count > 0 Then
            Fmax = fmaxlog.OrderBy(Function(x) Math.Abs(x)).Last()
        End If

        ' The same output arrays and NumberResults are reused, so the deformation call overwrites
        ' the count set by LinkForce.
        ret = Mymodel.Results.LinkDeformation(Linkname, histype, NumberResults, Obj, Elm, Loadcase, Steptype, stepnum,
                                              u1, u2, u3, r1, r2, r3)

        Dim dismaxcur As Double = Dismax
        ' Uses the same threshold rule on u1 as on the force. The force and displacement may
        ' therefore come from different result rows.
        Dim dismaxlog As List(Of Double) = u1.ToList.FindAll(Function(x) Math.Abs(x) > dismaxcur)
        If dismaxlog.Count > 0 Then
            Dismax = dismaxlog.OrderBy(Function(x) Math.Abs(x)).Last()
        End If
    End Sub

    ''' <summary>
    ''' Identical to the U1 version except that it reads F2 and u2.
    ''' </summary>
    Public Sub get_Link_FandDis_HistoryCase_U2(ByVal Hiscase As String, ByVal Linkname As String,
                                               ByRef Fmax As Double, ByRef Dismax As Double, Optional Histype As Integer = 0)
        ' 设置结果以国际单位的单位值返回,选择工况，后处理
        Mymodel.SetPresentUnits(ETABSv1.eUnits.kgf_cm_C)
        Dim ret As Integer
        ret = Mymodel.Results.Setup.DeselectAllCasesAndCombosForOutput()
        Dim NumberResults As Integer
        Dim Obj() As String
        Dim Elm() As String
        Dim Uniquename() As String
        Dim Loadcase() As String
        Dim Steptype() As String
        Dim stepnum() As Double
        Dim u1() As Double
        Dim u2() As Double
        Dim u3() As Double
        Dim r1() As Double
        Dim r2() As Double
        Dim r3() As Double
        Dim F1() As Double
        Dim F2() As Double
        Dim F3() As Double
        Dim M1() As Double
        Dim M2() As Double
        Dim M3() As Double
        ret = Mymodel.Results.Setup.SetCaseSelectedForOutput(Hiscase)

        Mymodel.SetPresentUnits(ETABSv1.eUnits.kgf_cm_C)
        Result_CaseforFNA.clear_var_bf_getval()

        ret = Mymodel.Results.LinkForce(Linkname, Histype, NumberResults, Obj, Elm, Uniquename, Loadcase, Steptype, stepnum,
                                        F1, F2, F3, M1, M2, M3)
        If ret > 0 Then
            Exit Sub
        End If

        Dim fmaxcur As Double = Fmax
        Dim fmaxlog As List(Of Double) = F2.ToList.FindAll(Function(x) Math.Abs(x) > fmaxcur)
        If fmaxlog.Count > 0 Then
            Fmax = fmaxlog.OrderBy(Function(x) Math.Abs(x)).Last()
        End If

        ret = Mymodel.Results.LinkDeformation(Linkname, Histype, NumberResults, Obj, Elm, Loadcase, Steptype, stepnum,
                                              u1, u2, u3, r1, r2, r3)

        Dim dismaxcur As Double = Dismax
        Dim dismaxlog As List(Of Double) = u2.ToList.FindAll(Function(x) Math.Abs(x) > dismaxcur)
        If dismaxlog.Count > 0 Then
            Dismax = dismaxlog.OrderBy(Function(x) Math.Abs(x)).Last()
        End If
    End Sub

    ''' <summary>
    ''' Identical to the U1 version except that it reads F3 and u3.
    ''' </summary>
    Public Sub get_Link_FandDis_HistoryCase_U3(ByVal hiscase As String, linkname As String,
                                               ByRef Fmax As Double, ByRef Dismax As Double, Optional Histype As Integer = 0)
        ' 设置结果以国际单位的单位值返回,选择工况，后处理
        Mymodel.SetPresentUnits(ETABSv1.eUnits.kgf_cm_C)
        Dim ret As Integer
        ret = Mymodel.Results.Setup.DeselectAllCasesAndCombosForOutput()
        Dim NumberResults As Integer
        Dim Obj() As String
        Dim Elm() As String
        Dim Uniquename() As String
        Dim Loadcase() As String
        Dim Steptype() As String
        Dim stepnum() As Double
        Dim u1() As Double
        Dim u2() As Double
        Dim u3() As Double
        Dim r1() As Double
        Dim r2() As Double
        Dim r3() As Double
        Dim F1() As Double
        Dim F2() As Double
        Dim F3() As Double
        Dim M1() As Double
        Dim M2() As Double
        Dim M3() As Double
        ret = Mymodel.Results.Setup.SetCaseSelectedForOutput(hiscase)

        Mymodel.SetPresentUnits(ETABSv1.eUnits.kgf_cm_C)
        Result_CaseforFNA.clear_var_bf_getval()

        ret = Mymodel.Results.LinkForce(linkname, Histype, NumberResults, Obj, Elm, Uniquename, Loadcase, Steptype, stepnum,
                                        F1, F2, F3, M1, M2, M3)
        If ret > 0 Then
            Exit Sub
        End If

        Dim fmaxcur As Double = Fmax
        Dim fmaxlog As List(Of Double) = F3.ToList.FindAll(Function(x) Math.Abs(x) > fmaxcur)
        If fmaxlog.Count > 0 Then
            Fmax = fmaxlog.OrderBy(Function(x) Math.Abs(x)).Last()
        End If

        ret = Mymodel.Results.LinkDeformation(linkname, Histype, NumberResults, Obj, Elm, Loadcase, Steptype, stepnum,
                                              u1, u2, u3, r1, r2, r3)

        Dim dismaxcur As Double = Dismax
        Dim dismaxlog As List(Of Double) = u3.ToList.FindAll(Function(x) Math.Abs(x) > dismaxcur)
        If dismaxlog.Count > 0 Then
            Dismax = dismaxlog.OrderBy(Function(x) Math.Abs(x)).Last()
        End If
    End Sub

    ''' <summary>
    ''' Calls the U2 and U3 readers with zero thresholds, then combines their results as
    ''' square-root-sum-of-squares. For example, components 3 and 4 give 5. The two components may
    ''' come from different steps, and Dir is not set.
    ''' </summary>
    Public Sub get_Link_FandDis_HistoryCase_U2U3(ByVal hiscase As String, linkname As String,
                                                 ByRef Fmax As Double, ByRef Dismax As Double, ByRef Dir As String, Optional histype As Integer = 0)

        Dim disdirx As Double = 0.0
        Dim disdiry As Double = 0.0
        Dim f2max As Double = 0.0
        Dim f3max As Double = 0.0
        get_Link_FandDis_HistoryCase_U2(hiscase, linkname, f2max, disdirx, histype)
        get_Link_FandDis_HistoryCase_U3(hiscase, linkname, f3max, disdiry, histype)
        Fmax = Math.Sqrt(f2max * f2max + f3max * f3max)
        Dismax = Math.Sqrt(disdirx * disdirx + disdiry * disdiry)
    End Sub


    ''' <summary>
    ''' 获取水平力直接获取 不需要自己调整，切的时候不能平切，剪力墙x方向，将x轴分构造分13段，有13个节点
    ''' </summary>
    ''' <param name="thcasename"></param>
    ''' <param name="seccutlist"></param>
    ''' <param name="Fx"></param>
    ''' <param name="Fy"></param>
    Public Sub get_FloorForce_His1(ByVal thcasename As String, seccutlist As List(Of String),
                                   ByRef Fx As List(Of Double), ByRef Fy As List(Of Double), Optional Thtype As Integer = 0)
        ' For each requested section cut, returns the signed F1 and F2 values with the largest
        ' magnitude over all result rows of the selected case. Fx and Fy are cleared first and end
        ' up parallel to seccutlist.
        Dim ret As Integer
        Dim obj() As String
        Dim loadcase() As String
        Dim steptype() As String
        Dim stepnum() As Double
        Dim F1() As Double
        Dim F2() As Double
        Dim F3() As Double
        Dim M1() As Double
        Dim M2() As Double
        Dim M3() As Double
        ret = Mymodel.Results.Setup.DeselectAllCasesAndCombosForOutput
        Mymodel.SetPresentUnits(ETABSv1.eUnits.kgf_cm_C)
        ret = Mymodel.Results.Setup.SetCaseSelectedForOutput(thcasename)

        ' Only a failed case selection exits here; this check comes before the history-case check
        ' below.
        If ret > 0 Then
            MsgBox("Error")
            Exit Sub
        End If
        Dim thcaselist As List(Of String) = New Load(Mymodel).get_historycase(Thtype).ToList
        ' Also rejects cases that are not history cases of kind Thtype, with a message box, before
        ' any output list is cleared.
        If ret > 0 OrElse thcaselist.Contains(thcasename) = False Then
            MsgBox("Error please select time history case")
            Exit Sub
        End If

        Fx.Clear()
        Fy.Clear()

        Dim n As Integer = 0
        ' Reads every section cut's rows for the selected case at once; n is the number of rows.
        ret = Mymodel.Results.SectionCutAnalysis(n, obj, loadcase, steptype, stepnum, F1, F2, F3, M1, M2, M3)

        For Each cut As String In seccutlist
            Dim fxi As Double = 0.0
            Dim fyi As Double = 0.0

            ' Keeps the entry with the largest absolute value, with its sign. For example, F1 rows
            ' {-8, 5} for a cut give -8. A cut with no rows gives 0.
            For j As Integer = 0 To n - 1
                If obj(j) = cut Then
                    If Math.Abs(F1(j)) > Math.Abs(fxi) Then
                        fxi = F1(j)
                    End If
                    If Math.Abs(F2(j)) > Math.Abs(fyi) Then
                        fyi = F2(j)
                    End If
                End If
            Next
            Fx.Add(fxi)
            Fy.Add(fyi)
        Next
    End Sub


    ''' <summary>
    ''' Merges pointar(0) and pointar(1) into a first-seen, duplicate-free point list. For every
    ''' history case of kind histype, it then appends one list of final X and one list of final Y
    ''' displacements. pointar needs at least two entries. disxg and disyg are appended to, never
    ''' cleared.
    ''' </summary>
    Public Sub get_PointDisplace_His(ByVal pointar As List(Of List(Of String)), ByRef disxg As List(Of List(Of Double)),
                                     ByRef disyg As List(Of List(Of Double)), ByRef THX As List(Of String), ByRef THY As List(Of String),
                                     Optional histype As Integer = 0)
        Dim pointname As List(Of String) = New List(Of String)
        For Each x As String In pointar(0)
            ' Skips names already collected, so a point named in both groups is read once, in its
            ' first position.
            If pointname.Contains(x) Then
            Else
                pointname.Add(x)
            End If
        Next
        For Each x As String In pointar(1)
            If pointname.Contains(x) Then
            Else
                pointname.Add(x)
            End If
        Next

        Dim ret As Integer

        ' Sets no units and selects no case here; the per-case loop below does both.
        Mymodel.Results.Setup.DeselectAllCasesAndCombosForOutput()
        ''  目前只考虑节点，如果工况是梁元素或者是壳单元，目前不方便 

        If pointname.Count = 0 Then
            Exit Sub
        End If

        Dim NumberResults As Integer
        Dim obj() As String
        Dim elm() As String
        Dim loacase() As String
        Dim steptype() As String
        Dim stepnum() As Double
        Dim u1() As Double
        Dim u2() As Double
        Dim u3() As Double
        Dim r1() As Double
        Dim r2() As Double
        Dim r3() As Double

        Dim load1 As Load = New Load(Mymodel)
        ' 获取时程所有工况
        Dim allcase As List(Of String) = New List(Of String)
        allcase.AddRange(load1.get_historycase(histype))

        ' Each case is selected alone before its joints are read, so each inner list holds results
        ' of exactly one case.
        For Each x As String In allcase
            ret = Mymodel.Results.Setup.DeselectAllCasesAndCombosForOutput()
            ret = Mymodel.Results.Setup.SetCaseSelectedForOutput(x)

            Mymodel.SetPresentUnits(ETABSv1.eUnits.kgf_cm_C)
            Dim disx As List(Of Double) = New List(Of Double)
            Dim disy As List(Of Double) = New List(Of Double)
            For Each p As String In pointname
                ret = Mymodel.Results.JointDispl(p, ETABSv1.eItemTypeElm.ObjectElm, NumberResults, obj, elm, loacase,
                                                 steptype, stepnum, u1, u2, u3, r1, r2, r3)
                ' Takes the last row returned for the joint. Joints that fail or return no rows
                ' are skipped, so an inner list can be shorter than the point list and lose its
                ' alignment with it.
                If ret = 0 AndAlso NumberResults > 0 Then
                    disx.Add(u1(NumberResults - 1))
                    disy.Add(u2(NumberResults - 1))
                End If
            Next
            disxg.Add(disx)
            disyg.Add(disy)
        Next
    End Sub


    ''' <summary>
    ''' Single-case form of get_PointDisplace_His: the same merged point list, with final U1 and U2
    ''' values appended to flat lists. A failed case selection or an empty point list exits without
    ''' adding anything.
    ''' </summary>
    Public Sub get_PointDisplace_His_ByCase(ByVal pointar As List(Of List(Of String)), ByRef disx As List(Of Double),
                                            ByRef disy As List(Of Double), ByVal casename As String, Optional histype As Integer = 0)
        Dim pointname As List(Of String) = New List(Of String)
        For Each x As String In pointar(0)
            If pointname.Contains(x) Then
            Else
                pointname.Add(x)
            End If
        Next
        For Each x As String In pointar(1)
            If pointname.Contains(x) Then
            Else
                pointname.Add(x)
            End If
        Next

        Dim ret As Integer

        ret = Mymodel.Results.Setup.DeselectAllCasesAndCombosForOutput()
        ret = Mymodel.Results.Setup.SetCaseSelectedForOutput(casename)
        ''  目前只考虑节点，如果工况是梁元素或者是壳单元，目前不方便 
        If ret > 0 Then
            Exit Sub
        End If

        If pointname.Count = 0 Then
            Exit Sub
        End If

        Dim NumberResults As Integer
        Dim obj() As String
        Dim elm() As String
        Dim loacase() As String
        Dim steptype() As String
        Dim stepnum() As Double
        Dim u1() As Double
        Dim u2() As Double
        Dim u3() As Double
        Dim r1() As Double
        Dim r2() As Double
        Dim r3() As Double

        Mymodel.SetPresentUnits(ETABSv1.eUnits.kgf_cm_C)
        For Each p As String In pointname
            ret = Mymodel.Results.JointDispl(p, ETABSv1.eItemTypeElm.ObjectElm, NumberResults, obj, elm, loacase,
                                             steptype, stepnum, u1, u2, u3, r1, r2, r3)
            If ret = 0 AndAlso NumberResults > 0 Then
                disx.Add(u1(NumberResults - 1))
                disy.Add(u2(NumberResults - 1))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Like get_PointDisplace_His_ByCase, but it appends differences between consecutive points'
    ''' final displacements. Point order, pointar(0) first and then new names from pointar(1),
    ''' decides which pairs are subtracted.
    ''' </summary>
    Public Sub get_PointDisplace_His_层间_ByCase(ByVal pointar As List(Of List(Of String)),
                                                 ByRef delta_disx As List(Of Double),
                                                 ByRef delta_disy As List(Of Double), ByVal casename As String, Optional histype As Integer = 0)
        Dim pointname As List(Of String) = New List(Of String)
        For Each x As String In pointar(0)
            If pointname.Contains(x) Then
            Else
                pointname.Add(x)
            End If
        Next
        For Each x As String In pointar(1)
            If pointname.Contains(x) Then
            Else
                pointname.Add(x)
            End If
        Next

        Dim ret As Integer
        ret = Mymodel.Results.Setup.DeselectAllCasesAndCombosForOutput()
        ret = Mymodel.Results.Setup.SetCaseSelectedForOutput(casename)
        ''  目前只考虑节点，如果工况是梁元素或者是壳单元，目前不方便 
        If ret > 0 Then
            Exit Sub
        End If

        If pointname.Count = 0 Then
            Exit Sub
        End If

        Dim NumberResults As Integer
        Dim obj() As String
        Dim elm() As String
        Dim loacase() As String
        Dim steptype() As String
        Dim stepnum() As Double
        Dim u1() As Double
        Dim u2() As Double
        Dim u3() As Double
        Dim r1() As Double
        Dim r2() As Double
        Dim r3() As Double

        ' Start at zero, so the first point's difference is its full displacement. For example,
        ' final U1 values 1.0, 2.5 and 3.1 give 1.0, 1.5 and 0.6.
        Dim lastx As Double = 0.0
        Dim lasty As Double = 0.0

        Mymodel.SetPresentUnits(ETABSv1.eUnits.kgf_cm_C)
        For Each p As String In pointname
            ret = Mymodel.Results.JointDispl(p, ETABSv1.eItemTypeElm.ObjectElm, NumberResults, obj, elm, loacase,
                                             steptype, stepnum, u1, u2, u3, r1, r2, r3)
            If ret = 0 AndAlso NumberResults > 0 Then
                delta_disx.Add(u1(NumberResults - 1) - lastx)
                delta_disy.Add(u2(NumberResults - 1) - lasty)
                ' Updated only for points that returned results, so a skipped point makes the next
                ' difference span two points.
                lastx = u1(NumberResults - 1)
                lasty = u2(NumberResults - 1)
            End If
        Next
    End Sub


    ''' <summary>
    ''' 获取梁元素的内力 
    ''' </summary>
    ''' <param name="Hiscase"></param>
    ''' <param name="FrameName"></param>
    ''' <param name="Pmax"></param>
    ''' <param name="V2max"></param>
    ''' <param name="V3max"></param>
    ''' <param name="Tmax"></param>
    ''' <param name="M2max"></param>
    ''' <param name="M3max"></param>
    Public Sub get_FrameForce(ByVal Hiscase As String, ByVal FrameName As String, ByRef Pmax As Double, ByRef V2max As Double,
                              ByRef V3max As Double, ByRef Tmax As Double, ByRef M2max As Double, ByRef M3max As Double,
                              Optional histype As Integer = 0)
        ' Returns the largest signed value of each frame force component over all result rows of
        ' the case. histype is passed as the item type, and 0 treats FrameName as an object name.
        Dim ret2 As Integer
        ret2 = Mymodel.Results.Setup.DeselectAllCasesAndCombosForOutput
        Dim NumberResults As Integer
        Dim obj() As String
        Dim objsta() As Double
        Dim uid() As String
        Dim elmsta() As Double
        Dim loacase() As String
        Dim steptype() As String
        Dim it() As Double
        Dim P() As Double
        Dim V2() As Double
        Dim V3() As Double
        Dim T() As Double
        Dim M2() As Double
        Dim M3() As Double
        Mymodel.SetPresentUnits(ETABSv1.eUnits.kgf_cm_C)
        ret2 = Mymodel.Results.Setup.SetCaseSelectedForOutput(Hiscase)
        ret2 = Mymodel.Results.FrameForce(FrameName, histype, NumberResults, obj, objsta, uid, elmsta, loacase, steptype, it,
                                          P, V2, V3, T, M2, M3)
        ' On error it shows a message and leaves all ByRef outputs as they were.
        If ret2 > 0 Then
            MsgBox("ERROR")
            Exit Sub
        End If
        ' Max is signed, so a compression-dominated P such as {-90, 10} gives 10. An empty result
        ' array makes Max throw InvalidOperationException.
        Pmax = P.ToList.Max
        V2max = V2.ToList.Max
        V3max = V3.ToList.Max
        Tmax = T.ToList.Max
        M2max = M2.ToList.Max
        M3max = M3.ToList.Max
    End Sub

    ''' <summary>
    ''' For each time x in timeset, appends to each list the largest component value over the rows
    ''' whose step value is at most x. This gives a running maximum. For example, it {0.5, 1, 1.5,
    ''' 2}, P {3, 7, 2, 9} and timeset {1, 2} give Plist {7, 9}.
    ''' </summary>
    Public Sub get_FrameForce_Step(ByVal Hiscase As String, ByVal FrameName As String,
                                   ByRef Plist As List(Of Double), ByRef V2list As List(Of Double),
                              ByRef V3list As List(Of Double), ByRef Tlist As List(Of Double), ByRef M2list As List(Of Double),
                                   ByRef M3list As List(Of Double), ByRef timeset As List(Of Double), Optional histype As Integer = 0)
        Dim ret2, ret As Integer
        ret2 = Mymodel.Results.Setup.DeselectAllCasesAndCombosForOutput

        ret2 = Mymodel.Results.Setup.SetCaseSelectedForOutput(Hiscase)

        Dim NumberResults As Integer
        Dim obj() As String
        Dim objsta() As Double
        Dim uid() As String
        Dim elmsta() As Double
        Dim loacase() As String
        Dim steptype() As String
        Dim it() As Double
        Dim P() As Double
        Dim V2() As Double
        Dim V3() As Double
        Dim T() As Double
        Dim M2() As Double
        Dim M3() As Double
        Mymodel.SetPresentUnits(ETABSv1.eUnits.kgf_cm_C)
        For Each x As Double In timeset
            ' The case is selected again and the same results are reread on every pass; each x
            ' only changes the row filter.
            ret = Mymodel.Results.Setup.SetCaseSelectedForOutput(Hiscase)

            ret2 = Mymodel.Results.FrameForce(FrameName, histype, NumberResults, obj, objsta, uid, elmsta, loacase, steptype, it,
                                              P, V2, V3, T, M2, M3)
            If ret2 > 0 Then
                MsgBox("ERROR")
                Exit Sub
            End If
            ' Picks the indexes of rows at or before time x. If no row qualifies, the Max calls
            ' below throw InvalidOperationException.
            Dim steps As List(Of Integer) = Enumerable.Range(0, NumberResults).ToList.FindAll(Function(k) it(k) <= x)
            Plist.Add(steps.Select(Function(k) P(k)).Max)
            V2list.Add(steps.Select(Function(k) V2(k)).Max)
            V3list.Add(steps.Select(Function(k) V3(k)).Max)
            Tlist.Add(steps.Select(Function(k) T(k)).Max)
            M2list.Add(steps.Select(Function(k) M2(k)).Max)
            M3list.Add(steps.Select(Function(k) M3(k)).Max)
        Next
    End Sub


End Class
End Namespace
