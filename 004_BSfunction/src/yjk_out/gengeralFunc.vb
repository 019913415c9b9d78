Imports System.Text.RegularExpressions
Imports System.Net
Imports System.Net.Sockets

Namespace yjk_out
''' <summary>
''' Loads the wzq.out report for one model and parses its period, mass participation and
''' shear-capacity-ratio sections. Every parser reads the cached wzqtext array directly, so
''' get_wzqtxt or get_wzqtxtall must run first; until then wzqtext is Nothing and the parsers throw.
''' </summary>
Public Class wzqObject
    Inherits BS_yjkout_base
    Implements IcheckFlag
    ''' <summary>
    ''' Path prefix to which ".OUT\..." is appended, so "D:\m\model" resolves to
    ''' "D:\m\model.OUT\wzq.out".
    ''' </summary>
    Private Property _yjkpath As String
    Public Property wzqtext() As String()
    Public Sub New(iyjkpath As String)
        MyBase.New()
        _yjkpath = iyjkpath
    End Sub


    ''' <summary>
    ''' Reads the report as GBK (code page 936), as YJK writes it. A missing file leaves wzqtext as
    ''' Nothing rather than throwing.
    ''' </summary>
    Public Sub get_wzqtxt() Implements IcheckFlag.get_txt
        Dim a As String = _yjkpath & ".OUT\wzq.out"
        If InspectFileExist(a) Then

            Dim text() As String = System.IO.File.ReadAllLines(a, System.Text.Encoding.GetEncoding(936))
            wzqtext = text
        Else
            wzqtext = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Loads lazily and returns the cached array on later calls. If the file is missing, each call
    ''' retries the read and returns Nothing.
    ''' </summary>
    Public Function get_wzqtxtall()
        If wzqtext Is Nothing Then
            get_wzqtxt()
            get_wzqtxtall = wzqtext
        Else
            get_wzqtxtall = wzqtext
        End If
    End Function
    ''' <summary>
    ''' Searches the loaded lines for the exact header of the period table, spacing included, so any
    ''' change in the report's column spacing stops the match.
    ''' </summary>
    Public Function get_PeriodRatioinfo()

        Dim searchString1 = "振型  编号 周期(秒)   平动系数 ( X+Y )  扭转系数  层编号  侧向刚度比  前三振型的   规定水平力作用下"
        Dim pinfo = _bsf.AddititemToArray(wzqtext, searchString1, 1, True)
        Return pinfo
    End Function
    ''' <summary>
    ''' Finds the first non-blank line containing the mode-number label. X participation is read
    ''' four lines above it and Y participation three lines above. Each line is cut at its first "X"
    ''' or "Y", and the text inside the first "(...%)" is kept, so "(98.52%) X" gives "98.52". When
    ''' the label is absent, txtQuery yields 0, and the negative index then throws.
    ''' </summary>
    Public Sub get_MassPaticipateInfo(ByRef XInf As String, ByRef YInf As String)

        Dim faText = wzqtext
        Dim a0 = _bsf.gengeralFunc.txtQuery(faText, "振型号")
        Dim faText1 = faText(a0 - 4).Split("X")(0)
        XInf = Regex.Match(faText1, "\((.*?)\%\)").Groups(1).Value
        Dim faText2 = faText(a0 - 3).Split("Y")(0)
        YInf = Regex.Match(faText2, "\((.*?)\%\)").Groups(1).Value
    End Sub
    ''' <summary>
    ''' Returns an anonymous object: ct is the number of ratios below limit, and minjzbcomponent is
    ''' the smallest of them as a string. Example: {0.85, 0.72, 0.95} with limit 0.8 gives ct 1 and
    ''' minimum 0.72. A positive dxsnumber rounds the minimum to that many decimals. With none below
    ''' limit, ct is 0 and minjzbcomponent is Nothing.
    ''' </summary>
    Public Function get_JZB_不满足数量(jzblist As List(Of Double), limit As Double, Optional dxsnumber As Integer = 0)
        Dim a1 = jzblist.FindAll(Function(x) x < limit)
        Dim t2 As String
        If a1.Count = 0 Then
        ElseIf dxsnumber > 0 Then
            t2 = Math.Round(_bsf.stringlistgetmin(_bsf.stringlisttodouble(a1, True)), dxsnumber)
        Else
            t2 = _bsf.stringlistgetmin(_bsf.stringlisttodouble(a1, True))
        End If
        get_JZB_不满足数量 = New With {.ct = a1.Count, .minjzbcomponent = t2}

    End Function

    ''' <summary>
    ''' Takes the lines from the period header up to the floor seismic shear heading, then keeps
    ''' only those containing "  1 ".
    ''' </summary>
    Public Sub get_Period(ByRef zq As List(Of String), ByRef pdxs As List(Of String), nzxs As List(Of String))
        Dim l1 = _bsf.gengeralFunc.txtQuery(wzqtext, "振型  编号 周期(秒)   平动系数 ( X+Y )  扭转系数  层编号  侧向刚度比  前三振型的   规定水平力作用下")
        Dim l2 = _bsf.gengeralFunc.txtQuery(wzqtext, "规定的水平地震力作用下的楼层地震剪力")
        Dim l3 = wzqtext.ToList().GetRange(l1, l2 - l1)
        l3 = _bsf.gengeralFunc.txtqueryall(l3.ToArray, "  1 ")
        zq = New List(Of String)
        pdxs = New List(Of String)
        nzxs = New List(Of String)
        For Each item In l3
            ' Matches optionally negative decimals, leading-dot zeros or a bare 0. The second,
            ' third and fourth numbers on each row are taken in that order, so a row with fewer
            ' than four numeric tokens throws.
            Dim value As MatchCollection = Regex.Matches(item, "[-]?([1-9]\d*\.\d*|0\.\d*[1-9]\d*|0?\.0+|0)")

            zq.Add(value(1).Value)
            pdxs.Add(value(2).Value)
            nzxs.Add(value(3).Value)
        Next
    End Sub

    ''' <summary>
    ''' Reads the X-direction minimum shear-capacity-ratio table, which is located by the two
    ''' occurrences of its heading. For each block, windows starting 3 to 7 lines past the first
    ''' heading are filtered to lines containing "X-Z" with blanks removed, and the results are
    ''' appended to five parallel arrays.
    ''' </summary>
    Public Sub get_JZB_X(ByRef oFlr As List(Of String), ByRef oJzbx As List(Of String), ByRef odzjlx As List(Of String), ByRef oMx As List(Of String), ByRef FlrdeltaF As List(Of String))


        Dim s1 = _bsf.txtqueryall(wzqtext, "指定X-Z平面内的楼层最小抗剪承载力比")(0)
        Dim s2 = _bsf.txtqueryall(wzqtext, "指定X-Z平面内的楼层最小抗剪承载力比")(1)
        Dim s = _bsf.gengeralFunc.GenList(s2 - s1 - 1, "1")

        Dim s3 = _bsf.gengeralFunc.GetRepeatIndex(s.Select(Function(x) Integer.Parse(x)).ToArray)

        Dim yj() As String = {}
        Dim oJzbyj() As String = {}
        Dim odzjlyj() As String = {}
        Dim oMyj() As String = {}
        Dim FlrdeltaFj() As String = {}
        For i = 0 To s3.Count - 1
            Dim l1 = _bsf.gengeralFunc.txtqueryall(wzqtext.Skip(s1 + 3).Take(s3(i) + 3 - 1).ToArray, "X-Z")
            Dim f1 As String() = _bsf.gengeralFunc.txtRemoveNull(l1)

            ' ReDim Preserve raises the upper bound to Length + f1.Count - 1, so the array grows
            ' by exactly f1.Count. Example: an empty array with three new rows becomes length 3,
            ' and the rows are copied from index 0.
            ReDim Preserve yj(yj.Length + f1.Count - 1)
            f1.CopyTo(yj, yj.Length - f1.Count)

            Dim g1 = _bsf.gengeralFunc.txtqueryall(wzqtext.Skip(s1 + 4).Take(s3(i) + 4 - 1).ToArray, "X-Z")
            Dim t2 = _bsf.gengeralFunc.txtRemoveNull(g1)
            ' All five arrays grow by f1.Count, not by their own filtered counts, which keeps the
            ' five output lists the same length and row-aligned.
            ReDim Preserve oJzbyj(oJzbyj.Length + f1.Count - 1)
            t2.CopyTo(oJzbyj, oJzbyj.Length - f1.Count)

            Dim g2 = _bsf.gengeralFunc.txtqueryall(wzqtext.Skip(s1 + 5).Take(s3(i) + 4).ToArray, "X-Z")
            Dim t3 = _bsf.gengeralFunc.txtRemoveNull(g2)
            ReDim Preserve odzjlyj(odzjlyj.Length + f1.Count - 1)
            t3.CopyTo(odzjlyj, odzjlyj.Length - f1.Count)

            Dim g4 = _bsf.gengeralFunc.txtqueryall(wzqtext.Skip(s1 + 6).Take(s3(i) + 4).ToArray, "X-Z")
            Dim t5 = _bsf.gengeralFunc.txtRemoveNull(g4)
            ReDim Preserve oMyj(oMyj.Length + f1.Count - 1)
            t5.CopyTo(oMyj, oMyj.Length - f1.Count)

            Dim g5 = _bsf.gengeralFunc.txtqueryall(wzqtext.Skip(s1 + 7).Take(s3(i) + 4).ToArray, "X-Z")
            Dim t6 = _bsf.gengeralFunc.txtRemoveNull(g5)
            ReDim Preserve FlrdeltaFj(FlrdeltaFj.Length + f1.Count - 1)
            t6.CopyTo(FlrdeltaFj, FlrdeltaFj.Length - f1.Count)
        Next
        oFlr = yj.ToList
        oJzbx = oJzbyj.ToList
        odzjlx = odzjlyj.ToList
        oMx = oMyj.ToList
        FlrdeltaF = FlrdeltaFj.ToList
    End Sub

    ''' <summary>
    ''' Mirror of get_JZB_X for the Y-Z plane, with the same window offsets and the same
    ''' parallel-array accumulation.
    ''' </summary>
    Public Sub get_JZB_Y(ByRef oFlr As List(Of String), ByRef oJzby As List(Of String), ByRef odzjly As List(Of String), ByRef oMy As List(Of String), ByRef FlrdeltaF As List(Of String))
        Dim s1 = _bsf.txtqueryall(wzqtext, "指定Y-Z平面内的楼层最小抗剪承载力比")(0)
        Dim s2 = _bsf.txtqueryall(wzqtext, "指定Y-Z平面内的楼层最小抗剪承载力比")(1)
        Dim s = _bsf.gengeralFunc.GenList(s2 - s1 - 1, "1")

        Dim s3 = _bsf.gengeralFunc.GetRepeatIndex(s.Select(Function(x) Integer.Parse(x)).ToArray)

        Dim yj() As String = {}
        Dim oJzbyj() As String = {}
        Dim odzjlyj() As String = {}
        Dim oMyj() As String = {}
        Dim FlrdeltaFj() As String = {}
        For i = 0 To s3.Count - 1
            Dim l1 = _bsf.gengeralFunc.txtqueryall(wzqtext.Skip(s1 + 3).Take(s3(i) + 3 - 1).ToArray, "Y-Z")
            Dim f1 As String() = _bsf.gengeralFunc.txtRemoveNull(l1)

            ReDim Preserve yj(yj.Length + f1.Count - 1)
            f1.CopyTo(yj, yj.Length - f1.Count)

            Dim g = _bsf.gengeralFunc.txtqueryall(wzqtext.Skip(s1 + 4).Take(s3(i) + 4 - 1).ToArray, "Y-Z")
            Dim t2 = _bsf.gengeralFunc.txtRemoveNull(g)
            ReDim Preserve oJzbyj(oJzbyj.Length + f1.Count - 1)
            t2.CopyTo(oJzbyj, oJzbyj.Length - f1.Count)

            Dim g2 = _bsf.gengeralFunc.txtqueryall(wzqtext.Skip(s1 + 5).Take(s3(i) + 4).ToArray, "Y-Z")
            Dim t3 = _bsf.gengeralFunc.txtRemoveNull(g2)
            ReDim Preserve odzjlyj(odzjlyj.Length + f1.Count - 1)
            t3.CopyTo(odzjlyj, odzjlyj.Length - f1.Count)

            Dim g4 = _bsf.gengeralFunc.txtqueryall(wzqtext.Skip(s1 + 6).Take(s3(i) + 4).ToArray, "Y-Z")
            Dim t5 = _bsf.gengeralFunc.txtRemoveNull(g4)
            ReDim Preserve oMyj(oMyj.Length + f1.Count - 1)
            t5.CopyTo(oMyj, oMyj.Length - f1.Count)

            Dim g5 = _bsf.gengeralFunc.txtqueryall(wzqtext.Skip(s1 + 7).Take(s3(i) + 4).ToArray, "Y-Z")
            Dim t6 = _bsf.gengeralFunc.txtRemoveNull(g5)
            ReDim Preserve FlrdeltaFj(FlrdeltaFj.Length + f1.Count - 1)
            t6.CopyTo(FlrdeltaFj, FlrdeltaFj.Length - f1.Count)
        Next
        oFlr = yj.ToList
        oJzby = oJzbyj.ToList
        odzjly = odzjlyj.ToList
        oMy = oMyj.ToList
        FlrdeltaF = FlrdeltaFj.ToList
    End Sub

    ''' <summary>
    ''' True when the model at iyjkpath (its path without extension, as given to New) has a
    ''' .OUT\wzq.out report.
    ''' </summary>
    Public Function IsPass(iyjkpath As String) As Boolean Implements IcheckFlag.IsPass
        Return InspectFileExist(iyjkpath & ".OUT\wzq.out")

    End Function
End Class
''' <summary>
''' Shared helpers for the report parsers: line searching, list padding and filtering, numeric
''' conversion, concrete strength lookup and result colouring.
''' </summary>
Public Class gengeralFunc
    ''' <summary>
    ''' Scans every address of the local host and keeps the last IPv4 one. The result is Nothing
    ''' when the host has no IPv4 address.
    ''' </summary>
    Public Function GetIPAddress()
        Dim strHostName As String
        Dim strIPAddress As String
        strHostName = System.Net.Dns.GetHostName()
        Dim host As IPHostEntry = Dns.GetHostEntry(strHostName)
        For Each ip As IPAddress In host.AddressList
            If ip.AddressFamily = AddressFamily.InterNetwork Then
                strIPAddress = ip.ToString()
            End If
        Next
        Return strIPAddress
    End Function
    Public Function GetHostname()
        Dim strHostName As String
        strHostName = System.Net.Dns.GetHostName()
        Return strHostName
    End Function
    ''' <summary>
    ''' Passes the third entry of the host's address list and a tag to WebpagecodeHelper. A host
    ''' with fewer than three addresses throws before the call.
    ''' </summary>
    Public Function JZFZ后台记录_Helper(Optional name As String = "_yjkpost") As Boolean
        Dim xx = _bsf.WebpagecodeHelper(Dns.GetHostEntry(Dns.GetHostName).AddressList(2).ToString, name)
        Return xx
    End Function
    ''' <summary>
    ''' Same call as JZFZ后台记录_Helper with the "_yjkE" tag.
    ''' </summary>
    Public Function JZFZ后台记录_EHelper() As Boolean
        Return JZFZ后台记录_Helper("_yjkE")
    End Function
    ''' <summary>
    ''' Identical to JZFZ后台记录_Helper apart from its default tag.
    ''' </summary>
    Public Function JZFZ后台记录_POST(Optional str As String = "YJKPost") As Boolean
        Dim xx = _bsf.WebpagecodeHelper(Dns.GetHostEntry(Dns.GetHostName).AddressList(2).ToString, str)
        Return xx
    End Function

    ''' <summary>
    ''' Shoelace formula over consecutive vertex pairs. No edge from the last vertex back to the
    ''' first is added, so the list must repeat its first point at the end. Example:
    ''' (0,0),(1,0),(1,1),(0,1),(0,0) gives terms 0,1,1,0, a sum of 2 and an area of 1; without the
    ''' closing point the result is 0.5. The absolute value makes vertex order irrelevant.
    ''' </summary>
    Public Function 求面积(x As List(Of String), y As List(Of String))
        Dim area = New List(Of Double)
        For i = 0 To x.Count - 2
            Dim ipart = (CDbl(x(i)) * CDbl(y(i + 1)) - CDbl(y(i)) * CDbl(x(i + 1)))
            area.Add(ipart)
        Next
        Dim sum = area.Sum()
        Return Math.Abs(0.5 * sum)

    End Function

    ''' <summary>
    ''' Array.Resize assigns a new, shorter array to the local parameter, so the caller's array
    ''' keeps its length. An empty array asks for size -1 and throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Function droplast(x As String())
        Dim length As Integer = x.Length
        Array.Resize(x, length - 1)
        Return x
    End Function
    ''' <summary>
    ''' key is read in parallel with x, so it must have at least x.Count entries. Items keep their
    ''' original order within each group.
    ''' </summary>
    Public Function GroupByKey(x As List(Of String), key As List(Of String))
        Dim tmp As New Dictionary(Of String, List(Of String))
        Dim i = 0
        While i <= x.Count - 1
            If tmp.ContainsKey(key(i)) Then
                tmp(key(i)).Add(x(i))
            Else
                tmp.Add(key(i), New List(Of String) From {x(i)})
            End If

            i = i + 1
        End While
        Return tmp
    End Function

    ''' <summary>
    ''' Builds deltanumber + 1 numbers counting up from the current maximum, the maximum itself
    ''' included. Example: {"1","2","3"} with deltanumber 2 yields {"3","4","5"}. With addfromfirst
    ''' the result is a new list and the caller's list is untouched; otherwise the values are
    ''' appended to the caller's list in place. A deltanumber of 0 or less returns the input
    ''' unchanged.
    ''' </summary>
    Public Function 补齐列表(a As List(Of String), deltanumber As Integer, Optional addfromfirst As Boolean = True)

        Dim ct = a.Count
        Dim ct1 As Integer
        If deltanumber > 0 Then
            Dim faList As New List(Of String)
            Dim max = stringlistgetmax(a)
            While ct1 <= deltanumber
                faList.Add((max + ct1).ToString())
                ct1 = ct1 + 1
            End While
            If addfromfirst Then
                faList.AddRange(a)
                a = faList
            Else
                a.AddRange(faList)
            End If
        End If

        Return a
    End Function

    ''' <summary>
    ''' Adds exactly number copies of item, either in front (as a new list) or at the end (mutating
    ''' the caller's list). A number of 0 or less returns the input as is.
    ''' </summary>
    Public Function additemtolist(a As List(Of String), item As String, number As Integer, Optional addfromfirst As Boolean = True)
        Dim ct1 As Integer
        If number > 0 Then
            Dim faList As New List(Of String)

            While ct1 < Math.Abs(number)
                faList.Add(item)
                ct1 = ct1 + 1
            End While
            If addfromfirst Then
                faList.AddRange(a)
                a = faList
            Else
                a.AddRange(faList)
            End If
        End If

        Return a
    End Function

    ''' <summary>
    ''' Appends in place, so the returned list is the same object the caller passed.
    ''' </summary>
    Public Function 列表空值(a As List(Of String), Optional num As Integer = 10, Optional s As String = "null")
        For i = 0 To num - 1
            a.Add(s)
        Next
        列表空值 = a
    End Function
    Public Function 列表清除指定项(a As List(Of String), ss As String)
        ' Walking backwards means RemoveAt never shifts an item that is still to be visited.
        For i = a.Count - 1 To 0 Step -1
            If a(i) = ss Then
                a.RemoveAt(i)
            End If
        Next
        Return a
    End Function
    ''' <summary>
    ''' Parses with the current culture; a non-numeric entry throws FormatException.
    ''' </summary>
    Public Function 列表求和(a As List(Of String))
        Dim sum As Double = 0
        For Each item In a
            sum += Double.Parse(item)
        Next
        列表求和 = sum
    End Function

    ''' <summary>
    ''' Concatenates the inner point lists in outer-then-inner order.
    ''' </summary>
    Public Function pt列表拍平(x As List(Of List(Of PointF)))
        Dim s = 0
        Dim faptlist = New List(Of PointF)
        While s < x.Count
            Dim t = 0
            While t < x(s).Count
                faptlist.Add(x(s)(t))
                t = t + 1
            End While
            s = s + 1
        End While

        Return faptlist
    End Function


    Public Function get_RepeatItemNumber(file As List(Of String), TagetText As String) As Integer
        Dim allindex = get_RepeatItemIndex(file, TagetText)
        Return allindex.Count

    End Function

    ''' <summary>
    ''' Produces one count per line: the number of tokens equal to TagetText. Splitting on single
    ''' spaces turns runs of spaces into empty tokens, which never equal a non-empty target.
    ''' </summary>
    Public Function get_RepeatItemIndex(file As List(Of String), TagetText As String)

        Dim IsRepeat = New List(Of Integer)

        Dim iCa = 0
        For Each line In file

            Dim iIsRepeat = _bsf.gengeralFunc.TextIsIntextArray(line.Split(" "), TagetText)
            IsRepeat.Add(iIsRepeat)
            iCa = iCa + 1
        Next
        Return IsRepeat
    End Function
    Public Function TextIsIntextArray(file As String(), TagetText As String) As Integer
        Dim faCount = 0
        For Each item In file
            If item = TagetText Then
                faCount = faCount + 1
            End If
        Next
        TextIsIntextArray = faCount
    End Function
    Public Function GetRepeatIndex(list2 As Integer()) 'getrepeatitemindex
        Dim fa = getrepeatitemIndex(list2)
        Return fa
    End Function
    ''' <summary>
    ''' Returns a new array without the element at index; the input array is not modified.
    ''' </summary>
    Public Function RemoveAt(Of T)(arr As T(), index As Integer) As T()
        Const indexOutOfRange As String = "Массив пуст или индекс вне границ."

        If (arr Is Nothing) OrElse (index < 0) OrElse (index >= arr.Length) Then
            Throw New IndexOutOfRangeException(indexOutOfRange)
        End If

        Dim l = New List(Of T)(arr)
        l.RemoveAt(index)
        Return l.ToArray
    End Function

    ''' <summary>
    ''' A positive n drops the first n items, and a negative n keeps only the last -n. Example:
    ''' {a,b,c,d} gives {b,c,d} for n=1 and {c,d} for n=-2. n=0 returns the original array, every
    ''' other case returns a List. n larger than the count makes GetRange throw.
    ''' </summary>
    Public Function ListRemoveFirstNItmes(inputlist As Object(), n As Object)
        ' removes the first n element of the list
        If n = 0 Then
            Return inputlist
        ElseIf n = inputlist.Count Then
            Dim emptylist As New List(Of String)
            Return emptylist
        ElseIf n > 0 Then
            Dim l = inputlist.ToList
            Dim faList = l.GetRange(n, l.Count - n)
            Return faList
        ElseIf n < 0 Then
            Dim l = inputlist.ToList
            Dim faList = l.GetRange(l.Count + n, -n)
            Return faList
        End If
    End Function
    ''' <summary>
    ''' βc of the clause: 0.8 for the exact string "C80"; every other grade, including lower-case
    ''' spellings, returns 1.0, as C50 does.
    ''' </summary>
    Public Function concbetac(conc As String) As Double
        '规范GB50010-2010 6.3.1
        '确定轴心抗压强度设计值的系数
        Dim a = conc2Fc(conc)
        Dim resutl As Double
        If conc = "C80" Then
            resutl = 0.8
        ElseIf conc = "C50" Then
            resutl = 1.0
        Else
            resutl = 1.0
        End If

        Return resutl

    End Function
    ''' <summary>
    ''' Takes the first run of digits as the grade, so "C35" gives 35 and returns 16.7. A grade not
    ''' in steps of 5 from 15 to 80 reaches no Return and yields the Double default 0. A string with
    ''' no digits makes Double.Parse throw.
    ''' </summary>
    Public Function conc2Fc(conc As String) As Double
        Dim resutlstr = Regex.Match(conc, "\d+")
        Dim resutl = Double.Parse(resutlstr.Value)
        Select Case resutl
            Case 15
                Return 7.2
            Case 20
                Return 9.6
            Case 25
                Return 11.9
            Case 30
                Return 14.3
            Case 35
                Return 16.7
            Case 40
                Return 19.1
            Case 45
                Return 21.1
            Case 50
                Return 23.1
            Case 55
                Return 25.3
            Case 60
                Return 27.5
            Case 65
                Return 29.7
            Case 70
                Return 31.8
            Case 75
                Return 33.8
            Case 80
                Return 35.9

        End Select
    End Function

    ''' <summary>
    ''' Same grade parsing as conc2Fc, using the characteristic compressive strength table. Unlisted
    ''' grades return 0.
    ''' </summary>
    Public Function conc2Fck(conc As String) As Double
        Dim resutlstr = Regex.Match(conc, "\d+")
        Dim resutl = Double.Parse(resutlstr.Value)
        Select Case resutl
            Case 15
                Return 10
            Case 20
                Return 13.4
            Case 25
                Return 16.7
            Case 30
                Return 20.1
            Case 35
                Return 23.4
            Case 40
                Return 26.8
            Case 45
                Return 29.6
            Case 50
                Return 32.4
            Case 55
                Return 35.5
            Case 60
                Return 38.5
            Case 65
                Return 41.5
            Case 70
                Return 44.5
            Case 75
                Return 47.4
            Case 80
                Return 50.2

        End Select
    End Function
    ''' <summary>
    ''' Same grade parsing, using the characteristic tensile strength table. Unlisted grades return
    ''' 0.
    ''' </summary>
    Public Function conc2Ftk(conc As String) As Double
        Dim resutlstr = Regex.Match(conc, "\d+")
        Dim resutl = Double.Parse(resutlstr.Value)
        Select Case resutl
            Case 15
                Return 1.27
            Case 20
                Return 1.54
            Case 25
                Return 1.78
            Case 30
                Return 2.01
            Case 35
                Return 2.2
            Case 40
                Return 2.4
            Case 45
                Return 2.51
            Case 50
                Return 2.64
            Case 55
                Return 2.74
            Case 60
                Return 2.85
            Case 65
                Return 2.93
            Case 70
                Return 2.99
            Case 75
                Return 3.05
            Case 80
                Return 3.11

        End Select
    End Function
    ''' <summary>
    ''' The declared return type is Object, so callers must cast; the default returns List(Of
    ''' Double), which the cast in GetBaseConcAndRebar depends on.
    ''' </summary>
    Public Function stringlisttodouble(liststring As List(Of String), Optional returnArray As Boolean = False)
        Dim fa = New List(Of Double)
        For Each item In liststring
            fa.Add(Double.Parse(item))
        Next
        If returnArray Then
            Dim s = fa.ToArray
            Return s
        Else
            Return fa
        End If

    End Function

    ''' <summary>
    ''' Recursively halves runs of spaces until nothing changes, so "a    b" becomes "a  b" and then
    ''' "a b". Tabs are left alone, and a single leading or trailing space survives.
    ''' </summary>
    Public Function SpaceClean(st As String) As String
        Dim s1 = st.Replace("  ", " ")
        If s1 <> st Then
            s1 = SpaceClean(s1)
        End If
        Return s1
    End Function
    Public Function SpaceCleanall(strText As String) As String
        Dim sa = SpaceClean(strText)
        Return sa
    End Function
    ''' <summary>
    ''' Keeps every line whose space-collapsed form is not empty, in the original order.
    ''' </summary>
    Public Function txtRemoveNull(text As IEnumerable(Of String))
        Dim fa = New List(Of String)
        For Each item In text
            If SpaceCleanall(item) = "" Then

            Else
                fa.Add(item)
            End If
        Next
        Return fa.ToArray
    End Function
    ''' <summary>
    ''' The returned index is the line index of the first match. When nothing matches, the Integer
    ''' result is 0, which cannot be told apart from a match at the start. With returnlast, it
    ''' returns a distance from the end but still stops at the first match.
    ''' </summary>
    Public Function txtQuery(text As String(), keystr As String, Optional returnlast As Boolean = False) As Integer
        Dim s = 0
        While s < text.Count
            If _bsf.text.IsBetween(text(s), keystr, "") Then

                Dim index = s
                If returnlast Then
                    txtQuery = text.Count - index - 1
                    Exit Function

                Else
                    txtQuery = index
                    Exit Function

                End If

            End If
            s = s + 1
        End While

        Return Nothing
    End Function
    ''' <summary>
    ''' Appends the line index of every match to the caller's list; it always returns True.
    ''' </summary>
    Public Function txtQueryCount(text As String(), keystr As String, ByRef indexlist As List(Of Integer)) As Boolean
        Dim s = 0
        While s < text.Count
            If _bsf.text.IsBetween(text(s), keystr, "") Then

                Dim index = s
                indexlist.Add(index)
            End If
            s = s + 1
        End While

        Return True
    End Function
    ''' <summary>
    ''' Returns the matched lines themselves, or with returnlast the line after each match; this is
    ''' how value lines that follow a label are read.
    ''' </summary>
    Public Function txtqueryall(text As String(), keystr As String, Optional returnlast As Boolean = False)
        Dim q As New List(Of Integer)
        Dim s1 = txtQueryCount(text, keystr, q)
        Dim faText As New List(Of String)
        For Each item In q
            If returnlast Then
                faText.Add(text(item + 1))
            Else
                faText.Add(text(item))

            End If

        Next
        txtqueryall = faText
    End Function
    ''' <summary>
    ''' A count of 0 or less gives an empty list.
    ''' </summary>
    Public Function GenList(count As Integer, str As String) As List(Of String)
        Dim faList = New List(Of String)
        For i = 0 To count - 1
            faList.Add(str)
        Next
        Return faList
    End Function

    ''' <summary>
    ''' Records where each target floor missing from flr sits in targetflr, then inserts filldata at
    ''' those positions in ascending order, so data ends up laid out like targetflr. Example: flr
    ''' {1,3}, targetflr {1,2,3} and data {a,c} give {a,fill,c}. The data list is mutated in place.
    ''' </summary>
    Public Function DataFill(data As List(Of String), flr As List(Of String), targetflr As List(Of String), filldata As String)
        Dim indexlist As New List(Of Integer)
        For Each item In targetflr
            Dim index = flr.FindIndex(Function(x) x = item)
            If index = -1 Then
                Dim index1 = targetflr.IndexOf(item)
                indexlist.Add(index1)
            End If
        Next
        For Each item In indexlist
            data.Insert(item, filldata)
        Next
        DataFill = data

    End Function
    ''' <summary>
    ''' Keeps items at 1-based positions n, 2n, 3n and so on; n=1 copies everything, and n=0 throws
    ''' DivideByZeroException from the integer Mod.
    ''' </summary>
    Public Function FilterByTowerNumber(data As List(Of String), towernumber As List(Of String), Optional n As Integer = 1)
        Dim fadata As New List(Of String)
        For it = 0 To data.Count - 1
            If (it + 1) Mod n = 0 Then
                fadata.Add(data(it))
            End If
        Next
        Return fadata

    End Function
    Public Function stringlistgetmax(data As List(Of String))
        Dim l1 = _bsf.gengeralFunc.stringlisttodouble(data)
        Return _bsf.stringlistgetmax(l1)
    End Function
    Public Function stringlistgetmin(data As List(Of String))
        Dim l1 = _bsf.gengeralFunc.stringlisttodouble(data)
        Return _bsf.stringlistgetmin(l1)
    End Function


    ''' <summary>
    ''' Colours the whole text rather than a part, because the selection covers all of it. When the
    ''' IsBetween test fails, the number extracted before the "比" marker (falling back to "比例") is
    ''' compared with a: greater gives blue, otherwise red. An empty box is left unchanged.
    ''' </summary>
    Public Sub ColorChange(a As String, ByRef rcb As Sunny.UI.UIRichTextBox)
        If rcb.Text = "" Then
        Else
            If _bsf.text.IsBetween(rcb.Text, "", a) Then
                rcb.SelectionStart = 0
                rcb.SelectionLength = rcb.Text.Length
                rcb.SelectionColor = Color.Blue
            Else
                Dim [aS] As Integer
                Try
                    [aS] = CInt(_bsf.text.GetBetween(rcb.Text, "", "比"))
                Catch
                    [aS] = CInt(_bsf.text.GetBetween(rcb.Text, "", "比例"))
                End Try
                Dim bS As Integer = CInt(a)

                rcb.SelectionStart = 0
                rcb.SelectionLength = rcb.Text.Length
                If [aS] > bS Then
                    rcb.SelectionColor = Color.Blue
                Else
                    rcb.SelectionColor = Color.Red

                End If
            End If

        End If
    End Sub

End Class
''' <summary>
''' Reads the superstructure quantity report lazily. get_outtext throws when the file is absent, so
''' check FileExist first.
''' </summary>
Public Class 上部工程量Object
    Public bso As New gengeralFunc
    Public Property _outpath As String

    Public Property outtxt As String()
    Public Property yjkpath As String

    Public Sub New(yjkpath As String)
        Me.yjkpath = yjkpath
        _outpath = yjkpath & ".OUT\上部工程量.txt"
    End Sub
    Public Function FileExist() As Boolean
        If InspectFileExist(_outpath) = True Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub get_outtext()

        Dim text() As String = System.IO.File.ReadAllLines(_outpath, System.Text.Encoding.GetEncoding(936))
        outtxt = text
    End Sub
    Public Function get_outtext_all()
        If outtxt Is Nothing Then
            get_outtext()
        End If
        Return outtxt

    End Function
    ''' <summary>
    ''' Counts every "number (number)" group on every line; "12 (3)   45 (6)" adds 2. Only ASCII
    ''' parentheses match the pattern.
    ''' </summary>
    Public Function get_FlrNumber() As Integer
        Dim s = CType(get_outtext_all(), String()).ToList
        Dim allNumer = 0
        For Each line In s
            ' 子构件数量，总数量 ，例如 67 （17）
            Dim item = Regex.Matches(line, "\d+\s*[(]\d+?[)]")
            allNumer = allNumer + item.Count
        Next
        get_FlrNumber = allNumer
    End Function
    ''' <summary>
    ''' Each array holds the row index in element 0, followed by one slot for each group matched on
    ''' that row.
    ''' </summary>
    Public Function get_FlrNumberRowIndex()
        Dim s = CType(get_outtext_all(), String()).ToList
        Dim tmp = New List(Of Integer())
        For i = 0 To s.Count - 1
            ' 子构件数量，总数量 ，例如 67 （17）
            Dim item = Regex.Matches(s(i), "\d+\s*[(]\d+?[)]")
            If item.Count > 0 Then
                Dim value = New Integer(item.Count) {}
                value(0) = i
                For j = 1 To item.Count
                    value(j) = Val(item(j - 1).Value)
                Next
                tmp.Add(value)
            End If
        Next
        Return tmp
    End Function
    ''' <summary>
    ''' Keeps rows whose first subtotal marker starts after character position 8. A marker at
    ''' position 10 gives 2 and is kept, while one at position 4 is skipped.
    ''' </summary>
    Public Function get_小计RowIndex()
        Dim s = CType(get_outtext_all(), String()).ToList
        Dim tmp = New List(Of Integer) ' 小计 所有行 相对索引
        For i = 0 To s.Count - 1
            Dim item = Regex.Matches(s(i), "小计")
            If item.Count > 0 Then
                Dim value = s(i).IndexOf(item.Item(0).ToString) - 8
                If value > 0 Then
                    tmp.Add(i)
                End If
            End If

        Next
        Return tmp
    End Function
End Class
''' <summary>
''' Reads the foundation quantity report and keeps only the section between its first two summary
''' headings.
''' </summary>
Public Class 基础工程量Object
    Public bso As New gengeralFunc
    Public Property _outpath As String

    Public Property outtxt As String()
    Public Property yjkpath As String

    Public Sub New(yjkpath As String)
        Me.yjkpath = yjkpath
        _outpath = yjkpath & ".OUT\基础工程量.TXT"
    End Sub

    ''' <summary>
    ''' The range runs from the first line holding the summary heading up to, but not including, the
    ''' second, so the file needs at least two such lines.
    ''' </summary>
    Public Sub get_outtext()

        Dim text() As String = System.IO.File.ReadAllLines(_outpath, System.Text.Encoding.GetEncoding(936))
        Dim txtlist = text.ToList
        Dim s2 = Enumerable.Range(0, txtlist.Count).Where(Function(i) txtlist(i).Contains("汇总信息")).ToList
        Dim s3 = txtlist.GetRange(s2(0), s2(1) - s2(0))

        outtxt = s3.ToArray
    End Sub
    Public Function get_outtext_all()
        If outtxt Is Nothing Then
            get_outtext()
        End If
        Return outtxt

    End Function
    ''' <summary>
    ''' Handles only the first "-盆" line, because Return sits inside the loop. It returns the line
    ''' right after the match and the next line's number formatted to one decimal, so "12.345"
    ''' becomes "12.3". FindIndex matches by exact text, so duplicate lines resolve to the first
    ''' one. With no match it returns Nothing.
    ''' </summary>
    Public Function get_rebartext_all()
        Dim a1 As String() = get_outtext_all()
        Dim a3 = a1.ToList
        Dim a4 = New List(Of Integer)
        Dim a5 = bso.txtqueryall(a1, "-盆")
        If a5.Count > 0 Then
            For Each item In a5
                Dim s3 = a1.ToList.FindIndex(Function(x) x = item)
                Dim s4 = a3.GetRange(s3 + 1, a3.Count - s3 - 1)
                Dim s5 = bso.SpaceCleanall(s4(3) + s4(4) + s4(5)).Split("-")
                Dim s6 = bso.GenList(s5.Count - 1, s4(0))
                Dim s7 = Double.Parse(s4(1)).ToString("f1")
                Dim s8 = New List(Of String) From {s6(0), s7}
                Return s8
            Next
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Reads outtxt directly, so get_outtext_all must have run first. Records are keyed by the
    ''' model file name without its extension. The concrete volume comes from the line after its
    ''' label, and conct(0) throws if that label is missing. Rebar weight sums every value line
    ''' after its label and writes two decimals with a "t" suffix.
    ''' </summary>
    Public Function GetBaseConcAndRebar(modelpath As String, check4 As Sunny.UI.UICheckBox, check5 As Sunny.UI.UICheckBox)

        Dim 资料名称 As String = IO.Path.GetFileNameWithoutExtension(modelpath)

        Dim conct = bso.txtqueryall(outtxt, "全部底板(不含局部放大) 包含的承台混凝土体积为 :", True)
        If check4.Checked = True Then

            Dim conc = conct(0).Trim()

            If conc = "" Then
            Else
                Dim concSize = conc
                sqlite_helper.addsqltiteindatabase(资料名称, "Umodel", concSize.ToString & "立方", "全部基础混凝土体积")
            End If
        End If

        Dim rebarweight As String = CType(bso.stringlisttodouble(bso.txtqueryall(outtxt, "全部承台钢筋重量 =", True)), List(Of Double)).Sum.ToString("f2") + "t"

        If rebarweight <> "0t" Then
            If check5.Checked = True Then

                sqlite_helper.addsqltiteindatabase(资料名称, "Umodel", rebarweight, "全部承台钢筋重量")
            End If
        End If
    End Function

End Class
''' <summary>
''' Reads the whole-building rebar summary lazily. get_gjtext throws when the file is absent, so
''' check FileExist first.
''' </summary>
Public Class 全楼钢筋用量Object
    Public bso As New gengeralFunc
    Public Property _outpath As String

    Public Property gjtxt As String()
    Public Property yjkpath As String

    Public Sub New(yjkpath As String)
        Me.yjkpath = yjkpath
        _outpath = yjkpath & ".OUT\全楼钢筋SDS.TXT"
    End Sub
    Public Function FileExist() As Boolean
        If InspectFileExist(_outpath) = True Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub get_gjtext()

        Dim text() As String = System.IO.File.ReadAllLines(_outpath, System.Text.Encoding.GetEncoding(936))
        gjtxt = text
    End Sub
    Public Function get_gjtext_ALL()
        If gjtxt Is Nothing Then
            get_gjtext()
        End If
        Return gjtxt

    End Function
    Public Function get_gjtext_list()
        Dim sd = CType(get_gjtext_ALL(), String()).ToList
        Dim befaLine = "          毛重              毛重              毛重              毛重              毛重              毛重              毛重              毛重         面积/毛重"
        Dim fabeindex = sd.FindIndex(Function(x) x = befaLine)

        Dim faLines = New List(Of String)
        For i = fabeindex + 2 To sd.Count - 1
            Dim item = sd(i)

            Dim ap = bso.SpaceCleanall(item).Split(" ")
            If ap.Count = 9 Then
                faLines.Add(item)


            End If
            If item = "         总计             " Then
                Exit For
            End If
        Next



        Return faLines
    End Function

End Class
''' <summary>
''' Only loads the whole-building slab report lazily; it does no parsing of its own.
''' </summary>
Public Class 全楼楼板钢筋用量Object
    Public bso As New gengeralFunc
    Public Property _outpath As String

    Public Property gjtxt As String()
    Public Property yjkpath As String

    Public Sub New(yjkpath As String)
        Me.yjkpath = yjkpath
        _outpath = yjkpath & ".OUT\全楼楼板.txt"
    End Sub
    Public Function FileExist() As Boolean
        If InspectFileExist(_outpath) = True Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub get_gjtext()

        Dim text() As String = System.IO.File.ReadAllLines(_outpath, System.Text.Encoding.GetEncoding(936))
        gjtxt = text
    End Sub
    Public Function get_gjtext_ALL()
        If gjtxt Is Nothing Then
            get_gjtext()
        End If
        Return gjtxt

    End Function

End Class

End Namespace
