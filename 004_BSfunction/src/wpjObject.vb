''' <summary>
''' Reads per-member design results from the report model held in bso and appends them, as strings,
''' to lists the caller passes in. Each method walks one of bso's member lists by index and reads
''' the same index in a matching result or mesh list, so those lists must stay index-aligned. A
''' member is usually left out when it has no result record or when the values that matter are all
''' zero. Its ID is then left out as well, so in most methods the ID list and the value lists grow
''' together. Lists are only appended to, never cleared, so a caller should pass fresh lists for
''' each call.
''' </summary>
Public Class wpjObject

    ''' <summary>
    ''' 构件名称
    ''' </summary>
    Public bso As wpjModel

    Private m_wpjpath As String
    Private m_yjkpath As String
    Private m_wpjlines As String()

    ''' <summary>
    ''' 完整路径
    ''' </summary>
    ''' <returns></returns>
    Public Property wpjpath() As String
        Get
            Return Me.m_wpjpath
        End Get
        Set(Value As String)
            Me.m_wpjpath = Value
        End Set
    End Property

    Private Property yjkpath() As String
        Get
            Return Me.m_yjkpath
        End Get
        Set(value As String)
            Me.m_yjkpath = value
        End Set
    End Property

    Private Property wpjlines() As String()
        Get
            Return Me.m_wpjlines
        End Get
        Set(value As String())
            Me.m_wpjlines = value
        End Set
    End Property

    ''' <summary>
    ''' Stores only the path; bso and the other fields stay Nothing until assigned.
    ''' </summary>
    Public Sub New(wpjpath As String)
        MyBase.New()
        Me.m_wpjpath = wpjpath
    End Sub

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads the wpj report at wpjpath (GBK) into wpjlines and parses it into bso. Each member is
    ''' one line of key=value fields, led by its kind and number; a storey line "第 n 层 层高=h"
    ''' starts the members of storey n:
    '''   N-C=1 B*H=500*600 Lc=3600 Rcc=40 Rs=1.2 Asvx=1.0 Asvy=0.8 Sv=100 CB_XF=900 CB_YF=880 Vx=120 Vy=110 Mmax=250 Mmin=-230
    '''   N-WC=3 T*L=200*4.5 H=3600 I=11 J=12 Rcc=35 Pj=0.25 Gj=0.25 Gjb=0 CB_XF=1500 CB_YF=0 Mmax=800 Mmin=-760
    '''   N-B=5 B*H=250*500 Gj=d8@100 Asv=1.0
    ''' Lengths are mm except the wall length L (m); a field that is left out reads as 0.
    ''' </summary>
    Public Sub get_wpjtxt()
        wpjlines = IO.File.ReadAllLines(wpjpath, System.Text.Encoding.GetEncoding(936))
        bso = New wpjModel
        Dim storey As Double
        For Each line In wpjlines
            Dim flr = System.Text.RegularExpressions.Regex.Match(line, "第\s*(\d+)\s*层")
            Dim f = System.Text.RegularExpressions.Regex.Matches(line, "(\S+?)=(\S+)").Cast(Of System.Text.RegularExpressions.Match).ToDictionary(Function(m) m.Groups(1).Value, Function(m) m.Groups(2).Value)
            Dim num = Function(key As String) If(f.ContainsKey(key), Val(f(key)), 0)
            Dim pair = Function(key As String, part As Integer) If(f.ContainsKey(key), Val(f(key).Split("*"c)(part)), 0)
            If flr.Success And f.ContainsKey("层高") Then
                storey = CDbl(flr.Groups(1).Value)
                bso.story_list.Add(New wpjStory With {.kernal_d_max = storey, .h = num("层高")})
            ElseIf f.ContainsKey("N-C") Then
                bso.col_list.Add(New wpjColumn With {.col_id = f("N-C"), .height = num("Lc")})
                bso.mesh_col.Add(New wpjMesh With {.dxzc = 2 * (pair("B*H", 0) + pair("B*H", 1))})
                bso.Part_list_Col.Add(New wpjColumnPart With {.Column_part_kz = New wpjColumnKz With {
                    .zxpj = num("Rs"), .gj = num("Asvx"), .gjb = num("Asvy"), .gjj = num("Sv"),
                    .width = pair("B*H", 0), .height = pair("B*H", 1), .concrete_level = num("Rcc"),
                    .rv_nz_x = num("CB_XF"), .rv_nz_y = num("CB_YF"), .shearX = num("Vx"), .shearY = num("Vy"),
                    .m_max = num("Mmax"), .m_min = num("Mmin")}})
            ElseIf f.ContainsKey("N-WC") Then
                bso.Wall_list.Add(New wpjWall With {.Wall_id = f("N-WC"), .kernal_d_max = storey, .jt_i = num("I"), .jt_j = num("J")})
                bso.mesh_Wall.Add(New wpjMesh With {.dxzc = 2 * (pair("T*L", 0) + pair("T*L", 1) * 1000), .high = num("H"), .len = pair("T*L", 1)})
                bso.Wall_part_list.Add(New wpjWallPart With {.Wall_kz = New wpjWallKz With {
                    .wryxcpj = num("Pj"), .wryxcgj = num("Gj"), .wryxcgjb = num("Gjb"), .thick = pair("T*L", 0),
                    .rv_nz_x = num("CB_XF"), .rv_nz_y = num("CB_YF"), .m_max = num("Mmax"), .m_min = num("Mmin")}})
                bso.part_list_Wa.Add(New wpjWallPart With {.Wall_part_kz = New wpjWallKz With {.concrete_level = num("Rcc"), .thick = pair("T*L", 0)}})
            ElseIf f.ContainsKey("N-B") Then
                bso.bm_list.Add(New wpjBeam With {.bm_id = f("N-B")})
                bso.Part_list_Beam.Add(New wpjBeamPart With {.beam_part_kz = New wpjBeamKz With {
                    .zbhgj1 = If(f.ContainsKey("Gj"), f("Gj"), ""), .gj = num("Asv"), .width = pair("B*H", 0)}})
            End If
        Next
    End Sub

    ''' <summary>
    ''' 获取柱截面周长
    ''' </summary>
    ''' <param name="colID"></param>
    ''' <param name="colZYB"></param>
    Public Sub get_CZYB(ByRef colID As List(Of String), ByRef colZYB As List(Of String))

        Dim id As Integer
        ' Adds one ID and one perimeter for every entry in col_list, with no filter, reading
        ' mesh_col at the same index.
        For id = 0 To Me.bso.col_list.Count - 1
            colID.Add(Me.bso.col_list(id).col_id)
            colZYB.Add(Me.bso.mesh_col(id).dxzc)
        Next

    End Sub

    ''' <summary>
    ''' 获取墙截面周长
    ''' </summary>
    ''' <param name="WallID"></param>
    ''' <param name="WZYB"></param>
    Public Sub get_WZYB(ByRef WallID As List(Of String), ByRef WZYB As List(Of String))

        Dim id As Integer
        ' Same pattern as for columns: every wall is added, and mesh_Wall is read at the wall's
        ' index.
        For id = 0 To bso.Wall_list.Count - 1
            WallID.Add(bso.Wall_list(id).Wall_id)
            WZYB.Add(bso.mesh_Wall(id).dxzc)

        Next

    End Sub

    ''' <summary>
    ''' 获取墙身配筋率
    ''' </summary>
    <Obsolete("Use GetWallHoriRebarRatio instead")>
    Public Sub Get墙身配筋率(ByRef wid As List(Of String), ByRef wrsh As List(Of String))
        Dim id As Integer
        For id = 0 To bso.Wall_part_list.Count - 1
            If Not bso.Wall_part_list(id).Wall_kz Is Nothing Then
                If bso.Wall_part_list(id).Wall_kz.wryxcpj <> 0 And (bso.Wall_part_list(id).Wall_kz.wryxcgj <> 0 Or bso.Wall_part_list(id).Wall_kz.wryxcgjb <> 0) Then
                    wid.Add(bso.Wall_list(id).Wall_id)
                    ' Half the sum of the three steel values, scaled by 1/100 and divided by
                    ' thickness. For example, 0.5 + 0.5 + 0 with thickness 200 gives 1.0 / 2 / 100
                    ' / 200 = 0.000025.
                    wrsh.Add(((bso.Wall_part_list(id).Wall_kz.wryxcpj + bso.Wall_part_list(id).Wall_kz.wryxcgj + bso.Wall_part_list(id).Wall_kz.wryxcgjb) / 2 / 100 / bso.Wall_part_list(id).Wall_kz.thick).ToString)
                End If
            End If

        Next
    End Sub

    Public Sub GetWallHoriRebarRatio(ByRef wid As List(Of String), ByRef wrsh As List(Of String))
        Dim id As Integer
        ' Loops over Wall_part_list but takes IDs from Wall_list at the same index.
        For id = 0 To bso.Wall_part_list.Count - 1
            If Not bso.Wall_part_list(id).Wall_kz Is Nothing Then
                ' wryxcpj must be nonzero and so must at least one of the other two, so a wall
                ' with only wryxcgj set is skipped.
                If bso.Wall_part_list(id).Wall_kz.wryxcpj <> 0 And (bso.Wall_part_list(id).Wall_kz.wryxcgj <> 0 Or bso.Wall_part_list(id).Wall_kz.wryxcgjb <> 0) Then
                    wid.Add(bso.Wall_list(id).Wall_id)
                    ' Same sum as Get墙身配筋率 but without dividing by thickness. For example, 0.5 +
                    ' 0.5 + 0 gives 1.0 / 2 / 100 = 0.005.
                    wrsh.Add(((bso.Wall_part_list(id).Wall_kz.wryxcpj + bso.Wall_part_list(id).Wall_kz.wryxcgj + bso.Wall_part_list(id).Wall_kz.wryxcgjb) / 2 / 100).ToString)
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' 获取所选构件的混凝土等级
    ''' </summary>
    ''' <param name="wid">构件编号</param>
    ''' <param name="wconc">混凝土等级，返回是yjk混凝土等级的文本值比如C20，C25</param>
    Public Sub GetWallConcreteLevel(ByRef wid As List(Of String), ByRef wconc As List(Of String))
        Dim id As Integer
        ' Loops over part_list_Wa and takes IDs from Wall_list at the same index. Walls whose
        ' grade is zero are left out.
        For id = 0 To bso.part_list_Wa.Count - 1
            If Not bso.part_list_Wa(id).Wall_part_kz Is Nothing Then
                If bso.part_list_Wa(id).Wall_part_kz.concrete_level <> 0 Then
                    wid.Add(bso.Wall_list(id).Wall_id)
                    wconc.Add(bso.part_list_Wa(id).Wall_part_kz.concrete_level)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' 获取框柱配筋率
    ''' </summary>
    ''' <param name="Cid"></param>
    ''' <param name="CRatio"></param>
    Public Sub Get框柱配筋率(ByRef Cid As List(Of String), ByRef CRatio As List(Of String))

        Dim id As Integer
        For id = 0 To bso.Part_list_Col.Count - 1
            If Not bso.Part_list_Col(id).Column_part_kz Is Nothing Then
                ' A column is kept when any one of the three values is nonzero, unlike the wall
                ' ratio, which requires wryxcpj.
                If bso.Part_list_Col(id).Column_part_kz.zxpj <> 0 Or bso.Part_list_Col(id).Column_part_kz.gj <> 0 Or bso.Part_list_Col(id).Column_part_kz.gjb <> 0 Then
                    Cid.Add(bso.col_list(id).col_id)
                    ' Sum divided by 4 and by 100. For example, 40 + 20 + 20 gives 80 / 4 / 100 =
                    ' 0.2.
                    CRatio.Add(((bso.Part_list_Col(id).Column_part_kz.zxpj + bso.Part_list_Col(id).Column_part_kz.gj + bso.Part_list_Col(id).Column_part_kz.gjb) / 4 / 100).ToString)
                End If

            End If

        Next
    End Sub


    ''' <summary>
    ''' 获取框柱面积配箍率
    ''' </summary>
    Public Sub Get框柱面积配箍率(ByRef Cid As List(Of String), ByRef Asvx As List(Of String), ByRef Asvy As List(Of String), ByRef Width As List(Of String), ByRef Height As List(Of String))

        Dim id As Integer
        For id = 0 To bso.Part_list_Col.Count - 1
            If Not bso.Part_list_Col(id).Column_part_kz Is Nothing Then
                ' Only the stirrup values decide inclusion. Width and height are copied as raw
                ' numbers, and all five lists gain one entry per kept column.
                If bso.Part_list_Col(id).Column_part_kz.gj <> 0 Or bso.Part_list_Col(id).Column_part_kz.gjb <> 0 Then
                    Cid.Add(bso.col_list(id).col_id)
                    Asvx.Add((bso.Part_list_Col(id).Column_part_kz.gj).ToString)
                    Asvy.Add((bso.Part_list_Col(id).Column_part_kz.gjb).ToString)
                    Width.Add((bso.Part_list_Col(id).Column_part_kz.width).ToString)
                    Height.Add((bso.Part_list_Col(id).Column_part_kz.height).ToString)
                End If

            End If

        Next
    End Sub

    ''' <summary>
    ''' 获取框柱体积配箍率
    ''' </summary>
    ''' <param name="Cid">柱编号</param>
    ''' <param name="Crs">体积配箍率</param>
    Public Sub Get框柱体积配箍率(ByRef Cid As List(Of String), ByRef Crs As List(Of String))

        Dim id As Integer
        For id = 0 To bso.Part_list_Col.Count - 1
            If Not bso.Part_list_Col(id).Column_part_kz Is Nothing Then
                If bso.Part_list_Col(id).Column_part_kz.gj <> 0 Or bso.Part_list_Col(id).Column_part_kz.gjb <> 0 Then
                    Cid.Add(bso.col_list(id).col_id)
                    ' Stirrup sum over gjj, times width, over 100. For example, (1.2 + 0.8) / 100
                    ' * 500 / 100 = 0.1. The division is in Double, so a zero gjj gives Infinity
                    ' or NaN rather than an exception, and the Double reaches the string list by
                    ' implicit conversion.
                    Crs.Add(((bso.Part_list_Col(id).Column_part_kz.gj + bso.Part_list_Col(id).Column_part_kz.gjb) / CDbl(bso.Part_list_Col(id).Column_part_kz.gjj) * CDbl(bso.Part_list_Col(id).Column_part_kz.width)) / CDbl(100))
                End If

            End If

        Next
    End Sub

    ''' <summary>
    ''' 获取连梁箍筋面积配箍率
    ''' </summary>
    ''' <param name="wBeamID"></param>
    ''' <param name="crs"></param>
    Public Sub Get连梁箍筋面积配筋率(ByRef wBeamID As List(Of String), ByRef crs As List(Of String))

        Dim id As Integer
        Dim jzBeamGjj As Double

        For id = 0 To bso.Part_list_Beam.Count - 1
            If Not bso.Part_list_Beam(id).beam_part_kz Is Nothing Then
                ' Takes the text after the last "@" as the spacing, so "d8@100" gives 100. With no
                ' "@" the whole text is converted. This runs only for beams that pass the gj
                ' check.
                If bso.Part_list_Beam(id).beam_part_kz.gj <> 0 Then
                    jzBeamGjj = Right(bso.Part_list_Beam(id).beam_part_kz.zbhgj1, Len(bso.Part_list_Beam(id).beam_part_kz.zbhgj1) - (InStrRev(bso.Part_list_Beam(id).beam_part_kz.zbhgj1, "@")))
                    wBeamID.Add(bso.bm_list(id).bm_id)
                    ' Stirrup value over spacing, times width, over 100. For example, 1.0 / 100 *
                    ' 250 / 100 = 0.025.
                    crs.Add((bso.Part_list_Beam(id).beam_part_kz.gj / CDbl(jzBeamGjj) * CDbl(bso.Part_list_Beam(id).beam_part_kz.width) / CDbl(100)).ToString)
                End If

            End If

        Next
    End Sub

    ''' <summary>
    ''' 获取框梁箍筋面积配筋率
    ''' </summary>
    ''' <param name="BeamID">构件编号</param>
    ''' <param name="crs">面积配箍率</param>
    ''' <remarks></remarks>
    Public Sub Get框梁箍筋面积配筋率(ByRef BeamID As List(Of String), ByRef crs As List(Of String))

        Dim id As Integer
        Dim jzBeamGjj As Double

        ' Bounded by the bm_list count while indexing Part_list_Beam, so Part_list_Beam must have
        ' at least as many entries.
        For id = 0 To Me.bso.bm_list.Count - 1
            If Not bso.Part_list_Beam(id).beam_part_kz Is Nothing Then
                If bso.Part_list_Beam(id).beam_part_kz.gj <> 0 Then
                    jzBeamGjj = Right(bso.Part_list_Beam(id).beam_part_kz.zbhgj1, Len(bso.Part_list_Beam(id).beam_part_kz.zbhgj1) - (InStrRev(bso.Part_list_Beam(id).beam_part_kz.zbhgj1, "@")))
                    BeamID.Add(bso.bm_list(id).bm_id)
                    crs.Add((bso.Part_list_Beam(id).beam_part_kz.gj / CDbl(jzBeamGjj) * CDbl(bso.Part_list_Beam(id).beam_part_kz.width) / CDbl(100)).ToString)
                End If

            End If

        Next
    End Sub

    ''' <summary>
    ''' 获取柱剪跨比
    ''' </summary>
    ''' <param name="ColID"></param>
    ''' <param name="crs"></param>
    Public Sub Get柱剪跨比(ByRef ColID As List(Of String), ByRef crs As List(Of String))

        Dim id As Integer
        Dim maxm As Double
        Dim minm As Double
        Dim v1 As Double
        For id = 0 To bso.col_list.Count - 1

            maxm = bso.Part_list_Col(id).Column_part_kz.m_max
            minm = bso.Part_list_Col(id).Column_part_kz.m_min
            v1 = bso.Part_list_Col(id).Column_part_kz.shearX

            If maxm = 0 Or minm = 0 Then Continue For

            '剪跨比四舍五入后保留一位小数
            ColID.Add(bso.col_list(id).col_id)

            crs.Add(Math.Round(CDbl(Math.Abs(maxm / (v1 * bso.col_list(id).height / 2000))), 1, MidpointRounding.AwayFromZero).ToString)

        Next

    End Sub

    Public Sub Get墙剪跨比(ByRef WID As List(Of String), ByRef crs As List(Of String))

        Dim id As Integer
        Dim maxm As Double
        Dim minm As Double
        Dim v1 As Double
        For id = 0 To Me.bso.Wall_list.Count - 1

            maxm = bso.Wall_part_list(id).Wall_kz.m_max
            minm = bso.Wall_part_list(id).Wall_kz.m_min

            If maxm = 0 Or minm = 0 Then Continue For

            '剪跨比四舍五入后保留一位小数
            WID.Add(bso.Wall_list(id).Wall_id)
            Dim Wheight = Me.bso.mesh_Wall(id).high

            crs.Add(Math.Round(CDbl(maxm / (2 * Wheight)), 1, MidpointRounding.AwayFromZero).ToString)


        Next

    End Sub

    ''' <summary>
    ''' Always returns True. Collects thickness, length and a storey height for each wall that has a
    ''' result record.
    ''' </summary>
    Public Function Get墙厚高层高aa(ByRef wallid As List(Of String), ByRef Wthick As List(Of String), ByRef Length As List(Of String), ByRef Wheight As List(Of String), ByRef aa As List(Of String)) As Boolean

        Dim id As Integer
        Dim idc As Integer

        For id = 0 To Me.bso.Wall_part_list.Count - 1

            If Not Me.bso.Wall_part_list(id).Wall_kz Is Nothing Then

                wallid.Add(Me.bso.Wall_list(id).Wall_id)
                Wthick.Add(Me.bso.Wall_part_list(id).Wall_kz.thick.ToString)
                ' Length is rounded to two decimals, so 4.567 becomes 4.57, and the Double reaches
                ' the string list by implicit conversion.
                Length.Add(Math.Round(Me.bso.mesh_Wall(id).len, 2))
                For idc = 0 To Me.bso.story_list.Count - 1

                    ' Storeys are matched on kernal_d_max, and each match adds one height. A wall
                    ' can therefore get zero or several Wheight entries, and Wheight need not line
                    ' up with wallid.
                    If idc < Me.bso.story_list.Count - 1 AndAlso Me.bso.story_list(idc).kernal_d_max = Me.bso.Wall_list(id).kernal_d_max Then
                        Dim aaaverage As Double
                        ' Averages the matched storey with the next one, so idc + 1 must exist; a
                        ' match on the last storey adds no height. For
                        ' example, heights 3000 and 3600 average to 3300, which is reported as 3.3
                        ' after dividing by 1000.
                        aaaverage = (Me.bso.story_list(idc).h + Me.bso.story_list(idc + 1).h) / 2

                        Wheight.Add(
                            Math.Round((aaaverage) / 1000, 2).ToString)
                    End If

                Next

            End If

        Next
        Return True
    End Function

    ''' <summary>
    ''' 获取墙的节点号，主要用于校核SAP模型是否与yjk建模一致
    ''' </summary>
    ''' <param name="Iid">起始点号</param>
    ''' <param name="Jid">截止点号</param>
    ''' <returns></returns>
    Public Function GetWallJTID(ByRef Iid As List(Of Integer), ByRef Jid As List(Of Integer)) As Boolean
        For Each w In bso.Wall_list
            Iid.Add(w.jt_i)
            Jid.Add(w.jt_j)
        Next
        Return True
    End Function

    ''' <summary>
    ''' 获取柱截面尺寸
    ''' </summary>
    ''' <param name="width"></param>
    ''' <param name="height"> </param>
    Public Sub Get柱长宽(ByRef width As List(Of String), ByRef height As List(Of String))

        Dim id As Integer

        ' Adds width and height for every column, with no filter or null check. Both lists
        ' therefore line up with col_list, and a column whose Column_part_kz is Nothing throws
        ' NullReferenceException.
        For id = 0 To bso.col_list.Count - 1
            Dim tw = bso.part_list_Col(id).Column_part_kz.width.ToString
            width.Add(tw)
            Dim th = bso.part_list_Col(id).Column_part_kz.height.ToString
            height.Add(th)

        Next

    End Sub

    ''' <summary>
    ''' 获取柱混凝土等级
    ''' </summary>
    ''' <param name="Cid">柱构件编号名字</param>
    ''' <param name="crs">混凝土等级信息，需要进行理解</param>
    Public Sub Get柱混凝土等级(ByRef Cid As List(Of String), ByRef crs As List(Of String), ByRef INFO As List(Of String))

        Dim id As Integer

        For id = 0 To Me.bso.col_list.Count - 1

            ' A column whose Column_part_kz is Nothing is skipped.
            If bso.part_list_Col(id).Column_part_kz IsNot Nothing AndAlso bso.part_list_Col(id).Column_part_kz.concrete_level <> 0 Then

                Cid.Add(bso.col_list(id).col_id)
                ' INFO gets at most one entry: the first column's grade, and only when that grade
                ' is nonzero.
                If id = 0 Then
                    INFO.Add(CStr(bso.part_list_Col(id).Column_part_kz.concrete_level))
                End If
                crs.Add(bso.part_list_Col(id).Column_part_kz.concrete_level.ToString)
            End If
        Next

    End Sub


    ''' <summary>
    ''' 获取墙混凝土等级
    ''' </summary>
    ''' <param name="WID"></param>
    ''' <param name="crs"></param>
    Public Sub Get墙混凝土等级(ByRef WID As List(Of String), ByRef crs As List(Of String))

        Dim id As Integer

        For id = 0 To Me.bso.Wall_list.Count - 1

            ' Reads part_list_Wa at each Wall_list position, skipping a Nothing Wall_part_kz.
            If Me.bso.part_list_Wa(id).Wall_part_kz IsNot Nothing AndAlso Me.bso.part_list_Wa(id).Wall_part_kz.concrete_level <> 0 Then

                WID.Add(bso.Wall_list(id).Wall_id)

                crs.Add(bso.part_list_Wa(id).Wall_part_kz.concrete_level.ToString)
            End If
        Next

    End Sub

    ''' <summary>
    ''' 获取剪力墙拟合后的抗剪承载力
    ''' </summary>
    ''' <param name="Wid"></param>
    ''' <param name="V"></param>
    ''' <param name="cbx">x方向抗剪承载力</param>
    ''' <param name="cby">y方向抗剪承载力</param>
    Public Sub Get墙剪力抗剪承载力(ByRef Wid As List(Of String), ByRef V As List(Of String), ByRef cbx As List(Of String), ByRef cby As List(Of String))

        Dim id As Integer

        ' Bounded by the Wall_list count while reading Wall_part_list at the same index.
        For id = 0 To Me.bso.Wall_list.Count - 1

            If Not Me.bso.Wall_part_list(id).Wall_kz Is Nothing Then

                ' A wall is kept when the capacity in either direction is nonzero.
                If Me.bso.Wall_part_list(id).Wall_kz.rv_nz_x <> 0 Or Me.bso.Wall_part_list(id).Wall_kz.rv_nz_y <> 0 Then
                    Wid.Add(Me.bso.Wall_list(id).Wall_id)
                    Dim vnormal As Double

                    V.Add(vnormal.ToString)
                    cbx.Add(Me.bso.Wall_part_list(id).Wall_kz.rv_nz_x.ToString)
                    cby.Add(Me.bso.Wall_part_list(id).Wall_kz.rv_nz_y.ToString)
                End If


            End If
        Next


    End Sub

    ''' <summary>
    ''' 获取柱剪力抗剪承载力
    ''' </summary>
    ''' <param name="Cid"></param>
    ''' <param name="Vx"></param>
    ''' <param name="Vy"></param>
    ''' <param name="Cbx"></param>
    ''' <param name="Cby"></param>
    Public Sub Get柱剪力抗剪承载力(ByRef Cid As List(Of String), ByRef Vx As List(Of String), ByRef Vy As List(Of String), ByRef Cbx As List(Of String), ByRef Cby As List(Of String))
        Dim id As Integer

        For id = 0 To Me.bso.col_list.Count - 1

            If Not Me.bso.Part_list_Col(id).Column_part_kz Is Nothing Then

                ' A column is kept when either capacity is nonzero. Its shear values are then
                ' added as they are, relying on implicit conversion to string.
                If Me.bso.Part_list_Col(id).Column_part_kz.rv_nz_x <> 0 Or Me.bso.Part_list_Col(id).Column_part_kz.rv_nz_y <> 0 Then
                    Cid.Add(Me.bso.col_list(id).col_id)

                    Vx.Add(Me.bso.Part_list_Col(id).Column_part_kz.shearX)
                    Vy.Add(Me.bso.Part_list_Col(id).Column_part_kz.shearY)
                    Cbx.Add(Me.bso.Part_list_Col(id).Column_part_kz.rv_nz_x.ToString)
                    Cby.Add(Me.bso.Part_list_Col(id).Column_part_kz.rv_nz_y.ToString)
                End If


            End If
        Next


    End Sub

End Class
