' Tests the CalreVik SAP2000 wrappers. Most tests call Linked, which attaches through
' General.linkSAP2k and reopens the Model tables, so each test starts from the file's contents
' even though other tests add links, walls, braces or materials to the same running model. xUnit
' runs the tests of one class one after another, so no two tests use the model at once. The Hinge
' tests instead fill 24 column lists by hand and need no model, and FilterGDName works on a plain
' array.
Imports CalreVik
Imports Sunny.UI
Imports Xunit

''' <summary>
''' The SAP2000 wrappers, attached through linkSAP2k to the SAP2000 stand-in's running model.
''' One class, so that its tests take the running model in turn.
''' </summary>
Public Class CalreVikTests
    ''' <summary>
    ''' Geometry: C1 stands at the origin from z 0 to 3. B1 (0,0,3)→(4,0,3) and B0 (0,0,0)→(4,0,0)
    ''' run along X, and B2 (0,4,3)→(0,0,3) runs along Y. W1 is a 4 by 3 wall in the y = 0 plane,
    ''' and L1 joins (0,0,0) to (4,0,3). Point 5 at (2,0,1.5) is both W1's centre and L1's midpoint.
    ''' </summary>
    Private Const Model As String = "
        [Point Objects]
        Name X Y Z
        1 0 0 0
        2 0 0 3
        3 4 0 3
        4 4 0 0
        5 2 0 1.5
        6 0 4 3

        [Frame Objects]
        Name Point1 Point2 Section
        C1 1 2 COL
        B1 2 3 BEAM
        B0 1 4 BEAM
        B2 6 2 BEAM

        [Area Objects]
        Name Points Property
        W1 1;4;3;2 WALL200

        [Area Sections]
        Name ShellType Material Thickness
        WALL200 1 C30 0.2

        [Link Objects]
        Name Point1 Point2 Property
        L1 1 3 D1

        [Link Properties]
        Name Type A1 U1 TransTLength K1
        D1 1 2 300 0.6 50000

        [Load Cases]
        Name Type Status
        THX1 LinearHistory 4
        DEAD LinearStatic 1

        [Functions]
        Name
        THX1
        THX001

        [Selection]
        ObjectType Name
        1 5
        2 B1
        5 W1
        7 L1

        [Results LinkDeformation]
        Obj Elm LoadCase StepType StepNum U1 U2 U3
        L1 L1 THX1 Step 1 0 0.006 0.008
        L1 L1 THX1 Step 2 0 0.003 0.004

        [Results LinkForce]
        Obj Elm PointElm LoadCase StepType StepNum P V2 V3
        L1 L1 1 THX1 Step 1 0 3 4
        L1 L1 1 THX1 Step 2 0 1 1

        [Results Hinge]
        Obj Dist AssignHinge GenHinge LoadCase StepType StepNum U2State
        B1 0 H1 H1-1 THX1 Max 0 -3
        B1 4 H2 H2-1 THX1 Max 0 2
        B1 4 H2 H2-1 THX1 Min 0 0
        "

    Private Function Linked() As SAP2000v1.cSapModel
        Dim sap = New General().linkSAP2k()
        Assert.Equal(0, sap.File.OpenFile(ModelFile(Model)))
        Return sap
    End Function

    <Fact>
    Public Sub LinkSap2kGivesTheOpenModelForFrameQueries()
        Dim sap = Linked()
        Dim frame As New Frame(sap)
        Assert.Equal(3.0, frame.get_FrameLength("C1"))
        ' Each kind's selection holds only the selected objects of that kind.
        Assert.Equal({"B1", "L1", "W1", "5"}, {frame.get_SelectedFrame(), CType(New Link(sap).get_SelectedLink(), List(Of String)), New Area(sap).get_SelectedArea(), New Point(sap).get_SelectedPoint()}.Select(Function(l) l.Single()))
        ' The vertical C1 is expected as type 2, and the horizontal B1 and B2 as type 1.
        Assert.Equal({2, 1, 1}, {frame.getFrameType("C1"), frame.getFrameType("B1"), frame.getFrameType("B2")})
    End Sub

    <Fact>
    Public Sub LinkPeaksAreResultantsOfTheStoredSteps()
        Dim fmax, dismax As Double
        Dim links As New POST(Linked())
        ' Worked: the force resultants are √(3²+4²) = 5 and √(1²+1²) ≈ 1.41, and the deformation
        ' resultants √(0.006²+0.008²) = 0.01 and 0.005, so step 1 gives both peaks.
        links.get_Link_FandDis_HistoryCase_U2("THX1", "L1", fmax, dismax)
        Assert.Equal(5.0, fmax, 9)
        Assert.Equal(0.01, dismax, 9)
        ' With U3 alone, the peaks are step 1's V3 of 4 and U3 of 0.008.
        links.get_Link_FandDis_HistoryCase_U3("THX1", "L1", fmax, dismax)
        Assert.Equal({4.0, 0.008}, {fmax, dismax})
    End Sub

    <Fact>
    Public Sub PeakDisplacementsAreThoseOfThePointNamed()
        Dim disx As List(Of Double) = Nothing, disy As List(Of Double) = Nothing
        ' Three parallel one-entry lists; only the third holds a point name that exists in the
        ' file, P4.
        Dim points As New List(Of List(Of String)) From {New List(Of String) From {"1"}, New List(Of String) From {"0.004"}, New List(Of String) From {"P4"}}
        Dim sap = New General().linkSAP2k()
        Assert.Equal(0, sap.File.OpenFile(ModelFile("
            [Point Objects]
            Name X Y Z
            P4 4 0 0

            [Load Cases]
            Name Type Status
            THX1 LinearHistory 4

            [Results JointDispl]
            Obj Elm LoadCase StepType StepNum U1 U2
            P4 P4 THX1 Step 1 0.012 -0.003
            P4 P4 THX1 Step 2 -0.02 0.005")))
        ' U1 runs 0.012 then −0.02, and the expected value is 0.012, the largest signed value
        ' rather than the largest magnitude; U2 gives 0.005 the same way.
        Call New POST(sap).get_PointDisplace_His_ByCase(points, disx, disy, "THX1")
        Assert.Equal({0.012, 0.005}, {disx.Single(), disy.Single()})
    End Sub

    <Fact>
    Public Sub GroupNamesComeBackFiltered()
        Dim n As Integer, names = {"GD1", "THX001", "GD2", "ALL"}
        ' ALL is expected to be dropped and THX001 moved to the front, with GD1 and GD2 after it
        ' in their order; the count comes back as 3.
        Call New General().FilterGDName(n, names)
        Assert.Equal(3, n)
        Assert.Equal({"THX001", "GD1", "GD2"}, names)
    End Sub

    <Fact>
    Public Sub WenStiffnessIsYieldOverK1()
        Dim ke As Double, prop As String = ""
        ' D1 is found through L1's Property column in the Link Objects table.
        Assert.True(New Prop(Linked()).get_WEN_Ke("L1", ke, prop))
        Assert.Equal(0.02, ke, 9)
        Assert.Equal("D1", prop)
    End Sub

    <Fact>
    Public Sub HingeStatesAreDescribed()
        Dim frame, cases, assign, gen, state, status As New List(Of String)
        ' The U2State values −3, 2 and 0 come back as states without their sign, and the value 0
        ' gets an empty status.
        Call New BS_SAP_DATAtable(Linked()).getHingeState("THX1", frame, cases, assign, gen, state, status)
        Assert.Equal({"3", "2", "0"}, state)
        Assert.Equal({"the point reached the B value for the hinge ", "the point reached the A value for the hinge ", ""}, status)
    End Sub

    <Fact>
    Public Sub MaxStatesAreTheSecondOfEachPair()
        Dim hinge As New Hinge(Enumerable.Range(0, 24).Select(Function(i) New List(Of String)).ToList())
        Dim states As List(Of List(Of List(Of String))) = Nothing, statuses As List(Of List(Of List(Of String))) = Nothing
        Dim hinges As List(Of List(Of String)) = Nothing
        Dim frames As New List(Of String)
        ' Worked: states are read in pairs, (1,3) and (2,4), and the unpaired 5 is dropped. The
        ' max lists take the second of each pair, 3 and 4, with statuses b and d, and the full
        ' second pair c,d sits at statuses(0)(1).
        hinge.DealMaxMinData(New List(Of List(Of String)) From {New List(Of String) From {"F1"}},
                             New List(Of List(Of String)) From {New List(Of String) From {"H1"}},
                             New List(Of List(Of String)) From {New List(Of String) From {"1", "3", "2", "4", "5"}},
                             New List(Of List(Of String)) From {New List(Of String) From {"a", "b", "c", "d", "e"}},
                             states, statuses, hinges, frames)
        Assert.Equal({"3", "4"}, hinge.hingeStateList)
        Assert.Equal({"b", "d"}, hinge.hingeStatusList)
        Assert.Equal({"c", "d"}, statuses(0)(1))
        Assert.Equal({"F1"}, frames)
    End Sub

    <Fact>
    Public Sub FrameAndAreaGeometryComesFromTheirPoints()
        Dim sap = Linked()
        Dim frame As New Frame(sap)
        ' B2 runs along Y, so its expected direction is 90.
        Assert.Equal(90.0, frame.getBeamDirection("B2"))
        ' B1 and B0 both run along X, while C1 is vertical.
        Assert.Equal({True, False}, {frame.isParallel("B1", "B0"), frame.isParallel("B1", "C1")})
        Dim area As New Area(sap)
        Dim width, height, thick As Double, mat As String = ""
        area.get_Area_LandW("W1", width, height)
        area.get_AreaThick("W1", thick, mat)
        Assert.Equal({4.0, 3.0, 0.2}, {width, height, thick})
        Assert.Equal("C30", mat)
        ' Edge 3 closes W1's loop 1;4;3;2, running from its last point back to the first.
        Assert.Equal({"2", "1"}, area.get_Edges("W1")(3))
        ' The corner coordinates are those of points 1, 4, 3 and 2 in turn, so that order comes
        ' back.
        Assert.Equal({"1", "4", "3", "2"}, area.map_Area_with_YJK("W1", "0,0,0", "4,0,0", "4,0,3", "0,0,3"))
    End Sub

    <Fact>
    Public Sub PointsAreFoundOnLinesAreasAndFloors()
        Dim sap = Linked()
        Dim point As New Point(sap)
        ' Point 5 is the midpoint of (0,0,0)→(4,0,3); the second line stays at z = 0, below the
        ' point.
        Assert.True(point.Point_is_on_Line2("0", "0", "0", "4", "0", "3", "5", 0.001))
        Assert.False(point.Point_is_on_Line2("0", "0", "0", "4", "0", "0", "5", 0.001))
        ' L1 runs in the XZ plane; a link with one joint is skipped.
        Dim onejoint As String = ""
        sap.LinkObj.AddByPoint("2", "", onejoint, True)
        Dim onLine = point.Point_is_on_Line({onejoint, "L1"}.ToList, "5", 0.001)
        ' The entry for the one-joint link is Nothing; L1's entry is a list holding its name and
        ' True.
        Assert.Null(onLine(0))
        Assert.Equal({"L1", "True"}, CType(onLine(1), List(Of String)))
        ' Point 3 is a corner of W1 and counts as on it; point 6 at y = 4 is off the wall's y = 0
        ' plane.
        Assert.Equal({True, True, False}, {point.Point_is_on_Area("W1", "5"), point.Point_is_on_Area("W1", "3"), point.Point_is_on_Area("W1", "6", 0.001)})
        ' Points 1 and 4 sit at z = 0 and points 2 and 3 at z = 3, giving one group per listed
        ' elevation.
        Dim floors As List(Of List(Of String)) = point.PointGroupByZ({"1", "2", "3", "4"}.ToList, {0.0, 3.0}.ToList)
        Assert.Equal({"1", "4"}, floors(0))
        Assert.Equal({"2", "3"}, floors(1))
    End Sub

    <Fact>
    Public Sub WallsAndBracesAreBuiltWithTheirLinks()
        Dim sap = Linked()
        Dim link As New Link(sap)
        ' B0 lies below B1 in the same plane. The wall built between them is expected as areas(1),
        ' after W1, and its link as links(1), after L1 from the file.
        link.GenWallLinkByFrame("B0", "B1", 2, 0.5, 1, "WALL200", "D1")
        Dim areas As List(Of String) = New Area(sap).get_AllArea()
        Dim width, height As Double
        Call New Area(sap).get_Area_LandW(areas(1), width, height)
        Assert.Equal({2.0, 2.5}, {width, height})
        Dim n As Integer, links() As String = Nothing
        sap.LinkObj.GetNameList(n, links)
        Assert.Equal({2.0, 0.0, 2.75}, link.CenterPoint(links(1)))
        ' The link centre at z = 2.75 lies between the elevations 0 and 3, and 1 is the expected
        ' position.
        Assert.Equal(1, link.Position(links(1), {0.0, 3.0}.ToList))
        Assert.True(link.Link_is_linkto_Area(links(1), areas(1)))
        link.GenBraceLink_ByFloorHeightAnd2Point2(New tg_Point(0, 0, 0), New tg_Point(4, 0, 0), 3, 0.5, 4, 0, "BR", "D1")
        sap.LinkObj.GetNameList(n, links)
        ' Rounded to 9 places because the centre comes out of floating-point arithmetic.
        Assert.Equal({3.8, 0.0, 2.85}, link.CenterPoint(links(2)).Select(Function(v) Math.Round(v, 9)))
        link.GenKBraceLink_ByFloorHeightAnd2Point(New tg_Point(0, 0, 0), New tg_Point(4, 0, 0), 3, 4, 0, "BR", "D1")
        sap.LinkObj.GetNameList(n, links)
        Assert.Equal({2.0, 0.0, 2.25}, link.CenterPoint(links(3)))
        ' The file has 4 frames, so the generator calls above are expected to have added 3.
        Assert.Equal(7, sap.FrameObj.Count)
    End Sub

    <Fact>
    Public Sub ComboBoxesListTheSapCasesAndMaterials()
        Dim sap = Linked()
        Call New MatObj(sap).SetMatConcrete("C30")
        Call New MatObj(sap).SetMatRebar()
        Using cb As New UIComboBox
            Dim fill As New PackFunc(sap)
            ' Only THX1 has Status 4; DEAD, with Status 1, is left out.
            fill.AllFinishedCase_Combobox(cb)
            Assert.Equal({"THX1"}, cb.Items.Cast(Of String))
            fill.HistoryCase_Combobox(cb)
            Assert.Equal({"THX1"}, cb.Items.Cast(Of String))
            Assert.Equal({"THX1"}, New Load(sap).getHistorycase2())
            Assert.Equal({1, 0}, {New Load(sap).get_historycase(1).Length, New Load(sap).get_historycase(2).Length})
            fill.AllMat_Combobox(cb, TYPE:=2)
            Assert.Equal({"C30", "HRB400", "HRB500", "HRB335", "Q345", "Q390", "Q420"}, cb.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub HingeStatesOfACaseAreSortedFrameByFrame()
        Dim rows = {"B1 H1 THX1 1 梁", "B1 H1 THX1 3 梁", "C1 H3 THX1 2 柱", "B2 H2 THX1 0 梁", "B2 H2 THX1 2 梁", "C1 H3 THX1 4 柱", "B1 H1 DEAD 6 梁"}.Select(Function(r) r.Split(" "c)).ToList
        ' Builds 24 columns, each given an empty string per row; only columns 5, 1, 18, 17, 19 and
        ' 23 receive values below.
        Dim columns = Enumerable.Range(0, 24).Select(Function(i) New List(Of String)).ToList
        For Each r In rows
            For c = 0 To 23
                columns(c).Add("")
            Next
            ' Column 5 takes the frame, 1 the hinge, 18 the case, 17 the state, 19 a status made
            ' from the state, and 23 the label that decides the group.
            columns(5)(columns(5).Count - 1) = r(0)
            columns(1)(columns(1).Count - 1) = r(1)
            columns(18)(columns(18).Count - 1) = r(2)
            columns(17)(columns(17).Count - 1) = r(3)
            columns(19)(columns(19).Count - 1) = "s" & r(3)
            columns(23)(columns(23).Count - 1) = r(4)
        Next
        Dim hinge As New Hinge(columns)
        Dim frameB, frameC, genB, genC, stateB, stateC, statusB, statusC As List(Of List(Of String))
        ' Only THX1 rows are kept, so the DEAD row with state 6 is dropped. The 梁 rows go to the B
        ' lists, grouped by frame in first-seen order (B1: 1,3; B2: 0,2), and the 柱 rows go to the
        ' C lists (C1: 2,4).
        hinge.SortByType("THX1", frameB, frameC, genB, genC, stateB, stateC, statusB, statusC)
        Assert.Equal({"B1", "B2"}, frameB.Select(Function(f) f(0)))
        Assert.Equal({"1,3", "0,2"}, stateB.Select(Function(x) String.Join(",", x)))
        Assert.Equal({"H3,H3"}, genC.Select(Function(x) String.Join(",", x)))
        Assert.Equal({"s2,s4"}, statusC.Select(Function(x) String.Join(",", x)))
        Dim states, statuses As List(Of List(Of List(Of String)))
        Dim hinges As List(Of List(Of String))
        Dim frames As New List(Of String)
        hinge.DealMaxMinData(frameB, genB, stateB, statusB, states, statuses, hinges, frames)
        Assert.Equal({"2"}, hinge.hingeStateList)
        Assert.Equal({"B1", "B2"}, frames)
    End Sub

    <Fact>
    Public Sub AnUnactiveFirstHingeGetsAnEmptyEntry()
        Dim hinge As New Hinge(Enumerable.Range(0, 24).Select(Function(i) New List(Of String)).ToList())
        Dim states As List(Of List(Of List(Of String))) = Nothing, statuses As List(Of List(Of List(Of String))) = Nothing
        Dim hinges As List(Of List(Of String)) = Nothing
        Dim frames As New List(Of String)
        ' A leading Unactive hinge is expected as its own entry in hinges, while hingeStateList
        ' holds only the active pair's second value, 3.
        hinge.DealMaxMinData(New List(Of List(Of String)) From {New List(Of String) From {"F1"}},
                             New List(Of List(Of String)) From {New List(Of String) From {"Unactive", "H1"}},
                             New List(Of List(Of String)) From {New List(Of String) From {"1", "3"}},
                             New List(Of List(Of String)) From {New List(Of String) From {"a", "b"}},
                             states, statuses, hinges, frames)
        Assert.Equal({"Unactive", "H1"}, hinges.Select(Function(h) h(0)))
        Assert.Equal({"3"}, hinge.hingeStateList)
        ' A trailing Unactive hinge keeps the active hinge's entry.
        hinge.DealMaxMinData(New List(Of List(Of String)) From {New List(Of String) From {"F1"}},
                             New List(Of List(Of String)) From {New List(Of String) From {"H1", "Unactive"}},
                             New List(Of List(Of String)) From {New List(Of String) From {"1", "3"}},
                             New List(Of List(Of String)) From {New List(Of String) From {"a", "b"}},
                             states, statuses, hinges, frames)
        Assert.Equal({"Unactive", "H1"}, hinges.Select(Function(h) h(0)))
        Assert.Equal({"1", "3"}, states(1)(0))
    End Sub
End Class
