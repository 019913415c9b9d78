Namespace bsetabs
''' <summary>
''' Wraps one model object and uses it to define materials and rectangular frame sections, and to
''' read or change link properties; every method acts immediately on that shared model.
''' </summary>
Public Class Prop
    ' 定义一个私有成员对象   

    Private ReadOnly Mymodel As ETABSv1.cSapModel

    Sub New(ByVal sapmodel As ETABSv1.cSapModel)
        Mymodel = sapmodel
    End Sub

    ''' <summary>
    ''' Creates the material under the name conc with type code 2, then renames it to conc &amp; QZ.
    ''' With the default empty QZ, the material is renamed to its own name and keeps it.
    ''' </summary>
    Public Sub set_Mat_Concrete(ByVal conc As String, Optional ByVal QZ As String = "", Optional ByVal clr As Boolean = False)
        ''Add predefined MATERIAL solid concrete 
        Dim ret As Integer = Mymodel.PropMaterial.SetMaterial(conc, 2)
        ' Declared outside the If, so mcolor keeps its default 0 when clr is False; in that case
        ' it is never passed on.
        Dim coolortypearray() As Integer, mcolor As Integer
        If clr Then
            coolortypearray = {0, 1}
            ' Random.Next(0, 2) returns 0 or 1, so the colour value is one of the two array
            ' entries, chosen at random.
            mcolor = coolortypearray(New Random().Next(0, coolortypearray.Length))
        End If

        ' The rename runs before SetColor, so the colour is applied to the final name conc & QZ
        ' and not to the old name.
        ret = Mymodel.PropMaterial.ChangeName(conc, conc & QZ)
        If clr Then
            ret = Mymodel.PropMaterial.SetColor(conc & QZ, mcolor)
        End If
    End Sub

    ''' <summary>
    ''' Same as set_Mat_Concrete but with material type 1 and no rename. Here the colour is picked
    ''' before the material exists, and SetColor is given the original name.
    ''' </summary>
    Public Sub set_MatSteel(ByVal level As String, Optional clr As Boolean = False)

        ' Add predefined MATERIAL:
        Dim coolortypearray() As Integer
        Dim mcolor As Integer
        If clr Then
            coolortypearray = {0, 1}
            mcolor = coolortypearray(New Random().Next(0, coolortypearray.Length))
        End If

        Dim ret As Integer = Mymodel.PropMaterial.SetMaterial(level, 1)

        If clr Then
            ret = Mymodel.PropMaterial.SetColor(level, mcolor)
        End If
    End Sub

    ''' <summary>
    ''' Always creates a material literally named "Rebar" with type code 6. clr has no effect here.
    ''' </summary>
    Public Sub set_MatRebar(Optional clr As Boolean = False)
        Mymodel.PropMaterial.SetMaterial("Rebar", 6)
    End Sub

    ''' <summary>
    ''' Defines a rectangular frame section named name in material mat. t3 and t2 are passed in that
    ''' order, as the depth and width arguments.
    ''' </summary>
    Public Sub set_RecPropFrame(ByVal name As String, mat As String, t3 As Double, t2 As Double)
        ' postdefined Section mmothed:1 Rectangular 
        Mymodel.PropFrame.SetRectangle(name, mat, t3, t2)
    End Sub
    ''' <summary>
    ''' 获取Nodlink方向U1 U2 U3
    ''' </summary>
    ''' <param name="linkprop"></param>
    ''' <returns></returns>
    Public Function get_WEN_direction(ByVal linkprop As String) As String
        ' Reads the link property's data into six-entry arrays, one entry per degree of freedom,
        ' index 0 to 5. Only the enabled flags are used afterwards.
        Dim stype As Integer
        Dim ioperation As Integer
        Dim precent As Double
        Dim Opt(1) As Double
        Dim enableag(5) As Boolean
        Dim Ke(5) As Double
        Dim Ce(5) As Double
        Dim Kac(5) As Double
        Dim Kae(5) As Double
        Dim Cac(5) As Double
        Dim Cae(5) As Double
        Dim Sm(5) As Double
        Dim Sc(5) As Double
        Dim Se(5) As Double
        Dim Yield(5) As Double
        Dim ratio(5) As Double
        Dim postyield(5) As Double
        Dim stiff(5) As Double
        Dim stifftype(5) As Integer
        Dim ret As Integer = Mymodel.PropLink.GetNLLinear(linkprop, stype, ioperation, precent, Opt, enableag, Ke,
                                       Ce, Kac, Kae, Cac, Cae, Sm, Sc, Se, Yield, ratio,
                                       postyield, stiff, stifftype)

        Dim direction As String = ""
        ' Builds a 1-based, comma-terminated list of enabled directions. For example, flags True
        ' at indexes 0 and 2 give "1,3,". The trailing comma is kept here, unlike in
        ' get_LinkDamperExponetial_direction.
        For i As Integer = 0 To 5
            If enableag(i) Then
                direction = direction & (i + 1).ToString & ","
            End If
        Next
        Return direction
    End Function

    ''' <summary>
    ''' 获取节点链接单元的刚度值
    ''' </summary>
    ''' <param name="linknm"></param>
    ''' <param name="Kke"></param>
    ''' <param name="linkpropname"></param>
    Public Sub get_WEN_Ke(ByVal linknm As String, ByRef Kke As Double, ByRef linkpropname As String, Optional ByVal keOrk As Integer = 0)
        ' Looks up the link object's property name, hands that name back through linkpropname, and
        ' then reads that property's data. keOrk does not affect the result.
        Dim ret As Integer
        ret = Mymodel.LinkObj.GetProperty(linknm, linkpropname)
        Dim stype As Integer
        Dim ioperation As Integer
        Dim precent As Double
        Dim Opt(1) As Double
        Dim enableag(5) As Boolean
        Dim Ke(5) As Double
        Dim Ce(5) As Double
        Dim Kac(5) As Double
        Dim Kae(5) As Double
        Dim Cac(5) As Double
        Dim Cae(5) As Double
        Dim Sm(5) As Double
        Dim Sc(5) As Double
        Dim Se(5) As Double
        Dim Yield(5) As Double
        Dim ratio(5) As Double
        Dim postyield(5) As Double
        Dim stiff(5) As Double
        Dim stifftype(5) As Integer
        ret = Mymodel.PropLink.GetNLLinear(linkpropname, stype, ioperation, precent, Opt, enableag, Ke,
                                       Ce, Kac, Kae, Cac, Cae, Sm, Sc, Se, Yield, ratio,
                                       postyield, stiff, stifftype)
        ' Only the first direction's entry of Ke is returned; the other five are read but dropped.
        Kke = Ke(0)
    End Sub

    ''' <summary>
    ''' 获取节点链接单元的屈服力值
    ''' </summary>
    ''' <param name="linknm"></param>
    ''' <param name="Tyield"></param>
    Public Sub get_WEN_Yield(ByVal linknm As String, ByRef Tyield As Double)
        ' Same lookup as get_WEN_Ke, but the property name stays local and the first Yield entry
        ' is returned.
        Dim ret As Integer
        Dim linkpropname As String = ""
        ret = Mymodel.LinkObj.GetProperty(linknm, linkpropname)
        Dim stype As Integer
        Dim ioperation As Integer
        Dim precent As Double
        Dim Opt(1) As Double
        Dim enableag(5) As Boolean
        Dim Ke(5) As Double
        Dim Ce(5) As Double
        Dim Kac(5) As Double
        Dim Kae(5) As Double
        Dim Cac(5) As Double
        Dim Cae(5) As Double
        Dim Sm(5) As Double
        Dim Sc(5) As Double
        Dim Se(5) As Double
        Dim Yield(5) As Double
        Dim ratio(5) As Double
        Dim postyield(5) As Double
        Dim stiff(5) As Double
        Dim stifftype(5) As Integer
        ret = Mymodel.PropLink.GetNLLinear(linkpropname, stype, ioperation, precent, Opt, enableag, Ke,
                                       Ce, Kac, Kae, Cac, Cae, Sm, Sc, Se, Yield, ratio,
                                       postyield, stiff, stifftype)

        ' Index 0 is the first degree of freedom, so yield values in other directions are ignored.
        Tyield = Yield(0)
    End Sub

    ''' <summary>
    ''' linknm is passed straight to SetLinear as a link property name, with no lookup from a link
    ''' object. Kke is ByRef but is only read.
    ''' </summary>
    Public Sub set_WEN_Ke(ByVal linknm As String, ByRef Kke As Double)
        Dim ret As Integer = 0
        Dim freedom(5) As Boolean
        Dim Ke(5) As Double
        Dim Ce(5) As Double
        ' ReDim without Preserve replaces the six-element arrays with one-element arrays of
        ' defaults. Only the first DOF is then sent, with stiffness Kke and damping 0.
        ReDim freedom(0)
        ReDim Ke(0)
        ReDim Ce(0)
        freedom(0) = True
        Ke(0) = Kke
        ret = Mymodel.PropLink.SetLinear(linknm, freedom, Ke, Ce)
    End Sub

    ''' <summary>
    ''' 复制连接单元属性
    ''' </summary>
    ''' <param name="linkname"></param>
    ''' <param name="newlinkpropname"></param>
    Public Sub LinkPropDuplicate(ByVal linkname As String, ByRef newlinkpropname As String)
        ' 暂时不会统计SAP中所有的连接单元的property
        Dim oldlinkpropname As String = ""
        ' Resolves which property the link object uses; that property is the source of the copy.
        Dim ret As Integer = Mymodel.LinkObj.GetProperty(linkname, oldlinkpropname)

        ' Extra data for the duplicate: an empty string and the current local time formatted as
        ' year/month/day hour:minute:second.
        Dim otherdata() As Object = {"", Date.Now().ToString("yyyy/MM/dd HH:mm:ss")}
        ' The copy is created under newlinkpropname. The argument is ByRef but is not changed
        ' here.
        ret = Mymodel.PropLink.Duplicate(oldlinkpropname, newlinkpropname, otherdata)
    End Sub

    ''' <summary>
    ''' 获取exponent项方向U1 U2 U3
    ''' </summary>
    ''' <param name="linkprop"></param>
    ''' <returns></returns>
    Public Function get_LinkDamperExponetial_direction(ByVal linkprop As String) As String
        ' Each dictionary value, keyed "Ke1" to "Ke6", is tested as a truth value, so any nonzero
        ' entry marks that direction. A missing key would throw KeyNotFoundException.
        Dim dirdict As Dictionary(Of String, Integer) = LinkNonLinearDirection(linkprop)

        Dim direction As String = ""
        For i As Integer = 0 To 5
            If dirdict("Ke" & (i + 1).ToString) Then
                direction = direction & (i + 1).ToString & ","
            End If
        Next
        ' Drops the trailing separator. For example, nonzero Ke2 and Ke3 give "2,3", and no active
        ' direction gives an empty string.
        direction = direction.TrimEnd(","c)
        Return direction
    End Function
End Class
End Namespace
