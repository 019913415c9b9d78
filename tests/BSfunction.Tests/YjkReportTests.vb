' Checks the YJK, MIDAS and PEER report readers against fixture files under data/reports and
' against small in-memory or temporary inputs. Each test builds one reader, calls its query
' methods in the order the readers need, and compares the returned lists or strings with the
' values known to be in the fixture. The two partial YjkReportFolderTests blocks share the
' model/model.yjk folder fixture, while YjkReportTests reads single files or text lists.
Imports System.IO
Imports System.Text
Imports Xunit
Imports yjk_out

''' <summary>
''' The report files under data/reports, as the test run sees them.
''' </summary>
Friend Module ReportData
    ''' <summary>
    ''' Joins the test output folder, "data", "reports" and the given parts, so DataPath("model",
    ''' "model.yjk") gives &lt;BaseDirectory&gt;/data/reports/model/model.yjk; the fixtures must be
    ''' copied next to the test binaries.
    ''' </summary>
    Function DataPath(ParamArray parts As String()) As String
        Return Path.Combine({AppDomain.CurrentDomain.BaseDirectory, "data", "reports"}.Concat(parts).ToArray)
    End Function
End Module

Partial Public Class YjkReportFolderTests
    <Fact>
    Public Sub WmassGivesStiffnessShearCapacityAndV02Factors()
        Dim wmass As New wmassObject(DataPath("model", "model.yjk"))
        Assert.True(wmass.get_Calc地震())
        Assert.Contains("0.2V0", wmass.get_wmasstextAll())
        Assert.Equal({"3.2", "2.9"}, {wmass.get_MinRatX(), wmass.get_MinRatY()})
        Dim ratx As New List(Of Double), raty As New List(Of Double)
        ' ratx and raty are created by the caller and filled in place, with one value per floor
        ' name passed in.
        wmass.get_RatX(New List(Of String) From {"1", "2"}, ratx, raty)
        Assert.Equal({1.0, 1.25}, ratx)
        Assert.Equal({1.0, 0.98}, raty)
        ' These lists start as Nothing, so the assertions pass only if get_KJCZLRatio assigns new
        ' lists through its parameters.
        Dim flr As List(Of String) = Nothing, capx As List(Of Double) = Nothing, capy As List(Of Double) = Nothing
        wmass.get_KJCZLRatio(flr, capx, capy)
        Assert.Equal({"1", "2"}, flr)
        Assert.Equal({1.0, 0.88}, capy)
        Dim vflr As List(Of String) = Nothing, xf As List(Of String) = Nothing, yf As List(Of String) = Nothing
        wmass.get_02V0Factor(vflr, xf, yf)
        Assert.Equal({"1.000", "1.250"}, xf)
        Assert.Equal({"1.000", "1.180"}, yf)
    End Sub

    <Fact>
    Public Sub WdispGivesDisplacementRatiosAndThePerTowerTable()
        Dim wdisp As New wdispObject(DataPath("model", "model.yjk"))
        Dim flr As New List(Of String), wyb As New List(Of Double), cjwyb As New List(Of Double)
        ' The long heading is the casename that selects which displacement block is read.
        wdisp.get_WYB("X 方向地震作用下的楼层最大位移   工况", flr, wyb, cjwyb)
        Assert.Equal({1.23}, wyb)
        Assert.Equal({1.15}, cjwyb)
        ' No PM2.5 tag: the per-tower table.
        Dim height, maxdis, drift, maxflrdis As New List(Of String)
        ' flr was already passed to get_WYB, so this assertion holds only if get_Disp leaves just
        ' its own rows in it; floor 1 appears twice because the table has one row per tower.
        wdisp.get_Disp("", flr, height, maxdis, drift, maxflrdis)
        Assert.Equal({"1", "1", "2"}, flr)
        Assert.Equal({"3.0", "3.5", "6.5"}, height)
        Assert.Equal({"0.80", "0.90", "0.95"}, maxdis)
        Assert.Equal({"0.35", "0.40", "0.30"}, drift)
        Assert.Equal({"1.10", "1.20", "1.05"}, maxflrdis)
    End Sub

    <Fact>
    Public Sub V02qGivesTheColumnShareOfTheWindOverturningMoment()
        Dim v02q As New v02qObject(DataPath("model", "model.yjk"))
        ' IsPass takes the report path again rather than using the one given to the constructor.
        Assert.True(v02q.IsPass(DataPath("model", "model.yjk")))
        Dim flr, cmx, tmx, rx, cmy, tmy, ry As New List(Of String)
        v02q.Get柱风倾覆力矩占比(flr, cmx, tmx, rx, cmy, tmy, ry)
        Assert.Equal({"1", "2"}, flr)
        Assert.Equal({"12", "15"}, rx)
        ' Floor 2 has no Y value, and the empty string keeps ry aligned with flr.
        Assert.Equal({"9", ""}, ry)
    End Sub
