Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Namespace yjk_out
Public Class DynaObject
    Public bso As gengeralFunc

    ''' <summary>
    ''' The lines of the time-history output file (wdyna.out), read as GBK.
    ''' </summary>
    Public Function get_dynatxt_all(ByVal wdynapath As String)
        '        ** 注意：弯矩单位均为kN.m                                                                                      内力与配筋结果                                                             四边形各顶点
        '(12X,A1,6X,4(A2,5X),6X,3(A1,9X),1X,2(A1,11X),2(A1,12X),10X,3(A2,5X),9X,2(12X,A1)/)
        '        ** 注意：弯矩单位均为kN.m                                                           动力时程输出文件
        Return File.ReadAllLines(wdynapath, Encoding.GetEncoding(936))
    End Function
    ''' <summary>
    ''' The lines of the spectrum output file (wdyna_spec.out), read as GBK.
    ''' </summary>
    Public Function get_dynaSpectxt_all(ByVal wdynaSpectpath As String)
        '   振型底部剪力
        ' * T,A,VX,RX,VY,RY,VZ,RZ
        Return File.ReadAllLines(wdynaSpectpath, Encoding.GetEncoding(936))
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
                ReadDynaSpec_GFP = If(tokens.Length > 1, tokens(1), "")
            Else
                For n As Integer = 0 To tokens.Length - 1
                    Debug.Print(tokens(n))
                Next
                ReadDynaSpec_GFP = tokens(0)
            End If
        End Using
    End Function
    ''' <summary>
    ''' For every wave of wdyna.out, in order, its largest floor displacements as GetWaveDisp gives
    ''' them.
    ''' </summary>
    Public Function GetWdynaoutDis(ByVal wdynafilepath As String)

        '        ** 注意：弯矩单位均为kN.m                                                           动力时程输出文件
        Dim dis As New List(Of String)
        For Each wave As String In GetWdynaoutWaveName(wdynafilepath)
            dis.Add(GetWaveDisp(wdynafilepath, wave))
        Next
        Return dis
    End Function
    ''' <summary>
    ''' The names of the waves of wdyna.out, from its "地震波: name" lines, in order.
    ''' </summary>
    Public Function GetWdynaoutWaveName(ByVal wdynafilepath As String)
        Dim names As New List(Of String)
        For Each line As String In get_dynatxt_all(wdynafilepath)
            Dim m = Regex.Match(line, "地震波\s*[:：]\s*(\S+)")
            If m.Success Then names.Add(m.Groups(1).Value)
        Next
        Return names
    End Function
    ''' <summary>
    ''' The largest X and Y floor displacements of one wave, "Ux,Uy", from the floor rows
    ''' ("层号 塔号 Ux Uy") under its "地震波: wavename" line; "" when the wave is not in the file.
    ''' </summary>
    Public Function GetWaveDisp(ByVal wdynafilepath As String, ByVal wavename As String) As String
        Dim rows = DispRows(get_dynatxt_all(wdynafilepath), "地震波\s*[:：]\s*" & Regex.Escape(wavename) & "\s*$")
        If rows Is Nothing Then Return ""
        Return rows.Max(Function(r) r(1)).ToString & "," & rows.Max(Function(r) r(2)).ToString
    End Function

    ''' <summary>
    ''' The largest, over floors and both directions, of the amplification factor of the average
    ''' time-history displacement over the spectrum one (平均值 table over 反应谱 table).
    ''' </summary>
    Public Function GetAmplificationFactorXY_平均值(ByVal wdynafilepath As String)

        Dim A As Double
        '  平均值：Ux/Ux0
        A = CType(GetAmplificationFactorXY_平均值_FloorName(wdynafilepath)(1), Double()).Max()
        Return A
    End Function
    ''' <summary>
    ''' {floor numbers, factors}: for each floor the larger of Ux/Ux0 and Uy/Uy0, Ux the 平均值 and
    ''' Ux0 the 反应谱 displacement.
    ''' </summary>
    Public Function GetAmplificationFactorXY_平均值_FloorName(ByVal wdynafilepath As String)

        Dim flname() As String
        Dim flname_value() As Double
        AmplificationFactors(wdynafilepath, "平均值", flname, flname_value)
        Return {flname, flname_value}
    End Function
    ''' <summary>
    ''' The largest, over floors and both directions, of the envelope (包络值) displacement over
    ''' the spectrum one.
    ''' </summary>
    Public Function GetAmplificationFactorXY_包络值(ByVal wdynafilepath As String)
        '  包络值： UxMax/Ux0
        Return CType(GetAmplificationFactorXY_包络值_FloorName(wdynafilepath)(1), Double()).Max()
    End Function
    ''' <summary>
    ''' {floor numbers, factors}: for each floor the larger of UxMax/Ux0 and UyMax/Uy0.
    ''' </summary>
    Public Function GetAmplificationFactorXY_包络值_FloorName(ByVal wdynafilepath As String)
        Dim flname() As String
        Dim flname_value() As Double
        AmplificationFactors(wdynafilepath, "包络值", flname, flname_value)
        Return {flname, flname_value}
    End Function

    ''' <summary>
    ''' Per floor of the table headed by table (平均值 or 包络值), the larger of its Ux and Uy over
    ''' those of the 反应谱 table on the same row. A file lacking either table throws.
    ''' </summary>
    Private Sub AmplificationFactors(wdynafilepath As String, table As String, ByRef flname As String(), ByRef values As Double())
        Dim lines As String() = get_dynatxt_all(wdynafilepath)
        Dim th = DispRows(lines, "^\s*" & table & "\s*[:：]")
        Dim spec = DispRows(lines, "^\s*反应谱\s*[:：]")
        If th Is Nothing OrElse spec Is Nothing Then Throw New InvalidDataException(wdynafilepath & " has no " & table & " or 反应谱 table.")
        flname = th.Select(Function(r) r(0).ToString).ToArray
        values = th.Select(Function(r, i) Math.Max(r(1) / spec(i)(1), r(2) / spec(i)(2))).ToArray
    End Sub

    ''' <summary>
    ''' The rows "层号 塔号 Ux Uy" that follow the first line matching heading, as {floor, Ux, Uy},
    ''' up to the first other non-blank line; Nothing when no line matches heading.
    ''' </summary>
    Private Function DispRows(lines As String(), heading As String) As List(Of Double())
        Dim start = Array.FindIndex(lines, Function(l) Regex.IsMatch(l, heading))
        If start < 0 Then Return Nothing
        Dim rows As New List(Of Double())
        For j = start + 1 To lines.Length - 1
            Dim m = Regex.Match(lines(j), "^\s*(\d+)\s+\d+\s+(-?\d+(?:\.\d+)?)\s+(-?\d+(?:\.\d+)?)\s*$")
            If m.Success Then
                rows.Add({CDbl(m.Groups(1).Value), CDbl(m.Groups(2).Value), CDbl(m.Groups(3).Value)})
            ElseIf rows.Count > 0 OrElse Regex.IsMatch(lines(j), "[:：]") Then
                Exit For
            End If
        Next
        Return rows
    End Function
End Class
End Namespace
