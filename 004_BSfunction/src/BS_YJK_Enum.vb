''' <summary>
''' BS JGSJ- BS_YJK_Enum 
''' 包含各种BS要用到的枚举量，用于匹配软件内部的参数
''' </summary>
Public Class BS_YJK_Enum
    ''' <summary>
    ''' 模型选择
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ModelKind
        ''' <summary>
        ''' Model kinds run from 1 to 12 without gaps.
        ''' </summary>
        MODULE_M0 = 1
        MODULE_M0F = 2
        MODULE_MR = 3
        MODULE_MRF = 4
        MODULE_MWR = 5
        MODULE_MWRF = 6
        MODULE_MFS = 7
        MODULE_MRCRP = 8
        MODULE_MRZ = 9
        MODULE_M0CB = 10
        MODULE_MRESB = 11
        MODULE_MRESBV = 12
    End Enum

    ''' <summary>
    ''' 斜杆类型
    ''' </summary>

    Public Enum BraceKind
        斜柱 = 2
        斜杆 = 4 '屋面支撑就用斜杆
    End Enum

    ''' <summary>
    ''' Only the listed codes have names. A number in a gap, such as 4, still converts to MatKind,
    ''' but ToString gives the bare number.
    ''' </summary>
    Public Enum MatKind
        烧结砖 = 1
        蒸压砖 = 2
        空心砌块 = 3
        钢 = 5
        混凝土 = 6
        刚性杆 = 10
        轻骨料混凝土级 = 16
    End Enum

    ''' <summary>
    ''' 截面类型
    ''' </summary>
    Public Enum SecKind
        矩形 = 1    '矩形截面
        工字形 = 2   '工字形截面
        圆型 = 3   '圆型截面
        正多边形 = 4   '正多边形截面
        槽形 = 5   '槽形截面
        十字形 = 6   '十字形截面
        箱形 = 7   '箱形截面
        圆管 = 8   '圆管
        双槽 = 9   '双槽形截面
        十字工 = 10  '十字工形截面
        梯形 = 11   '梯形截面
        钢管混凝土 = 12   '钢管混凝土
        工形劲 = 13   '工形劲性
        箱形劲 = 14   '箱形劲性
        十字劲 = 15   '十字劲性
        矩形变截面 = 21         '矩形变截面
        梯形变截面 = 22     '梯形变截面
        箱形变截面 = 23   '箱形变截面
        型钢 = 24   '型钢
        ''' <summary>
        ''' Section codes come in bands: 1–15, 21–26, 99, 101–105 and 301–305. L and T shapes take
        ''' 25 and 26, after the tapered sections 21–23 and 型钢 at 24.
        ''' </summary>
        L形 = 25  'L形截面
        T形 = 26  'T形截面
        自定义多边形 = 99        '自定义截面
        '异形截面
        不对称十字劲 = 101  '不对称十字劲性
        圆形劲 = 102     '圆形劲性
        外圆内工形劲 = 103  '外圆内工形劲
        外圆内圆形劲 = 104  '外圆内圆形劲
        外圆内十字劲 = 105  '外圆内十字劲
        '组合截面
        实腹式组合截面 = 301  '实腹式
        格构式组合截面 = 302  '格构式
        薄壁型钢 = 303     '薄壁型钢
        薄壁型钢组合 = 304
        '自定义截面
        自定义截面 = 305
    End Enum
    ''' <summary>
    ''' 结构体系
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum JGTX
        '混凝土（10100）


        KJIA = 10101   '框架结构
        ''' <summary>
        ''' Concrete systems share the 101xx band and run from 10101 to 10118 in a row.
        ''' </summary>
        KJIAN = 10102   '框架剪力墙
        KTONG = 10103   '框筒 
        TZT = 10104   '筒中筒
        JLQ = 10105   '剪力墙
        KZJLQ = 10106  '框架-核心筒
        BZJLQ = 10107    '板柱-剪力墙（无梁楼盖）
        YXZKJIA = 10108    '异形柱框架
        YXZKJIAN = 10109  '异形柱框架-剪力墙

        QK = 10110     '部分框支剪力墙结构
        QT = 10111    '简体结构
        DK = 10112     '单层工业厂房（砼柱）
        GKJZX = 10113    '高钢支撑框（砼柱）
        GKJPX = 10114      '高钢排架（砼排架）
        DANCCF = 10115      '单跨厂房(排架)
        DUOCCF = 10116     '多跨厂房(排架)
        SXKPJ = 10117     '斜柱框排架（砼柱）
        TUSJLQ = 10118     '筒中筒结构(土木)

        ''' <summary>
        ''' MENGANG jumps to 10127, leaving 10119–10126 without names.
        ''' </summary>
        MENGANG = 10127
    End Enum

    ''' <summary>
    ''' 混凝土框架抗震等级
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum KZDJ_KJ
        特一级 = 70101
        一级 = 70102
        二级 = 70103
        三级 = 70104
        四级 = 70105
        非抗震 = 70106
    End Enum

    ''' <summary>
    ''' 混凝土剪力墙的抗震等级
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum KZDJ_JLQ
        特一级 = 70301
        一级 = 70302
        二级 = 70303
        三级 = 70304
        四级 = 70305
        非抗震 = 70306
    End Enum

    ''' <summary>
    ''' 混凝土钢管混凝土结构的抗震等级
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum KZDJ_GKJ
        特一级 = 70201
        一级 = 70202
        二级 = 70203
        三级 = 70204
        四级 = 70205
        非抗震 = 70206
    End Enum

    ''' <summary>
    ''' 混凝土钢管混凝土柱的抗震等级
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum KZDJ_GZ
        特一级 = 70401
        一级 = 70402
        二级 = 70403
        三级 = 70404
        四级 = 70405
        非抗震 = 70406
    End Enum

    ''' <summary>
    ''' 构件类型
    ''' </summary>
    Public Enum objectName
        ''' <summary>
        ''' Member kinds run from 0 to 8 without gaps, with column first.
        ''' </summary>
        column = 0
        wall = 1
        beam = 2
        slab = 3
        brace = 4
        frame = 5
        link = 6
        area = 7
        linksphere = 8
    End Enum
End Class