End Class

Public Class YjkReportTests
    <Fact>
    Public Sub DynaGivesWaveDisplacementsAndAmplificationFactors()
        Dim dyna As New DynaObject, file = DataPath("wdyna.out")
        Assert.Equal({"ELCENTRO", "TAFT"}, dyna.GetWdynaoutWaveName(file))
        ' Each entry joins the X and Y displacement of one wave with a comma, in the same order as
        ' the wave names.
        Assert.Equal({"4.3,3.8", "4.9,4.1"}, dyna.GetWdynaoutDis(file))
        ' A wave name missing from the file yields an empty string, not an exception.
        Assert.Equal("", dyna.GetWaveDisp(file, "KOBE"))
        Dim average = dyna.GetAmplificationFactorXY_平均值_FloorName(file)
        Assert.Equal({"1", "2"}, average(0))
        ' The last argument compares to six decimal places, because the factor comes back as text
        ' and is parsed with CDbl.
        Assert.Equal(1.25, CDbl(dyna.GetAmplificationFactorXY_平均值(file)), 6)
        Assert.Equal(1.5, CDbl(dyna.GetAmplificationFactorXY_包络值(file)), 6)
    End Sub

    <Fact>
    Public Sub WpjGivesShearSpanRatiosPastMembersWithoutMoments()
        Dim wpj As New wpjObject(DataPath("wpj1.out"))
        ' get_wpjtxt loads the text before any Get query, and topWall repeats that order below.
        wpj.get_wpjtxt()
        Dim cid, clam, wid, wlam As New List(Of String)
        wpj.Get柱剪跨比(cid, clam)
        wpj.Get墙剪跨比(wid, wlam)
        ' Only member 2 is returned, so members without moments are skipped rather than given
        ' empty ratios.
        Assert.Equal({"2"}, cid)
        Assert.Equal({"1.6"}, clam)
        Assert.Equal({"0.1"}, wlam)
        Dim wallid, thick, length, wheight, aa As New List(Of String)
        wpj.Get墙厚高层高aa(wallid, thick, length, wheight, aa)
        Assert.Equal({"3", "200", "4.57", "3.3"}, {wallid.Single(), thick.Single(), length.Single(), wheight.Single()})
        Dim iid As New List(Of Integer), jid As New List(Of Integer)
        Assert.True(wpj.GetWallJTID(iid, jid))
        Assert.Equal({11, 12}, {iid.Single(), jid.Single()})
        Dim bid, crs As New List(Of String)
        wpj.Get连梁箍筋面积配筋率(bid, crs)
        Assert.Equal({"5", "0.025"}, {bid.Single(), crs.Single()})
        Dim top = TempPath(".out")
        ' Writes a one-floor file in code page 936 (GBK) with a floor header and a single wall
        ' line whose id is 4.
        File.WriteAllLines(top, {" 第 2 层  层高=3600", " N-WC=4 T*L=180*2 H=3600 Rcc=30"}, Encoding.GetEncoding(936))
        Dim topWall As New wpjObject(top)
        topWall.get_wpjtxt()
        ' Only wallid is cleared, since it is the only list asserted after the second call.
        wallid.Clear()
        Assert.True(topWall.Get墙厚高层高aa(wallid, thick, length, wheight, aa))
        Assert.Equal({"4"}, wallid)
    End Sub

    <Fact>
    Public Sub SuperstructureQuantitiesCountSubMembersAndSubtotals()
        ' The constructor takes the model folder, not a file, and FileExist reports whether the
        ' report is found inside it.
        Dim q As New 上部工程量Object(DataPath("model"))
        Assert.True(q.FileExist())
        Assert.Equal(2, q.get_FlrNumber())
        Assert.Equal({2}, q.get_小计RowIndex())
        Assert.Equal({1, 67, 20}, q.get_FlrNumberRowIndex()(0))
        Assert.False(New 上部工程量Object(DataPath("none")).FileExist())
    End Sub

    <Fact>
    Public Sub MidasBuildingReportGivesTablesAndValues()
        ' Blank lines end each table; every table starts at its heading line, followed by a
        ' column-header row.
        Dim text As New List(Of String) From {
            "结构总质量: 12345.6 t", "地下室层数: 1",
            "层间位移角 (EX)", "楼层  位移角", "2F  1/1520", "1F  1/2100", "",
            "剪重比 X", "楼层  剪重比", "2F  3.10", "1F  2.85", "",
            "质量参与系数", "振型  X  Y", "1  60.1  0.2", "2  92.5  91.8", ""}
        Dim midas As New bsmidasBuilding.MIDASBuildingOutObject
        Assert.Equal({"1/1520", "1/2100"}, midas.Get层间位移角(text, "EX"))
        ' There is no "(EY)" heading, so the result is empty rather than taken from the EX table.
        Assert.Empty(midas.Get层间位移角(text, "EY"))
        Assert.Equal({"3.10", "2.85"}, midas.Get剪重比X(text))
        ' The asserted values are the X and Y of the last mode row.
        Assert.Equal({"92.5", "91.8"}, midas.Get质量参与系数(text))
        Assert.Equal("12345.6", midas.Get结构质量(text))
        Assert.Equal(1, midas.Get地下室层数(text))
    End Sub

    <Fact>
    Public Sub CollectorFlattensAxialRatiosAndStartsEmptyLists()
        Dim dc As New DataCollector
        ' DGData runs before the lists are read, and they must start empty.
        dc.DGData()
        Assert.Empty(dc.Col_ZYB)
        Assert.Empty(dc.item)
        Dim rows As New List(Of List(Of String)) From {New List(Of String) From {"0.45", ""}, New List(Of String) From {"0.52"}}
        ' Rows are flattened in order and blank cells are dropped, so two rows give two values.
        Assert.Equal({"0.45", "0.52"}, dc.DealYJK_ZYB(rows))
    End Sub

    <Fact>
    Public Sub PeerWaveGivesStepHeaderAndAccelerations()
        Dim wave As New BS_PEER(DataPath("wave.AT2"))
        ' getDt, getWaveInfo and getAlist each fill a field, and they are called before dt,
        ' waveinfo and alist are read.
        wave.getDt()
        wave.getWaveInfo()
        wave.getAlist()
        Assert.Equal(0.02, CDbl(wave.dt), 9)
        Assert.Equal(3, CType(wave.waveinfo, List(Of String)).Count)
        Assert.Equal({0.01, 0.02, -0.015, 0.005, 0.0}, wave.alist)
        ' yjkwave writes one acceleration per line in six-digit exponent form, joined with vbCrLf.
        Assert.StartsWith("1.000000E-02" & vbCrLf & "2.000000E-02", wave.yjkwave())
    End Sub
