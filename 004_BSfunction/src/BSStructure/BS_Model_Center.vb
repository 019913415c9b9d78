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
    ''' Gives the floor and the five element lists fresh empty instances so that later addObject
    ''' calls can append. linkobj and bsModelData are not reset here.
    ''' </summary>
    Public Sub CleanAllObject()
        floorobj = New BS_Floor
        beamobj = New List(Of BS_Beam)
        columnobj = New List(Of BS_Column)
        slabobj = New List(Of BS_AreaBase)
        wallobj = New List(Of BS_AreaBase)
        braceobj = New List(Of BS_Brace)
    End Sub
    Public Function CheckDtlmodel() As Boolean
        Return True
    End Function
    Public Function CheckDtlCalc() As Boolean
        Return True
    End Function
    Public Function CheckDsnModel() As Boolean
        Return True
    End Function
    Public Sub genYJKmodel(Optional genSlab As Boolean = True)

    End Sub
    Public Sub ExtractDataFromYDB()

    End Sub

End Class
End Namespace
