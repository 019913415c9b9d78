' Sorts a structure's nodes into storeys by Z rounded to one decimal. FindShape stores in JCList,
' per storey from lowest to highest, the bottom points. For the lowest level these are all of its
' nodes; for each higher level they are the Node1 of its elements with FemType 6, passed through
' Node.UniqueByXYZ.
Imports BSfunction
Imports System.Math

Namespace bsfdm
Public Class [Structure]
    Public Property Nodes As List(Of Node)
    Public Property Elements As List(Of Element)
    ''' <summary>
    ''' FindShape 的结果：每层（按 Z 由低到高）的底部公共点，底层为该层全部节点
    ''' </summary>
    Public Property JCList As List(Of List(Of Node))

    Public Sub FindShape()
        Dim lo As New BSfunction.ListObject
        'Step1 find floor according to Z value
        Dim ZLvL = lo.UniqueT(Nodes.Select(Function(x) Round(x.Z, 1)).ToList).OrderBy(Function(z) z).ToList '由低到高，第0层为底部
        Dim StoreyList As New List(Of List(Of Node))
        Dim TotalElementList As New List(Of List(Of Element))
        For i = 0 To ZLvL.Count - 1
            StoreyList.Add(Nodes.Where(Function(x) Round(x.Z, 1) = ZLvL(i)).ToList)
            ' An element joins every level that any of its nodes rounds to, so one that spans two
            ' levels adds its Node1 to both.
            TotalElementList.Add(Elements.FindAll(Function(y)
                                                      Return y.GetEnumerator.Any(Function(z) Round(z.Z, 1) = ZLvL(i))
                                                  End Function))
        Next
        'Step2 找每层所有竖向构件下节点作为底部公共点，顶部暂时不互相连接，因为顶部构件可能没有
        JCList = New List(Of List(Of Node))
        For i = 0 To ZLvL.Count - 1
            If i = 0 Then
                JCList.Add(StoreyList(i))
                Continue For '底部的公共点已导入
            End If
            Dim ups As New List(Of Node)
            Dim downs As New List(Of Node)
            For Each j In TotalElementList(i)
                If j.FemType = 6 Then
                    downs.Add(j.Node1) '柱梁墙板单元通用上下点的方法赋予与构件有关的link方向
                    ups.Add(j.Node2)
                End If
            Next
            JCList.Add(bsfdm.Node.UniqueByXYZ(downs))
        Next

    End Sub

End Class
End Namespace
