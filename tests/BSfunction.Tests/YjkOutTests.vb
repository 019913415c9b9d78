Imports System.IO
Imports System.Text
Imports Xunit
Imports yjk_out

''' <summary>
''' Writes small report files into a fresh folder for one test and removes it afterwards.
''' </summary>
Public Class ReportFolder
    Implements IDisposable
    Public ReadOnly Path As String = IO.Path.Combine(IO.Path.GetTempPath(), "bsf-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Path)
    End Sub

    ''' <summary>
    ''' Writes lines (joined by CRLF, as YJK writes them) to name in the folder.
    ''' </summary>
    Public Function Write(name As String, encoding As Encoding, ParamArray lines As String()) As String
        Dim file = IO.Path.Combine(Path, name)
        Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, String.Join(vbCrLf, lines) & vbCrLf, encoding)
        Return file
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Path, True)
    End Sub
End Class

''' <summary>
''' The readers of the reports in a model's folder (wmass.out, WDISP.OUT, REVIEW\v02q.out), made from
''' a model path in that folder.
''' </summary>
Public Class YjkReportFolderTests
    Private Shared ReadOnly Gbk As Encoding = Encoding.GetEncoding(936)

    <Fact>
    Public Sub WmassGivesPeriodsDefenceLinesAndFloorMasses()
        Using f As New ReportFolder
            f.Write("wmass.out", Gbk, " 结构中框架为二道地震防线", " X方向的基本周期:   1.2345", " Y方向的基本周期:   1.0876",
                    " The total mass and material quantity for the 1 Floor", " 第 1 层   1250.5吨",
                    " The total mass and material quantity for the 2 Floor", " 第 2 层   1180.0吨")
            Dim wmass As New wmassObject(Path.Combine(f.Path, "model.yjk"))
            Dim xp As String = "", yp As String = "", frame As String = "", steel As String = "", wall As String = ""
            wmass.get_Periodic(xp, yp)
            wmass.get_KZDJ(frame, steel, wall)
            Dim floors As New List(Of String), masses As New List(Of String)
            wmass.get_MassperFloor(floors, masses)
            Assert.Equal({"1.2345", "1.0876", "二", ""}, {xp, yp, frame, steel})
            Assert.Equal({"1250.5", "1180.0"}, masses)
        End Using
    End Sub

    <Fact>
    Public Sub WmassGivesTheTotalMassAndTheShearCoefficientsOfTheTowers()
        Using f As New ReportFolder
            f.Write("wmass.out", Gbk, " AND SHOW:分塔刚心", " 1 地震剪力系数为 0.032 0.028   地震剪力系数为 0.050", " 水平地震作用(向+X)   0.85   1.25", " 风荷载作用(向+Y)   0.91   3.40",
                    " The total mass and material quantity for the 1 Floor", " 总质量(不包括地下室层数)2430.5吨")
            Dim wmass As New wmassObject(Path.Combine(f.Path, "model.yjk"))
            Dim mass As String = ""
            wmass.get_MassAll(mass)
            Dim x As New List(Of Double), y As New List(Of Double)
            wmass.get_RatX1(x, y)
            Assert.Equal("2430.5", mass)
            Assert.Equal({0.032, 0.028}, {x.Single(), y.Single()})
            Dim sx As String = "", sy As String = "", wx As String = "", wy As String = ""
            wmass.get_MrMovRatio(sx, sy, wx, wy)
            Assert.Equal({"1.25", "3.40"}, {sx, wy})
        End Using
        Using f As New ReportFolder
            f.Write("wmass.out", Gbk, " I SHOW:分塔刚心、131.1-4条要求及小塔楼地震剪力系数放大系数  1.00", " 1 地震剪力系数为 0.041 0.036   地震剪力系数为 0.050")
            Dim x As New List(Of Double), y As New List(Of Double)
            Call New wmassObject(Path.Combine(f.Path, "model.yjk")).get_RatX1(x, y)
            Assert.Equal({0.041, 0.036}, {x.Single(), y.Single()})
        End Using
    End Sub

    <Fact>
    Public Sub IsPassLooksBesideTheModelPath()
        Using f As New ReportFolder, other As New ReportFolder
            f.Write("WDISP.OUT", Gbk, "PM2.5")
            Dim wdisp As New wdispObject(f.Path)
            Assert.True(wdisp.IsPass(Path.Combine(f.Path, "model.yjk")))
            Assert.False(wdisp.IsPass(Path.Combine(other.Path, "model.yjk")))
        End Using
    End Sub

    <Fact>
    Public Sub WdispGivesHeightsAndDriftsOfAPm25Table()
        Using f As New ReportFolder
            f.Write("WDISP.OUT", Gbk, "PM2.5 楼层位移", "1.00  3.0Μ/1 2.50 0.80 1.20 ", "2.00  6.0Μ/2 4.10 0.60 0.90 ")
            Dim flr, height, maxdis, drift, maxflrdis As New List(Of String)
            Call New wdispObject(Path.Combine(f.Path, "model.yjk")).get_Disp("", flr, height, maxdis, drift, maxflrdis)
            Assert.Equal({"3.0", "6.0"}, height)
            Assert.Equal({"0.80", "0.60"}, drift)
        End Using
    End Sub

    <Fact>
    Public Sub ReadersLoadTheReportsBesideTheModelTheyAreMadeFrom()
        Using f As New ReportFolder
            f.Write("wmass.out", Gbk, " 考虑扭转藕联时的计算振型个数:15 ")
            f.Write("WDISP.OUT", Gbk, "PM2.5 楼层位移", "1.00  3.0Μ/1 2.50 0.80 1.20 ")
            f.Write("REVIEW/v02q.out", Gbk, " 框架柱风倾覆力矩百分比", "    1     1   2.0E+02   1.0E+03   3.0E+02   1.0E+03")
            Dim model = Path.Combine(f.Path, "model.yjk")
            Dim wmass As New wmassObject(model)
            Assert.True(wmass.IsPass(model))
            Assert.Equal("15", wmass.get_DXSnumber())
            Dim flr, height, maxdis, drift, maxflrdis As New List(Of String)
            Call New wdispObject(model).get_Disp("", flr, height, maxdis, drift, maxflrdis)
            Assert.Equal({"3.0"}, height)
            Dim vflr, cmx, tmx, rx, cmy, tmy, ry As New List(Of String)
            Call New v02qObject(model).Get柱风倾覆力矩占比(vflr, cmx, tmx, rx, cmy, tmy, ry)
            Assert.Equal({"20", "30"}, {rx.Single(), ry.Single()})
        End Using
    End Sub

    <Fact>
    Public Sub StructureFeatureNeedsTheYjkRegistrationState()
        Using f As New ReportFolder
            f.Write("wmass.out", Gbk, " 结构特性数据")
            Assert.Throws(Of NotSupportedException)(Function() New wmassObject(Path.Combine(f.Path, "model.yjk")).get_JGTX())
        End Using
    End Sub
