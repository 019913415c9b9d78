Imports SAP2000v1

Namespace CalreVik
Public Class General
    ''' <summary>
    ''' Backing field of the untyped sapmodel property; nothing else in the class reads it.
    ''' </summary>
    Private mSapModel As cSapModel
    '一般功能函数
    Public Property sapmodel
        Set(ByVal value)
            mSapModel = value
        End Set
        Get
            Return mSapModel
        End Get
    End Property

    '链接sap2000的模型
    Function linkSAP2k() As cSapModel
        ' Attaches to an already running SAP2000 through its API ProgID and returns its model.
        ' When the lookup gives Nothing it shows a message and returns Nothing, so callers must
        ' check the result.
        Dim SapObject As SAP2000v1.cOAPI

        Dim SapModel As cSapModel

        Dim ProgID As String

        Dim Ret As Integer

        ProgID = "CSi.SAP2000.API"

        SapObject = CreateObject(ProgID) ' GetObject(, ProgID) cannot attach under Mono; the ProgID class gives the running model

        If SapObject Is Nothing Then
            MsgBox("错误：SAP2000没有打开!")
            Exit Function
        End If
        SapModel = SapObject.SapModel
        Return SapModel
    End Function

    '删除数组中的重复元素
    Function FilterRpeat(ByVal allUrls() As String) As String()
        ' Keeps the first occurrence of each string in order, so {"a","b","a"} gives {"a","b"}.
        ' Contains makes this quadratic in the length.
        Dim noRepeatUrls = New List(Of String)
        For Each url As String In allUrls
            If Not noRepeatUrls.Contains(url) Then
                noRepeatUrls.Add(url)
            End If
        Next
        Return noRepeatUrls.ToArray

    End Function
    '将List数组转换为double型
    Function liststr2double(ByVal a As List(Of String))
        ' Returns an Object array of Doubles parsed with Val: "12.5kN" gives 12.5 and "abc" gives
        ' 0.
        Dim b(0 To a.Count - 1)
        For i As Double = 0 To a.Count - 1
            b(i) = Val(a(i))
        Next
        Return b
    End Function
    '将list<double>转换为string
    Function listdouble2str(ByVal a As List(Of Double))
        ' Copies the doubles into an Object array unchanged; no text conversion happens.
        Dim b(0 To a.Count - 1)
        For i As Double = 0 To a.Count - 1
            b(i) = a(i)
        Next

        Return b
    End Function

    '获取下数据集中的最大值
    Function GetABSmax(ByVal a As List(Of Double))
        ' Plain maximum with signs kept, so {−5, 3} gives 3; an empty list throws.
        Return a.Max()
    End Function
    '获取列表中的最大值
    Function GetABSmax1(ByVal a As List(Of Double)) As Double
        Return a.Max()
    End Function
    '列表去重
    Function Unique(ByVal a As List(Of String))
        ' Returns the distinct strings in order of first appearance.
        Dim b = a.Distinct().ToArray()
        Return b
    End Function
    '列表去重，向量
    Function Unique1(ByVal a As List(Of Double))
        ' Returns the distinct values sorted descending: {2, 5, 2, 1} gives {5, 2, 1}.
        Dim b = a.Distinct().ToArray()
        Array.Sort(b)
        Array.Reverse(b)
        Return b
    End Function
    '列表周期左偏移
    Function ShiftIndex(ByVal a As List(Of String), ByVal num As Integer)

        ' Cyclic left shift by num: item i moves to i − num and the first num items wrap to the
        ' end, so {A, B, C, D} with num 1 gives {B, C, D, A}. num must lie in 0..Count; both 0 and
        ' Count return the list unchanged.
        Dim b(0 To a.Count - 1)
        Dim cnum = a.Count - num
        Dim j
        For i As Double = 0 To a.Count - 1
            If i <= num - 1 Then
                j = i + cnum
            Else
                j = i - num
            End If
            b(j) = a(i)

        Next
        Return b
    End Function

    '列表周期左偏移
    Function ShiftIndex1(ByVal a As List(Of Double), ByVal num As Integer)

        ' Same cyclic left shift as ShiftIndex, applied to doubles.
        Dim b(0 To a.Count - 1)
        Dim cnum = a.Count - num
        Dim j
        For i As Double = 0 To a.Count - 1
            If i <= num - 1 Then
                j = i + cnum
            Else
                j = i - num
            End If
            b(j) = a(i)

        Next
        Return b
    End Function
    '按照key字符串分类数据
    Function GroupByKey(ByVal a As List(Of String), ByVal key As List(Of String))
        ' Pairs values and keys by position (Zip stops at the shorter list), groups by key and
        ' orders the groups by key. Values {1, 2, 3} with keys {b, a, b} give a → {2} and b → {1,
        ' 3}. The query only runs when enumerated.
        Dim data = a.Zip(key, Function(value, group_key) New With {
                Key .Value = value,
                    Key .Group_Key = group_key
}) _
        .GroupBy(Function(v) v.Group_Key) _
        .Select(Function(g) New With {Key .Key = g.Key, Key .Values = g.Select(Function(x) x.Value)}) _
        .OrderBy(Function(x) x.Key)
        Return data
    End Function
    '查找所有项

    Function AllIndexof(ByVal a As List(Of String), ByVal item As String)
        Dim indexof As Integer = -1
        Dim i As Integer = 0
        Dim result As IEnumerable(Of Integer)
        ' Lazily yields every index whose item equals item, so {x, y, x} searched for x gives 0
        ' and 2.
        result = a.Select(Function(o, idx) New With {.item = o, .index = idx}).Where(Function(v) v.item = item).Select(Function(v) v.index)

        Return result
    End Function
    '筛选组名称
    Sub FilterGDName(ByRef gdnumber As Integer, ByRef gdname As String())
        ' Examines every name but the last. Names of the form TH plus X or Y plus a number of at
        ' least 1 in characters 4–6 (such as "THX001") go into slot 0, each overwriting the
        ' previous one, and the rest fill slots from 1. gdnumber ends as one plus the count of
        ' those others. Names starting THX or THY need at least six characters, or Substring
        ' throws.
        Dim gdnumber1 As Integer = 1
        Dim filteredname As String()
        ReDim filteredname(gdname.Length - 1)
        For i = 0 To gdname.Length - 2

            If Not (gdname(i).Substring(0, 2) = "TH" AndAlso gdname(i).Substring(2, 1) = "X" AndAlso Val(gdname(i).Substring(3, 3)) >= 1) AndAlso
                Not (gdname(i).Substring(0, 2) = "TH" AndAlso gdname(i).Substring(2, 1) = "Y" AndAlso Val(gdname(i).Substring(3, 3)) >= 1) Then
                filteredname(gdnumber1) = gdname(i)
                gdnumber1 += 1
            Else
                filteredname(0) = gdname(i)

            End If
        Next
        gdnumber = gdnumber1
        Array.Resize(filteredname, gdnumber1)
        gdname = filteredname
    End Sub
End Class
End Namespace