End Class

' Each v02q job reads blocks that start at the lines holding its casename (the table heading) and
' end with that table, before the rows of later tables.
Partial Public Class YjkReportFolderTests
    <Fact>
    Public Sub V02qOverturningMomentsStartAtTheirTable()
        Dim v02q As New v02qObject(DataPath("model", "model.yjk"))
        Dim fx, fy, dx, dy, nx, ny As New List(Of String)
        v02q.get_OverturnM(fx, fy, dx, dy, nx, ny)
        ' Floors come top first, and fx, fy, dx and dy follow that order.
        Assert.Equal({"3", "2", "1"}, nx)
        Assert.Equal({"1.100E+03", "2.100E+03", "5.100E+03"}, fx)
        Assert.Equal({"1.200E+03", "2.200E+03", "5.200E+03"}, fy)
        ' Floor 3 has no 地震 columns: empty entries keep the lists aligned.
        Assert.Equal({"", "1.800E+03", "4.800E+03"}, dx)
        Assert.Equal({"", "1.900E+03", "4.900E+03"}, dy)
        ' X and Y floor lists come from separate blocks but must match.
        Assert.Equal(nx, ny)
    End Sub

    <Fact>
    Public Sub V02qColumnShearsStartAtTheirTable()
        Dim v02q As New v02qObject(DataPath("model", "model.yjk"))
        Dim vx, vy, nx, ny As New List(Of String)
        v02q.get_V(vx, vy, nx, ny)
        Assert.Equal({"2", "1"}, nx)
        Assert.Equal({"1.200E+02", "2.300E+02"}, vx)
        Assert.Equal({"1.100E+02", "2.100E+02"}, vy)
        Assert.Equal(nx, ny)
    End Sub

    <Fact>
    Public Sub V02qStoreyForcesAndShearsComeOnePerBlock()
        Dim v02q As New v02qObject(DataPath("model", "model.yjk"))
        Dim vx, vy, fx, fy As New List(Of List(Of String))
        v02q.get_FlrV(vx, vy, fx, fy)
        ' Assert.Single both checks that exactly one block was read and returns its list.
        Assert.Equal({"8.000E+02", "1.600E+03"}, Assert.Single(vx))
        Assert.Equal({"7.000E+02", "1.500E+03"}, Assert.Single(vy))
        ' In this fixture the forces are the differences of successive shears: 1600 − 800 = 800
        ' for X, and 1500 − 700 = 800 for Y.
        Assert.Equal({"8.000E+02", "8.000E+02"}, Assert.Single(fx))
        Assert.Equal({"7.000E+02", "8.000E+02"}, Assert.Single(fy))
    End Sub
End Class
