using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security.Permissions;
// 有关程序集的常规信息通过下列特性集
// 控制。更改这些特性值可修改
// 与程序集关联的信息。
[assembly: AssemblyTitle("Ixviren Grasshopper插件")]
[assembly: AssemblyDescription("Grasshopper 编写的方便BDAPro数据转换的工具")]
[assembly: AssemblyProduct("IxvirenForGHPro")]
// 将 ComVisible 设置为 false 可使此程序集中的类型
// 对 COM 组件不可见。如果需要从 COM 访问此程序集中的类型，
// 则应将此类型的 ComVisible 特性设置为 true。
[assembly: ComVisible(false)]
[assembly: CLSCompliant(false)]
// 只用于查询的程序集权限
[assembly: UIPermission(SecurityAction.RequestMinimum)]