End Class

Public Class YjkReportFileTests
    <Fact>
    Public Sub WzqGivesMassParticipationAndIsPassWithItsReport()
        Using f As New ReportFolder
            f.Write("model.OUT/wzq.out", Encoding.GetEncoding(936), "  有效质量系数 (98.52%) X 方向", "  有效质量系数 (97.10%) Y 方向", "  -", "  -", "  振型号  周期")
            Dim wzq As New wzqObject(Path.Combine(f.Path, "model"))
            wzq.get_wzqtxt()
            Dim x As String = "", y As String = ""
            wzq.get_MassPaticipateInfo(x, y)
            Assert.Equal({"98.52", "97.10"}, {x, y})
            Assert.True(wzq.IsPass(Path.Combine(f.Path, "model")))
            Assert.False(wzq.IsPass(Path.Combine(f.Path, "other")))
        End Using
    End Sub

    <Fact>
    Public Sub WzqShearCapacityRatioTablesLieBetweenTheirHeadings()
        Using f As New ReportFolder
            f.Write("model.OUT/wzq.out", Encoding.GetEncoding(936), "  指定X-Z平面内的楼层最小抗剪承载力比", "  层号", "  -", "  1 X-Z 0.95", "  2 X-Z 0.88", "  指定X-Z平面内的楼层最小抗剪承载力比",
                    "  指定Y-Z平面内的楼层最小抗剪承载力比", "  层号", "  -", "  1 Y-Z 0.91", "  指定Y-Z平面内的楼层最小抗剪承载力比")
            Dim wzq As New wzqObject(Path.Combine(f.Path, "model"))
            wzq.get_wzqtxt()
            Dim flr, jzb, dzjl, m, df, yflr As List(Of String)
            wzq.get_JZB_X(flr, jzb, dzjl, m, df)
            wzq.get_JZB_Y(yflr, jzb, dzjl, m, df)
            Assert.Equal({"  1 X-Z 0.95", "  2 X-Z 0.88"}, flr.Take(2))
            Assert.Equal("  1 Y-Z 0.91", yflr(0))
        End Using
    End Sub

    <Fact>
    Public Sub NoRatioBelowTheLimitCountsNone()
        Dim result = New wzqObject("model").get_JZB_不满足数量(New List(Of Double) From {0.95, 0.88}, 0.8)
        Assert.Equal(0, result.ct)
        Assert.Null(result.minjzbcomponent)
    End Sub

    <Fact>
    Public Sub WwnlGivesWallShearStandardValuesAsMinMax()
        Using f As New ReportFolder
            Dim file = f.Write("wwnl.out", Encoding.ASCII, "Data= ShearForce", "Joint=7", "  QX QY",
                               "MAX= DL= 12.34 5.6", "t=002", "t=001 x 1.11 2.22 3.33 4.44", "t=002 x 1.51 2.52 3.53 4.54",
                               "MIN= DL= -8.76 -1.2", "t=001", "t=001 x -1.61 -2.62 -3.63 -4.64", "t=002 x -1.01 -2.02 -3.03 -4.04", "OUTPUT-END")
            Dim dl, ll, ex, ey As New List(Of String)
            Call New wwnlObject(file).Get墙内力V标准值(New List(Of String), dl, ll, ex, ey)
            Assert.Equal({"-8.8,12.3", "-1.6,1.5", "-3.6,3.5", "-4.6,4.5"}, {dl.Single(), ll.Single(), ex.Single(), ey.Single()})
        End Using
    End Sub

    <Fact>
    Public Sub WwnlColumnsSkipOtherLinesAndWallMomentsKeepTheSeismicMinimum()
        Using f As New ReportFolder
            Dim file = f.Write("wwnl.out", Encoding.GetEncoding(936), "Data= AxialForce", "  N-C=1", "OUTPUT-END", "内力组合控制值/步,定义号:  1", "Joint=7", "  M",
                               "MAX= N/M= 9/12.5", "t=2", "t=1 a 1 1.1 2 2.2 3 4", "t=2 a 5 1.3 6 2.6 7 8",
                               "MIN= N/M= -80/-9.5", "t=1", "t=1 a -1 -1.2 -2 -2.4", "t=2 a -1 -1.0 -2 -2.0", "Joint=8", "  M",
                               "MAX= N/M= 10/7.5", "t=2", "t=1 a 1 0.7 2 1.5 3 4", "t=2 a 4 0.9 5 1.8 7 8",
                               "MIN= N/M= -70/-6.5", "t=1", "t=1 a -1 -1.1 -2 -2.1", "t=2 a -1 -1.0 -2 -2.0", "OUTPUT-END")
            Dim wwnl As New wwnlObject(file)
            Dim dl, ll, ex, ey As New List(Of String)
            wwnl.Get柱内力标准值(New List(Of String) From {"7"}, dl, ll, ex, ey)
            Assert.Empty(dl)
            Dim ee As New List(Of String)
            wwnl.Get墙内力M标准值(New List(Of String), dl, ll, ee)
            Assert.Equal({"12.5,-9.5", "7.5,-6.5"}, dl)
            Assert.Equal({"1.3,-1.2", "0.9,-1.1"}, ll)
            Assert.Equal({"2.6,-2.4", "1.8,-2.1"}, ee)
            ' The wall N keeps the larger N of the two joints, 10 over 9.
            dl.Clear()
            wwnl.Get墙内力N标准值(New List(Of String), dl, New List(Of String), New List(Of String))
            Assert.StartsWith("N:1.00E+01,", dl.Single())
        End Using
    End Sub

    <Fact>
    Public Sub WbmbGivesRebarRatioOfTheRequestedBoundaryColumns()
        Using f As New ReportFolder
            Dim file = f.Write("wbmb.out", Encoding.ASCII, "Atotl=1200 mm2", "Area= No=12  Ang= 0  B= 200  H= 400",
                               "Atotl=900 mm2", "Area= No=14  Ang= 0  B= 200  H= 300")
            Dim ratios As New List(Of String)
            Call New wbmbObject(file).Get暗柱配筋率(New List(Of String) From {"12"}, ratios)
            Assert.Equal({"1.5"}, ratios)
        End Using
    End Sub

    <Fact>
    Public Sub DynaSpecGivesTheTotalSeismicActionOfTheFirstLine()
        Using f As New ReportFolder
            Dim file = f.Write("wdyna_spec.out", Encoding.GetEncoding(936), " 地震作用统计  XX方向总的地震作用取值: 2450.6", " 其余")
            Assert.Equal(" 2450.6", New DynaObject().ReadDynaSpec(file, ""))
        End Using
    End Sub

    <Fact>
    Public Sub FoundationQuantitiesGoToTheDatabase()
        Using f As New ReportFolder
            f.Write("model.OUT/基础工程量.TXT", Encoding.GetEncoding(936), "   汇总信息", "全部底板(不含局部放大) 包含的承台混凝土体积为 :", "  356.8", "",
                    "全部承台钢筋重量 =", "12.5", "全部承台钢筋重量 =", "3.25", "汇总信息", "全部承台钢筋重量 =", "100")
            sqlite_helper.dbpath = Path.Combine(f.Path, "figures.db3")
            Dim q As New 基础工程量Object(Path.Combine(f.Path, "model"))
            q.get_outtext_all()
            Call q.GetBaseConcAndRebar(Path.Combine(f.Path, "model.yjk"), New Sunny.UI.UICheckBox With {.Checked = True}, New Sunny.UI.UICheckBox With {.Checked = True})
            Using conn As New Data.SQLite.SQLiteConnection("Data Source=" & sqlite_helper.dbpath)
                conn.Open()
                Using cmd As New Data.SQLite.SQLiteCommand("SELECT 全部基础混凝土体积, 全部承台钢筋重量 FROM Umodel WHERE 资料名称 = 'model'", conn)
                    Using r = cmd.ExecuteReader()
                        Assert.True(r.Read())
                        Assert.Equal({"356.8立方", "15.75t"}, {r.GetString(0), r.GetString(1)})
                    End Using
                End Using
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DataFillPutsTheFillAtFloorsMissingFromTheData()
        Dim data = New gengeralFunc().DataFill(New List(Of String) From {"a", "c"}, New List(Of String) From {"1", "3"}, New List(Of String) From {"1", "2", "3"}, "-")
        Assert.Equal({"a", "-", "c"}, data)
    End Sub

    <Fact>
    Public Sub ConcreteGradesGiveTheCodeDesignStrengthAndBetaC()
        Dim g As New gengeralFunc
        Assert.Equal({27.5, 35.9, 0.8, 1.0}, {g.conc2Fc("C60"), g.conc2Fc("C80"), g.concbetac("C80"), g.concbetac("C50")})
    End Sub

    <Fact>
    Public Sub PaddingAListCountsOnFromItsMaximum()
        Dim padded = New gengeralFunc().补齐列表(New List(Of String) From {"2", "5", "3"}, 2)
        Assert.Equal({"5", "6", "7", "2", "5", "3"}, padded)
    End Sub
End Class
