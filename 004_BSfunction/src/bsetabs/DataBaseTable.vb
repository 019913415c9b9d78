Namespace bsetabs
''' <summary>
''' Defines time functions and analysis cases from parallel string lists, and reads named display
''' tables into lists. Each table row is located by its offset in the flat returned array.
''' </summary>
Public Class DataBaseTable
    Public Sub New(spmd As ETABSv1.cSapModel)
        sapmodel = spmd
    End Sub
    Public Property sapmodel As ETABSv1.cSapModel

    ''' <summary>
    ''' Creates one user time-history function per entry of Time. Time(i) and Value(i) must match in
    ''' length, and Value must have at least as many entries as Time. Strings are converted with
    ''' CDbl, which uses the current culture and throws on non-numeric text.
    ''' </summary>
    Public Sub THFuncSetValues(ByVal THFuncName As List(Of String), Time As List(Of List(Of String)), Value As List(Of List(Of String)))
        Dim il As Integer = Time.Count
        Dim i As Integer = 0
        ' 创建的时间函数名字
        Dim genNames(il - 1) As String
        Do While i < il
            Dim funName As String

            ' Without names, functions are called "Created Function 0", "Created Function 1" and
            ' so on, and are overwritten on every call.
            If THFuncName Is Nothing Then
                funName = "Created Function " & i.ToString

            Else
                funName = THFuncName(i)
            End If
            Dim TF() As Double = Time(i).ConvertAll(Function(s) CDbl(s)).ToArray
            Dim val() As Double = Value(i).ConvertAll(Function(s) CDbl(s)).ToArray
            ' The point count comes from the time array. A shorter value array would not match it.
            sapmodel.Func.FuncTH.SetUser(funName, TF.Count, TF, val)
            genNames(i) = funName
            i = i + 1
        Loop
    End Sub
    ''' <summary>
    ''' 非线性分析工况定义
    ''' </summary>
    ''' <param name="name"></param>
    ''' <param name="loadtype"></param>
    ''' <param name="loadname"></param>
    ''' <param name="func"></param>
    ''' <param name="sf"></param>
    ''' <param name="tf"></param>
    ''' <param name="at"></param>
    ''' <param name="modalcase"></param>
    ''' <param name="numberstep"></param>
    ''' <param name="stepSize"></param>
    Public Sub FNACase(ByVal name As List(Of String), ByVal loadtype As List(Of String), loadname As List(Of String), func As List(Of String),
                       sf As List(Of String), tf As List(Of String), at As List(Of String), modalcase As List(Of String),
                       numberstep As List(Of String), stepSize As List(Of String))
        ' collection
        Dim i As Integer = 0

        ' Creates one modal nonlinear history case per name. All lists are indexed in parallel and
        ' must be at least as long as name. Each case gets exactly one load.
        Dim il As Integer = name.Count

        Do While i < il
            Dim name1, loadtype1(0), loadname1(0), func1(0) As String
            Dim sf1(0), tf1(0), at1(0) As Double
            Dim rcode As Integer
            name1 = name(i)
            loadtype1(0) = loadtype(i)
            loadname1(0) = loadname(i)
            func1(0) = func(i)
            ' The scale and time values are strings converted implicitly to Double, so non-numeric
            ' text throws InvalidCastException.
            sf1(0) = sf(i)
            tf1(0) = tf(i)
            at1(0) = at(i)

            ' SetCase runs first so that the later setters act on an existing case; the return
            ' codes are not checked.
            rcode = sapmodel.LoadCases.ModHistNonlinear.SetCase(name1)
            rcode = sapmodel.LoadCases.ModHistNonlinear.SetModalCase(name1, modalcase(i))
            rcode = sapmodel.LoadCases.ModHistNonlinear.SetLoads(name1, 1, loadtype1, loadname1, func1, sf1, tf1, at1)
            ' The string step count and step size are converted implicitly when passed.
            rcode = sapmodel.LoadCases.ModHistNonlinear.SetTimeStep(name1, numberstep(i), stepSize(i))

            i = i + 1
        Loop
    End Sub
    ''' <summary>
    ''' 非线性分析工况定义
    ''' </summary>
    ''' <param name="name">工况名称 "PUSHOVER-X+"</param>

    ''' <param name="modalcase">初始工况</param>

    Public Sub NonLinerStatic_Case(name As List(Of String), modalcase As List(Of String),
                                                 loadtype As List(Of String), loadname As List(Of String),
                                                 LoadSF As List(Of String))
        ' Creates one nonlinear static case per name, each with a single load and a scale factor
        ' taken from LoadSF. modalcase(i) is read but not passed to the model.
        Dim i As Integer = 0
        Dim il As Integer = name.Count
        Dim name1 As String
        Do While i < il
            name1 = name(i)
            Dim loadtype1(0), loadname1(0), action As String
            Dim SF(0) As Double
            Dim rcode As Integer

            action = modalcase(i)
            loadtype1(0) = loadtype(i)
            loadname1(0) = loadname(i)
            SF(0) = LoadSF(i)


            rcode = sapmodel.LoadCases.StaticNonlinear.SetCase(name1)


            rcode = sapmodel.LoadCases.StaticNonlinear.SetLoads(name1, 1, loadtype1, loadname1, SF)

            i = i + 1
        Loop
    End Sub

    ''' <summary>
    ''' Creates one direct-integration history case per name, with an initial case, a single load
    ''' and three nonlinear parameters taken from t1, t2 and alpha. numberstep and stepSize are read
    ''' but not sent.
    ''' </summary>
    Public Sub DirectIntigrationCase(ByVal name As List(Of String), ByVal InitialCase As List(Of String),
                                     ByVal loadtype As List(Of String), loadname As List(Of String),
                                     func As List(Of String),
                                     sf As List(Of String), tf As List(Of String), at As List(Of String),
                                     numberstep As List(Of String), stepSize As List(Of String), t1 As List(Of String),
                                     t2 As List(Of String), alpha As List(Of String))
        ' collection
        Dim i As Integer = 0

        Dim il As Integer = name.Count

        ' import table
        Do While i < il
            Dim name1, loadtype1(0), loadname1(0), Initcase As String
            Dim sf1(0), tl1(0), stl1(0) As Double
            Dim func1(0), htol1(0), numberstepl1(0), stepsizel1(0), t11, t21, alpha1 As String
            Dim rcode As Integer
            name1 = name(i)
            Initcase = InitialCase(i)

            loadtype1(0) = loadtype(i)
            loadname1(0) = loadname(i)
            sf1(0) = sf(i)

            func1(0) = func(i)
            ' The tf entry becomes the load's time factor and the at entry its arrival time,
            ' matching FNACase.
            tl1(0) = tf(i)
            stl1(0) = at(i)
            numberstepl1(0) = numberstep(i)
            stepsizel1(0) = stepSize(i)
            t11 = t1(i)
            t21 = t2(i)
            alpha1 = alpha(i)

            rcode = sapmodel.LoadCases.DirectHistory.SetCase(name1)


            ' The initial case is set before the loads and parameters, right after SetCase creates
            ' the case.
            rcode = sapmodel.LoadCases.DirectHistory.SetInitialCase(name1, Initcase)
            rcode = sapmodel.LoadCases.DirectHistory.SetLoads(name1, 1, loadtype1, loadname1, func1, sf1, tl1, stl1)

            rcode = sapmodel.LoadCases.DirectHistory.SetNonlinearParameters(name1, t11, t21, alpha1)

            i = i + 1
        Loop
    End Sub

    ''' <summary>
    ''' 获取时程分析工况的时间步数及时间步
    ''' </summary>
    ''' <param name="lodacase"></param>
    ''' <param name="numstep"></param>
    ''' <param name="stepsize"></param>
    ''' <param name="type">0代表非线性时程，1代表线性时程</param>
    Public Sub GetTimeStep(ByVal lodacase As String, ByRef numstep As String, ByRef stepsize As String,
                           Optional ByVal type As Integer = 0)
        ' Reads a case-definition table and copies two fields of the row whose first field equals
        ' lodacase. If no row matches, numstep and stepsize keep their input values. If several
        ' rows match, the last one wins.
        Dim retCode As Integer
        Dim TableKey As String = ""
        Dim FieldKeyList() As String
        Dim TableVersion1 As Integer
        Dim FieldsKeysIncluded() As String
        Dim NumberRecords As Integer
        Dim TableData() As String

        If type = 0 Then
            TableKey = "Static Nonlinear Case Definitions"
        ElseIf type = 1 Then
            TableKey = "Modal Linear Case Definitions"
        End If

        '非线性工况定义
        retCode = sapmodel.DatabaseTables.GetTableForDisplayArray(TableKey, FieldKeyList, "", TableVersion1,
                                                                  FieldsKeysIncluded, NumberRecords, TableData)

        If type = 0 Then
            For i = 0 To NumberRecords - 1
                ' Rows are stored back to back, so row i starts at i times the field count. With
                ' 12 fields, row 2 starts at 24, and numstep is read from 33.
                If TableData(i * FieldsKeysIncluded.Length) = lodacase Then
                    numstep = TableData(i * FieldsKeysIncluded.Length + 9)
                    stepsize = TableData(i * FieldsKeysIncluded.Length + 10)
                End If
            Next

        End If
        If type = 1 Then
            For i = 0 To NumberRecords - 1
                If TableData(i * FieldsKeysIncluded.Length) = lodacase Then
                    ' The linear table uses fields 5 and 6; the nonlinear table uses fields 9 and
                    ' 10.
                    numstep = TableData(i * FieldsKeysIncluded.Length + 5)
                    stepsize = TableData(i * FieldsKeysIncluded.Length + 6)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' 获取每一步的层最大位移，计算方向及角度，以及位移比 不分方向
    ''' </summary>
    '''     ProjectInfo_and 
    '''     Story_Definitions 
    '''     Story_Group_Assignments 
    '''     Csi_Analysis_Results_-_Elements 
    '''     Frame_Section_Definitions 
    '''     Frame_Section_Property_Definitions_-_Concrete 
    '''     Frame_Section_Property_Definitions_-_Concrete_04 
    '''     Material_Properties 
    '''     Material_Properties_-_Rebar_Data 
    '''     Load_Case_Definition 
    '''     Model_Warnings_-_All 
    '''     Model_Warnings_-_General 
    ''' <param name="lodacase"></param>
    ''' <param name="Story"></param>
    ''' <param name="StepType"></param>
    ''' <param name="Dir"></param>
    ''' <param name="Max"></param>
    ''' <param name="Avg"></param>
    ''' <param name="Ratio"></param>
    ''' <param name="CaseType">1非线性时程 2模态时程 3工况定义 null 实际工况</param>
    Public Sub GetStoryDisp(ByVal lodacase As String, ByRef Story As List(Of String), ByRef StepType As List(Of String),
                            ByRef Dir As List(Of String), ByRef Max As List(Of String),
                            ByRef Avg As List(Of String), ByRef Ratio As List(Of String), Optional ByVal CaseType As Integer = 1)
        ' Appends story rows of lodacase from one of four max-over-average tables. Consecutive
        ' rows with the same story are collapsed to the first one.
        Dim x As String
        Dim retCode As Integer
        Dim TableKey As String
        Dim FieldKeyList() As String
        Dim TableVersion1 As Integer
        Dim FieldsKeysIncluded() As String
        Dim NumberRecords As Integer
        Dim TableData() As String

        If (CaseType = 1) Then
            TableKey = "Nonlinear Story Results - Max Over Average"
        ElseIf (CaseType = 2) Then
            TableKey = "Story Response - Modal Time Hist Max Over Avg"
        ElseIf (CaseType = 3) Then
            TableKey = "Story Response - Calculated Max Over Average"
        ElseIf (Not CaseType) Then
            TableKey = "Story Response - Load Case Based Max Over Average"
        End If
        retCode = sapmodel.DatabaseTables.GetTableForDisplayArray(TableKey, FieldKeyList, "",
TableVersion1,
        FieldsKeysIncluded, NumberRecords, TableData)
        If retCode = 0 Then
            ' The starting marker differs from any story compared at first, so the first matching
            ' row is always kept. Later, for example, stories A, A, B give A, B.
            Dim x1 As String = "x1"
            ' Steps one whole row at a time through the flat array; field 0 is compared with the
            ' case name.
            For i As Int32 = 0 To NumberRecords * FieldsKeysIncluded.Length - 1 Step FieldsKeysIncluded.Length
                If TableData(i) = lodacase Then
                    x = TableData(i + 1)
                    If x <> x1 Then
                        Story.Add(TableData(i + 1))
                        StepType.Add(TableData(i + 2))
                        Dir.Add(TableData(i + 5))
                        Max.Add(TableData(i + 6))
                        Avg.Add(TableData(i + 7))
                        Ratio.Add(TableData(i + 8))
                    End If
                    ' Updated only on matching rows, so the comparison is always with the previous
                    ' row of the same case.
                    x1 = x
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' 获取每一步的层最大内力，计算方向及角度，以及剪力比
    ''' </summary>
    ''' <param name="lodacase"></param>
    ''' <param name="Story"></param>
    ''' <param name="StepType"></param>
    ''' <param name="P"></param>
    ''' <param name="VX"></param>
    ''' <param name="VY"></param>
    ''' <param name="T"></param>
    ''' <param name="MX"></param>
    ''' <param name="MY"></param>
    ''' <param name="CaseType">1非线性时程 2模态时程 3工况定义 4实际工况</param>
    Public Sub GetStoryForce(ByVal lodacase As String, ByRef Story As List(Of String), ByRef StepType As List(Of String),
                             ByRef P As List(Of String), ByRef VX As List(Of String), ByRef VY As List(Of String),
                             ByRef T As List(Of String), ByRef MX As List(Of String), ByRef MY As List(Of String),
                             Optional ByVal CaseType As Integer = 1)
        ' Appends story force rows of lodacase from the table chosen by CaseType (1 to 4). The
        ' eight fields after the case name are copied in their fixed order.
        Dim retCode As Integer
        Dim TableKey As String
        Dim FieldKeyList() As String
        Dim TableVersion1 As Integer
        Dim FieldsKeysIncluded() As String
        Dim NumberRecords As Integer
        Dim TableData() As String

        ' Each match jumps straight to the read. A CaseType outside 1 to 4 reaches the read with
        ' TableKey still unset.
        If CaseType = 1 Then TableKey = "Nonlinear Story Forces" : GoTo readtable
        If CaseType = 2 Then TableKey = "Story Forces - Modal Time History" : GoTo readtable
        If CaseType = 3 Then TableKey = "Story Forces - Calculated" : GoTo readtable
        If CaseType = 4 Then TableKey = "Story Forces"

readtable:
        retCode = sapmodel.DatabaseTables.GetTableForDisplayArray(TableKey, FieldKeyList, "",
TableVersion1,
        FieldsKeysIncluded, NumberRecords, TableData)
        If retCode = 0 Then
            For i As Int32 = 0 To NumberRecords * FieldsKeysIncluded.Length - 1 Step FieldsKeysIncluded.Length
                If TableData(i) = lodacase Then
                    Story.Add(TableData(i + 1))
                    StepType.Add(TableData(i + 2))
                    P.Add(TableData(i + 3))
                    VX.Add(TableData(i + 4))
                    VY.Add(TableData(i + 5))
                    T.Add(TableData(i + 6))
                    MX.Add(TableData(i + 7))
                    MY.Add(TableData(i + 8))
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Copies the first three fields of every rebar material row, with no filter. The output lists
    ''' are appended to, not cleared.
    ''' </summary>
    Public Sub getRebarInfo(ByRef name As List(Of String), ByRef dia As List(Of String), ByRef area As List(Of String))
        Dim retCode As Integer
        Dim TableKey As String
        Dim FieldKeyList() As String
        Dim TableVersion1 As Integer
        Dim FieldsKeysIncluded() As String
        Dim NumberRecords As Integer
        Dim TableData() As String


        TableKey = "Material Properties - Rebar Data"
        retCode = sapmodel.DatabaseTables.GetTableForDisplayArray(TableKey, FieldKeyList, "",
    TableVersion1,
            FieldsKeysIncluded, NumberRecords, TableData)
        If retCode = 0 Then
            For i As Int32 = 0 To NumberRecords * FieldsKeysIncluded.Length - 1 Step FieldsKeysIncluded.Length
                name.Add(TableData(i))
                dia.Add(TableData(i + 1))
                area.Add(TableData(i + 2))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Appends the rows of the plastic-rotation hinge-state table whose first field equals
    ''' casename. Fields 1 to 7 are copied into parallel lists.
    ''' </summary>
    Public Sub getHingeState(ByVal casename As String, ByRef Story As List(Of String), ByRef FrameWall As List(Of String),
                             ByRef UniqueName As List(Of String),
                             ByRef StepType As List(Of String), ByRef Hinge As List(Of String),
                             ByRef HingeState As List(Of String), ByRef HingeStatus As List(Of String))
        Dim retCode As Integer
        Dim TableKey As String
        Dim FieldKeyList() As String
        Dim TableVersion1 As Integer
        Dim FieldsKeysIncluded() As String
        Dim NumberRecords As Integer
        Dim TableData() As String

        TableKey = "Hinge Results - 09 - States-[10-Plastic Rotation]"
        retCode = sapmodel.DatabaseTables.GetTableForDisplayArray(TableKey, FieldKeyList, "", TableVersion1,
                                                                  FieldsKeysIncluded, NumberRecords, TableData)
        If retCode = 0 Then
            For i As Int32 = 0 To NumberRecords * FieldsKeysIncluded.Length - 1 Step FieldsKeysIncluded.Length
                If TableData(i) = casename Then
                    Story.Add(TableData(i + 1))
                    FrameWall.Add(TableData(i + 2))
                    UniqueName.Add(TableData(i + 3))

                    StepType.Add(TableData(i + 4))
                    Hinge.Add(TableData(i + 5))
                    HingeState.Add(TableData(i + 6))
                    HingeStatus.Add(TableData(i + 7))
                End If
            Next
        End If
    End Sub
End Class
End Namespace
