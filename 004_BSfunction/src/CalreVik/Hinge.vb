Imports BS_YJK_Enum

Namespace CalreVik
Public Class Hinge
    '铰点类
    '将汇总的铰点数据集拆分到每个分量
    Dim mAssignHinge As List(Of String)
    ''' <summary>
    ''' Column lists of the hinge table, one per field, each filled once in the constructor; rows
    ''' are matched across the lists by index.
    ''' </summary>
    Dim mGenHinge As List(Of String)
    Dim mRelDist As List(Of String)
    Dim mAbsDist As List(Of String)
    Dim mP As List(Of String)
    Dim mFrame As List(Of String)

    Dim mV2 As List(Of String)
    Dim mV3 As List(Of String)
    Dim mT As List(Of String)
    Dim mM2 As List(Of String)
    Dim mM3 As List(Of String)
    Dim mU1Plastic As List(Of String)
    Dim mU2Plastic As List(Of String)
    Dim mU3Plastic As List(Of String)
    Dim mR1Plastic As List(Of String)
    Dim mR2Plastic As List(Of String)
    Dim mR3Plastic As List(Of String)
    Dim mHingeState As List(Of String)
    Dim mOutputCase As List(Of String)
    Dim mHingeStatus As List(Of String)
    Dim mCaseType As List(Of String)
    Dim mStepNum As List(Of String)
    Dim mStepType As List(Of String)

    Dim mFrameType As List(Of String)
    ''' <summary>
    ''' Public, and never assigned in this class.
    ''' </summary>
    Public bslist As BSfunction.ListObject '铰点列表
    ''' <summary>
    ''' Set by DealMaxMinData to the max-state and max-status lists of the last frame it processes.
    ''' </summary>
    Public hingeStateList As List(Of String) '铰点状态列表
    Public hingeStatusList As List(Of String) '铰点状态列表

    ''' <summary>
    ''' hingedata must hold 24 columns in this fixed order. The frame name is at index 5, after P at
    ''' 4, and hinge state, output case, hinge status, case type, step number, step type and frame
    ''' type occupy 17–23. The lists are stored by reference.
    ''' </summary>
    Sub New(ByVal hingedata As List(Of List(Of String)))
        '初始化铰点类表的数据
        mAssignHinge = hingedata(0)
        mGenHinge = hingedata(1)
        mRelDist = hingedata(2)
        mAbsDist = hingedata(3)
        mP = hingedata(4)
        mFrame = hingedata(5)
        mV2 = hingedata(6)
        mV3 = hingedata(7)
        mT = hingedata(8)

        mM2 = hingedata(9)
        mM3 = hingedata(10)
        mU1Plastic = hingedata(11)
        mU2Plastic = hingedata(12)
        mU3Plastic = hingedata(13)
        mR1Plastic = hingedata(14)
        mR2Plastic = hingedata(15)
        mR3Plastic = hingedata(16)
        mHingeState = hingedata(17)
        mOutputCase = hingedata(18)

        mHingeStatus = hingedata(19)
        mCaseType = hingedata(20)
        mStepNum = hingedata(21)
        mStepType = hingedata(22)
        mFrameType = hingedata(23)

    End Sub

    ''' <summary>
    ''' These properties are untyped, so they hand out the stored List(Of String) as Object.
    ''' </summary>
    Public ReadOnly Property Frame
        Get
            Return mFrame
        End Get
    End Property

    Public ReadOnly Property OutputCase
        Get
            Return mOutputCase
        End Get
    End Property


    Public ReadOnly Property CaseType
        Get
            Return mCaseType
        End Get
    End Property
    Public ReadOnly Property StepType
        Get
            Return mStepType
        End Get
    End Property

    '变量集中输出，用于将在列表命令里面加入对应的行列表
    Public ReadOnly Property AssignHinge
        Get
            Return mAssignHinge
        End Get
    End Property
    Public ReadOnly Property GenHinge
        Get
            Return mGenHinge
        End Get
    End Property
    Public ReadOnly Property RelDist
        Get
            Return mRelDist
        End Get
    End Property
    Public ReadOnly Property AbsDist
        Get
            Return mAbsDist
        End Get
    End Property
    Public ReadOnly Property P
        Get
            Return mP
        End Get
    End Property
    Public ReadOnly Property V2
        Get
            Return mV2
        End Get
    End Property
    Public ReadOnly Property V3
        Get
            Return mV3
        End Get
    End Property
    Public ReadOnly Property T
        Get
            Return mT
        End Get
    End Property
    Public ReadOnly Property M2
        Get
            Return mM2
        End Get
    End Property
    Public ReadOnly Property M3
        Get
            Return mM3
        End Get
    End Property
    Public ReadOnly Property U1Plastic
        Get
            Return mU1Plastic
        End Get
    End Property
    Public ReadOnly Property U2Plastic
        Get
            Return mU2Plastic
        End Get
    End Property
    Public ReadOnly Property U3Plastic
        Get
            Return mU3Plastic
        End Get
    End Property
    Public ReadOnly Property R1Plastic
        Get
            Return mR1Plastic
        End Get
    End Property
    Public ReadOnly Property R2Plastic
        Get
            Return mR2Plastic
        End Get
    End Property
    Public ReadOnly Property R3Plastic
        Get
            Return mR3Plastic
        End Get
    End Property
    Public ReadOnly Property HingeState
        Get
            Return mHingeState
        End Get
    End Property
    Public ReadOnly Property HingeStatus
        Get
            Return mHingeStatus
        End Get
    End Property

    Public Sub SortByType(ByVal Casename As String,
                          ByRef groupedFrameBeam As List(Of List(Of String)), ByRef groupedFrameCol As List(Of List(Of String)),
                          ByRef groupedGenHingeBeam As List(Of List(Of String)), ByRef groupedGenHingeCol As List(Of List(Of String)),
                          ByRef groupedstateBeam As List(Of List(Of String)), ByRef groupedstateCol As List(Of List(Of String)),
                          ByRef groupedstatusBeam As List(Of List(Of String)), ByRef groupedstatusCol As List(Of List(Of String)))
        ' Narrows this table to one case and splits it into beams and columns. Rows are grouped by
        ' Output_Case and the group at the first index matching Casename is taken; that group is
        ' split by FrameType into the "梁" (beam) and "柱" (column) groups. Each of those is split
        ' frame by frame into its GenHinge, HingeState and HingeStatus values, and the Frame outputs
        ' become the frame names frame by frame, as DealMaxMinData takes them. Only index 0 of each
        ' lookup is read, so a match must exist.
        Dim Langui As New General
        '根据"梁铰状态数据.xlsx"按照以下分类：{1}StepType(分析类型)
        Dim bsquery As New BSfunction.ListObject '分类类实例
        Dim groupedFrame = bsquery.groupBy(Me, Key1:="Output_Case")  '按casename
        Dim caseindex = bsquery.allIndexof(Me, Item:="Output_Case", Value:=Casename)(0)
        Dim groupedframekey = groupedFrame.keys
        Dim groupedvaluekey = groupedFrame.Values
        '按照构件进行分类
        Dim casbeam = bsquery.groupBy(groupedvaluekey(caseindex), Key1:="FrameType")
        Dim groupedFrameBeam1 = casbeam.keys
        Dim groupedFrameBeamValue = casbeam.Values
        Dim framebeamindex = bsquery.allIndexof(groupedFrameBeam1, Item:="FrameType", Value:="梁")
        groupedFrameBeam = groupedFrameBeamValue(framebeamindex(0))
        Dim framecolindex = bsquery.allIndexof(groupedFrameBeam1, Item:="FrameType", Value:="柱")
        groupedFrameCol = groupedFrameBeamValue(framecolindex(0))
        '分类Stephinge ,根据工况进行分类
        Dim groupedGenHinge = bsquery.groupBy(groupedFrameBeam, Key1:="GenHinge")
        groupedGenHingeBeam = groupedGenHinge.ByFrame
        Dim groupedGenHingeColGroup = bsquery.groupBy(groupedFrameCol, Key1:="GenHinge")
        groupedGenHingeCol = groupedGenHingeColGroup.ByFrame
        '按照Hingestdate分类，Hinge state
        Dim groupedstate = bsquery.groupBy(groupedFrameBeam, Key1:="HingeState")
        groupedstateBeam = groupedstate.ByFrame
        Dim groupedStateColGroup = bsquery.groupBy(groupedFrameCol, Key1:="HingeState")
        Dim groupedstatekey = groupedStateColGroup.keys
        groupedstateCol = groupedStateColGroup.ByFrame
        '按照Hinge status分类,梁的分类
        Dim groupedstatus = bsquery.groupBy(groupedFrameBeam, Key1:="HingeStatus")
        groupedstatusBeam = groupedstatus.ByFrame
        '分类，列的分类
        Dim groupedStatusColGroup = bsquery.groupBy(groupedFrameCol, Key1:="HingeStatus")
        groupedstatusCol = groupedStatusColGroup.ByFrame
        '构件名按构件分组，与以上各组一一对应
        groupedFrameBeam = bsquery.groupBy(groupedFrameBeam, Key1:="Frame").ByFrame
        groupedFrameCol = bsquery.groupBy(groupedFrameCol, Key1:="Frame").ByFrame


    End Sub
    ''' <summary>
    ''' For each frame, walks its generated hinges. Active hinges pair consecutive state and status
    ''' values and record the second of each pair as the maximum, while hinges named "Unactive" get
    ''' empty entries. OutFrame is only appended to, never created here, so the caller must pass an
    ''' existing list; the other three outputs are replaced with new lists.
    ''' </summary>
    Public Sub DealMaxMinData(ByVal groupedFrame As List(Of List(Of String)), ByVal groupedGenhinge As List(Of List(Of String)), ByVal groupedState As List(Of List(Of String)), ByVal groupedStatus As List(Of List(Of String)),
                     ByRef OutGroupedState As List(Of List(Of List(Of String))), ByRef OutGroupedStatus As List(Of List(Of List(Of String))), ByRef OutHinge As List(Of List(Of String)), ByRef OutFrame As List(Of String))
        '{1}组合最大最小时候生成的表格,旨在 将组合最大最小值与其出现位置对应起来
        OutGroupedState = New List(Of List(Of List(Of String)))
        OutGroupedStatus = New List(Of List(Of List(Of String)))
        OutHinge = New List(Of List(Of String))

        For i = 0 To groupedFrame.Count - 1  'frame
            Dim outGroupstatei As List(Of List(Of String))
            Dim outGroupstatusi As List(Of List(Of String))
            Dim outhingei As List(Of String)
            Dim outframei As List(Of String) = Nothing
            Dim collisti As List(Of String)
            Dim collisti2 As List(Of String)
            Dim hingeisting As New List(Of String)
            Dim hingestatusting As New List(Of String)
            Dim collisti3 As New List(Of List(Of String))
            For j = 0 To groupedGenhinge(i).Count - 1 'hinge {2}筛去隐藏（unactive)的铰点
                ' Exact, case-sensitive match on "Unactive".
                If groupedGenhinge(i)(j) <> "Unactive" Then
                    outhingei = New List(Of String)
                    outGroupstatei = New List(Of List(Of String))
                    outGroupstatusi = New List(Of List(Of String))
                    outframei = New List(Of String)
                    collisti = New List(Of String)
                    collisti2 = New List(Of String)
                    collisti3 = New List(Of List(Of String))
                    hingeisting = New List(Of String)
                    hingestatusting = New List(Of String)
                    outhingei.Add(groupedGenhinge(i)(j))
                    outframei.Add(groupedFrame(i)(0))  'frame {3}，按照Frame筛选出来的。
                    ' Fix(count / 2) pairs are read and an odd trailing value is dropped. {1, 3,
                    ' 2, 4, 5} gives pairs (1, 3) and (2, 4) and max states 3 and 4.
                    For k = 0 To Fix(groupedState(i).Count / 2) - 1     'State  按组合筛选出的组合最大最小值
                        collisti = New List(Of String)
                        collisti2 = New List(Of String)
                        collisti.Add(groupedState(i)(2 * k))
                        collisti.Add(groupedState(i)(2 * k + 1)) 'MaxState
                        collisti2.Add(groupedStatus(i)(2 * k))
                        collisti2.Add(groupedStatus(i)(2 * k + 1)) 'MaxStatus
                        outGroupstatei.Add(collisti)
                        outGroupstatusi.Add(collisti2)
                        hingeisting.Add(groupedState(i)(2 * k + 1))  '最大状态梁铰
                        hingestatusting.Add(groupedStatus(i)(2 * k + 1)) '最大梁铰状态
                    Next
                Else
                    ' An Unactive hinge is appended to all outputs straight away, with empty state
                    ' and status lists of its own, so the frame's active lists stay as they are.
                    Dim unactivehingei As New List(Of String)
                    Dim unactivestatei As New List(Of List(Of String))
                    Dim unactivestatusi As New List(Of List(Of String))
                    Dim unactiveframei As New List(Of String)
                    unactivehingei.Add(groupedGenhinge(i)(j))
                    unactiveframei.Add(groupedFrame(i)(0))
                    unactivestatei.Add(New List(Of String))
                    unactivestatusi.Add(New List(Of String))
                    hingeisting.Add("")
                    hingestatusting.Add("")
                    OutGroupedState.Add(unactivestatei)
                    OutGroupedStatus.Add(unactivestatusi)

                    OutHinge.Add(unactivehingei)
                    OutFrame.Add(unactiveframei(0))
                End If


            Next
            ' After the hinge loop the lists of the frame's last active hinge are appended, once
            ' per frame that has one, beside the entries of its Unactive hinges.
            If outframei IsNot Nothing Then
                OutGroupedState.Add(outGroupstatei)
                OutGroupedStatus.Add(outGroupstatusi)

                OutHinge.Add(outhingei)
                OutFrame.Add(outframei(0))
            End If
            collisti3.Add(hingeisting) '铰点梁铰状态
            collisti3.Add(hingestatusting) '铰点梁铰状态
            ' Overwritten per frame, so after the call these hold the last frame's values.
            hingeStateList = hingeisting
            hingeStatusList = hingestatusting

        Next

    End Sub




End Class
End Namespace
