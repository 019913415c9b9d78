Imports System.Text.RegularExpressions
Namespace yjk_out
''' <summary>
''' Holds the WDISP.OUT report from yjkfilespath and reads floor, height, displacement, drift and
''' ratio columns from it with lookbehind regexes. Each call hands back new lists through its ByRef
''' parameters.
''' </summary>
Public Class wdispObject
    Inherits BS_yjkout_base
    Implements yjk_out.IcheckFlag
    Private Property wdispContent As String
    Private Property wdispLines As String()
    Public Sub New(iyjkpath As String)
        yjkpath = iyjkpath
        get_wdisptxt()
    End Sub

    Public Sub get_wdisptxt() Implements IcheckFlag.get_txt
        Dim read As New BS_txtRead
        Dim filename As String = "\WDISP.OUT"
        _wdispContent = read.get_txt(yjkfilespath & filename)
        wdispLines = read.get_txtall


    End Sub

    Function get_wdisptxtall()
        Return wdispLines
    End Function
    Public Function get_WYB(casename As String, ByRef Flr As List(Of String), ByRef wyb As List(Of Double), ByRef cjwyb As List(Of Double))
        ' In VB each name in one Dim ... As New statement gets its own new list, so these locals
        ' start empty and independent of each other.
        Dim oflr, ocasename, ocasename2, flrstr, tempFlr As New List(Of String)
        Dim owyb, ocjwyb As New List(Of Double)

        ocasename = yjk_tablepub.getCase(_wdispContent)

        Dim templine As Integer
        Dim ntemplength As Integer


        '记录工况，及工况位置
        For Each temp As String In wdispLines
            If ocasename.Any(Function(s) s.Equals(getName(temp))) Then
                templine = getNumber(temp) - 1
                ntemplength = ntemplength + 1
                ocasename2.Add(getName(temp))
            Else
                If InStr(temp, "ATABASE") > 0 Then
                    templine = getNumber(temp) - 1
                    ntemplength = ntemplength + 1

                    ocasename2.Add(getName(temp))
                End If
            End If

        Next


        Dim temptxt = wdispContent

        ' Extraction runs only when casename is among the collected names; otherwise Flr, wyb and
        ' cjwyb keep whatever the caller passed in.
        If ocasename2.Any(Function(s) s.Equals(casename)) Then


            Dim casenum As Integer
            ' FindIndex gives -1 when the name is absent, so casenum is 1-based for a found case
            ' and 0 otherwise; for names {A, B} and casename B it is 2.
            casenum = ocasename2.FindIndex(Function(s) s.Equals(casename)) + 1
            Dim temp As String = temptxt

            flrstr = yjk_tablepub.FlrNumberget(temp, StringSplitOptions.RemoveEmptyEntries)

            ' VB evaluates And before Or, so IgnoreCase And Compiled gives 0 and the options
            ' reduce to CultureInvariant alone.
            Flr = getRegexmatch_StringList(temp, "(?<=\n\d+\.\d{1,2}\s\s+-?\d+\.?\d?Μ+/\d+\s)\d+(?= )", RegexOptions.IgnoreCase And RegexOptions.Compiled Or RegexOptions.CultureInvariant)


            ' The captured ratio is a single digit, a point and decimals, found after labelled row
            ' text that ends in = and followed directly by a semicolon.
            wyb = getRegexmatch_DoubleList(temp, "(?<=(;最小位移比+)?(\(扣除最小、最大质量\)最大、最小位移比+)?(\(扣除整体扭转\)最大、最小位移比+)?(\(不扣除偶然偏心\)最大层间位移角\d\:)\d+\.\d{2}/\d+\s+-?\d+\.?\d?Μ+/\d\s=\s)\d\.\d+(?=;)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
            ' 层间位移比: the ratio written after the semicolon that closes the 位移比.
            cjwyb = getRegexmatch_DoubleList(temp, "(?<=(\(不扣除偶然偏心\)最大层间位移角\d\:)\d+\.\d{2}/\d+\s+-?\d+\.?\d?Μ+/\d\s=\s\d\.\d+;\s*)\d\.\d+", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
        End If


        ' The function has no declared type, so it returns Object, always the value 1.
        Return 1
    End Function

    Public Sub get_Disp(casename As String, ByRef Flr As List(Of String), ByRef oheight As List(Of String), ByRef omaxdis As List(Of String), ByRef odrift As List(Of String), ByRef omaxFlrdis As List(Of String), Optional consider刚度折减 As Boolean = False)
        Dim ocasename2, flrstri, tempFlr As New List(Of String)
        Dim tempdis, tempdrift, tempsteel As String
        Dim twnum As Integer = 1
        Dim storeynum, newstoreynum As Integer


        ocasename2 = yjk_tablepub.getCase(_wdispContent)

        Dim templine As Integer
        Dim ntemplength As Integer
        For Each temp As String In wdispLines
            If ocasename2.Any(Function(s) s.Equals(getName(temp))) Then
                templine = getNumber(temp) - 1
                ntemplength = ntemplength + 1

            End If
        Next


        ' Lines are joined with no separator added, so any line break the patterns below look for
        ' must already be inside the line strings.
        Dim temptxt As String = ""
        For Each e As String In wdispLines
            temptxt += e
        Next


        Dim casenum As Integer
        casenum = ocasename2.FindIndex(Function(s) s.Equals(casename)) + 1
        Dim tempFlr2 As String = temptxt
        ' A report naming no format tag is read as the per-tower (分塔) output.
        Dim models As String = yjk_tablepub.getModelType(tempFlr2).FirstOrDefault
        If models = "PM2.5" Then
            ' All five PM2.5 patterns anchor on the same row prefix: a newline, a decimal with one
            ' or two places, spaces, a signed height, the marker run, a slash and an integer. Flr
            ' takes the integer after that prefix, oheight takes the height before the markers,
            ' and omaxdis, odrift and omaxFlrdis take the first, second and third decimals after
            ' it.
            Flr = getRegexmatch_StringList(tempFlr2, "(?<=\n\d+\.\d{1,2}\s\s+-?\d+\.?\d?Μ+/\d+\s)\d+(?= )", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
            oheight = getRegexmatch_StringList(tempFlr2, "(?<=\n\d+\.\d{1,2}\s\s+)-?\d+\.?\d?(?=Μ+/)", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
            omaxdis = getRegexmatch_StringList(tempFlr2, "(?<=\n\d+\.\d{1,2}\s\s+-?\d+\.?\d?Μ+/\d+\s+)\d+\.\d+(?= )", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
            odrift = getRegexmatch_StringList(tempFlr2, "(?<=\n\d+\.\d{1,2}\s\s+-?\d+\.?\d?Μ+/\d+\s+\d+\.\d+\s+)\d+\.\d+(?= )", RegexOptions.Compiled Or RegexOptions.CultureInvariant)
            omaxFlrdis = getRegexmatch_StringList(tempFlr2, "(?<=\n\d+\.\d{1,2}\s\s+-?\d+\.?\d?Μ+/\d+\s+\d+\.\d+\s+\d+\.\d+\s+)\d+\.\d+(?= )", RegexOptions.Compiled Or RegexOptions.CultureInvariant)

        Else
            '分塔输出

            Dim reg2 As String = "层塔号:第(\d+)层\s+第(\d+)塔\s+(\d+|><)\s+(\d+)\s+(\d+\.?\d?|-\d+\.?\d?)M"
            Dim reg2g As Match
            Flr = New List(Of String)
            oheight = New List(Of String)
            omaxdis = New List(Of String)
            odrift = New List(Of String)
            omaxFlrdis = New List(Of String)
            ' Groups are 1 floor, 2 tower, 3 floor count or ><, 4 an integer, and 5 a signed
            ' number just before M.
            For Each reg2g In Regex.Matches(tempFlr2, reg2, RegexOptions.Singleline)


                ' Each search starts at this floor's own 层塔号 line, so it reads the row below it.
                Dim ownRows = tempFlr2.Substring(reg2g.Index)
                tempdis = Regex.Match(ownRows, "(?<=第" & reg2g.Groups(2).Value & "塔(\D*).*?\r\n\s+\d+\.\d+(.+)?\s+\d+\.\d+\s+)\d+\.\d+(?=\s+)").Value
                tempdrift = Regex.Match(ownRows, "(?<=第" & reg2g.Groups(2).Value & "塔(\D*).*\r\n\s+\d+\.\d+(.+)?\s+\d+\.\d+\s+\d+\.\d+\s+)\d+\.\d+(?=\s+)").Value
                flrstri.Add(reg2g.Groups(3).Value)
                Flr.Add(reg2g.Groups(1).Value)
                oheight.Add(reg2g.Groups(5).Value)
                omaxdis.Add(tempdis)
                odrift.Add(tempdrift)
                omaxFlrdis.Add(Regex.Match(ownRows, "(?<=第" & reg2g.Groups(2).Value & "塔(\D*).*\r\n\s+\d+\.\d+(.+)?\s+\d+\.\d+\s+\d+\.\d+\s+\d+\.\d+\s+)\d+\.\d+(?=\s+)").Value)
            Next
        End If
    End Sub
    Public Function IsPass(iyjkpath As String) As Boolean Implements IcheckFlag.ispass

        Dim FileExist As Boolean
        ' Checks for WDISP.OUT under getletter(iyjkpath), the folder that loading takes from yjkpath.
        FileExist = InspectFileExist(getletter(iyjkpath) & "\WDISP.OUT")
        If FileExist = True Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
End Namespace
