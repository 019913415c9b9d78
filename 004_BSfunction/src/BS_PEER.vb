Imports SunnyUI
Imports Microsoft.VisualBasic.FileIO
Imports BSfunction
Imports YJK_ST
Public Class BS_PEER '地震波文件
    Private txtLines As List(Of String) '所有的txt文档内容
    Private fileAddress As String '文件地址，用于提取dt，peak值，波md s
    Private wavePath As String '文件地址，用于提取dt，peak值，波md s
    Private waveName As String '波名称
    Private accList As List(Of Double)
    Public Sub New(ByVal filepath As String)
        wavePath = filepath
        waveName = Mid(wavePath, InStrRev(wavePath, "\") + 1, InStrRev(wavePath, ".") - InStrRev(wavePath, "\") - 1)
    End Sub

    ''' <summary>
    ''' alist is the only property that keeps a value; the other properties return Nothing and
    ''' discard what is assigned.
    ''' </summary>
    Public Property alist As List(Of Double) '时程波list
    Public Property txt
        Get
            Return Nothing
        End Get
        Set(value)
        End Set
    End Property

    Public Property dt
        Get
            Return Nothing
        End Get
        Set(value)
        End Set
    End Property

    Public Property waveinfo
        Get
            Return Nothing
        End Get
        Set(value)
        End Set
    End Property

    Public Sub getDt()
    End Sub

    Public Sub getWaveInfo()
    End Sub

    Public Sub getAlist()
    End Sub

    Public Function yjkwave() As String
        Return Nothing
    End Function

End Class
