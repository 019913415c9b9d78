Imports CalreVik
Imports Xunit

''' <summary>
''' The SAP2000 wrappers, attached through linkSAP2k to the SAP2000 stand-in's running model.
''' One class, so that its tests take the running model in turn.
''' </summary>
Public Class CalreVikTests
    Private Const Model As String = "
        [Point Objects]
        Name X Y Z
        1 0 0 0
        2 0 0 3
        3 4 0 3

        [Frame Objects]
        Name Point1 Point2 Section
        C1 1 2 COL
        B1 2 3 BEAM

        [Link Objects]
        Name Point1 Point2 Property
        L1 1 3 D1

        [Link Properties]
        Name Type A1 U1 TransTLength K1
        D1 1 2 300 0.6 50000

        [Load Cases]
        Name Type
        THX1 LinearHistory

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
        Dim frame As New Frame(Linked())
        Assert.Equal(3.0, frame.get_FrameLength("C1"))
        Assert.Equal({2, 1}, {frame.getFrameType("C1"), frame.getFrameType("B1")})
    End Sub

    <Fact>
    Public Sub LinkPeaksAreResultantsOfTheStoredSteps()
        Dim fmax, dismax As Double
        Call New POST(Linked()).get_Link_FandDis_HistoryCase_U2("THX1", "L1", fmax, dismax)
        Assert.Equal(5.0, fmax, 9)
        Assert.Equal(0.01, dismax, 9)
    End Sub

    <Fact>
    Public Sub WenStiffnessIsYieldOverK1()
        Dim ke As Double, prop As String = ""
        Assert.True(New Prop(Linked()).get_WEN_Ke("L1", ke, prop))
        Assert.Equal(0.02, ke, 9)
        Assert.Equal("D1", prop)
    End Sub

    <Fact>
    Public Sub HingeStatesAreDescribed()
        Dim frame, cases, assign, gen, state, status As New List(Of String)
        Call New BS_SAP_DATAtable(Linked()).getHingeState("THX1", frame, cases, assign, gen, state, status)
        Assert.Equal({"3", "2", "0"}, state)
        Assert.Equal({"the point reached the B value for the hinge ", "the point reached the A value for the hinge "}, status)
    End Sub

    <Fact>
    Public Sub MaxStatesAreTheSecondOfEachPair()
        Dim hinge As New Hinge(Enumerable.Range(0, 24).Select(Function(i) New List(Of String)).ToList())
        Dim states As List(Of List(Of List(Of String))) = Nothing, statuses As List(Of List(Of List(Of String))) = Nothing
        Dim hinges As List(Of List(Of String)) = Nothing
        Dim frames As New List(Of String)
        hinge.DealMaxMinData(New List(Of List(Of String)) From {New List(Of String) From {"F1"}},
                             New List(Of List(Of String)) From {New List(Of String) From {"H1"}},
                             New List(Of List(Of String)) From {New List(Of String) From {"1", "3", "2", "4", "5"}},
                             New List(Of List(Of String)) From {New List(Of String) From {"a", "b", "c", "d", "e"}},
                             states, statuses, hinges, frames)
        Assert.Equal({"3", "4"}, hinge.hingeStateList)
        Assert.Equal({"b", "d"}, hinge.hingeStatusList)
        Assert.Equal({"F1"}, frames)
    End Sub
End Class
