Namespace bsetabs
''' <summary>
''' Reads the model's stories and returns them ordered by elevation.
''' </summary>
Public Class Story

    Public Sub New(ByVal _sapmodel As ETABSv1.cSapModel)
        sapmodel = _sapmodel
    End Sub

    Public Property sapmodel As ETABSv1.cSapModel

    ''' <summary>
    ''' Sorts story indexes by elevation, lowest first, and writes names, elevations and bottom
    ''' elevations in that order. The three ByRef lists are replaced with new lists.
    ''' </summary>
    Public Sub SortedStory(ByRef Sorted_Story As List(Of String), ByRef Sorted_Elevation As List(Of Double),
                           ByRef Sorted_Bottom As List(Of Double))

        Dim BaseElevation As Double
        Dim NumberStory As Integer
        Dim nNamess() As String
        Dim eles() As Double
        Dim heights() As Double
        Dim bsplain() As Boolean
        Dim similarto() As String
        Dim spliceabove() As Boolean
        Dim spliceheight() As Double
        Dim storycolor() As Integer
        Dim ret As Integer
        ret = sapmodel.Story.GetStories_2(BaseElevation, NumberStory, nNamess, eles, heights, bsplain,
                                          similarto, spliceabove, spliceheight, storycolor)
        Dim elevation As List(Of Double) = eles.ToList

        Dim seq As IEnumerable(Of Integer) = Enumerable.Range(0, elevation.Count)
        ' OrderBy is stable, so stories with equal elevation keep the order the model returned.
        Dim sortedSeq As IOrderedEnumerable(Of Integer) = seq.OrderBy(Function(index) elevation(index))

        Sorted_Story = New List(Of String)
        Sorted_Elevation = New List(Of Double)
        Sorted_Bottom = New List(Of Double)
        For Each index As Integer In sortedSeq
            Sorted_Story.Add(nNamess(index))
            Sorted_Elevation.Add(elevation(index))
            ' Bottom is the elevation minus the story height. For example, elevation 6.0 and
            ' height 3.0 give 3.0.
            Sorted_Bottom.Add(elevation(index) - heights(index))
        Next
    End Sub
End Class
End Namespace
