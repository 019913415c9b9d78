Namespace bsetabs
''' <summary>
''' Holds one energy table in column form: the constructor turns row lists into one list per column.
''' Values stay as strings.
''' </summary>
Public Class Energy

    'energydata(caseindex,十二个绩效值 )

    Public ReadOnly Property OutputCase As List(Of String)
        Get
            Return Me.outputCase1
        End Get
    End Property

    Public ReadOnly Property CaseType As List(Of String)
        Get
            Return Me.Casetype1
        End Get
    End Property

    Public ReadOnly Property StepType As List(Of String)
        Get
            Return Me.StepType1
        End Get
    End Property

    Public ReadOnly Property StepNum As List(Of String)
        Get
            Return Me.StepNum1
        End Get
    End Property

    Public ReadOnly Property StepLabel As List(Of String)
        Get
            Return Me.StepLabel1
        End Get
    End Property

    ''' <summary>
    ''' Exposes column 5, stored in Total1.
    ''' </summary>
    Public ReadOnly Property Input As List(Of String)
        Get
            Return Me.Total1
        End Get
    End Property

    Public ReadOnly Property Kinetic As List(Of String)
        Get
            Return Me.Kinetic1
        End Get
    End Property

    Public ReadOnly Property Potential As List(Of String)
        Get
            Return Me.PotentialEnergy1
        End Get
    End Property

    Public ReadOnly Property ModalDamp As List(Of String)
        Get
            Return Me.ModalDamp1
        End Get
    End Property

    Public ReadOnly Property LinkDampers As List(Of String)
        Get
            Return Me.Link_Damper1
        End Get
    End Property

    Public ReadOnly Property LinkHystrtc As List(Of String)
        Get
            Return Me.Link_Hysteretic1
        End Get
    End Property

    ''' <summary>
    ''' Exposes column 11, the last column read from each row.
    ''' </summary>
    Public ReadOnly Property bsError As List(Of String)
        Get
            Return Me.Error1
        End Get
    End Property

    Private Error1 As List(Of String)
    Private outputCase1 As List(Of String)
    Private Casetype1 As List(Of String)
    Private StepType1 As List(Of String)
    Private StepNum1 As List(Of String)
    Private StepLabel1 As List(Of String)
    Private Total1 As List(Of String)
    Private Kinetic1 As List(Of String)
    Private PotentialEnergy1 As List(Of String)
    Private ModalDamp1 As List(Of String)
    Private Link_Damper1 As List(Of String)
    Private Link_Hysteretic1 As List(Of String)
    ''' <summary>
    ''' Every row must have at least twelve entries, index 0 to 11, or it throws
    ''' ArgumentOutOfRangeException. Extra entries are ignored. An empty input gives twelve empty
    ''' lists.
    ''' </summary>
    Public Sub New(ByVal energydata As List(Of List(Of String)))
        outputCase1 = New List(Of String)
        Casetype1 = New List(Of String)
        StepType1 = New List(Of String)
        Error1 = New List(Of String)
        StepNum1 = New List(Of String)
        StepLabel1 = New List(Of String)
        Total1 = New List(Of String)
        Kinetic1 = New List(Of String)
        PotentialEnergy1 = New List(Of String)
        ModalDamp1 = New List(Of String)
        Link_Damper1 = New List(Of String)
        Link_Hysteretic1 = New List(Of String)
        ' Row order is kept, so index k in every property refers to the same input row.
        For Each list As List(Of String) In energydata
            outputCase1.Add(list(0))
            Casetype1.Add(list(1))
            StepType1.Add(list(2))
            StepNum1.Add(list(3))
            StepLabel1.Add(list(4))
            Total1.Add(list(5))
            Kinetic1.Add(list(6))
            PotentialEnergy1.Add(list(7))
            ModalDamp1.Add(list(8))
            Link_Damper1.Add(list(9))
            Link_Hysteretic1.Add(list(10))
            Error1.Add(list(11))
        Next
    End Sub
End Class
End Namespace
