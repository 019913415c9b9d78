namespace TigerKinLib.YJK.API
{
    /// <summary>YJK's member kinds, by YJK's numbers.</summary>
    public enum tgkYJKElementKind
    {
        墙 = 1, 柱 = 11, 梁 = 12, 支撑 = 13, 次梁 = 14, 圈梁 = 15, 墙洞 = 21, 板洞 = 22, 楼梯 = 41, 钢梯 = 42,
        悬挑板 = 62, 预制板 = 64, 楼板 = 65, 空心板 = 66, 柱帽 = 67,
        筏板 = 101, 柱墩 = 102, 桩 = 103, 地基梁 = 104, 承台 = 105, 独基 = 106, 拉梁 = 107,
    }

    /// <summary>YJK's load types, by YJK's numbers.</summary>
    public enum tgjkYJKLoadType
    {
        均布荷载 = 1, 左端均布 = 2, 右端均布 = 3, 集中荷载 = 4, 柱垂直集中荷载 = 5, 满布梯形 = 6, 柱底部均布荷载 = 7, 柱水平集中力 = 8,
        分布三角形 = 10, 分布梯形 = 11, 水平均布荷载 = 21, 水平集中荷载 = 24, 均布扭矩 = 61, 集中扭矩右手螺旋dingze = 64,
        楼板上的线荷载 = 71, 楼板上的矩形集中力 = 74, 墙面外梯形荷载 = 75, 移动荷载 = 78, 斜墙面外梯形荷载_法向 = 79, 斜墙面外梯形荷载_沿墙 = 80, 斜梁均布 = 81,
    }
}

// Namespaces and static-imported types that the plug-in's YJK files name without using a member of them.
namespace TigerKinLib.YJK.Dat
{
    public static class tgkYJKData { }
}

namespace TigerKinLib.YJK
{
    public static class DataConvertFun { }
}

namespace TigerKinLib.YJK.Info
{
    internal static class NamespaceMarker { }
}

namespace TigerKinLib.PDK.DatStruct.YJK.Enum
{
    internal static class NamespaceMarker { }
}

namespace TigerKinLib.Entity.WrapperForGh
{
    internal static class NamespaceMarker { }
}

namespace TigerKinLib.mYJK
{
    internal static class NamespaceMarker { }
}
