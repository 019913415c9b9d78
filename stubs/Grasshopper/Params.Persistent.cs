// Stand-in for Grasshopper's GH_PersistentParam<T>: the base of the parameters whose persistent data
// can be set (the data itself is kept by GH_Param<T> here).
using Grasshopper.Kernel.Types;

namespace Grasshopper.Kernel
{
    public abstract class GH_PersistentParam<T> : Parameters.GH_Param<T> where T : class, IGH_Goo { }
}
