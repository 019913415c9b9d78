Imports System.IO
Namespace yjk_out
Public Class wbmbObject
    Public bso As gengeralFunc
    Public Property wbmbpath As String
    Private Property wbmbcontent As String
    Public Property wmbmtxt() As String()
    Sub New(ByVal wwnlpath As String)
        Me.wbmbpath = wwnlpath
    End Sub
    Public Sub get_wwnltext()
        wmbmtxt = File.ReadAllLines(Me.wbmbpath, System.Text.Encoding.GetEncoding(936))

    End Sub
    ''get reinforcement ratio data in wbmb
    Public Sub Get暗柱配筋率(ByRef cid As List(Of String), ByRef czj As List(Of String))
        Me.get_wwnltext()
        bso = New gengeralFunc
        Dim ang, wid, hei As Integer
        Dim pjl As Double
        For i = 0 To wmbmtxt.Count - 1
            ' A section is picked up only when an "Atotl=" line is directly followed by an "Area=
            ' " line whose id (field 1, after "=") is in cid.
            If wmbmtxt(i).Contains("Atotl=") Then
                If wmbmtxt(i + 1).Contains("Area= ") Then
                    If cid.Contains(wmbmtxt(i + 1).Split(" ")(1).Split("=")(1)) Then
                        ang = wmbmtxt(i + 1).Split(" ")(4)
                        wid = wmbmtxt(i + 1).Split(" ")(7)
                        hei = wmbmtxt(i + 1).Split(" ")(10)
                        ' The ratio is Atotl divided by wid and hei, times 100, rounded to two
                        ' decimals. For example, 1200 / 200 / 400 × 100 = 1.5.
                        pjl = Math.Round(wmbmtxt(i).Split(" ")(0).Split("=")(1) / wid / hei * 100, 2)
                        czj.Add(pjl)

                    End If
                End If
            End If
        Next
    End Sub
End Class
End Namespace
