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
    ''' The wave file read as lines (txt), its time step dt (s), its header lines (waveinfo) and
    ''' its accelerations (alist, in the file's units); each get* fills its own from the file.
    ''' </summary>
    Public Property alist As List(Of Double) '时程波list
    Public Property txt
        Get
            Return txtLines
        End Get
        Set(value)
            txtLines = value
        End Set
    End Property

    Private m_dt As Double
    Public Property dt
        Get
            Return m_dt
        End Get
        Set(value)
            m_dt = value
        End Set
    End Property

    Private m_waveinfo As List(Of String)
    Public Property waveinfo
        Get
            Return m_waveinfo
        End Get
        Set(value)
            m_waveinfo = value
        End Set
    End Property

    ''' <summary>
    ''' The index of the PEER "NPTS=..., DT=... SEC" line, reading the file first if need be.
    ''' </summary>
    Private Function headerEnd() As Integer
        If txtLines Is Nothing Then txtLines = IO.File.ReadAllLines(wavePath).ToList
        fileAddress = wavePath
        Dim i = txtLines.FindIndex(Function(l) l.ToUpper.Contains("DT="))
        If i < 0 Then Throw New IO.InvalidDataException(wavePath & " has no NPTS/DT line.")
        Return i
    End Function

    Public Sub getDt()
        Dim i = headerEnd()
        Dim line = txtLines(i)
        dt = Val(Mid(line, line.ToUpper.IndexOf("DT=") + 4).Trim())
    End Sub

    Public Sub getWaveInfo()
        Dim i = headerEnd()
        waveinfo = txtLines.GetRange(0, i)
    End Sub

    Public Sub getAlist()
        Dim values As New List(Of Double)
        Dim i = headerEnd()
        For Each line In txtLines.Skip(i + 1)
            For Each v In line.Split({" "c, vbTab(0), ","c}, StringSplitOptions.RemoveEmptyEntries)
                values.Add(Double.Parse(v, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture))
            Next
        Next
        accList = values
        alist = values
    End Sub

    ''' <summary>
    ''' The wave as a YJK user wave text: one acceleration a line, in the file's order and units.
    ''' </summary>
    Public Function yjkwave() As String
        If alist Is Nothing Then getAlist()
        Return String.Join(vbCrLf, alist.Select(Function(a) a.ToString("0.000000E+00", Globalization.CultureInfo.InvariantCulture))) & vbCrLf
    End Function

End Class
