' General list helpers for flattening, converting, sorting by a parallel key list, removing
' duplicates, grouping, rotating, finding indexes, chopping, transposing and trimming; most of
' them build new lists. groupBy reads a header-first table, or an object's List(Of String) fields
' through AsTable, and finds its columns through ColumnIndex. It returns a KeyedTables that
' AllIndexof searches. Helpers that take two lists pair them by index and throw when the second
' list is shorter.
Imports System.Linq
Namespace BSfunction
Public Class ListObject
    Public Function Flatten(Of T)(list As List(Of List(Of T))) As List(Of T)
        Return list.SelectMany(Function(x) x).ToList()
    End Function

    Public Function stringtodouble(a As List(Of String)) As List(Of Double)
        ' CDbl follows the current culture and throws on any entry that is not a number.
        Return a.Select(Function(x) CDbl(x)).ToList
    End Function

    Public Function Getlistviewdata(lv As ListView, subitem_n As Integer)
        ' SubItems(0) is the item's own text, so subitem_n 1 is the first extra column.
        Return lv.Items.Cast(Of ListViewItem).Select(Of String)(Function(o) o.SubItems(subitem_n).Text).ToList
    End Function

    Public Function sortByKey(listtosort As List(Of String), keytosort As List(Of Double)) As List(Of String)
        Dim dicesort As New List(Of KeyValuePair(Of Double, String))
        For i = 0 To listtosort.Count - 1
            dicesort.Add(New KeyValuePair(Of Double, String)(keytosort(i), listtosort(i)))
        Next
        ' OrderBy is stable, so equal keys keep list order: items a,b,c with keys 3,1,2 give
        ' b,c,a.
        Return dicesort.OrderBy(Function(e) e.Key).Select(Function(e) e.Value).ToList
    End Function

    Public Function sortByKey_db(listtosort As List(Of Double), keytosort As List(Of Double)) As List(Of Double)
        Dim dicesort As New List(Of KeyValuePair(Of Double, Double))
        For i = 0 To listtosort.Count - 1
            dicesort.Add(New KeyValuePair(Of Double, Double)(keytosort(i), listtosort(i)))
        Next
        Return dicesort.OrderBy(Function(e) e.Key).Select(Function(e) e.Value).ToList
    End Function

    Public Function Unique(a As List(Of String))
        ' GroupBy keeps first-seen order, and the result is a lazy sequence, not a List.
        Return a.GroupBy(Function(x) x).Select(Function(x) x.Key)
    End Function

    Public Function UniqueT(Of T)(a As List(Of T)) As List(Of T)
        Return a.GroupBy(Function(x) x).Select(Function(x) x.Key).ToList
    End Function

    Public Function RemoveDuplicates(arr As String()) As String()
        Dim uniqueItems As List(Of String) = New List(Of String)()
        Dim itemExists As Boolean
        For i = 0 To arr.Count - 1
            itemExists = False
            For j = 0 To uniqueItems.Count - 1
                ' A linear search per item keeps the first occurrence of each value in order; a
                ' Nothing element throws on Equals.
                If arr(i).Equals(uniqueItems(j)) Then
                    itemExists = True
                    Exit For
                End If
            Next
            If Not itemExists Then
                uniqueItems.Add(arr(i))
            End If
        Next
        Console.WriteLine(uniqueItems.Count)
        Return uniqueItems.ToArray()
    End Function
    Public Function Unique1(a As List(Of Double))
        Return a.GroupBy(Function(x) x).Select(Function(x) x.Key)
    End Function
    Public Function Unique2(a As IEnumerable(Of Object)) As List(Of Object)
        Dim dic As New Dictionary(Of Object, Integer)
        ' a(i) and a.Count go through LINQ, so for a source that is not a list each step walks
        ' from its start; a Nothing item throws as a dictionary key.
        For i = 0 To a.Count - 1
            If dic.ContainsKey(a(i)) Then
                dic(a(i)) += 1
            Else
                dic.Add(a(i), 1)
            End If
        Next
        Return dic.Keys.ToList
    End Function

    ''' <summary>
    ''' key must be at least as long as a, and the group keys themselves are dropped from the
    ''' result.
    ''' </summary>
    Public Function GroupByKey(a As List(Of String), key As List(Of String))
        Dim dic As New Dictionary(Of String, List(Of String))
        For i = 0 To a.Count - 1
            If dic.ContainsKey(key(i)) Then
                dic(key(i)).Add(a(i))
            Else
                dic.Add(key(i), New List(Of String) From {a(i)})
            End If
        Next
        Return dic.Values.ToList
    End Function
    '正数向后移，负数向前移
    Public Function ShiftIndex(a As List(Of String), num As Integer)
        Dim count = a.Count
        Dim newlist As New List(Of String)
        For i = 0 To count - 1
            ' Item i takes a(i - num), wrapped once around the end: A,B,C,D with num 1 give
            ' D,A,B,C, and with -1 they give B,C,D,A; a num beyond the list length gives an
            ' out-of-range index.
            If i - num >= count Then
                newlist.Add(a(i - num - count))
            ElseIf i - num < 0 Then
                newlist.Add(a(i - num + count))
            Else
                newlist.Add(a(i - num))
            End If
        Next
        Return newlist
    End Function
    '正数向后移，负数向前移
    Public Function ShiftIndex1(a As List(Of Double), num As Integer, Optional w As Boolean = True) As List(Of Double)
        ' Moves items toward the front: 1,2,3,4 with num 1 give 2,3,4,1. When num is 0, negative,
        ' or at least the length, the same list object comes back, not a copy.
        If num = 0 Then
            Return a
        ElseIf num >= a.Count OrElse num < 0 Then
            ' 错误时返回原始列表 
            Return a
        End If

        Return a.Skip(num).Concat(a.Take(num)).ToList()
    End Function
    Public Function AllIndexof(a As List(Of String), item As String)
        Dim count = a.Count
        Dim newlist As New List(Of String)
        For i = 0 To count - 1
            If a(i) = item Then
                ' newlist holds strings, so each index is stored as text: searching n,a,n for n
                ' gives "0" and "2".
                newlist.Add(i)
            End If
        Next
        Return newlist
    End Function
    ''' <summary>
    ''' Groups the rows of a table by its column Key1. A table is a list of rows whose first row
    ''' holds the column names; any other object (such as a CalreVik.Hinge) is read as the table of
    ''' its private List(Of String) columns, named after its fields without their "m" prefix. Column names
    ''' match without regard to case or underscores ("Output_Case" is OutputCase). The result has
    ''' Keys (in the order first met) and Values: for each key, the table of its rows, header first;
    ''' and, when the table has a Frame column, ByFrame: the column Key1 frame by frame (for each
    ''' frame in the order first met, its values).
    ''' </summary>
    Public Function groupBy(table As Object, Key1 As String)
        Dim rows = AsTable(table)
        Dim col = ColumnIndex(rows(0), Key1)
        Dim result As New KeyedTables
        ' The Frame column uses the same case- and underscore-free match, but a missing one is not
        ' an error: frame is -1 and the loop below runs zero times.
        Dim frame = rows(0).FindIndex(Function(h) h.Replace("_", "").ToLowerInvariant() = "frame")
        Dim frames As New List(Of String)
        For i = 1 To If(frame < 0, 0, rows.Count - 1)
            ' frames and ByFrame grow together, so ByFrame(f) belongs to frames(f).
            Dim f = frames.IndexOf(rows(i)(frame))
            If f < 0 Then
                frames.Add(rows(i)(frame))
                result.ByFrame.Add(New List(Of String))
                f = frames.Count - 1
            End If
            result.ByFrame(f).Add(rows(i)(col))
        Next
        For i = 1 To rows.Count - 1
            ' Keys match by exact, case-sensitive string, unlike column names. Header Frame,Case
            ' with rows 1,A / 1,B / 2,A grouped by case give Keys A,B. Values for A holds the
            ' header, 1,A and 2,A, and ByFrame is A,B for frame 1 and A for frame 2.
            Dim k = result.Keys.IndexOf(rows(i)(col))
            If k < 0 Then
                result.Keys.Add(rows(i)(col))
                ' Every group starts with the very same header list object, so changing one
                ' group's header changes them all.
                result.Values.Add(New List(Of List(Of String)) From {rows(0)})
                k = result.Keys.Count - 1
            End If
            result.Values(k).Add(rows(i))
        Next
        Return result
    End Function
    ''' <summary>
    ''' Indexes of the groups whose key is Value: obj is either the keys of a groupBy result or a
    ''' table, which is then grouped by its column Item.
    ''' </summary>
    Public Function AllIndexof(obj As Object, Item As String, Value As String) As List(Of Integer)
        ' A List(Of String) is taken as the keys and Item is ignored. Any other object, a table
        ' included, is grouped first, and since groupBy keys are distinct the result then holds at
        ' most one index.
        Dim keys As IList(Of String) = If(TypeOf obj Is IList(Of String), DirectCast(obj, IList(Of String)), DirectCast(groupBy(obj, Item), KeyedTables).Keys)
        Return Enumerable.Range(0, keys.Count).Where(Function(i) keys(i) = Value).ToList()
    End Function
    ''' <summary>
    ''' The keys and the tables of a groupBy, in the same order, and its column frame by frame.
    ''' </summary>
    Public Class KeyedTables
        ''' <summary>
        ''' Keys(k) and Values(k) belong together, while ByFrame is indexed by frame, not by key.
        ''' </summary>
        Public ReadOnly Property Keys As New List(Of String)
        Public ReadOnly Property Values As New List(Of List(Of List(Of String)))
        Public ReadOnly Property ByFrame As New List(Of List(Of String))
    End Class
    Private Shared Function AsTable(table As Object) As List(Of List(Of String))
        ' A table comes back as the same object, not a copy.
        If TypeOf table Is List(Of List(Of String)) Then Return table
        ' Only non-public instance fields of exactly List(Of String) that are set count as
        ' columns; GetFields returns them in no promised order, so column order can differ from
        ' declaration order.
        Dim columns = table.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Where(Function(f) f.FieldType Is GetType(List(Of String)) AndAlso f.GetValue(table) IsNot Nothing).ToList()
        ' Any name starting with a lowercase m loses its first letter, so a field named mode
        ' becomes column ode.
        Dim rows As New List(Of List(Of String)) From {columns.Select(Function(f) If(f.Name.StartsWith("m"), f.Name.Substring(1), f.Name)).ToList()}
        ' Rows stop at the shortest column, and with no matching field Min throws.
        Dim n = columns.Min(Function(f) DirectCast(f.GetValue(table), List(Of String)).Count)
        For i = 0 To n - 1
            Dim row = i
            rows.Add(columns.Select(Function(f) DirectCast(f.GetValue(table), List(Of String))(row)).ToList())
        Next
        Return rows
    End Function
    Private Shared Function ColumnIndex(header As List(Of String), name As String) As Integer
        Dim plain = Function(s As String) s.Replace("_", "").ToLowerInvariant()
        ' The first matching header wins; no match throws ArgumentException.
        Dim i = header.FindIndex(Function(h) plain(h) = plain(name))
        If i < 0 Then Throw New ArgumentException("No column " & name)
        Return i
    End Function
    Public Function listChop(inputlist As List(Of Double), number As Integer)
        Dim returnlist As New List(Of List(Of Double))
        Dim currentlist As List(Of Double)
        Dim count1 As Integer
        With inputlist
            count1 = .Count
            ' Count1 / number is a floating division, so the bound can be fractional and only
            ' whole chunks are built: 10 items in chunks of 3 give three chunks and item 10 is
            ' dropped, as in listChop1.
            For i = 0 To Count1 / number - 1
                currentlist = New List(Of Double)
                For j = 0 To number - 1
                    currentlist.Add(inputlist(j + i * number))
                Next
                returnlist.Add(currentlist)
            Next
        End With
        Return returnlist
    End Function
    Public Function listChop1(inputlist As List(Of String), number As Integer) As List(Of List(Of String))
        Dim returnlist As New List(Of List(Of String))
        Dim count1 As Integer
        With inputlist
            count1 = .Count
            For i = 0 To count1 \ number - 1
                Dim currentlist As New List(Of String)
                For j = 0 To number - 1
                    currentlist.Add(inputlist(j + i * number))
                Next
                returnlist.Add(currentlist)
            Next
        End With
        Return returnlist
    End Function
    Public Function listtranspose(a As List(Of List(Of Double)))
        Dim b As New List(Of List(Of Double))
        Dim count_j As Integer
        Dim count_i As Integer
        ' The first row sets the column count; an empty outer list or a shorter later row throws.
        count_j = a(0).Count
        count_i = a.Count
        For i = 0 To count_j - 1
            Dim currentlist_i As New List(Of Double)
            For j = 0 To count_i - 1
                currentlist_i.Add(a(j)(i))
            Next
            b.Add(currentlist_i)
        Next
        Return b
    End Function
    Public Function listtranspose1(a As List(Of List(Of String)))
        Dim b As New List(Of List(Of String))
        Dim count_j As Integer
        Dim count_i As Integer
        count_j = a(0).Count
        count_i = a.Count
        For i = 0 To count_j - 1
            Dim currentlist_i As New List(Of String)
            For j = 0 To count_i - 1
                currentlist_i.Add(a(j)(i))
            Next
            b.Add(currentlist_i)
        Next
        Return b
    End Function

    Public Function AbsList(a As List(Of Double))
        Dim newlist As New List(Of Double)
        For Each c In a
            newlist.Add(Math.Abs(c))
        Next
        Return newlist
    End Function

    Public Function AbsMax(a As List(Of Double))
        Dim newlist As New List(Of Double)
        For Each c In a
            newlist.Add(Math.Abs(c))
        Next
        ' Max throws on an empty list.
        Return newlist.Max
    End Function

    Public Function RemoveAtStart(a As List(Of Double), number As Integer, Optional Replace As Boolean = False, Optional Replacenumber As Double = 0) As List(Of Double)
        Dim listafter As New List(Of Double)
        ' Without Replace the first number items are dropped; with Replace they become
        ' Replacenumber and the length is kept. So 1,2,3,4 with number 2 give 3,4, or 0,0,3,4 when
        ' replacing.
        If a.Count < number Then Throw New Exception("输入替换长度过大")
        For i = 0 To a.Count - 1
            If i < number Then
                If Replace Then
                    listafter.Add(Replacenumber)
                End If
            Else
                listafter.Add(a(i))
            End If
        Next
        Return listafter
    End Function

    Public Function RemoveAtEnd(a As List(Of Double), number As Integer) As List(Of Double)
        Dim listafter As New List(Of Double)
        If a.Count < number Then Throw New Exception("输入替换长度过大")
        For i = 0 To a.Count - 1
            ' Keeps indexes up to Count - 1 - number: five items with number 2 keep the first
            ' three.
            If i > a.Count - 1 - number Then
                Continue For
            End If
            listafter.Add(a(i))
        Next
        Return listafter
    End Function
    Public Function SplitListByLength(lst As List(Of String), length As Integer) As List(Of List(Of String))
        Dim result As List(Of List(Of String)) = New List(Of List(Of String))()
        Dim currentIndex As Integer = 0

        While currentIndex < lst.Count
            ' GetRange copies, and the last chunk may be shorter: five items in chunks of 2 give
            ' chunks of 2, 2 and 1.
            Dim subList As List(Of String) = lst.GetRange(currentIndex, Math.Min(length, lst.Count - currentIndex))
            result.Add(subList)
            currentIndex += length
        End While

        Return result
    End Function
    Public Function ShiftList(lst As List(Of Double), shiftAmount As Integer)
        Dim count As Integer = lst.Count
        Dim shiftedList As List(Of Double) = New List(Of Double)(lst)

        If shiftAmount > 0 Then ' 向后偏移
            For i As Integer = 0 To count - 1
                ' Both branches use one formula, and positive shifts move items to higher indexes:
                ' A,B,C,D shifted by 1 give D,A,B,C. A positive shift larger than the count yields
                ' a negative index and throws, while negative shifts of any size wrap.
                shiftedList(i) = lst((i - shiftAmount + count) Mod count)
            Next
        ElseIf shiftAmount < 0 Then ' 向前偏移
            For i = 0 To count - 1
                shiftedList(i) = lst((i - shiftAmount + count) Mod count)
            Next
        End If

        Return shiftedList
    End Function
    Public Function TransposeList(Of T)(lsT As List(Of List(Of T))) As List(Of List(Of T))
        Dim transposed As New List(Of List(Of T))()
        Dim numRows As Integer = lsT.Count
        ' Row 0 sets the column count; an empty outer list or a shorter row throws.
        Dim numCols As Integer = lsT(0).Count

        ' 转置列表
        For i As Integer = 0 To numCols - 1
            Dim newRow As New List(Of T)()

            For j As Integer = 0 To numRows - 1
                newRow.Add(lsT(j)(i))
            Next

            transposed.Add(newRow)
        Next

        Return transposed
    End Function
    Public Function TransposeList_int(lst As List(Of List(Of Integer))) As List(Of List(Of Integer))
        Dim transposed As New List(Of List(Of Integer))()
        Dim numRows As Integer = lst.Count
        Dim numCols As Integer = lst(0).Count
        ' 转置列表
        For i As Integer = 0 To numCols - 1
            Dim newRow As New List(Of Integer)()
            For j As Integer = 0 To numRows - 1
                newRow.Add(lst(j)(i))
            Next
            transposed.Add(newRow)
        Next
        Return transposed
    End Function
    Public Function TransposeList_double(lst As List(Of List(Of Double))) As List(Of List(Of Double))
        Dim transposed As New List(Of List(Of Double))()
        Dim numRows As Integer = lst.Count
        Dim numCols As Integer = lst(0).Count
        ' 转置列表
        For i As Integer = 0 To numCols - 1
            Dim newRow As New List(Of Double)()
            For j As Integer = 0 To numRows - 1
                newRow.Add(lst(j)(i))
            Next
            transposed.Add(newRow)
        Next
        Return transposed
    End Function

End Class
End Namespace
