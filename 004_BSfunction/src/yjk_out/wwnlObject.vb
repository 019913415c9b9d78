Imports System.IO
Namespace yjk_out
''' <summary>
''' Loads the text result file at wwnlpath and pulls internal forces out of it for columns (axial
''' block) and walls (shear block and the combination-control block). Each Get method reloads the
''' file and creates its own gengeralFunc for rounding. Results go back through ByRef string lists,
''' with one formatted entry per matched joint, or a single kept entry in the wall N method.
''' </summary>
Public Class wwnlObject
    Public bso As gengeralFunc
    Public Property wwnlpath As String
    Private Property wwnlcontent As String
    ''' <summary>
    ''' Holds the file as an array of lines. Every parser indexes into it by absolute line number,
    ''' so the file's line layout is what the parsers rely on.
    ''' </summary>
    Public Property Wwnltxt() As String()
    Sub New(ByVal wwnlpath As String)
        Me.wwnlpath = wwnlpath
    End Sub
    ''' <summary>
    ''' Reads the whole file as GBK (code page 936), as YJK writes it. Each Get method calls this
    ''' first, so parsing always uses the file as it is at call time. Any earlier array is replaced.
    ''' </summary>
    Public Sub get_wwnltext()
        Wwnltxt = File.ReadAllLines(Me.wwnlpath, System.Text.Encoding.GetEncoding(936))

    End Sub
    ''get internal forces data in wwnl
    Public Sub Get柱内力标准值(ByRef Cid As List(Of String), ByRef dl As List(Of String), ByRef ll As List(Of String), ByRef ex As List(Of String), ByRef ey As List(Of String))
        ' The reload and the new rounding helper must come before the scan, because bso is used at
        ' the end of each matched joint.
        Me.get_wwnltext()
        bso = New gengeralFunc
        '184    Joint=### MAX=      -4414.598  -7854.023   4891.678  1044.431  0.4235E-01 
        '185                 t=002          -35.451    -63.104     40.850     7.875 -0.5141E-02 
        '186                 t=003       -10351.74 -20690.920  11346.510  3965.219  0.1633E-01 
        '187           MIN=      -4412.514  -7853.342   4889.905  1043.539 -0.5141E-02 
        '188                 t=001          -34.358    -62.435     40.501     7.736 -0.5413E-02 
        '189                 t=003       -10350.65 -20690.170  11344.730  3964.356  0.1093E-01 
        Dim jmax_idx, jmin_idx As Integer
        Dim tmin, tmax, fmin, fmax As String
        ' Each matched joint starts from a new instance, so no value carries over from an earlier
        ' joint.
        Dim dxljnlbzz_ As New dxljnlbzzType '单个构件内力设计值
        For i = 0 To Wwnltxt.Count - 1
            ' Only lines inside a block that starts with this marker are parsed. The inner scan
            ' runs from the marker until OUTPUT-END.
            If Wwnltxt(i).Contains("Data= AxialForce") Then
                For j = i To Wwnltxt.Count - 1
                    ' A joint line counts only when it contains the indented "Joint=" tag and the
                    ' text after "=" in its second single-space field is one of the ids in Cid.
                    ' Joints not in Cid add nothing to the output lists.
                    If Wwnltxt(j).Contains("      Joint=") AndAlso Cid.Contains(Wwnltxt(j).Split(" ")(1).Split("=")(1)) Then
                        jmax_idx = j + 1
                        jmin_idx = j + 4
                        dxljnlbzz_ = New dxljnlbzzType
                        ' The step tags come from the first single-space field, after "=". tmax is
                        ' taken from the line just after the MAX row and tmin from the line just
                        ' after the MIN row.
                        tmax = Wwnltxt(jmax_idx).Split(" ")(0).Split("=")(1)
                        tmin = Wwnltxt(jmin_idx).Split(" ")(0).Split("=")(1)
                        fmax = Wwnltxt(jmax_idx).Split(" ")(1).Split("=")(1)
                        fmin = Wwnltxt(jmin_idx).Split(" ")(0).Split("=")(1)
                        ' Four passes over the same rows, one each for DL, LL, EX and EY, using
                        ' single-space fields 1, 2, 3 and 4. A row whose tag equals tmax feeds the
                        ' MAX slot. A row whose tag equals tmin feeds the MIN slot.
                        For k = jmax_idx To jmin_idx
                            If tmax = Wwnltxt(k).Split(" ")(0).Split("=")(1) Then
                                ' A MAX slot is written when it is still 0 or when tmax compares
                                ' greater than it. A MIN slot uses tmin <= slot instead. Because
                                ' of the 0 test, a slot that holds 0 is treated as empty and is
                                ' always overwritten.
                                If tmax > dxljnlbzz_.DL_MAX Or dxljnlbzz_.DL_MAX = 0 Then
                                    dxljnlbzz_.DL_MAX = Wwnltxt(k).Split(" ")(1)
                                End If
                            End If
                            If tmin = Wwnltxt(k).Split(" ")(0).Split("=")(1) Then
                                If tmin <= dxljnlbzz_.DL_MIN Or dxljnlbzz_.DL_MIN = 0 Then
                                    dxljnlbzz_.DL_MIN = Wwnltxt(k).Split(" ")(1)
                                End If
                            End If
                        Next
                        For k = jmax_idx To jmin_idx
                            If tmax = Wwnltxt(k).Split(" ")(0).Split("=")(1) Then
                                If tmax > dxljnlbzz_.LL_MAX Or dxljnlbzz_.LL_MAX = 0 Then
                                    dxljnlbzz_.LL_MAX = Wwnltxt(k).Split(" ")(2)
                                End If
                            End If
                            If tmin = Wwnltxt(k).Split(" ")(0).Split("=")(1) Then
                                If tmin <= dxljnlbzz_.LL_MIN Or dxljnlbzz_.LL_MIN = 0 Then
                                    dxljnlbzz_.LL_MIN = Wwnltxt(k).Split(" ")(2)
                                End If
                            End If
                        Next
                        For k = jmax_idx To jmin_idx
                            If tmax = Wwnltxt(k).Split(" ")(0).Split("=")(1) Then
                                If tmax > dxljnlbzz_.EX_MAX Or dxljnlbzz_.EX_MAX = 0 Then
                                    dxljnlbzz_.EX_MAX = Wwnltxt(k).Split(" ")(3)
                                End If
                            End If
                            If tmin = Wwnltxt(k).Split(" ")(0).Split("=")(1) Then
                                If tmin <= dxljnlbzz_.EX_MIN Or dxljnlbzz_.EX_MIN = 0 Then
                                    dxljnlbzz_.EX_MIN = Wwnltxt(k).Split(" ")(3)
                                End If
                            End If
                        Next
                        For k = jmax_idx To jmin_idx
                            If tmax = Wwnltxt(k).Split(" ")(0).Split("=")(1) Then
                                If tmax > dxljnlbzz_.EY_MAX Or dxljnlbzz_.EY_MAX = 0 Then
                                    dxljnlbzz_.EY_MAX = Wwnltxt(k).Split(" ")(4)
                                End If
                            End If
                            If tmin = Wwnltxt(k).Split(" ")(0).Split("=")(1) Then
                                If tmin <= dxljnlbzz_.EY_MIN Or dxljnlbzz_.EY_MIN = 0 Then
                                    dxljnlbzz_.EY_MIN = Wwnltxt(k).Split(" ")(4)
                                End If
                            End If
                        Next


                        ' Each matched joint appends "min,max" rounded to one decimal to all four
                        ' lists at once. Index n in dl, ll, ex and ey therefore refers to the same
                        ' joint, in file order.
                        dl.Add(bso.字典中数字舍入(dxljnlbzz_.DL_MIN, 1) & "," & bso.字典中数字舍入(dxljnlbzz_.DL_MAX, 1))
                        ll.Add(bso.字典中数字舍入(dxljnlbzz_.LL_MIN, 1) & "," & bso.字典中数字舍入(dxljnlbzz_.LL_MAX, 1))
                        ex.Add(bso.字典中数字舍入(dxljnlbzz_.EX_MIN, 1) & "," & bso.字典中数字舍入(dxljnlbzz_.EX_MAX, 1))
                        ey.Add(bso.字典中数字舍入(dxljnlbzz_.EY_MIN, 1) & "," & bso.字典中数字舍入(dxljnlbzz_.EY_MAX, 1))

                    End If
                    ' Jumping to the label just before the outer Next ends this block's scan. The
                    ' outer loop then moves on from the line after the marker, so a later marker
                    ' line starts a new scan.
                    If wwnltxt(j).Contains("OUTPUT-END") Then
                        GoTo outoforder1
                    End If
                Next
            End If
outoforder1:
        Next
    End Sub
    ''' <summary>
    ''' Parses the shear block for every joint, whether or not it is in Cid. Per joint it appends
    ''' "min,max" strings for DL, LL and EX, all taken from the QX values, and for EY from the QY
    ''' value. It shares one dqnlbzzType across joints, so fields a joint does not set carry over
    ''' from the previous one.
    ''' </summary>
    Public Sub Get墙内力V标准值(ByRef Cid As List(Of String), ByRef dl As List(Of String), ByRef ll As List(Of String), ByRef ex As List(Of String), ByRef ey As List(Of String))
        Me.get_wwnltext()
        bso = New gengeralFunc
        Dim dlstr, llstr, exstr, eystr As String
        Dim joint_idx_start, nstep_max, nstep_min As Integer '配筋锚索引
        Dim qnl As New dqnlbzzType '单个构件内力设计值
        For i = 0 To Wwnltxt.Count - 1
            If Wwnltxt(i).Contains("Data= ShearForce") Then
                For j = i To Wwnltxt.Count - 1
                    ' For each joint, rows are scanned from two lines below it until the next
                    ' "Joint=" line. The outer j loop reaches that next joint on its own, so no
                    ' joint is skipped.
                    If Wwnltxt(j).Contains("Joint=") Then
                        joint_idx_start = j + 1
                        For k = joint_idx_start + 1 To Wwnltxt.Count - 1
                            If Wwnltxt(k).Contains("Joint=") Then
                                Exit For '已到下一目标位置则结束
                            Else
                                If Wwnltxt(k).Contains("MAX=") Then
                                    ' The MAX row's DL values are the first two non-empty tokens
                                    ' after the row's second "=", taken as QX then QY.
                                    Dim a = Wwnltxt(k).Split("=")(2).Split(" ")
                                    Dim aa As New List(Of String)
                                    For l = 0 To a.Count - 1
                                        If a(l) <> "" Then
                                            aa.Add(a(l))
                                        End If
                                    Next
                                    Dim nstep_max_str = Wwnltxt(k + 1).Split(" ")
                                    Dim nstep_max_str_ As New List(Of String)
                                    For l = 0 To nstep_max_str.Count - 1
                                        If nstep_max_str(l) <> "" Then
                                            nstep_max_str_.Add(nstep_max_str(l))
                                        End If
                                    Next
                                    ' The first non-empty token of the next line holds the step,
                                    ' for example "t=003". Its number becomes nstep_max = 3, so
                                    ' with MAX= on line k, the LL, EX and EY values are read from
                                    ' line k + 4.
                                    nstep_max = nstep_max_str_(0).Split("=")(1)
                                    qnl.QX_DL_MAX = aa(0)
                                    qnl.QY_DL_MAX = aa(1)
                                    ' These indexes come from splitting on single spaces, so runs
                                    ' of spaces produce empty fields. The columns must sit at
                                    ' exactly these positions.
                                    qnl.QX_LL_MAX = Wwnltxt(k + nstep_max + 1).Split(" ")(2)
                                    qnl.QY_LL_MAX = Wwnltxt(k + nstep_max + 1).Split(" ")(3)
                                    qnl.QX_EX_MAX = Wwnltxt(k + nstep_max + 1).Split(" ")(4)
                                    qnl.QY_EY_MAX = Wwnltxt(k + nstep_max + 1).Split(" ")(5)

                                End If
                                If Wwnltxt(k).Contains("MIN=") Then
                                    Dim a = Wwnltxt(k).Split("=")(2).Split(" ")
                                    Dim aa As New List(Of String)
                                    For l = 0 To a.Count - 1
                                        If a(l) <> "" Then
                                            aa.Add(a(l))
                                        End If
                                    Next
                                    Dim nstep_min_str = Wwnltxt(k + 1).Split(" ")
                                    Dim nstep_min_str_ As New List(Of String)
                                    For l = 0 To nstep_min_str.Count - 1
                                        If nstep_min_str(l) <> "" Then
                                            nstep_min_str_.Add(nstep_min_str(l))
                                        End If
                                    Next
                                    nstep_min = nstep_min_str_(0).Split("=")(1)
                                    qnl.QX_DL_MIN = aa(0)
                                    qnl.QY_DL_MIN = aa(1)
                                    qnl.QX_LL_MIN = Wwnltxt(k + nstep_min + 1).Split(" ")(2)
                                    qnl.QY_LL_MIN = Wwnltxt(k + nstep_min + 1).Split(" ")(3)
                                    qnl.QX_EX_MIN = Wwnltxt(k + nstep_min + 1).Split(" ")(4)
                                    qnl.QY_EY_MIN = Wwnltxt(k + nstep_min + 1).Split(" ")(5)

                                End If

                            End If
                        Next


                        ' Built once per joint after its rows are scanned. The DL, LL and EX pairs
                        ' use QX values and the EY pair uses QY, each as "min,max" to one decimal.
                        dlstr = bso.字典中数字舍入(qnl.QX_DL_MIN, 1) & "," & bso.字典中数字舍入(qnl.QX_DL_MAX, 1)
                        llstr = bso.字典中数字舍入(qnl.QX_LL_MIN, 1) & "," & bso.字典中数字舍入(qnl.QX_LL_MAX, 1)
                        exstr = bso.字典中数字舍入(qnl.QX_EX_MIN, 1) & "," & bso.字典中数字舍入(qnl.QX_EX_MAX, 1)
                        eystr = bso.字典中数字舍入(qnl.QY_EY_MIN, 1) & "," & bso.字典中数字舍入(qnl.QY_EY_MAX, 1)
                        dl.Add(dlstr)
                        ll.Add(llstr)
                        ex.Add(exstr)
                        ey.Add(eystr)

                    End If
                    If wwnltxt(j).Contains("OUTPUT-END") Then
                        GoTo outoforderv
                    End If
                Next
            End If
outoforderv:
        Next
    End Sub
    ''' <summary>
    ''' Walks the combination-control block under the definition-1 header and fills one shared
    ''' dqnlbzzType with DL and LL axial force (N) and moment (M) extremes and seismic values. dl,
    ''' ll and ee each end with a single string chosen by comparing N sections. Sets its result to
    ''' True at the start and returns it when the scan completes.
    ''' </summary>
    Public Function Get墙内力N标准值(ByRef cid As List(Of String), ByRef dl As List(Of String), ByRef ll As List(Of String), ByRef ee As List(Of String)) As Boolean
        Me.get_wwnltext()
        Get墙内力N标准值 = True
        bso = New gengeralFunc

        Dim dlstr As String = ""
        Dim llstr As String = ""
        Dim exstr As String = ""
        Dim precision = 2
        Dim joint_idx_start, nstep_max, nstep_min As Integer '配筋锚索引
        Dim qnl As New dqnlbzzType '单个构件内力设计值
        For i = 0 To Wwnltxt.Count - 1
            ' The header text must match exactly, including the two spaces before the 1, or
            ' nothing is parsed.
            If Wwnltxt(i).Contains("内力组合控制值/步,定义号:  1") Then
                For j = i To Wwnltxt.Count - 1
                    If Wwnltxt(j).Contains("Joint=") Then
                        joint_idx_start = j + 1
                        For k = joint_idx_start + 1 To Wwnltxt.Count - 1
                            If Wwnltxt(k).Contains("Joint=") Then
                                Exit For '已到下一目标位置则结束
                            Else
                                If Wwnltxt(k).Contains("MAX=") Then
                                    Dim a = Wwnltxt(k).Split("=")(2).Split(" ")
                                    Dim aa As New List(Of String)
                                    For l = 0 To a.Count - 1
                                        If a(l) <> "" Then
                                            aa.Add(a(l))
                                        End If
                                    Next
                                    Dim nstep_max_str = Wwnltxt(k + 1).Split(" ")
                                    Dim nstep_max_str_ As New List(Of String)
                                    For l = 0 To nstep_max_str.Count - 1
                                        If nstep_max_str(l) <> "" Then
                                            nstep_max_str_.Add(nstep_max_str(l))
                                        End If
                                    Next
                                    nstep_max = nstep_max_str_(0).Split("=")(1)
                                    ' In this block the DL token is an "N/M" pair. The part before
                                    ' "/" is axial force and the part after is moment.
                                    qnl.N_DL_MAX = aa(0).Split("/")(0)
                                    qnl.M_DL_MAX = aa(0).Split("/")(1)
                                    ' The LL values are replaced only when the stored N compares
                                    ' smaller than field 2 of the step line. That keeps the
                                    ' largest LL N seen across all joints, along with its paired
                                    ' M.
                                    If qnl.N_LL_MAX < Wwnltxt(k + nstep_max + 1).Split(" ")(2) Then
                                        qnl.N_LL_MAX = Wwnltxt(k + nstep_max + 1).Split(" ")(2)
                                        qnl.M_LL_MAX = Wwnltxt(k + nstep_max + 1).Split(" ")(3)
                                    End If
                                    If qnl.NQX_EXEY_MAX < Wwnltxt(k + nstep_max + 1).Split(" ")(4) Then
                                        qnl.NQX_EXEY_MAX = Wwnltxt(k + nstep_max + 1).Split(" ")(4)
                                        ' The Y seismic values come from fields 6 and 7 of the
                                        ' line one above the step line. The X values come from
                                        ' fields 4 and 5 of the step line itself.
                                        qnl.NQY_EXEY_MAX = Wwnltxt(k - 1 + nstep_max + 1).Split(" ")(6)
                                        qnl.MQX_EXEY_MAX = Wwnltxt(k + nstep_max + 1).Split(" ")(5)
                                        qnl.MQY_EXEY_MAX = Wwnltxt(k - 1 + nstep_max + 1).Split(" ")(7)
                                        ' Combined seismic values, X plus 0.7·Y and Y plus 0.3·X.
                                        ' For example, NQX = 100 and NQY = 50 give 100 + 35 = 135
                                        ' and 50 + 30 = 80. The moment pair is combined the same
                                        ' way.
                                        qnl.NQX_EXEYCHM_MAX = qnl.NQX_EXEY_MAX + 0.7 * qnl.NQY_EXEY_MAX
                                        qnl.NQY_EXEYCHM_MAX = 1 * qnl.NQY_EXEY_MAX + 0.3 * qnl.NQX_EXEY_MAX
                                        qnl.MQX_EXEYCHM_MAX = qnl.MQX_EXEY_MAX + 0.7 * qnl.MQY_EXEY_MAX
                                        qnl.MQY_EXEYCHM_MAX = 1 * qnl.MQY_EXEY_MAX + 0.3 * qnl.MQX_EXEY_MAX
                                    End If
                                End If
                                If Wwnltxt(k).Contains("MIN=") Then
                                    Dim a = Wwnltxt(k).Split("=")(2).Split(" ")
                                    Dim aa As New List(Of String)
                                    For l = 0 To a.Count - 1
                                        If a(l) <> "" Then
                                            aa.Add(a(l))
                                        End If
                                    Next
                                    Dim nstep_min_str = Wwnltxt(k + 1).Split(" ")
                                    Dim nstep_min_str_ As New List(Of String)
                                    For l = 0 To nstep_min_str.Count - 1
                                        If nstep_min_str(l) <> "" Then
                                            nstep_min_str_.Add(nstep_min_str(l))
                                        End If
                                    Next
                                    nstep_min = nstep_min_str_(0).Split("=")(1)
                                    ' The MIN side updates DL and LL unconditionally. The last MIN
                                    ' row seen wins, so these minima are not compared across
                                    ' joints.
                                    qnl.N_DL_MIN = aa(0).Split("/")(0)
                                    qnl.M_DL_MIN = aa(0).Split("/")(1)
                                    qnl.N_LL_MIN = Wwnltxt(k + nstep_min + 1).Split(" ")(2)
                                    qnl.M_LL_MIN = Wwnltxt(k + nstep_min + 1).Split(" ")(3)

                                End If
                                ' These sit in the Else branch, so they are rebuilt after every
                                ' non-joint row rather than once per joint. The format is
                                ' "N:max,min  M:max,min" with scientific-notation rounding to the
                                ' given precision. The seismic string pairs X and Y instead.
                                dlstr = "N:" & bso.字典中科学计数法舍入(qnl.N_DL_MAX, precision) & "," & bso.字典中科学计数法舍入(qnl.N_DL_MIN, precision) & "  M:" & bso.字典中科学计数法舍入(qnl.M_DL_MAX, precision) & "," & bso.字典中科学计数法舍入(qnl.M_DL_MIN, precision)
                                llstr = "N:" & bso.字典中科学计数法舍入(qnl.N_LL_MAX, precision) & "," & bso.字典中科学计数法舍入(qnl.N_LL_MIN, precision) & "  M:" & bso.字典中科学计数法舍入(qnl.M_LL_MAX, precision) & "," & bso.字典中科学计数法舍入(qnl.M_LL_MIN, precision)
                                exstr = "N:" & bso.字典中科学计数法舍入(qnl.NQX_EXEY_MAX, precision) & "," & bso.字典中科学计数法舍入(qnl.NQY_EXEY_MAX, precision) & "  M:" & bso.字典中科学计数法舍入(qnl.MQX_EXEY_MAX, precision) & "," & bso.字典中科学计数法舍入(qnl.MQY_EXEY_MAX, precision)
                                ' The first string built seeds each list. From then on only index
                                ' 0 is replaced, so lists passed in empty come back with exactly
                                ' one element once any row is parsed.
                                If dl.Count = 0 Then
                                    dl.Add(dlstr)
                                    ll.Add(llstr)
                                    ee.Add(exstr)
                                End If
                                If dl.Count > 0 Then
                                    ' The first N value of the stored and new strings, read up to
                                    ' the comma after "N:", is compared as a number. The new
                                    ' string replaces index 0 when the stored value is smaller.
                                    ' This is done separately for dl, ll and ee.
                                    If Val(dl(0).Split(":"c)(1)) < Val(dlstr.Split(":"c)(1)) Then
                                        dl(0) = dlstr
                                    End If
                                    If Val(ll(0).Split(":"c)(1)) < Val(llstr.Split(":"c)(1)) Then
                                        ll(0) = llstr
                                    End If
                                    If Val(ee(0).Split(":"c)(1)) < Val(exstr.Split(":"c)(1)) Then
                                        ee(0) = exstr
                                    End If
                                End If

                            End If
                        Next
                    End If
                    If wwnltxt(j).Contains("OUTPUT-END") Then
                        GoTo outoforderN
                    End If
                Next
            End If
outoforderN:
        Next
    End Function
    ''' <summary>
    ''' Uses the same header and row walk as the N method, but keeps only moments. Per joint it
    ''' appends "max,min" to one decimal, the reverse of the min,max order in the column and shear
    ''' methods. Each joint starts from a new dqnlbzzType, so each entry holds that joint's own values.
    ''' </summary>
    Public Sub Get墙内力M标准值(ByRef cid As List(Of String), ByRef dl As List(Of String), ByRef ll As List(Of String), ByRef Ee As List(Of String))
        Me.get_wwnltext()
        bso = New gengeralFunc

        Dim dlstr As String = ""
        Dim llstr As String = ""
        Dim exstr As String = ""
        Dim joint_idx_start, nstep_max, nstep_min As Integer '配筋锚索引
        Dim qnl As New dqnlbzzType '单个构件内力设计值
        For i = 0 To Wwnltxt.Count - 1
            If Wwnltxt(i).Contains("内力组合控制值/步,定义号:  1") Then
                For j = i To Wwnltxt.Count - 1
                    If Wwnltxt(j).Contains("Joint=") Then
                        joint_idx_start = j + 1
                        qnl = New dqnlbzzType
                        For k = joint_idx_start + 1 To Wwnltxt.Count - 1
                            If Wwnltxt(k).Contains("Joint=") Then
                                Exit For '已到下一目标位置则结束
                            Else
                                If Wwnltxt(k).Contains("MAX=") Then
                                    Dim a = Wwnltxt(k).Split("=")(2).Split(" ")
                                    Dim aa As New List(Of String)
                                    For l = 0 To a.Count - 1
                                        If a(l) <> "" Then
                                            aa.Add(a(l))
                                        End If
                                    Next
                                    Dim nstep_max_str = Wwnltxt(k + 1).Split(" ")
                                    Dim nstep_max_str_ As New List(Of String)
                                    For l = 0 To nstep_max_str.Count - 1
                                        If nstep_max_str(l) <> "" Then
                                            nstep_max_str_.Add(nstep_max_str(l))
                                        End If
                                    Next
                                    nstep_max = nstep_max_str_(0).Split("=")(1)
                                    qnl.M_DL_MAX = aa(0).Split("/")(1)
                                    ' The LL and X-seismic moment maxima are replaced only when
                                    ' the stored value compares smaller, so they hold the largest
                                    ' seen in this joint.
                                    If qnl.M_LL_MAX < Wwnltxt(k + nstep_max + 1).Split(" ")(3) Then
                                        qnl.M_LL_MAX = Wwnltxt(k + nstep_max + 1).Split(" ")(3)
                                    End If
                                    If qnl.MQX_EXEY_MAX < Wwnltxt(k + nstep_max + 1).Split(" ")(5) Then
                                        qnl.MQX_EXEY_MAX = Wwnltxt(k + nstep_max + 1).Split(" ")(5)
                                    End If
                                End If
                                If Wwnltxt(k).Contains("MIN=") Then
                                    ' Unlike the MAX row, the MIN row is split as a whole. The
                                    ' "N/M" pair must be its third non-empty token, and the moment
                                    ' is taken after "/".
                                    Dim nstep_min_str_min = Wwnltxt(k).Split(" ")
                                    Dim aa_min As New List(Of String)
                                    For l = 0 To nstep_min_str_min.Count - 1
                                        If nstep_min_str_min(l) <> "" Then
                                            aa_min.Add(nstep_min_str_min(l))
                                        End If
                                    Next
                                    Dim nstep_min_str = Wwnltxt(k + 1).Split(" ")
                                    Dim nstep_min_str_ As New List(Of String)
                                    For l = 0 To nstep_min_str.Count - 1
                                        If nstep_min_str(l) <> "" Then
                                            nstep_min_str_.Add(nstep_min_str(l))
                                        End If
                                    Next
                                    nstep_min = nstep_min_str_(0).Split("=")(1)
                                    qnl.M_DL_MIN = aa_min(2).Split("/")(1)
                                    qnl.M_LL_MIN = Wwnltxt(k + nstep_min + 1).Split(" ")(3)
                                    qnl.MQX_EXEY_MIN = Wwnltxt(k + nstep_min + 1).Split(" ")(5)

                                End If

                            End If
                        Next
                        ' Appended once per joint after its rows are scanned. The three lists stay
                        ' parallel by joint in file order.
                        dlstr = bso.字典中数字舍入(qnl.M_DL_MAX, 1) & "," & bso.字典中数字舍入(qnl.M_DL_MIN, 1)
                        llstr = bso.字典中数字舍入(qnl.M_LL_MAX, 1) & "," & bso.字典中数字舍入(qnl.M_LL_MIN, 1)
                        exstr = bso.字典中数字舍入(qnl.MQX_EXEY_MAX, 1) & "," & bso.字典中数字舍入(qnl.MQX_EXEY_MIN, 1)

                        dl.Add(dlstr)
                        ll.Add(llstr)
                        Ee.Add(exstr)
                    End If
                    If wwnltxt(j).Contains("OUTPUT-END") Then
                        GoTo outoforderM
                    End If
                Next
            End If
outoforderM:
        Next
    End Sub


End Class
End Namespace
