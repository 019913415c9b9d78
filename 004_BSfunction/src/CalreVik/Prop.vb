Imports SAP2000v1

Namespace CalreVik
''' <summary>
''' 截面类
''' </summary>

Public Class Prop
    ''' <summary>
    ''' The open model whose materials, frame sections and link properties these methods change.
    ''' </summary>
    Private mSapModel As cSapModel

    Sub New(ByVal sapmodel As cSapModel)
        mSapModel = sapmodel
    End Sub

    ''' <summary>
    ''' Defines material conc as concrete (type 2), noted as QZ followed by the name, with fixed
    ''' nonlinear concrete values. Every name gets the same values, whatever grade it names.
    ''' </summary>
    Sub set_Mat_Concrete(ByVal conc As String, Optional ByVal QZ As String = "", Optional ByVal clr As Boolean = False)
        '定义钢筋和混凝土材料
        mSapModel.SetPreference("SetPreferencePrefs", 11, 2)
        ' With clr the existing material is deleted first, so the definition starts from nothing.
        If clr = True Then
            mSapModel.PropMaterial.Delete(conc)
        End If
        mSapModel.PropMaterial.SetMaterial(conc, 2, -1, QZ & conc)   '定义混凝土材料
        mSapModel.PropMaterial.SetOConcrete_1(conc, 4069.7325, False, 0, 1, 2, 1, 0.002, 0.0035, -0.2, 0, 0, 0, 0)


    End Sub
    ''' <summary>
    ''' Defines level as a steel material (type 1) with E = 200000, Poisson's ratio 0.3 and thermal
    ''' coefficient 0.0000117 on every call.
    ''' </summary>
    Sub set_MatSteel(ByVal level As String, Optional ByVal clr As Boolean = False)
        If clr = True Then
            mSapModel.PropMaterial.Delete(level)
        End If
        mSapModel.PropMaterial.SetMaterial(level, 1, -1, level)
        mSapModel.PropMaterial.SetOSyStrain(level, 1, True, 0.02)
        mSapModel.PropMaterial.SetMPIsotropic(level, 200000, 0.3, 0.0000117)
    End Sub
    Sub set_MatRebar(Optional ByVal clr As Boolean = False)
        ' Each listed grade is defined through set_MatSteel, so all six get identical properties.
        Dim rebar() As String = {"HRB400", "HRB500", "HRB335", "Q345", "Q390", "Q420"}
        For Each item In rebar
            set_MatSteel(item, clr)
        Next
    End Sub
    Sub set_RecPropFrame(ByVal name As String, ByVal mat As String, ByVal t3 As Double, ByVal t2 As Double)
        mSapModel.PropFrame.SetRectangle(name, mat, t3, t2, 1, 1)
    End Sub

    ''' <summary>
    ''' Reads the Wen plastic data of linkprop. Only A1 = 1 together with A2 = 0 reports "U1";
    ''' anything else reports "U2U3".
    ''' </summary>
    Function get_WEN_direction(ByVal linkprop As String) As String
        Dim E1, G12, Nu12, A1, A2, U1, U2, TransTLength, MinWLength As Double
        mSapModel.PropLink.GetNLPlasticWen(linkprop, E1, A1, A2, U1, U2, G12,
        Nu12, TransTLength, MinWLength)
        If (A1 = 1 AndAlso A2 = 0) Then
            get_WEN_direction = "U1"
        Else
            get_WEN_direction = "U2U3"
        End If
    End Function
    ''' <summary>
    ''' Returns False and leaves Kke and linkpropname untouched unless the link's property is of
    ''' type 1. Otherwise the yield is A1·U1/TransTLength and K1 is the first item from
    ''' DesignProcedure_1. With A1 = 2, U1 = 300 and TransTLength = 0.6 the yield is 1000; with K1 =
    ''' 50000, keOrk 0 returns 0.02 and keOrk 1 returns 50000.
    ''' </summary>
    Function get_WEN_Ke(ByVal linknm As String, ByRef Kke As Double, ByRef linkpropname As String, Optional ByVal keOrk As Integer = 0) As Boolean
        '提取既有阻尼链接的WEN属性和K1: keOrk=0表示ke;=1表示K1      返回值为true 表示为WEN属性，false表示不是wen属性
        Dim PropType, AssNo(), lnkpname As String
        mSapModel.LinkObj.GetProperty(linknm, lnkpname)
        mSapModel.PropLink.GetTypeOAPI_1(lnkpname, PropType)
        If PropType = 1 Then
            linkpropname = lnkpname
            Dim E1, A1, A2, U1, U2, G12, Nu12, TransTLength, MinWLength, Tyield As Double
            Dim Fi() As Double
            mSapModel.PropLink.GetNLPlasticWen(lnkpname, E1, A1, A2, U1, U2, G12, Nu12, TransTLength, MinWLength)

            Tyield = A1 * U1 / TransTLength
            mSapModel.PropLink.DesignProcedure_1(lnkpname, 0, 11, AssNo, Fi, Fi, Fi, Fi)   '获取连接属性的K1
            If keOrk = 0 Then
                ' A K1 of 0 gives an infinite or NaN result rather than an error, since this is
                ' Double division.
                Kke = Tyield / Val(AssNo(0))
            Else
                Kke = Val(AssNo(0))
            End If
            get_WEN_Ke = True
        Else
            get_WEN_Ke = False
        End If
    End Function
    ''' <summary>
    ''' Same type check and yield formula as get_WEN_Ke. When it returns False, Tyield keeps its
    ''' incoming value.
    ''' </summary>
    Function get_WEN_Yield(ByVal linknm As String, ByRef Tyield As Double) As Boolean
        '提取既有WEN属性的屈服力
        Dim PropType, AssNo(), lnkpname As String
        mSapModel.LinkObj.GetProperty(linknm, lnkpname)
        mSapModel.PropLink.GetTypeOAPI_1(lnkpname, PropType)
        If PropType = 1 Then
            Dim E1, A1, A2, U1, U2, G12, Nu12, TransTLength, MinWLength As Double
            Dim Fi() As Double
            mSapModel.PropLink.GetNLPlasticWen(lnkpname, E1, A1, A2, U1, U2, G12, Nu12, TransTLength, MinWLength)
            Tyield = A1 * U1 / TransTLength
            get_WEN_Yield = True
        Else
            get_WEN_Yield = False
        End If
    End Function
    '设置WEN模型的K1= ke
    Sub set_WEN_Ke(ByVal linknm As String, ByRef Kke As Double)
        Dim lnkpname, AssNo() As String
        Dim Tyeild As Double
        get_WEN_Yield(linknm, Tyeild)
        '先复制属性
        mSapModel.LinkObj.GetProperty(linknm, lnkpname)
        Dim newlnkpname, propnm As String
        ' The existing property is copied to "D1_BS" and the copy renamed to "TZD1_BS"; all later
        ' calls here work on that final name.
        newlnkpname = lnkpname & "_BS"
        mSapModel.PropLink.SetPDuplicate(lnkpname, newlnkpname)
        propnm = "TZ" & newlnkpname
        mSapModel.PropLink.ChangeName(newlnkpname, propnm)
        Dim E1, A1, A2, U1, U2, G12, Nu12, TransTLength, MinWLength, Tyield As Double
        Dim Fi(), Fj(), Fk(), AR() As Double
        mSapModel.PropLink.GetNLPlasticWen(propnm, E1, A1, A2, U1, U2, G12, Nu12, TransTLength, MinWLength)
        Tyield = A1 * U1 / TransTLength  '屈服力不变
        ReDim Fi(2)
        ReDim Fj(2)
        ReDim Fk(2)
        Tyield = Tyield * Kke
        ' Multiplying by Kke and dividing by it again leaves U1 equal to the yield
        ' A1·U1/TransTLength read above. With 2·300/0.6 it is 1000 whatever Kke is, as long as Kke
        ' is not 0.
        U1 = Tyield / Kke
        U2 = 0
        ' A1 = 1 and A2 = 0 make get_WEN_direction report "U1" for this property afterwards.
        A1 = 1
        A2 = 0
        Fi(0) = 1
        '赋值WEN模型属性
        mSapModel.PropLink.SetNLPlasticWen(propnm, E1, A1, A2, U1, U2, G12, Nu12, TransTLength, MinWLength)
        mSapModel.PropLink.DesignProcedure_1(propnm, 0, 3, AssNo, Fi, Fj, Fk, AR)
        ' The link is pointed at the copied property by its new name.
        mSapModel.LinkObj.SetProperty(linknm, propnm)


    End Sub
    ''' <summary>
    ''' Duplicates the link's property under newlinkpropname, then renames newlinkpropname
    ''' to "TZ" &amp; newlinkpropname and hands that name back, so "D2" comes back as "TZD2".
    ''' </summary>
    Sub LinkPropDuplicate(ByVal linkname As String, ByRef newlinkpropname As String)
        Dim lnkpname As String
        mSapModel.LinkObj.GetProperty(linkname, lnkpname)
        mSapModel.PropLink.SetPDuplicate(lnkpname, newlinkpropname)
        mSapModel.PropLink.ChangeName(newlinkpropname, "TZ" & newlinkpropname)
        newlinkpropname = "TZ" & newlinkpropname

    End Sub

    ''' <summary>
    ''' Reads the exponential damper data of linkprop. TE = 1 with a nonzero C1 reports "U1";
    ''' anything else reports "U2U3".
    ''' </summary>
    Function get_LinkDamperExponetial_direction(ByVal linkprop As String) As String
        Dim TE, C1, Alpha, Kdx, Kup, Kphi, Ktheta, TransTLength As Double
        mSapModel.PropLink.GetNLDamperExp(linkprop, TE, C1, Alpha, Kdx, Kup, Kphi, Ktheta, TransTLength)
        If (TE = 1 AndAlso C1 <> 0) Then
            get_LinkDamperExponetial_direction = "U1"
        Else
            get_LinkDamperExponetial_direction = "U2U3"
        End If
    End Function
End Class
End Namespace
