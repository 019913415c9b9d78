' Exercises the bsetabs wrappers against ETABSv1.cSapModel objects that have opened a tabular
' model file. ModelFile writes that file, turning the space-separated fields of each line into
' tab-separated ones. Each test writes only the tables its wrapper reads, opens them, makes one or
' two wrapper calls and compares the outputs with values traced by hand from those tables. Opened
' builds a fresh CSI.Model for every call, so no test sees another test's tables.
Imports bsetabs
Imports Sunny.UI
Imports Xunit

''' <summary>
''' The ETABS wrappers over a model of the ETABS stand-in, opened from a model file.
''' </summary>
Public Class BsetabsTests
    ''' <summary>
    ''' Fails the test at once if OpenFile returns anything but 0, so a bad table file is reported
    ''' here and not as a wrong result from the wrapper.
    ''' </summary>
    Private Shared Function Opened(text As String) As ETABSv1.cSapModel
        Dim etabs As New ETABSv1.cSapModel(New CSI.Model())
        Assert.Equal(0, etabs.File.OpenFile(ModelFile(text)))
        Return etabs
    End Function

    <Fact>
    Public Sub StoriesAreSortedByElevationWithTheirBottoms()
        ' The rows are given out of elevation order so the sort is visible. The expected bottoms
        ' 0, 3.5 and 7 for F1, F2 and F3 equal each story's elevation minus its height (3.5−3.5,
        ' 7−3.5, 10−3).
        Dim etabs = Opened("
            [Stories]
            Name Elevation Height
            F2 7 3.5
            F1 3.5 3.5
            F3 10 3")
        Dim names As List(Of String) = Nothing, elevations As List(Of Double) = Nothing, bottoms As List(Of Double) = Nothing
        Call New Story(etabs).SortedStory(names, elevations, bottoms)
        Assert.Equal({"F1", "F2", "F3"}, names)
        Assert.Equal({0.0, 3.5, 7.0}, bottoms)
    End Sub

    <Fact>
    Public Sub FnaCasesDefinedAreNonlinearHistoryCases()
        ' An empty file leaves no other cases, so getHistorycase2 can return FNA1 alone only if it
        ' is the case FNACase just defined.
        Dim etabs = Opened("")
        ' Every argument is a parallel list with one entry per case; here there is a single case,
        ' FNA1.
        Call New DataBaseTable(etabs).FNACase({"FNA1"}.ToList, {"Accel"}.ToList, {"U1"}.ToList, {"TH1"}.ToList, {"9.8"}.ToList,
                                              {"1"}.ToList, {"0"}.ToList, {"MODAL"}.ToList, {"1000"}.ToList, {"0.02"}.ToList)
        Assert.Equal({"FNA1"}, New Load(etabs).getHistorycase2())
    End Sub

    <Fact>
    Public Sub HingeStatesOfOneCaseComeFromTheirBracketedTable()
        ' The table name itself holds brackets; ModelFile keeps any line starting with [ whole, so
        ' the full name reaches the file.
        Dim etabs = Opened("
            [Hinge Results - 09 - States-[10-Plastic Rotation]]
            OutputCase Story FrameWall UniqueName StepType Hinge HingeState HingeStatus
            EX F1 B1 12 Max H1 C->D Collapse
            DEAD F1 B1 12 Max H1 A->B Elastic")
        Dim story, frame, unique, steps, hinge, state, status As New List(Of String)
        Call New DataBaseTable(etabs).getHingeState("EX", story, frame, unique, steps, hinge, state, status)
        ' Single fails if the DEAD row also came back, so this checks the case filter as well as
        ' the values.
        Assert.Equal({"B1", "C->D"}, {frame.Single(), state.Single()})
    End Sub

    <Fact>
    Public Sub StoryForcesOfOneCaseComeFromTheDisplayTable()
        ' The DEAD row comes first and must be skipped; the EX rows are expected in table order,
        ' F2 before F1, not sorted by story.
        Dim etabs = Opened("
            [Story Forces]
            OutputCase Story StepType P VX VY T MX MY
            DEAD F2 Max 100 0 0 0 0 0
            EX F2 Max 0 40 5 0 0 0
            EX F1 Max 0 90 8 0 0 0")
        Dim story, steps, p, vx, vy, t, mx, my As New List(Of String)
        Call New DataBaseTable(etabs).GetStoryForce("EX", story, steps, p, vx, vy, t, mx, my, CaseType:=4)
        Assert.Equal({"F2", "F1"}, story)
        Assert.Equal({"40", "90"}, vx)
    End Sub

    <Fact>
    Public Sub SectionCutForcesAreTheLargestInMagnitudePerCut()
        ' Worked: S1 has F1 values of 10 and −25, so −25 is expected with its sign, and F2 values
        ' of −3 and 2 give −3; S2 has a single step, 7 and 1.
        Dim etabs = Opened("
            [Load Cases]
            Name Type
            TH1 LinearHistory

            [Results SectionCut]
            SCut LoadCase StepType StepNum F1 F2
            S1 TH1 Step 1 10 -3
            S1 TH1 Step 2 -25 2
            S2 TH1 Step 1 7 1")
        Dim fx, fy As New List(Of Double)
        Call New POST(etabs).get_FloorForce_His1("TH1", {"S1", "S2"}.ToList, fx, fy)
        Assert.Equal({-25.0, 7.0}, fx)
        Assert.Equal({-3.0, 1.0}, fy)
    End Sub

    <Fact>
    Public Sub LinkPeaksAreTheLargestInMagnitude()
        ' The expected peaks combine per-component peaks taken from different steps: √(6²+8²) = 10
        ' from V2 of step 1 and V3 of step 2, and √(0.003²+0.004²) = 0.005 from the deformations.
        Dim etabs = Opened("
            [Load Cases]
            Name Type
            TH1 LinearHistory

            [Results LinkForce]
            Obj Elm PointElm LoadCase StepType StepNum P V2 V3
            L1 L1 1 TH1 Step 1 0 6 0
            L1 L1 1 TH1 Step 2 0 2 8

            [Results LinkDeformation]
            Obj Elm LoadCase StepType StepNum U1 U2 U3
            L1 L1 TH1 Step 1 0 0.003 0
            L1 L1 TH1 Step 2 0 -0.001 0.004")
        Dim fmax, dismax As Double, dir As String = ""
        Call New POST(etabs).get_Link_FandDis_HistoryCase_U2U3("TH1", "L1", fmax, dismax, dir)
        Assert.Equal(10.0, fmax, 9)
        Assert.Equal(0.005, dismax, 9)
    End Sub

    <Fact>
    Public Sub DamperDirectionsAreTheLinkDegreesOfFreedom()
        ' DOF1 and DOF2 are flagged 1 and DOF3 is 0, so the expected string joins the flagged
        ' numbers: 1,2.
        Dim etabs = Opened("
            [Link Properties]
            Name DOF1 DOF2 DOF3
            VD1 1 1 0")
        Assert.Equal("1,2", New Prop(etabs).get_LinkDamperExponetial_direction("VD1"))
    End Sub

    <Fact>
    Public Sub FinishedCasesFillTheComboBox()
        ' Only the rows with Status 4 are expected, in table order, so TH1 with Status 1 is left
        ' out.
        Dim etabs = Opened("
            [Load Cases]
            Name Type Status
            DEAD LinearStatic 4
            TH1 LinearHistory 1
            TH2 LinearHistory 4")
        Using cb As New UIComboBox
            Call New PackFunc(etabs).AllFinishedCase_Combobox(cb)
            Assert.Equal({"DEAD", "TH2"}, cb.Items.Cast(Of String))
        End Using
    End Sub

    Private Const Frames As String = "
        [Point Objects]
        Name X Y Z
        1 0 0 0
        2 0 0 3
        3 4 0 3
        4 4 0 0
        5 2 0 1.5

        [Frame Objects]
        Name Point1 Point2
        C1 1 2
        B1 2 3

        [Area Objects]
        Name Points Property
        W1 1;4;3;2 WALL200

        [Area Sections]
        Name Material Thickness
        WALL200 C30 0.2"

    <Fact>
    Public Sub SubstructureQueriesReadTheAttachedModel()
        ' Attaches through linkETABS instead of Opened, then opens the file itself.
        Dim etabs As ETABSv1.cSapModel = New General().linkETABS()
        Assert.Equal(0, etabs.File.OpenFile(ModelFile(Frames)))
        Dim frame As New Frame(etabs)
        Assert.Equal({"C1", "B1"}, frame.get_AllFrame())
        Assert.Equal({4.0, 0.0}, {frame.get_FrameLength("B1"), frame.getBeamDirection("B1")})
        ' B1's ends are (0,0,3) and (4,0,3); only Y2's pair, 4,0,3 and 0,0,3, matches them (in
        ' reverse), while both of Y1's have y = 100.
        Assert.Equal("Y2", frame.Map_Coord_between_YJK_and_ETABS("B1", {"Y1", "Y2"}.ToList, {"0,100,3", "4,0,3"}.ToList, {"4,100,3", "0,0,3"}.ToList))
        Dim width, height, thick As Double, mat As String = ""
        Dim area As New Area(etabs)
        area.get_Area_LandW("W1", width, height)
        area.get_AreaThick("W1", thick, mat)
        Assert.Equal({4.0, 3.0, 0.2}, {width, height, thick})
        Dim point As New Point(etabs)
        ' The segment from (0,0,0) to (0,0,3) is C1's line at x = 0, so point 5 at (2,0,1.5) is
        ' off it while lying in W1.
        Assert.Equal({True, False}, {point.Point_is_on_Area("W1", "5"), point.Point_is_on_Line2("0", "0", "0", "0", "0", "3", "5", 0.001)})
    End Sub

    <Fact>
    Public Sub SubstructureWallsAreBuiltUpToTheFrameAbove()
        Dim etabs = Opened(Frames)
        Dim link As New Link(etabs)
        link.GenWallLinkByPointFrame("B1", "1", "4", 2, 0.5, 1, "WALL200", "D1", setAngle:=True)
        Dim areas As List(Of String) = New Area(etabs).GetAllArea()
        Dim width, height As Double
        ' W1 from the file is expected first, so the new wall is read as areas(1); the file
        ' defines no links, so the new link is links(0).
        Call New Area(etabs).get_Area_LandW(areas(1), width, height)
        Assert.Equal({2.0, 2.5}, {width, height})
        Dim n As Integer, links() As String = Nothing
        etabs.LinkObj.GetNameList(n, links)
        Assert.Equal({2.0, 0.0, 2.75}, link.CenterPoint(links(0)))
        Assert.True(link.Link_is_linkto_Area(links(0), areas(1)))
    End Sub
End Class
