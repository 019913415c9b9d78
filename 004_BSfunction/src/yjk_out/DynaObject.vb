Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Namespace yjk_out
Public Class DynaObject
    Public bso As gengeralFunc

    Public Function get_dynatxt_all(ByVal wdynapath As String)
        '        ** 注意：弯矩单位均为kN.m                                                                                      内力与配筋结果                                                             四边形各顶点
        '(12X,A1,6X,4(A2,5X),6X,3(A1,9X),1X,2(A1,11X),2(A1,12X),10X,3(A2,5X),9X,2(12X,A1)/)
        '        ** 注意：弯矩单位均为kN.m                                                           动力时程输出文件
    End Function
    Public Function get_dynaSpectxt_all(ByVal wdynaSpectpath As String)
        '   振型底部剪力
        ' * T,A,VX,RX,VY,RY,VZ,RZ
    End Function
    ''' <summary>
    ''' Returns the text that follows the marker on the file's first line, up to any next occurrence
    ''' of the marker. For example, a first line "… XX方向总的地震作用取值: 123.4" gives " 123.4". If the
    ''' marker is absent, tokens has one element and tokens(1) throws IndexOutOfRangeException.
    ''' </summary>
    Public Function ReadDynaSpec(ByVal wdynaspecfilepath As String, ByVal keywords As String) As String
        ReadDynaSpec = ""
        Dim tokenStr = "XX方向总的地震作用取值:"
        Dim excludeFirstToken As Boolean = True, useRegex As Boolean = False

        ' Code page 936 is the GBK Simplified Chinese encoding. The marker text only matches if
        ' the file is decoded with it. The Using block closes the file even when the split or
        ' indexing throws.
        Using reader As StreamReader = New StreamReader(wdynaspecfilepath, Encoding.GetEncoding(936))

            ' Only the first line is read. A marker on any later line is never seen. An empty file
            ' makes ReadLine return Nothing, and the split below then throws.
            Dim line = reader.ReadLine

            ' 读取一行 
            Dim record As String
            record = line

            ' 分解字符串 
            Dim tokens() As String
            ' With useRegex set, the marker would be treated as a regular-expression pattern. With
            ' the plain split, it is matched literally.
            If useRegex = True Then
                Dim pattern As String = tokenStr
                Dim rgx As Regex = New Regex(pattern)
                tokens = rgx.Split(record)
            Else
                tokens = record.Split({tokenStr}, StringSplitOptions.None)
            End If

            ' Debug.Print writes every token after the first to the debug output, and only in
            ' builds with DEBUG defined. The returned value is the first token after the text that
            ' precedes the marker.
            If excludeFirstToken Then
                For n As Integer = 1 To tokens.Length - 1
                    Debug.Print(tokens(n))
                Next
                ReadDynaSpec = tokens(1)
            Else
                For n As Integer = 0 To tokens.Length - 1
                    Debug.Print(tokens(n))
                Next
                ReadDynaSpec = tokens(0)
            End If
        End Using

    End Function
    ''' <summary>
    ''' Same first-line split as ReadDynaSpec, with a different marker. It has the same exceptions
    ''' when the marker is missing or the file is empty.
    ''' </summary>
    Public Function ReadDynaSpec_PJZ(ByVal wdynaspecfilepath As String, ByVal keywords As String) As String
        Dim tokenStr = "设计调整后基底剪力:"
        Dim excludeFirstToken As Boolean = True, useRegex As Boolean = False
        Using reader As StreamReader = New StreamReader(wdynaspecfilepath, Encoding.GetEncoding(936))

            Dim line = reader.ReadLine

            ' 读取一行 
            Dim record As String
            record = line

            ' 分解字符串 
            Dim tokens() As String
            If useRegex = True Then
                Dim pattern As String = tokenStr
                Dim rgx As Regex = New Regex(pattern)
                tokens = rgx.Split(record)
            Else
                tokens = record.Split({tokenStr}, StringSplitOptions.None)
            End If

            If excludeFirstToken Then
                For n As Integer = 1 To tokens.Length - 1
                    Debug.Print(tokens(n))
                Next
                ReadDynaSpec_PJZ = tokens(1)
            Else
                For n As Integer = 0 To tokens.Length - 1
                    Debug.Print(tokens(n))
                Next
                ReadDynaSpec_PJZ = tokens(0)
            End If
        End Using
    End Function
    ''' <summary>
    ''' Same first-line split with a phrase as the marker. It returns the text that follows that
    ''' phrase on the first line.
    ''' </summary>
    Public Function ReadDynaSpec_GFP(ByVal wdynaspecfilepath As String, ByVal keywords As String) As String
        Dim tokenStr = "方向最小地震剪力系数不满足规范要求"
        Dim excludeFirstToken As Boolean = True, useRegex As Boolean = False
        Using reader As StreamReader = New StreamReader(wdynaspecfilepath, Encoding.GetEncoding(936))

            Dim line = reader.ReadLine

            ' 读取一行 
            Dim record As String
            record = line

            ' 分解字符串 
            Dim tokens() As String
            If useRegex = True Then
                Dim pattern As String = tokenStr
                Dim rgx As Regex = New Regex(pattern)
                tokens = rgx.Split(record)
            Else
                tokens = record.Split({tokenStr}, StringSplitOptions.None)
            End If

            If excludeFirstToken Then
                For n As Integer = 1 To tokens.Length - 1
                    Debug.Print(tokens(n))
                Next
                ReadDynaSpec_GFP = tokens(1)
            Else
                For n As Integer = 0 To tokens.Length - 1
                    Debug.Print(tokens(n))
                Next
                ReadDynaSpec_GFP = tokens(0)
            End If
        End Using
    End Function
    Public Function GetWdynaoutDis(ByVal wdynafilepath As String)

        '        ** 注意：弯矩单位均为kN.m                                                           动力时程输出文件

    End Function
    Public Function GetWdynaoutWaveName(ByVal wdynafilepath As String)

    End Function
    Public Function GetWaveDisp(ByVal wdynafilepath As String, ByVal wavename As String) As String

    End Function

    Public Function GetAmplificationFactorXY_平均值(ByVal wdynafilepath As String)

        Dim A As Double
        '  平均值：Ux/Ux0
        Return A
    End Function
    Public Function GetAmplificationFactorXY_平均值_FloorName(ByVal wdynafilepath As String)

        Dim flname() As String
        Dim flname_value() As Double
        Return {flname, flname_value}
    End Function
    Public Function GetAmplificationFactorXY_包络值(ByVal wdynafilepath As String)
        '  包络值： UxMax/Ux0

    End Function
    Public Function GetAmplificationFactorXY_包络值_FloorName(ByVal wdynafilepath As String)

    End Function
End Class
End Namespace
