''' <summary>
''' 基本对象
''' </summary>
Public Class BS_Base

    '基本属性
    ''' <summary>
    ''' PUNK自定义ID号
    ''' </summary>
    Public Property uuid As Integer
    ''' <summary>
    ''' PUNK自定义实体ID号
    ''' </summary>
    Public Property uuidSolid As Integer
    ''' <summary>
    ''' PUNK自定义投影实体ID号，如果投影为单一实体，为0
    ''' </summary>
    Public Property uuidSolid2 As Integer

    ''' <summary>
    ''' 基本对象
    ''' </summary>
    Public Property baseObj As Object
    ''' <summary>
    ''' 实体对象
    ''' </summary>
    Public Property SolidObj As Object
    ''' <summary>
    ''' 实体投影对象
    ''' </summary>
    Public Property SolidObj2 As Object

    ''' <summary>
    ''' 所在楼层编号
    ''' </summary>
    Public Property floor As Integer

    ''' <summary>
    ''' Stays 0 until a caller assigns it, because the constructor sets nothing; TotID, not this
    ''' integer, is the string key documented for matching models.
    ''' </summary>
    Public Property SAPID As Integer

    ''' <summary>
    ''' 通用ID，用于匹配模型
    ''' </summary>
    Public Property TotID As String

    ''' <summary>
    ''' Starts as Nothing rather than an empty string, since nothing here assigns it.
    ''' </summary>
    Public Property name As String

    ''' <summary>
    ''' Leaves every property at its default, so integer IDs and floor are 0 while strings and
    ''' object links are Nothing until set.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
