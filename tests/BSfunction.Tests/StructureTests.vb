' WpjObjectTests fills a wpjModel by hand and checks which columns get a rebar ratio.
' ModelCenterTests checks grouping beams by floor and adding a link to a cleared BS_Model_Center.
Imports BSStructure
Imports Xunit

Public Class WpjObjectTests
    <Fact>
    Public Sub ColumnRebarRatioKeepsColumnsWithDesignValues()
        Dim model As New wpjModel
        For Each id In {"C1", "C2", "C3"}
            model.col_list.Add(New wpjColumn With {.col_id = id})
        Next
        ' The parts are added in the same order as C1, C2 and C3. Only the first part has design
        ' values, and only C1 is expected back.
        model.Part_list_Col.Add(New wpjColumnPart With {.Column_part_kz = New wpjColumnKz With {.zxpj = 40, .gj = 20, .gjb = 20}})
        model.Part_list_Col.Add(New wpjColumnPart With {.Column_part_kz = New wpjColumnKz})
        model.Part_list_Col.Add(New wpjColumnPart)
        Dim ids As New List(Of String), ratios As New List(Of String)
        Call New wpjObject With {.bso = model}.Get框柱配筋率(ids, ratios)
        Assert.Equal({"C1"}, ids)
        Assert.Equal({"0.2"}, ratios)
    End Sub
End Class

Public Class ModelCenterTests
    <Fact>
    Public Sub GroupsBeamsByTheListedFloors()
        Dim beams As New List(Of BS_Beam) From {New BS_Beam With {.name = "B1", .floor = 1}, New BS_Beam With {.name = "B2", .floor = 2}, New BS_Beam With {.name = "B3", .floor = 1}}
        ' Groups follow the listed floors; floor 3 has no beams, so its group is empty, and the
        ' floor-2 beam belongs to no group.
        Dim groups = New BS_Model_Center().BeamGourpObjectByFloor(beams, New List(Of Integer) From {1, 3})
        Assert.Equal({"B1", "B3"}, groups(0).Select(Function(b) b.name))
        Assert.Empty(groups(1))
        Dim center As New BS_Model_Center With {.bsModelData = New BS_ModelData}
        ' Clears the centre first, so linkobj ends up holding only L1.
        center.CleanAllObject()
        center.addObject(ilinkobj:={New BS_Link("L1", "D1", New ptBase(0, 0, 0), New ptBase(0, 0, 3))})
        Assert.Single(center.linkobj)
    End Sub
End Class
