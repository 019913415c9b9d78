Imports BSStructure.BS_Base
Namespace BSStructure
''' <summary>
''' Column element on the shared two-joint frame base, adding isolator, reinforcement and rotation
''' values.
''' </summary>
Public Class BS_Column
    Inherits BS_FrameBase
    Public Property Isolator As BS_SeisIsolator
    Public Property SeisIsolatorName As String
    Public Property N_D05L As Double
    Public Property AsCorner As Double
    Public Property AsRatio As Double
    Public Property Rotation As Double  '角度制
    Public Property Asx As Double
    Public Property Asy As Double
    Public Property AsvX As Double
    Public Property AsvY As Double
    Private _zyb As Double
    Private _pjl As Double
    Public Property ZYB As Double
        Get
            Return _zyb
        End Get
        Set(value As Double)
            _zyb = value
        End Set
    End Property
    ''' <summary>
    ''' Optional ZYB and PJL default to 0; Rotation is set to 0 explicitly here, the same as its
    ''' Double default in the parameterless constructor.
    ''' </summary>
    Public Sub New(frame As String, sec As String, j1 As ptBase, j2 As ptBase, Optional columnZYB As Double = 0, Optional pjl As Double = 0)
        MyBase.New(frame, sec, j1, j2)
        ZYB = columnZYB
        Me.PJL = pjl
        Rotation = 0
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub
    Public Property PJL As Double     '配筋率
        Get
            Return _pjl
        End Get
        Set(value As Double)
            _pjl = value
        End Set
    End Property

    ''' <summary>
    ''' 计算配筋率
    ''' </summary>
    ''' <param name="SecArea"></param>
    ''' <returns></returns>
    Public Function CalcAsratio(SecArea As Double) As Double
        ' Four times the corner bar area over the section area: AsCorner 400 and SecArea 160000
        ' give 0.01; a SecArea of 0 gives Infinity or NaN, not an exception.
        AsRatio = AsCorner * 4 / SecArea
        Return AsRatio
    End Function
End Class
End Namespace
