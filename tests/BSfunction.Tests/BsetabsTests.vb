Imports bsetabs
Imports Sunny.UI
Imports Xunit

''' <summary>
''' The ETABS wrappers over a model of the ETABS stand-in, opened from a model file.
''' </summary>
Public Class BsetabsTests
    Private Shared Function Opened(text As String) As ETABSv1.cSapModel
        Dim etabs As New ETABSv1.cSapModel(New CSI.Model())
        Assert.Equal(0, etabs.File.OpenFile(ModelFile(text)))
        Return etabs
    End Function

    <Fact>
    Public Sub StoriesAreSortedByElevationWithTheirBottoms()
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
        Dim etabs = Opened("")
        Call New DataBaseTable(etabs).FNACase({"FNA1"}.ToList, {"Accel"}.ToList, {"U1"}.ToList, {"TH1"}.ToList, {"9.8"}.ToList,
                                              {"1"}.ToList, {"0"}.ToList, {"MODAL"}.ToList, {"1000"}.ToList, {"0.02"}.ToList)
        Assert.Equal({"FNA1"}, New Load(etabs).getHistorycase2())
    End Sub

    <Fact>
    Public Sub StoryForcesOfOneCaseComeFromTheDisplayTable()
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
    Public Sub DamperDirectionsAreTheLinkDegreesOfFreedom()
        Dim etabs = Opened("
            [Link Properties]
            Name DOF1 DOF2 DOF3
            VD1 1 1 0")
        Assert.Equal("1,2", New Prop(etabs).get_LinkDamperExponetial_direction("VD1"))
    End Sub

    <Fact>
    Public Sub FinishedCasesFillTheComboBox()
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
End Class
