Imports BSStructure.BS_Base

Namespace BSStructure
''' <summary>
''' Link element on the shared two-joint frame base, carrying maximum force, maximum displacement
''' and a text attribute.
''' </summary>
Public Class BS_Link
    Inherits BS_FrameBase
    Public Property sphereUuid As Integer
    ''' <summary>
    ''' Backing field of LinkwithAttri.
    ''' </summary>
    Private att As String
    Public Property Fmax As Double
        Get
            Return MyBase.Fmax
        End Get
        Set(value As Double)
            MyBase.Fmax = value
        End Set
    End Property
    Public Property Dmax As Double
        Get
            Return MyBase.Dmax
        End Get
        Set(value As Double)
            MyBase.Dmax = value
        End Set
    End Property
    Public Property LinkwithAttri As String
        Get
            Return att
        End Get
        Set(value As String)
            att = value
        End Set
    End Property
    ''' <summary>
    ''' f and d default to 0.0 and go into the base values; the attribute always starts
    ''' as "NA" until LinkwithAttri is set.
    ''' </summary>
    Public Sub New(link As String, sec As String, j1 As ptBase, j2 As ptBase, Optional f As Double = 0.0#, Optional d As Double = 0.0#)
        MyBase.New(link, sec, j1, j2)
        Fmax = f
        Dmax = d
        att = "NA"
    End Sub
End Class
End Namespace
