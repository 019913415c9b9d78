''' <summary>
''' Holds a rectangular concrete column section for a design check: b and h, as1 and as2, concrete
''' and rebar grades, stirrup diameter, spacing and leg count, plus bar counts and diameters used
''' for drawing. The constructor sets only the section, grade and stirrup values. M, V, maxM, maxV,
''' h0, b0, areas and the drawing fields are left for callers to set. The shear check returns True
''' and leaves info unchanged, epsilocu and jetab return 0, and initialNMData and getNM assign
''' nothing, so getNM's output arrays come back as passed in.
''' </summary>
Public Class SubStructure_Column
    Inherits SubStructureDesign
    Public Property b As Double
    Public Property h As Double

    Public Property as1 As Double
    Public Property as2 As Double

    ''' <summary>
    ''' The constructor never creates M or V, so both lists are Nothing until a caller assigns them.
    ''' </summary>
    Public Property M As List(Of Double) '不同方向的内力
    Public Property V As List(Of Double) '不同方向的内力

    Public Property maxM As Double
    Public Property maxV As Double

    Public Property ConcLevel As String
    Public Property RebarLevel As String

    Public Property 箍筋D As Integer
    Public Property 箍筋s As Double
    Public Property 箍筋肢数n As Integer

    Public Property areas As Double
    Public Property areas1 As Double

    Sub New(_b As Double, _h As Double, _as1 As Double, _as2 As Double, _conclevel As String, _rebarlevel As String,
            D As Integer, s As Double, n As Integer)
        b = _b
        h = _h
        as1 = _as1
        as2 = _as2
        ConcLevel = _conclevel
        RebarLevel = _rebarlevel
        箍筋D = D
        箍筋s = s
        箍筋肢数n = n
    End Sub

    Public Property h0 As Double
    Public Property b0 As Double

    Public Sub initialNMData(nc As Integer, nb As Integer, nh As Integer, dc As Integer, db As Integer, dh As Integer)
    End Sub

    ''' <param name="ty">计算连梁时ty=1</param>
    Public Function check抗剪(Vu As Double, Nu As Double, Mu As Double,
                              ByRef info As String, ty As Integer, checkDir As Integer) As Boolean
        Return True
    End Function

    Public Function epsilocu(fcuk As Double) As Double
        Return 0
    End Function

    Public Function jetab(fy As Double) As Double
        Return 0
    End Function

    Public Sub getNM(fc As Double, fy As Double, ByRef oNlist As Double(), ByRef oMlist As Double(), Optional Seis_Dirction As Integer = 0)
    End Sub


#Region "DRAW"
    Public Property nConerRebar As Integer
    Public Property nBRebar As Integer
    Public Property nHRebar As Integer
    Public Property d_ConerRebar As Double
    Public Property d_nBRebar As Double
    Public Property d_nHRebar As Double
    Public Property ea1 As Double
    Public Property ea2 As Double
    Public Property ASC As Double
    Public Property ASB As Double
    Public Property ASH As Double

#End Region

End Class
