Namespace yjk_out
''' <summary>
''' Every collection here is a public field or auto-property with no initializer, so each starts as
''' Nothing; code that fills one must assign a new list before calling Add, and readers must check
''' for Nothing.
''' </summary>
Public Class DataCollector
    Private tempList1 As List(Of String)
    Private tempList2 As List(Of String)
    Private tempList3 As List(Of String)
    Private tempList4 As List(Of String)
    Private tempList5 As List(Of String)
    Private tempList6 As List(Of String)
    Private tempList7 As List(Of String)
    ''' <summary>
    ''' Each string key maps to its own list of strings; calling Add with a key that already exists
    ''' throws, so repeated keys need the indexer instead.
    ''' </summary>
    Public item As Dictionary(Of String, List(Of String))
    Public zq As List(Of String)
    ''' <summary>
    ''' These nested lists form tables: the outer list holds rows, and each inner list holds that
    ''' row's cells as text.
    ''' </summary>
    Property Col_ZYBID As List(Of List(Of String))
    Property Col_ZYB As List(Of List(Of String))
    Property Wall_ZYBID As List(Of List(Of String))
    Property Wall_ZYB As List(Of List(Of String))
    Property FlrNumber As List(Of String)
    Property midas_FlrNumber As List(Of String)
    ''' <summary>
    ''' Values are held as text, so any numeric comparison or maximum must parse them first, and a
    ''' non-numeric entry would make Double.Parse throw.
    ''' </summary>
    Property Disp_Sx As List(Of String)
    Property Disp_Sy As List(Of String)
    Property Disp_Wzx As List(Of String)
    Property Disp_Wzy As List(Of String)
    Property Disp_Wfx As List(Of String)
    Property Disp_Wfy As List(Of String)
    Property Disp_Sx_Angle As List(Of String)
    Property Disp_Sy_Angle As List(Of String)
    Property Disp_Wzx_Angle As List(Of String)
    Property Disp_Wzy_Angle As List(Of String)
    Property Disp_Wfx_Angle As List(Of String)
    Property Disp_Wfy_Angle As List(Of String)
    Property jzbx As List(Of String)
    Property jzby As List(Of String)
    ''' <summary>
    ''' Results are kept per direction in separate X and Y lists, as with the other paired lists
    ''' below.
    ''' </summary>
    Property ShearCapacity_X As List(Of String)
    Property ShearCapacity_Y As List(Of String)
    Property jqgdbx As List(Of String)
    Property jqgdby As List(Of String)
    Property cxgdbx As List(Of String)
    Property cxgdby As List(Of String)
    Property cxgdbx_xz As List(Of String)
    Property cxgdby_xz As List(Of String)
    Property qfljx As List(Of String)
    Property qfljy As List(Of String)
    Property qfljx_w As List(Of String)
    Property qfljy_w As List(Of String)
    Property qfljx_zl As List(Of String)
    Property qfljy_zl As List(Of String)
    Property qfljx_gjzl As List(Of String)
    Property qfljy_gjzl As List(Of String)
    Property Floor_Force_Seis_X As List(Of String)
    Property Floor_Force_Seis_Y As List(Of String)
    Property WallRatio As List(Of String)
    Property CoLu_Seis_Vratio_X As List(Of String)
    Property CoLu_Seis_Vratio_Y As List(Of String)
    ''' <summary>
    ''' Flattens the per-floor rows of axial compression ratios (as Col_ZYB or Wall_ZYB hold them)
    ''' into one list, row after row; an empty cell is left out.
    ''' </summary>
    Function DealYJK_ZYB(zybdata As List(Of List(Of String))) As List(Of String)
        Dim flat As New List(Of String)
        For Each row In zybdata
            flat.AddRange(row.Where(Function(v) v <> ""))
        Next
        Return flat
    End Function
    ''' <summary>
    ''' Gives every collection a new empty list (item a new dictionary), ready for data to be
    ''' gathered.
    ''' </summary>
    Sub DGData()
        item = New Dictionary(Of String, List(Of String))
        zq = New List(Of String)
        For Each p In Me.GetType().GetProperties()
            If p.PropertyType Is GetType(List(Of String)) Then p.SetValue(Me, New List(Of String))
            If p.PropertyType Is GetType(List(Of List(Of String))) Then p.SetValue(Me, New List(Of List(Of String)))
        Next
    End Sub

End Class
End Namespace
