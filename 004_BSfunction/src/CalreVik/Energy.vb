Namespace CalreVik
'能量点类
Public Class Energy
    ''' <summary>
    ''' Read-only views of the columns passed to the constructor. Each returns the stored list
    ''' itself, so changes made through it reach this object.
    ''' </summary>
    Public ReadOnly Property OutputCase As List(Of String)
        Get
            Return mOutputCase
        End Get
    End Property
    Public ReadOnly Property CaseType As List(Of String)
        Get
            Return mCaseType
        End Get
    End Property
    Public ReadOnly Property StepType As List(Of String)
        Get
            Return mStepType
        End Get
    End Property
    Public ReadOnly Property StepNum As List(Of String)
        Get
            Return mStepNum
        End Get
    End Property
    Public ReadOnly Property StepLabel As List(Of String)
        Get
            Return mStepLabel
        End Get
    End Property
    Public ReadOnly Property Input As List(Of String)
        Get
            Return mInput
        End Get
    End Property
    Public ReadOnly Property Kinetic As List(Of String)
        Get
            Return mKinetic
        End Get
    End Property
    Public ReadOnly Property Potential As List(Of String)
        Get
            Return mPotential
        End Get
    End Property
    Public ReadOnly Property ModalDamp As List(Of String)
        Get
            Return mModalDamp
        End Get
    End Property
    Public ReadOnly Property LinkDampers As List(Of String)
        Get
            Return mLinkDampers
        End Get
    End Property
    Public ReadOnly Property LinkHystrtc As List(Of String)
        Get
            Return mLinkHystrtc
        End Get
    End Property
    Public ReadOnly Property bsError As List(Of String)
        Get
            Return mBsError
        End Get
    End Property
    ''' <summary>
    ''' One list per column of the energy table, all set once in the constructor.
    ''' </summary>
    Dim mOutputCase As List(Of String)
    Dim mCaseType As List(Of String)
    Dim mStepType As List(Of String)
    Dim mStepNum As List(Of String)
    Dim mStepLabel As List(Of String)
    Dim mInput As List(Of String)
    Dim mKinetic As List(Of String)
    Dim mPotential As List(Of String)
    Dim mModalDamp As List(Of String)
    Dim mBsError As List(Of String)
    Dim mLinkDampers As List(Of String)
    Dim mLinkHystrtc As List(Of String)

    ''' <summary>
    ''' energydata must hold at least twelve columns in this order: case, case type, step type, step
    ''' number, step label, input, kinetic, potential, modal damping, error, link dampers and link
    ''' hysteretic. The error column sits at index 9, before the two link columns, unlike the
    ''' property order above. The lists are kept by reference, not copied.
    ''' </summary>
    Public Sub New(ByVal energydata As List(Of List(Of String)))
        '初始化能量点表的数据
        mOutputCase = energydata(0)
        mCaseType = energydata(1)
        mStepType = energydata(2)
        mStepNum = energydata(3)
        mStepLabel = energydata(4)
        mInput = energydata(5)
        mKinetic = energydata(6)
        mPotential = energydata(7)
        mModalDamp = energydata(8)
        mBsError = energydata(9)
        mLinkDampers = energydata(10)
        mLinkHystrtc = energydata(11)

    End Sub

End Class
End Namespace
