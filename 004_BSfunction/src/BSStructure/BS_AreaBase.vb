Namespace BSStructure
''' <summary>
''' Area element record extending BS_Base; its members are auto-properties with no validation, so
''' callers keep ranges and related values consistent.
''' </summary>
Public Class BS_AreaBase
    Inherits BS_Base
    Public Property Thick As Double
    Public Property uuidtext As Integer
    ''' <summary>
    ''' This dictionary and the lists below default to Nothing, so they must be assigned before
    ''' entries are read or added.
    ''' </summary>
    Public Property KZDJ_Dic As Dictionary(Of String, Integer)
    Public Property KZDJ As String
    Public Property KZDJ_Countour As Integer
    Public Property KZDJGZ As String
    Public Property KZDJGZ_Countour As Integer
    Public Property KZDJ_int As Integer
    Public Property KZDJGZ_int As Integer
    Public Property jybratio As Double
    Public Property jyb As Double
    Public Property jybmax As Double


    Public Property AsH As Double
    Public Property AsS As Double
    Public Property AsE As Double
    Public Property JKB As Double


    Public Property ShearCapacityX As Double
    Public Property ShearCapacityY As Double
    Public Property ShearCapacityMax As Double


    Public Property ZYB As Double
    Public Property ZYB_ZH As Double
    ''' <summary>
    ''' Top and bottom lists are separate; nothing here keeps their lengths equal.
    ''' </summary>
    Public Property SVMtop As List(Of Double)
    Public Property SVMbot As List(Of Double)

    ''' <summary>
    ''' ptBase is a class, so editing a point through this list changes the shared object.
    ''' </summary>
    Public Property Vertex As List(Of ptBase)
    Public Property Section As String

    Public Property ZZZJM As Integer
    Public Property ZZXJM As Integer
    Public Property DZZJM As Integer
    Public Property DZXJM As Integer

    ''' <summary>
    ''' These ratios are plain stored values; the two methods below neither read nor set them.
    ''' </summary>
    Public Property AsVertRatio As Double
    Public Property getAsHorriRatio As Double
    Public Property AsVertMinRatio As Double
    Public Property AsVertMaxRatio As Double
    Public Property AsHorriMinRatio As Double
    Public Property WallLen As Double
    Public Function getWallVeriRatio(Optional ByVal aa As Double = 400) As Double
        Return 100

    End Function
    Public Function getWallHorriRatio() As Double

    End Function

    Public Sub New(areaname As String, secname As String, vertexList As List(Of ptBase))
        name = areaname
        Section = secname
        Vertex = vertexList
    End Sub

    Public Sub New()

    End Sub

End Class
End Namespace
