Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace yjk_out
''' <summary>
''' Holds the wmass.out report from yjkfilespath. Each getter runs its own regex over wmassContent,
''' or over the mass section cut from it, and returns strings, so callers convert the numbers
''' themselves.
''' </summary>
Public Class wmassObject
    Inherits BS_yjkout_base
    Implements yjk_out.IcheckFlag
    ''' <summary>
    ''' Full report text that all regex getters search; the lines are kept separately in wmassLines.
    ''' </summary>
    Private Property wmassContent As String
    Private Property wmassLines As String()
    ''' <summary>
    ''' Reads and replaces the line array only; setting it leaves wmassContent, and so every regex
    ''' getter, on the text loaded at construction.
    ''' </summary>
    Public Property wmasstxt As String()
        Get
            Return wmassLines
        End Get
        Set(value As String())
            wmassLines = value
        End Set
    End Property
    Public Sub New(iyjkpath As String)
        yjkpath = iyjkpath
        get_wmasstext()
    End Sub

    Public Sub get_wmasstext() Implements IcheckFlag.get_txt
        Dim read As New BS_txtRead
        Dim filename As String = "\wmass.out"
        _wmassContent = read.get_txt(yjkfilespath & filename)
        wmassLines = read.get_txtall
    End Sub
    Public Function get_wmasstextAll() As String
        Return wmassContent
    End Function
    Public Function get_DXSnumber()
        ' Takes the digits after the label and its colons, up to a space; a failed Match gives an
        ' empty string.
        Return Regex.Match(wmassContent, "(?<=考虑扭转藕联时的计算振型个数\:+)\d+(?=\ )").Value
    End Function
    Public Function get_Calc地震() As Boolean
        Return Regex.Match(wmassContent, "(?<=是否计算地震\:+)(不计算地震|计算地震)+(?=\r)").Value = "计算地震"
    End Function
    Public Function get_Calc风()
        ' Yields 计算风 or 不计算风 when that text sits just before a carriage return, and an empty
        ' string otherwise.
        Return Regex.Match(wmassContent, "(?<=是否计算风振\:+)(不计算风|计算风)+(?=\r)").Value
    End Function

    Public Sub get_ShearWallArea(ByRef Ax As List(Of String), ByRef Ay As List(Of String))
        ' Collects every X 向 and Y 向 value that ends at a carriage return. The pattern needs at
        ' least two digits, so 35 and 12.5 match but a lone 5 does not.
        Ax = getRegexmatch_StringList(wmassContent, "(?<=X 向\:\s+)\d+\.?\d+(?=\r)")
        Ay = getRegexmatch_StringList(wmassContent, "(?<=Y 向\:\s+)\d+\.?\d+(?=\r)")
    End Sub
    Public Sub get_各层楼层面积(ByRef Area As List(Of String))
        '纯钢结构抽取平面面积
        Area = getRegexmatch_StringList(wmassContent, "(?<=层的平面面积\:\s+)\d+\.\d+(?=平方米)")
    End Sub

    '抽取层号和质比数值
    Public Sub get_MassRatio(ByRef FloorNumber As List(Of String), ByRef oMassRatio As List(Of String), ByRef DeaD As List(Of String), ByRef LIVE As List(Of String))

        ' Works on the mass-and-material text returned by masstextMassAndMaterial rather than on
        ' the whole report.
        Dim masstext As String = masstextMassAndMaterial(wmassContent)
        FloorNumber = getRegexmatch_StringList(masstext, "(?<=The total mass and material quantity for the \s?)\d+(?=\s?Floor)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
        oMassRatio = getRegexmatch_StringList(masstext, "(?<=Mass-Material Factor\s\=\s\d+\.)\d+\s+\d+\.\d+(?=を)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)


        ' Dead and live masses may have at most one decimal place and must stand directly before
        ' 吨, as in 1234.5吨; a value such as 1234.56吨 is not captured.
        DeaD = getRegexmatch_StringList(masstext, "(?<=总质量\(不包括地下室层数\)+)\d+\.?\d?(?=吨)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)

        LIVE = getRegexmatch_StringList(masstext, "(?<=活荷载质量\(不折减\)+)\d+\.?\d?(?=吨)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
    End Sub
    Public Sub get_MassperFloor(ByRef FloorNumber As List(Of String), ByRef MassRatio As List(Of String))
        '抽取层号和质量数值,顺序为第1层为1
        Dim masstext As String = masstextMassAndMaterial(wmassContent)
        ' Floor numbers keep their surrounding spaces: for 第 3 层  120.5吨, FloorNumber gets 3 with
        ' a space on each side and the mass list gets 120.5. Several space-separated numbers
        ' before 层 are also accepted.
        FloorNumber = getRegexmatch_StringList(masstext, "(?<=第)\s(\d+\s){1,}(?=层\s+\d+\.?\d?吨)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
        MassRatio = getRegexmatch_StringList(masstext, "(?<=第\s(\d+\s){1,}层\s+)\d+\.?\d?(?=吨)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
    End Sub
    Public Sub get_MassAll(ByRef Mass As String)
        Dim masstext As String = masstextMassAndMaterial(wmassContent)
        Mass = Regex.Match(masstext, "(?<=( )总质量(\(不包括地下室层数\))?)\d+\.?\d?(?=吨)", RegexOptions.Compiled Or RegexOptions.CultureInvariant).Value
    End Sub
    ''' <summary>
    ''' Always returns 1; results come back only through the two ByRef lists, both read from rows of
    ''' the form 第 n 层 第 m 塔.
    ''' </summary>
    Public Function get_楼层属性(ByRef Flrlist As List(Of String), ByRef TowerList As List(Of String)) As Integer
        Flrlist = getRegexmatch_StringList(wmassContent, "(?<=(第\s(\d+\s){1,}层)\s+第\s?)\d+(?= 塔)")
        TowerList = getRegexmatch_StringList(wmassContent, "(?<=第(\s(\d+\s){1,})层\s+第\s)\d+?(?=\s塔)")
        Return 1
    End Function

    Public Function get_MrMovRatio(ByRef Sx As String, ByRef Sy As String, ByRef Wx As String, ByRef Wy As String) As Integer
        Sx = Regex.Match(wmassContent, "(?<=水平地震作用\(向\+X\)\s+0\.\d+(\s0\.\d+)?\s+)\d?\.\d+").Value
        Sy = Regex.Match(wmassContent, "(?<=水平地震作用\(向\+Y\)\s+0\.\d+(\s0\.\d+)?\s+)\d?\.\d+").Value
        Wx = Regex.Match(wmassContent, "(?<=风荷载作用\(向\+X\)\s+0\.\d+(\s0\.\d+)?\s+)\d?\.\d+").Value
        Wy = Regex.Match(wmassContent, "(?<=风荷载作用\(向\+Y\)\s+0\.\d+(\s0\.\d+)?\s+)\d?\.\d+").Value
        Return 1
    End Function

    Public Function get_JGTX()
        Return BooleanToByte(yjk_yp.BS_yp_yjksoft.getRstate) + ByteTo2Byte(20, InStr(wmassContent, "结构特性数据")) + yjk_yp.BS_yp_yjksoft.getRNum + yjk_yp.BS_yp_yjksoft.getRange
    End Function

    Public Function GetMassRatio(ByRef FlrNumber As List(Of String), ByRef oMassRatio As List(Of String), ByRef Dead As List(Of String), ByRef Live As List(Of String)) As Integer

        ' Whole-report variant: FlrNumber takes every integer written directly between 第 and 层
        ' anywhere in the file. Because the four lists come from independent searches, they need
        ' not be the same length.
        FlrNumber = getRegexmatch_StringList(wmassContent, "(?<=第)\d+(?=层)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
        oMassRatio = getRegexmatch_StringList(wmassContent, "(?<=Mass-Material Factor\s\=\s\d+\.)\d+\s+\d+\.\d+(?=を)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)

        ' Dead accepts either the 本层结构平均 label or the 地上 label before 恒荷载总重量(吨):, with the same
        ' one-decimal limit before 吨 as above.
        Dead = getRegexmatch_StringList(wmassContent, "(?<=(本层结构平均|地上)恒荷载(总重量\(吨\)\:)+)\d+\.?\d?(?=吨)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
        Live = getRegexmatch_StringList(wmassContent, "(?<=本层结构平均活荷载\(吨\)\:)\d+\.?\d?(?=吨)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)

        Return 1
    End Function
    Public Function get_MinRatX()
        Return getRegexmatch_String(wmassContent, "(?<=X向结构楼层最小剪重比\s\=\s)\d+\.?\d?(?=吨)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
    End Function
    Public Function get_MinRatY()
        Return getRegexmatch_String(wmassContent, "(?<=Y向结构楼层最小剪重比\s\=\s)\d+\.?\d?(?=吨)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
    End Function
    ''' <summary>
    ''' 提取考虑折减后的X方向基底剪力
    ''' </summary>
    ''' <returns></returns>
    Public Function get_BotRatX()
        ' The unescaped dot matches any character and exactly one digit must come before %, so for
        ' 3.2% the result is the text 3.2% with the percent sign kept.
        Return getRegexmatch_String(wmassContent, "(?<=( )X向基底剪重比\(%\)\s+)\d+.\d%", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
    End Function
    ''' <summary>
    ''' 提取考虑折减后的Y方向基底剪力
    ''' </summary>
    ''' <returns></returns>
    Public Function get_BotRatY()
        Return getRegexmatch_String(wmassContent, "(?<=( )Y向基底剪重比\(%\)\s+)\d+.\d%", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
    End Function
    ''' <summary>
    ''' 抽取基底剪力V0上限临界值
    ''' </summary>
    ''' <returns></returns>
    Public Function get_V02Ubound()
        ' The greedy .+ runs to the last comma followed by whitespace on the same line, since .
        ' does not cross a line break here.
        Return getRegexmatch_String(wmassContent, "(?<=\:\s+最小剪重比下的\().+(?=\,\s+)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
    End Function
    Public Function get_Periodic(ByRef Xp As String, ByRef Yp As String) As Integer
        ' Each period is the first decimal after its label; the method itself always returns 1.
        Xp = getRegexmatch_String(wmassContent, "(?<=X方向的基本周期\:\s+)\d+\.\d+", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
        Yp = getRegexmatch_String(wmassContent, "(?<=Y方向的基本周期\:\s+)\d+\.\d+", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
        Return 1
    End Function
    Public Function get_KZDJ(ByRef frame As String, ByRef steelframe As String, ByRef shearwall As String) As Integer
        ' Each result is 一 or 二, the character right before 道地震 that follows its own label.
        frame = getRegexmatch_String(wmassContent, "(?<=结构中框架为+)(一|二)(?=道地震)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
        steelframe = getRegexmatch_String(wmassContent, "(?<=结构中钢框架为+)(一|二)(?=道地震)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
        shearwall = getRegexmatch_String(wmassContent, "(?<=结构中的剪力墙为+)(一|二)(?=道地震)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
        Return 1
    End Function
    Public Function get_刚重比X(Optional cc As String = "地震", Optional towernumber As Integer = 1)
        ' Matches the first place preceded by whitespace, an integer and eight numbers of the form
        ' d.ddd, so it returns the ninth such number in that row. get_刚重比Y counts sixteen numbers
        ' and returns the seventeenth.
        Return Regex.Match(wmassContent, "(?<=\s\d+?(\s+\d\.\d+){8}\s+)\d?\.\d+").Value
    End Function
    Public Function isModifyV02() As String
        ' Returns whichever of the two 不满足 phrases appears first in the report.
        Return getRegexmatch_String(wmassContent, "地震沿X主轴方向是不满足|地震沿Y主轴方向是不满足", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
    End Function
    Public Function get_刚重比Y(Optional cc As String = "地震", Optional towernumber As Integer = 1)
        Return Regex.Match(wmassContent, "(?<=\s\d+?(\s+\d\.\d+){16}\s+)\d?\.\d+").Value
    End Function


    Public Function get_刚重比tips(Optional cc As String = "地震", Optional towernumber As Integer = 1)
        ' InStr returns a position, and any non-zero position counts as True, so X wins whenever
        ' it occurs in the matched text; with no match the function returns Nothing.
        Dim s As String = Regex.Match(wmassContent, "( [X|Y]+方向地震剪力系数不满足规范要求,应调整增大)+").Value
        If InStr(s, "X") Then
            Return " X方向地震剪力系数不满足规范要求,应调整增大"
        ElseIf InStr(s, "Y") Then
            Return "Y方向地震剪力系数不满足规范要求,应调整增大"
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' 抽取楼层抗剪承载力之比: the rows after the 楼层抗剪承载力 heading, "层号 塔号 X向承载力
    ''' Y向承载力 X向比值 Y向比值" with the capacities in E notation, give the floor numbers and the X
    ''' and Y ratios of each floor's capacity to the floor above's. The lists are made new.
    ''' </summary>
    Public Function get_KJCZLRatio(ByRef FlrList As List(Of String), ByRef oRatxlist As List(Of Double), ByRef oRatylist As List(Of Double)) As Integer
        FlrList = New List(Of String)
        oRatxlist = New List(Of Double)
        oRatylist = New List(Of Double)
        Dim i = wmassContent.IndexOf("楼层抗剪承载力")
        If i < 0 Then Return 1
        For Each row As Match In Regex.Matches(wmassContent.Substring(i), "^\s*(\d+)\s+\d+\s+\S+E[-+]\d+\s+\S+E[-+]\d+\s+(\d+\.\d+)\s+(\d+\.\d+)\s*$", RegexOptions.Multiline)
            FlrList.Add(row.Groups(1).Value)
            oRatxlist.Add(CDbl(row.Groups(2).Value))
            oRatylist.Add(CDbl(row.Groups(3).Value))
        Next
        Return 1
    End Function
    ''' <summary>
    ''' 抽取最大比,根据Floorlist的长度决定抽取多少个
    ''' </summary>
    ''' <param name="FlrList"></param>
    ''' <param name="oRatxlist"></param>
    ''' <param name="oRatylist"></param>
    ''' <returns></returns>
    Public Function get_RatX(ByRef FlrList As List(Of String), ByRef oRatxlist As List(Of Double), ByRef oRatylist As List(Of Double))
        ' Ratx/Raty: 本层与下一层侧移刚度的比值, one pair per floor in floor order.
        Dim ratx = getRegexmatch_DoubleList(wmassContent, "(?<=Ratx\s*=\s*)\d+\.\d+")
        Dim raty = getRegexmatch_DoubleList(wmassContent, "(?<=Raty\s*=\s*)\d+\.\d+")
        oRatxlist.AddRange(ratx.Take(FlrList.Count))
        oRatylist.AddRange(raty.Take(FlrList.Count))
        Return 1
    End Function

    Public Function get_RatX1(ByRef oRatx1list As List(Of Double), ByRef oRaty1list As List(Of Double)) As Integer
        '需要与show保持一致，不要错误
        Dim flrcount As Integer = (getRegexmatch_String(wmassContent, "(?<= )(I+|A+N+D+)(?= SHOW)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)) = "AND"
        Dim temptext As String
        If flrcount Then

            ' Each Add converts the String result to Double, so a result that is not a number
            ' throws InvalidCastException.
            oRatx1list.Add(getRegexmatch_String(wmassContent, "(?<=\d+\s+地震剪力系数为\s+)\d+\.\d+(?=\s+)|:地震剪力系数为+\s\d+\.\d+", RegexOptions.Compiled Or RegexOptions.CultureInvariant))
            oRaty1list.Add(getRegexmatch_String(wmassContent, "(?<=地震剪力系数为\s+\d+\.\d+\s)\d+\.\d+(?=   地震剪力系数为+\s\d+\.\d+)", RegexOptions.Compiled Or RegexOptions.CultureInvariant))
            temptext = getRegexmatch_String(wmassContent, "(?<=" & "ANDSHOW" & ":分塔刚心、131.1-4条要求及小塔楼地震剪力系数放大系数  )", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
        Else
            temptext = getRegexmatch_String(wmassContent, "(?<=" & "I SHOW" & ":分塔刚心、131.1-4条要求及小塔楼地震剪力系数放大系数  )[\s\S]*", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
            oRatx1list.Add(getRegexmatch_String(temptext, "(?<=\s+地震剪力系数为\s+)\d+\.\d+(?=\s+\d+\.\d+)", RegexOptions.Compiled Or RegexOptions.CultureInvariant))
            oRaty1list.Add(getRegexmatch_String(temptext, "(?<=地震剪力系数为\s+\d+\.\d+\s)\d+\.\d+(?=   地震剪力系数为+\s\d+\.\d+)", RegexOptions.Compiled Or RegexOptions.CultureInvariant))
        End If

        Return 1
    End Function

    Public Function get_RatX2(ByRef oRatx2list As List(Of Double), ByRef oRaty2list As List(Of Double)) As Integer

        oRatx2list.Add(getRegexmatch_String(wmassContent, "(?<=分塔刚心仅符合规范131.1-2\&4条\:)\d+\.\d+(?=\s+)"))
        oRaty2list.Add(getRegexmatch_String(wmassContent, "(?<=符合规范131.1-2\&4条\:\d+\.\d+\s)\d+\.\d+"))
        Return 1
    End Function
    Public Function get_02V0Factor(ByRef Flr As List(Of String), ByRef oXf As List(Of String), ByRef oYf As List(Of String)) As Integer
        '多个文字描述：结构主轴地震作用分配数据
        ' The rows after the 0.2V0 heading, "层号 塔号 X向调整系数 Y向调整系数", up to the next
        ' line that is not such a row. The lists are made new.
        Flr = New List(Of String)
        oXf = New List(Of String)
        oYf = New List(Of String)
        Dim i = wmassContent.IndexOf("0.2V0")
        If i < 0 Then Return 1
        Dim rows = Regex.Match(wmassContent.Substring(i), "(?<=\n)(\s*\d+\s+\d+\s+\d+\.\d+\s+\d+\.\d+\s*\n)+").Value
        For Each row As Match In Regex.Matches(rows, "^\s*(\d+)\s+\d+\s+(\d+\.\d+)\s+(\d+\.\d+)", RegexOptions.Multiline)
            Flr.Add(row.Groups(1).Value)
            oXf.Add(row.Groups(2).Value)
            oYf.Add(row.Groups(3).Value)
        Next
        Return 1
    End Function
    Public Function IsPass(iyjkpath As String) As Boolean Implements IcheckFlag.ispass

        Dim FileExist As Boolean
        ' Existence is checked under getletter(iyjkpath), the folder that loading takes from yjkpath.
        FileExist = InspectFileExist(getletter(iyjkpath) & "\wmass.out")
        If FileExist = True Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
End Namespace
