Namespace BSStructure
Public Class BS_Model_Center
    ''' <summary>
    ''' 所有楼层公用的属性
    ''' </summary>
    ''' <remarks></remarks>
    Public Property floorobj As BS_Floor
    ''' <summary>
    ''' Each element list stays Nothing until SetObject or CleanAllObject assigns it, and addObject
    ''' appends only to lists that already exist.
    ''' </summary>
    Public Property beamobj As List(Of BS_Beam)
    Public Property columnobj As List(Of BS_Column)
    Public Property wallobj As List(Of BS_AreaBase)
    Public Property slabobj As List(Of BS_AreaBase)
    Public Property braceobj As List(Of BS_Brace)
    Public Property linkobj As List(Of BS_Link)
    Public Property bsModelData As BS_ModelData
    ''' <summary>
    ''' 电脑yjk路径
    ''' </summary>
    ''' <returns></returns>
    Public Property yjkpath As String

    ''' <summary>
    ''' 通过输入的梁列表生成按楼层分层的梁阵列
    ''' </summary>
    ''' <param name="bs_frame"></param>
    ''' <param name="flrList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function BeamGourpObjectByFloor(bs_frame As List(Of BS_Beam), flrList As List(Of Integer)) As List(Of List(Of BS_Beam))
        ' One inner list is made per entry of flrList, in the same order, so index i of the result
        ' holds the beams on floor flrList(i). For example, with flrList {1, 3, 1} and beams on
        ' floors 1 and 2, the result is floor-1 beams, an empty list, and floor-1 beams again, and
        ' the floor-2 beams are left out.
        Dim farlst As New List(Of List(Of BS_Beam))
        '以flrList建立楼层索引
        For Each flrCode In flrList
            farlst.Add(New List(Of BS_Beam))
            ' The match is exact equality on floorid, so a floor code with no beams still gets its
            ' empty inner list.
            Dim fobj = bs_frame.FindAll(Function(x) x.floor = flrCode)
            If Not fobj Is Nothing Then
                farlst(farlst.Count - 1).AddRange(fobj)
            End If
        Next
        Return farlst
    End Function
    ''' <summary>
    ''' 通过输入的柱列表生成按楼层分层的柱阵列
    ''' </summary>
    ''' <param name="bs_frame"></param>
    ''' <param name="flrList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ColuGourpObjectByFloor(bs_frame As List(Of BS_Column), flrList As List(Of Integer)) As List(Of List(Of BS_Column))
        ' Same grouping as BeamGourpObjectByFloor, done over columns: the output position follows
        ' flrList, a repeated code repeats its group, and columns on floors not listed are
        ' dropped.
        Dim farlst As New List(Of List(Of BS_Column))
        '以flrList建立楼层索引
        For Each flrCode In flrList
            farlst.Add(New List(Of BS_Column))
            Dim fobj = bs_frame.FindAll(Function(x) x.floor = flrCode)
            If Not fobj Is Nothing Then
                farlst(farlst.Count - 1).AddRange(fobj)
            End If
        Next
        Return farlst
    End Function
    ''' <summary>
    ''' Replaces whole lists rather than merging. Arguments left as Nothing keep the current value.
    ''' The optional parameters run beam, column, wall, brace, slab, floor, link, so positional
    ''' callers must pass brace before slab.
    ''' </summary>
    Public Sub SetObject(Optional iBeamObj As IEnumerable(Of Object) = Nothing, Optional icoluobj As IEnumerable(Of Object) = Nothing, Optional iwallobj As IEnumerable(Of Object) = Nothing, Optional ibraceobj As IEnumerable(Of Object) = Nothing, Optional islabobj As IEnumerable(Of Object) = Nothing, Optional iFloor As BS_Floor = Nothing, Optional ilinkobj As IEnumerable(Of BS_Link) = Nothing)
        ' The check runs before any assignment, so a missing bsModelData leaves every property as
        ' it was.
        If bsModelData Is Nothing Then
            Throw New Exception("请先初始化bsModelData节点")
        End If
        If Not iFloor Is Nothing Then
            floorobj = iFloor
        End If
        If Not iBeamObj Is Nothing Then
            ' ToList forces the cast at once, so an element of the wrong type throws before the
            ' assignment and the old list survives.
            beamobj = iBeamObj.Cast(Of BS_Beam)().ToList()
        End If
        If Not icoluobj Is Nothing Then
            columnobj = icoluobj.Cast(Of BS_Column)().ToList()
        End If
        If Not iwallobj Is Nothing Then
            ' Walls and slabs share the BS_AreaBase type, so nothing stops an area list passed in
            ' the wrong slot.
            wallobj = iwallobj.Cast(Of BS_AreaBase)().ToList()
        End If
        If Not ibraceobj Is Nothing Then
            braceobj = ibraceobj.Cast(Of BS_Brace)().ToList()
        End If
        If Not islabobj Is Nothing Then
            slabobj = islabobj.Cast(Of BS_AreaBase)().ToList()
        End If

        If Not ilinkobj Is Nothing Then
            linkobj = ilinkobj.ToList()
        End If

    End Sub
    ''' <summary>
    ''' Appends to the existing lists instead of replacing them, with the same Nothing-means-skip
    ''' rule and the same argument order as SetObject. A non-null floor still replaces floorobj.
    ''' </summary>
    Public Sub addObject(Optional iBeamObj As IEnumerable(Of Object) = Nothing, Optional icoluobj As IEnumerable(Of Object) = Nothing, Optional iwallobj As IEnumerable(Of Object) = Nothing, Optional ibraceobj As IEnumerable(Of Object) = Nothing, Optional islabobj As IEnumerable(Of Object) = Nothing, Optional iFloor As BS_Floor = Nothing, Optional ilinkobj As IEnumerable(Of BS_Link) = Nothing)
        If bsModelData Is Nothing Then
            Throw New Exception("请先初始化bsModelData节点")
        End If
        If Not iFloor Is Nothing Then
            floorobj = iFloor
        End If
        If Not iBeamObj Is Nothing Then
            ' The cast runs lazily while AddRange enumerates, so a wrongly typed element met
            ' part-way can leave the earlier elements already appended.
            beamobj.AddRange(iBeamObj.Cast(Of BS_Beam)())
        End If
        If Not icoluobj Is Nothing Then
            columnobj.AddRange(icoluobj.Cast(Of BS_Column)())
        End If
        If Not iwallobj Is Nothing Then
            wallobj.AddRange(iwallobj.Cast(Of BS_AreaBase)())
        End If
        If Not ibraceobj Is Nothing Then
            braceobj.AddRange(ibraceobj.Cast(Of BS_Brace)())
        End If
        If Not islabobj Is Nothing Then
            slabobj.AddRange(islabobj.Cast(Of BS_AreaBase)())
        End If

        If Not ilinkobj Is Nothing Then
            linkobj.AddRange(ilinkobj)
        End If

    End Sub
    ''' <summary>
    ''' Gives the floor and the six element lists fresh empty instances so that later addObject
    ''' calls can append. bsModelData is not reset here.
    ''' </summary>
    Public Sub CleanAllObject()
        floorobj = New BS_Floor
        beamobj = New List(Of BS_Beam)
        columnobj = New List(Of BS_Column)
        slabobj = New List(Of BS_AreaBase)
        wallobj = New List(Of BS_AreaBase)
        braceobj = New List(Of BS_Brace)
        linkobj = New List(Of BS_Link)
    End Sub
    ''' <summary>
    ''' Whether yjkpath holds dtlmodel.sdb.
    ''' </summary>
    Public Function CheckDtlmodel() As Boolean
        Return New yjk_sql.BS_YJK_sql_base(yjkpath).CheckDtlmodel()
    End Function
    ''' <summary>
    ''' Whether yjkpath holds dtlCalculate\dtlCalculate.db3.
    ''' </summary>
    Public Function CheckDtlCalc() As Boolean
        Return New yjk_sql.BS_YJK_sql_base(yjkpath).CheckDtlCalc()
    End Function
    ''' <summary>
    ''' Whether yjkpath holds dsnModelData.db3.
    ''' </summary>
    Public Function CheckDsnModel() As Boolean
        Return New yjk_sql.BS_YJK_sql_base(yjkpath).CheckDsnModel()
    End Function
    ''' <summary>
    ''' 由 dtlCalculate.db3（构件、节点、所在自然层）和 dtlmodel.sdb（楼层、截面、墙厚、楼板）生成
    ''' 梁、柱、支撑、墙（及楼板）对象，替换当前的各列表（经 SetObject，须先有 bsModelData）。
    ''' 构件的 TotID 和 name 为其总编号，floor 为自然层号，截面按标准层上的构件号对应。
    ''' </summary>
    Public Sub genYJKmodel(Optional genSlab As Boolean = True)
        If Not CheckDtlmodel() OrElse Not CheckDtlCalc() Then
            Throw New IO.FileNotFoundException("没有找到盈建科模型数据库", yjkpath)
        End If
        Dim calc As New yjk_sql.dtlCalc(yjkpath)
        Dim model As New yjk_sql.dtlmodel(yjkpath)
        Dim sqlreader As New yjk_sql.SQLGeneral
        Dim conn = model.OpenDB()
        Try
            '楼层
            Dim bzc, levelB, height, conc, zrc As List(Of String)
            model.get_FloorInfo(bzc, levelB, height, conc, zrc)
            floorobj = New BS_Floor With {.ZRC = zrc, .StdFlrID = bzc, .LevelB = levelB, .Height = height, .ConcreteLevel = conc}
            Dim mdlno, flrno, j1, j2, id, secs As List(Of String)

            '梁：截面为 beam_section_definitions 的 section_name
            Dim bStd = sqlreader.ReadDB(conn, "beam_definitions", "std_flr_id", "beam_id")
            Dim bId = sqlreader.ReadDB(conn, "beam_definitions", "beam_id", "beam_id")
            Dim bSec = sqlreader.ReadDB(conn, "beam_definitions", "beam_section_definitions", "section_name", "section_prop_id", "beam_definitions", "beam_id")
            calc.get_BeamInfonew(mdlno, flrno, j1, j2, id)
            calc.MapSection_between_dtlCalc_and_dtlmodel(mdlno, flrno, bId, bStd, bSec, bzc, secs)
            Dim beams As New List(Of BS_Beam)
            For i = 0 To id.Count - 1
                Dim b As New BS_Beam(id(i), secs(i), ToPt(j1(i)), ToPt(j2(i)))
                b.TotID = id(i) : b.floor = CInt(flrno(i))
                beams.Add(b)
            Next

            '柱
            Dim cStd = sqlreader.ReadDB(conn, "column_definitions", "std_flr_id", "column_id")
            Dim cId = sqlreader.ReadDB(conn, "column_definitions", "column_id", "column_id")
            Dim cSec = sqlreader.ReadDB(conn, "column_definitions", "column_section_definitions", "section_name", "section_prop_id", "column_definitions", "column_id")
            calc.get_ColumnInfonew(mdlno, flrno, j1, j2, id)
            calc.MapSection_between_dtlCalc_and_dtlmodel(mdlno, flrno, cId, cStd, cSec, bzc, secs)
            Dim columns As New List(Of BS_Column)
            For i = 0 To id.Count - 1
                Dim c As New BS_Column(id(i), secs(i), ToPt(j1(i)), ToPt(j2(i)))
                c.TotID = id(i) : c.floor = CInt(flrno(i))
                columns.Add(c)
            Next

            '支撑（dtlmodel 中没有支撑的布置，截面留空）
            Dim ci, cj As List(Of String), lens As List(Of Double)
            calc.get_BracePara(id, mdlno, flrno)
            calc.get_BraceCoord(ci, cj, lens)
            Dim braces As New List(Of BS_Brace)
            For i = 0 To id.Count - 1
                Dim br As New BS_Brace(id(i), "", ToPt(ci(i)), ToPt(cj(i)))
                br.TotID = id(i) : br.floor = CInt(flrno(i))
                braces.Add(br)
            Next

            '墙：截面为墙厚
            Dim wId As List(Of Integer), lb, rb, rt, lt As List(Of String)
            calc.get_WallInfo(wId, lb, rb, rt, lt, flrno, mdlno)
            Dim thick, wStd, wNo As List(Of String)
            model.get_Wallthick(thick, wStd, wNo)
            calc.MapSection_between_dtlCalc_and_dtlmodel(mdlno, flrno, wNo, wStd, thick, bzc, secs)
            Dim walls As New List(Of BS_AreaBase)
            For i = 0 To wId.Count - 1
                Dim w As New BS_AreaBase(wId(i).ToString(), secs(i), New List(Of ptBase) From {ToPt(lb(i)), ToPt(rb(i)), ToPt(rt(i)), ToPt(lt(i))})
                w.TotID = wId(i).ToString() : w.floor = CInt(flrno(i)) : w.Thick = Val(secs(i))
                walls.Add(w)
            Next

            '楼板：标准层上的板放到用该标准层的每个自然层，标高为该层顶
            Dim slabs As New List(Of BS_AreaBase)
            If genSlab Then
                Dim sStd, sx, sy, sz, st, sd, sl, shole, sid As List(Of String)
                model.get_SlabInfoNew(sStd, sx, sy, sz, st, sd, sl, shole, sid)
                Dim top = 0.0
                For f = 0 To bzc.Count - 1
                    top += Val(height(f))
                    For i = 0 To sid.Count - 1
                        If sStd(i) <> bzc(f) OrElse shole(i) = "1" Then Continue For
                        Dim xs = sx(i).Split(","c), ys = sy(i).Split(","c)
                        Dim pts As New List(Of ptBase)
                        For k = 0 To xs.Length - 1
                            pts.Add(New ptBase(Val(xs(k)), Val(ys(k)), top + Val(sz(i))))
                        Next
                        Dim s As New BS_AreaBase(sid(i), st(i), pts)
                        s.TotID = sid(i) : s.floor = f + 1
                        slabs.Add(s)
                    Next
                Next
            End If
            SetObject(beams, columns, walls, braces, If(genSlab, slabs, Nothing))
        Finally
            If conn IsNot Nothing Then model.CloseDB(conn)
        End Try
    End Sub
    ''' <summary>
    ''' 从 dsnModelData.db3 读出设计结果：按 TotID 填入已生成的梁、柱、支撑、墙对象，并把整体指标
    ''' （周期、质量、剪重比、刚度比、受剪承载力比、结构体系）写入 bsModelData。
    ''' </summary>
    Public Sub ExtractDataFromYDB()
        If Not CheckDsnModel() Then
            Throw New IO.FileNotFoundException("没有找到盈建科设计数据库", yjkpath)
        End If
        Dim dsn As New yjk_sql.BS_YJK_SQL_dsnModel(yjkpath)
        For Each b In If(beamobj, New List(Of BS_Beam))
            Dim id = CInt(b.TotID)
            Dim kzdj, kzdjgz As Integer
            dsn.getBeamKZDJ(id, kzdj, kzdjgz)
            b.KZDJ_int = kzdj : b.KZDJGZ_int = kzdjgz
            dsn.getBeamJYB(id, b.jyb, b.jybmax)
            dsn.getBeamDsn_Con(id, b.UpAsRatio, b.DwAsRatio, b.AsVTRatio, b.XI)
            dsn.getKZXN_Beam(id, b.ZZZJM, b.ZZXJM, b.DZZJM, b.DZXJM)
            dsn.getBeamDsn_Steel(id, b.UpMStrenP, b.UpFMStrenP, b.UpMStrenT, b.UpFMStrenT, b.DwMStrenP, b.DwFMStrenP, b.DwMStrenT, b.DwFMStrenT,
                                 b.UpMSta, b.UpFMSta, b.DwMSta, b.DwFMSta, b.VStren, b.FVStren)
        Next
        For Each c In If(columnobj, New List(Of BS_Column))
            Dim id = CInt(c.TotID)
            Dim kzdj, kzdjgz As Integer, zyb, minAsv As Double
            dsn.getColumnKZDJ(id, kzdj, kzdjgz)
            c.KZDJ_int = kzdj : c.KZDJGZ_int = kzdjgz
            dsn.getColumnJYB(id, c.jyb, c.jybmax)
            zyb = c.ZYB
            dsn.getCoLumnInf(id, c.JKB, c.ShearCapacityX, c.ShearCapacityY, zyb)
            c.ZYB = zyb
            dsn.getKZXN_Column(id, c.ZZZJM, c.ZZXJM, c.DZZJM, c.DZXJM)
            dsn.getAs_Column(id, c.Asx, c.Asy, c.AsCorner, c.AsvX, c.AsvY, minAsv)
            dsn.getColDsn_Steel(id, c.Stren, c.FStren, c.VStren, c.FVStren, c.XSta, c.FXSta, c.YSta, c.FYSta)
        Next
        For Each br In If(braceobj, New List(Of BS_Brace))
            Dim id = CInt(br.TotID)
            Dim kzdj, kzdjgz As Integer
            dsn.getBraceKZDJ(id, kzdj, kzdjgz)
            br.KZDJ_int = kzdj : br.KZDJGZ_int = kzdjgz
            dsn.getBraceInf(id, br.ZYB, br.ZYB_ZH, br.JKB, br.ShearCapacityX, br.ShearCapacityY)
            dsn.getKZXN_Brace(id, br.ZZZJM, br.ZZXJM, br.DZZJM, br.DZXJM)
        Next
        For Each w In If(wallobj, New List(Of BS_AreaBase))
            Dim id = CInt(w.TotID)
            Dim kzdj, kzdjgz As Integer
            dsn.getWallColKZDJ(id, kzdj, kzdjgz)
            w.KZDJ_int = kzdj : w.KZDJGZ_int = kzdjgz
            dsn.getWallJYB(id, w.jyb, w.jybmax)
            dsn.getWallInf(id, w.ZYB, w.ZYB_ZH, w.JKB, w.ShearCapacityX, w.ShearCapacityY)
            dsn.getWalldsn_Con(id, w.AsH, w.AsS, w.AsE)
            dsn.getKZXN_WallColu(id, w.ZZZJM, w.ZZXJM, w.DZZJM, w.DZXJM)
        Next
        If bsModelData Is Nothing Then Return
        Dim md = bsModelData
        Dim period, nzxs As List(Of Double), pdxs As List(Of String)
        Dim ratio, nz, pd, mx, my As Double
        dsn.getPeriod(BS_YJK_Enum.ModelKind.MODULE_M0, period, pdxs, nzxs, ratio, nz, pd, mx, my)
        md.Period = period : md.PDXSInfo = pdxs : md.NZXS = nzxs : md.PeriodRatio = ratio
        md.FirstNZPeriod = nz : md.FirstPDPeriod = pd : md.ParticipateMX = mx : md.ParticipateMY = my
        Dim dead, live, jzbx, jzby, vx, vy, fx, fy As List(Of Double)
        dsn.getMass(dead, live)
        md.NDead = dead : md.NLive = live
        dsn.getJZB(jzbx, jzby)
        md.JZBX = jzbx : md.JZBY = jzby
        dsn.getSeisForce(vx, vy, fx, fy)
        md.FloorForce_SeisX = vx : md.FloorForce_SeisY = vy : md.SeisForceX = fx : md.SeisForceY = fy
        Dim rx, ry, rx1, ry1, rx2, ry2 As List(Of Double)
        dsn.getRat(rx, ry, rx1, ry1, rx2, ry2)
        md.Ratx = rx : md.Raty = ry : md.Ratx1 = rx1 : md.Raty1 = ry1 : md.Ratx2 = rx2 : md.Raty2 = ry2
        Dim scx, scy As List(Of String), srx, sry As List(Of Double)
        dsn.getShearCapacity(scx, scy, srx, sry)
        md.ShearCapacityX = scx : md.ShearCapacityY = scy : md.ShearCapacityRatioX = srx : md.ShearCapacityRatioY = sry
        Dim jgtx = md.JGTX_int
        dsn.getJGTX(jgtx)
        md.JGTX_int = jgtx
    End Sub

    ''' <summary>
    ''' The point of a coordinate text "x,y,z".
    ''' </summary>
    Private Shared Function ToPt(coord As String) As ptBase
        Dim v = coord.Split(","c).Select(Function(s) Val(s)).ToArray()
        Return New ptBase(v(0), v(1), v(2))
    End Function

End Class
End Namespace
