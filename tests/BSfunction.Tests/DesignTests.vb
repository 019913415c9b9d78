Imports Xunit

''' <summary>
''' Member design to GB50010: C30 concrete, HRB400 bars, forces in N, lengths in mm.
''' </summary>
Public Class DesignTests
    <Fact>
    Public Sub BeamBendingGivesTheSteelAreaUpToTheBalancedDepth()
        Dim design As New SubStructureDesign With {.ConcLevel = "C30"}
        Dim calcAs, rous As Double
        Dim info As String = ""
        ' 250x500, h0 = 460: αs = 150e6/(14.3*250*460^2) = 0.1983, ξ = 0.2232, As = 14.3*250*ξ*460/360
        Assert.True(design.CheckBeam抗弯验算(150000, 0, "HRB400", 40, 25, 250, 500, calcAs, rous, info, type:=2))
        Assert.InRange(calcAs, 1019, 1021)
        Assert.Equal(0.002, rous, 6)
        ' αs = 0.423 gives ξ = 0.608 > ξb = 0.518; a larger moment has no ξ at all
        Assert.False(design.CheckBeam抗弯验算(320000, 0, "HRB400", 40, 25, 250, 500, calcAs, rous, info, type:=2))
        Assert.Contains("ξ>ξb", info)
        Assert.False(design.CheckBeam抗弯验算(400000, 0, "HRB400", 40, 25, 250, 500, calcAs, rous, info, type:=2))
    End Sub

    <Fact>
    Public Sub BeamShearChecksTheSectionAndTheStirrups()
        Dim design As New SubStructureDesign
        Dim info As String = ""
        Dim section, capacity As Boolean
        ' design combination: section 0.25*14.3*250*460 = 411125 N, capacity 0.7*1.43*250*460 + 360*100.5/100*460 = 281593 N
        Assert.False(design.CheckBeam抗剪验算("C30", "HRB400", 6000, 500, 250, 40, 300000, 8, 100, 2, info, section, capacity, type:=2))
        Assert.True(section)
        Assert.False(capacity)
        Assert.True(design.CheckBeam抗剪验算("C30", "HRB400", 6000, 500, 250, 40, 280000, 8, 100, 2, info, section, capacity, type:=2))
        ' seismic: section 0.2*14.3*250*460/0.85 = 386941 N
        Assert.False(design.CheckBeam抗剪验算("C30", "HRB400", 6000, 500, 250, 40, 390000, 8, 100, 2, info, section, capacity, type:=1))
        Assert.False(section)
    End Sub

    <Fact>
    Public Sub ColumnShearCountsAxialCompressionAndTension()
        Dim col As New SubStructure_Column(600, 600, 40, 40, "C30", "HRB400", 10, 100, 4)
        Dim info As String = ""
        ' λ = 2.5; (1.05/3.5*1.43*600*560 + 360*314.2/100*560 + 0.056*0.3*14.3*600*600)/0.85 = 1016440 N
        Assert.True(col.check抗剪(800000, 2000000, 800000 * 560 * 2.5, info, 1, 0))
        ' in tension the concrete part is lost, but the stirrups' 633345/0.85 = 745112 N stays
        Assert.False(col.check抗剪(800000, -3000000, 800000 * 560 * 2.5, info, 1, 0))
        Assert.True(col.check抗剪(740000, -3000000, 740000 * 560 * 2.5, info, 1, 0))
        Assert.False(col.check抗剪(1100000, 2000000, 1100000 * 560 * 2.5, info, 1, 0))
        Assert.Contains("承载力不满足", info)
    End Sub

    <Fact>
    Public Sub ColumnNMCurveRunsFromPureTensionToPureCompression()
        Dim col As New SubStructure_Column(400, 400, 40, 40, "C30", "HRB400", 8, 100, 4)
        col.initialNMData(4, 1, 1, 20, 20, 20)
        Assert.Equal(0.0032, col.epsilocu(60), 6)
        Assert.Equal(0.5176, col.jetab(360), 4)
        Dim N As Double() = Nothing, M As Double() = Nothing
        col.getNM(14.3, 360, N, M)
        Dim steel = 8 * Math.PI * 100
        Assert.Equal(-360 * steel, N.First, 3)
        Assert.Equal(14.3 * 400 * 400 + 360 * steel, N.Last, 3)
        Assert.Equal(0, M.First)
        Assert.Equal(0, M.Last)
        ' N grows with the compression depth; the largest moment lies between the ends
        Assert.True(N.Zip(N.Skip(1), Function(a, b) b >= a).All(Function(x) x))
        Dim top = Array.IndexOf(M, M.Max)
        Assert.InRange(top, 1, M.Length - 2)
        Assert.True(M.All(Function(x) x >= 0))
    End Sub
End Class
