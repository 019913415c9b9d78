Imports System.Text.RegularExpressions

Namespace yjk_out
''' <summary>
''' Holds the v02q.out report from the REVIEW folder under the base-class yjkfilespath and pulls
''' per-floor columns out of it with regexes. Every extraction method first splits the lines into
''' case blocks in the same way, so all results come out in block order.
''' </summary>
Public Class v02qObject
    Inherits BS_yjkout_base
    Implements IcheckFlag
    ''' <summary>
    ''' Whole report text as returned by BS_txtRead.get_txt; the extraction methods below read
    ''' v02qLines instead.
    ''' </summary>
    Private Property v02qContent As String
    ''' <summary>
    ''' Report lines from the same reader's get_txtall, indexed by the case-splitting loops.
    ''' </summary>
    Private Property v02qLines As String()

    ''' <summary>
    ''' The report is loaded here, so every later getter works on the text as it was at
    ''' construction; the path comes from yjkfilespath.
    ''' </summary>
    Public Sub New(iyjkpath As String)
        yjkpath = iyjkpath
        get_v02qtxt()
    End Sub

    ''' <summary>
    ''' Both properties are filled from one BS_txtRead instance, the text first and then the lines.
    ''' </summary>
    Public Sub get_v02qtxt() Implements IcheckFlag.get_txt
        Dim read As New BS_txtRead
        Dim filename As String = "\REVIEW\v02q.out"
        _v02qContent = read.get_txt(yjkfilespath & filename)
        v02qLines = read.get_txtall
    End Sub
    ''' <summary>
    ''' Returns the line array itself rather than a copy, so changes a caller makes show up in later
    ''' extractions.
    ''' </summary>
    Public Function get_v02qtxtall()
        Return v02qLines
    End Function

    ''' <summary>
    ''' Results are appended with AddRange, so the caller must pass lists that already exist, and
    ''' repeated calls keep adding to them. Within one call, each accepted row adds one entry to
    ''' every filled list, which keeps those lists index-aligned by row.
    ''' </summary>
    Public Sub get_OverturnM(ByRef Mo_frame_x As List(Of String), ByRef Mo_frame_y As List(Of String), ByRef Mo_Dwall_x As List(Of String), ByRef Mo_Dwall_y As List(Of String), ByRef Flrnx As List(Of String), ByRef Flrny As List(Of String), Optional casename As String = "短肢墙地震倾覆力矩百分比")
        Dim group As Match
        Dim oFrameX, oFrameY, oCaseName As List(Of String), CaseLine As List(Of Integer), oDwallX, oDwallY, oFlrnx, oFlrny As List(Of String)
        oFrameX = New List(Of String)
        oFrameY = New List(Of String)
        oCaseName = New List(Of String)
        CaseLine = New List(Of Integer)
        oDwallX = New List(Of String)
        oDwallY = New List(Of String)
        oFlrnx = New List(Of String)
        oFlrny = New List(Of String)


        '记录工况和工况位置
        For Each temp As String In v02qLines
            ' A line holding casename, the heading of the table read here, starts a new case block.
            If temp.Contains(casename) Then
                ' IndexOf returns the first line equal to temp, so two identical marker lines
                ' record the same start index.
                CaseLine.Add(v02qLines.ToList.IndexOf(temp))
            End If
        Next

        For i = 0 To CaseLine.Count - 1
            Dim TempStr As String = ""
            If i = CaseLine.Count - 1 Then
                For j = CaseLine(i) To v02qLines.Count - 1
                    TempStr += v02qLines(j)
                Next
            Else
                For j = CaseLine(i) To CaseLine(i + 1) - 1
                    TempStr += v02qLines(j)
                Next
            End If
            ' Lines are joined with their line feeds kept (CR and tab runs are stripped), so under
            ' Multiline each row is matched from its line start by the spaces between columns.
            TempStr = OwnTable(TempStr)
            ' Row pattern: an optional 层塔号 prefix giving 楼层号 and 塔号, then 楼层数 as digits or ><,
            ' then six E-notation numbers. The 2nd number becomes 短肢墙风 (X), the 4th 框架Y, and the
            ' optional 3rd and 5th become 地震X and 地震Y. Under IgnorePatternWhitespace the literal
            ' spaces in the pattern are not matched.
            Dim sr As String = "^\s+(层塔号:第(?<楼层号>\d+)层\s+第(?<塔号>\d+)塔( ))?(?<楼层数>\d+|><)\s+[-|\d|\.|\+]+E[-|+]\d+" & "\s+(?<短肢墙风>[-|\d|\.|\+]+E[-|+]\d+)\s+(?<地震X>[-|\d|\.|\+]+E[-|+]\d+)?\s+(?<框架Y>[-|\d|\.|\+]+E[-|+]\d+)\s+(?<地震Y>[-|\d|\.|\+]+E[-|+]\d+)?\s+[-|\d|\.|\+]+E[-|+]\d+(?= )"
            oFlrnx = New List(Of String)
            oFrameX = New List(Of String)
            oFrameY = New List(Of String)
            oDwallX = New List(Of String)
            oDwallY = New List(Of String)
            For Each group In Regex.Matches(TempStr, sr, RegexOptions.IgnorePatternWhitespace Or RegexOptions.Multiline)
                ' Length is measured on the whole match, including its leading whitespace; only
                ' matches over 25 characters (a whole row) are recorded.
                If group.Value.Length > 25 Then
                    oFlrnx.Add(group.Groups("楼层数").Value)
                    oFrameX.Add(group.Groups("短肢墙风").Value)
                    oFrameY.Add(group.Groups("框架Y").Value)
                    ' An optional group that took no part in the match gives an empty string, so a
                    ' missing column still adds an entry and alignment is kept.
                    oDwallX.Add(group.Groups("地震X").Value)
                    oDwallY.Add(group.Groups("地震Y").Value)
                End If
            Next

            Mo_frame_x.AddRange(oFrameX)
            Mo_frame_y.AddRange(oFrameY)
            Mo_Dwall_x.AddRange(oDwallX)
            Mo_Dwall_y.AddRange(oDwallY)
            Flrnx.AddRange(oFlrnx)
            Flrny.AddRange(oFlrnx)
        Next
    End Sub

    ''' <summary>
    ''' Uses the same block splitting as get_OverturnM, and the results are flattened across blocks
    ''' with AddRange, so one list holds every block's rows in marker order.
    ''' </summary>
    Public Sub get_V(ByRef Vx As List(Of String), ByRef Vy As List(Of String), ByRef flrnx As List(Of String), ByRef flrny As List(Of String), Optional casename As String = "框架柱地震剪力百分比")
        Dim group As Match
        Dim oVx, oVy, oCaseName, oFlrnx, oFlrny As List(Of String), CaseLine As List(Of Integer)
        oFlrnx = New List(Of String)
        oFlrny = New List(Of String)
        oCaseName = New List(Of String)
        CaseLine = New List(Of Integer)
        oVx = New List(Of String)
        oVy = New List(Of String)

        '记录工况和工况位置
        For Each temp As String In v02qLines
            If temp.Contains(casename) Then
                CaseLine.Add(v02qLines.ToList.IndexOf(temp))
            End If
        Next

        For i = 0 To CaseLine.Count - 1
            Dim TempStr As String = ""
            If i = CaseLine.Count - 1 Then
                For j = CaseLine(i) To v02qLines.Count - 1
                    TempStr += v02qLines(j)
                Next
            Else
                For j = CaseLine(i) To CaseLine(i + 1) - 1
                    TempStr += v02qLines(j)
                Next
            End If
            TempStr = OwnTable(TempStr)
            ' Five E-notation numbers follow the floor field; 剪力X is the optional 2nd and 剪力Y the
            ' optional 4th.
            Dim sr As String = "^\s+(层塔号:第(?<楼层号>\d+)层\s+第(?<塔号>\d+)塔( ))?(?<楼层数>\d+|><)\s+[-|\d|\.|\+]+E[-|+]\d+" & "\s+(?<剪力X>[-|\d|\.|\+]+E[-|+]\d+)?\s+[-|\d|\.|\+]+E[-|+]\d+\s+(?<剪力Y>[-|\d|\.|\+]+E[-|+]\d+)?\s+[-|\d|\.|\+]+E[-|+]\d+(?= )"
            oFlrnx = New List(Of String)
            oVx = New List(Of String)
            oVy = New List(Of String)
            For Each group In Regex.Matches(TempStr, sr, RegexOptions.IgnorePatternWhitespace Or RegexOptions.Multiline)
                If group.Value.Length > 25 Then
                    oFlrnx.Add(group.Groups("楼层数").Value)
                    oVx.Add(group.Groups("剪力X").Value)
                    oVy.Add(group.Groups("剪力Y").Value)
                End If
            Next

            Vx.AddRange(oVx)
            Vy.AddRange(oVy)
            flrnx.AddRange(oFlrnx)
            flrny.AddRange(oFlrnx)
        Next
    End Sub

    ''' <summary>
    ''' 框架柱风倾覆力矩占比: the rows after the heading holding 柱风倾覆力矩, "层号 塔号 柱Mx 总Mx
    ''' 柱My 总My", give per floor the column and total wind overturning moments and the column
    ''' share in percent (two decimals; "" where the total is 0). Rows are appended to the lists.
    ''' </summary>
    Public Sub Get柱风倾覆力矩占比(ByRef oFlr As List(Of String), ByRef cmX As List(Of String), ByRef tmX As List(Of String), ByRef ratioX As List(Of String), ByRef cmY As List(Of String), ByRef tmY As List(Of String), ByRef ratioY As List(Of String))
        Dim start = Array.FindIndex(v02qLines, Function(l) l.Contains("柱风倾覆力矩"))
        If start < 0 Then Exit Sub
        Dim num = "([-+]?\d+(?:\.\d+)?(?:E[-+]\d+)?)"
        Dim inRows = False
        For j = start + 1 To v02qLines.Length - 1
            Dim row = Regex.Match(v02qLines(j), "^\s*(\d+)\s+\d+\s+" & num & "\s+" & num & "\s+" & num & "\s+" & num & "\s*$")
            If Not row.Success Then
                If inRows Then Exit For
                Continue For
            End If
            inRows = True
            oFlr.Add(row.Groups(1).Value)
            cmX.Add(row.Groups(2).Value)
            tmX.Add(row.Groups(3).Value)
            ratioX.Add(If(CDbl(row.Groups(3).Value) = 0, "", Math.Round(CDbl(row.Groups(2).Value) / CDbl(row.Groups(3).Value) * 100, 2).ToString))
            cmY.Add(row.Groups(4).Value)
            tmY.Add(row.Groups(5).Value)
            ratioY.Add(If(CDbl(row.Groups(5).Value) = 0, "", Math.Round(CDbl(row.Groups(4).Value) / CDbl(row.Groups(5).Value) * 100, 2).ToString))
        Next
    End Sub

    ''' <summary>
    ''' Unlike get_V, each block adds one inner list to every output, so the outer index picks the
    ''' block and the inner index the row. Fx is the 1st number, Fy the optional 2nd, Vx the
    ''' optional 4th and Vy the 5th.
    ''' </summary>
    Public Sub get_FlrV(ByRef Vx As List(Of List(Of String)), ByRef Vy As List(Of List(Of String)), ByRef Fx As List(Of List(Of String)), ByRef Fy As List(Of List(Of String)), Optional casename As String = " 地震外力、层剪力、倾覆力矩统计")
        Dim group As Match
        Dim oVx, oVy, oVX2, oVY2, oCaseName As List(Of String), CaseLine As List(Of Integer), oFXi, oFYi As List(Of String)
        oVx = New List(Of String)
        oVy = New List(Of String)
        oCaseName = New List(Of String)
        CaseLine = New List(Of Integer)
        oVX2 = New List(Of String)
        oVY2 = New List(Of String)
        oFXi = New List(Of String)
        oFYi = New List(Of String)


        '记录工况和工况位置
        For Each temp As String In v02qLines
            If temp.Contains(casename) Then
                CaseLine.Add(v02qLines.ToList.IndexOf(temp))
            End If
        Next

        For i = 0 To CaseLine.Count - 1
            Dim TempStr As String = ""
            If i = CaseLine.Count - 1 Then
                For j = CaseLine(i) To v02qLines.Count - 1
                    TempStr += v02qLines(j)
                Next
            Else
                For j = CaseLine(i) To CaseLine(i + 1) - 1
                    TempStr += v02qLines(j)
                Next
            End If
            TempStr = OwnTable(TempStr)
            Dim sr As String = "^\s+(层塔号:第(?<楼层号>\d+)层\s+第(?<塔号>\d+)塔( ))?(?<楼层数>\d+|><)\s+(?<Fx>[-|\d|\.|\+]+E[-|+]\d+)" & "\s+(?<Fy>[-|\d|\.|\+]+E[-|+]\d+)?\s+[-|\d|\.|\+]+E[-|+]\d+\s+(?<Vx>[-|\d|\.|\+]+E[-|+]\d+)?\s+(?<Vy>[-|\d|\.|\+]+E[-|+]\d+)(?= )"
            oFXi = New List(Of String)
            oFYi = New List(Of String)
            oVx = New List(Of String)
            oVy = New List(Of String)
            For Each group In Regex.Matches(TempStr, sr, RegexOptions.IgnorePatternWhitespace Or RegexOptions.Multiline)
                If group.Value.Length > 25 Then
                    oFXi.Add(group.Groups("Fx").Value)
                    oFYi.Add(group.Groups("Fy").Value)
                    oVx.Add(group.Groups("Vx").Value)
                    oVy.Add(group.Groups("Vy").Value)
                End If
            Next
            Vx.Add(oVx)
            Vy.Add(oVy)
            Fx.Add(oFXi)
            Fy.Add(oFYi)

        Next

    End Sub
    ''' <summary>
    ''' A case block with its CR and tab runs stripped, cut so that it ends with its own table: at
    ''' the first blank line after a row ending in an E-number.
    ''' </summary>
    Private Shared Function OwnTable(block As String) As String
        Return Regex.Replace(Regex.Replace(block, "\r+|\t+", ""), "(?<=E[-+]\d+ *\n)\s*\n[\s\S]*", "")
    End Function
    Public Function IsPass(iyjkpath As String) As Boolean Implements IcheckFlag.ispass

        Dim FileExist As Boolean
        ' Existence is checked under getletter(iyjkpath), the folder that loading takes from
        ' yjkpath; the result of InspectFileExist is passed through unchanged.
        FileExist = InspectFileExist(getletter(iyjkpath) & "\REVIEW\v02q.out")
        If FileExist = True Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
End Namespace
