// Stand-in for Grasshopper's GH_Structure<T>.DataList(index) (a parameterised property there,
// called from C# as get_DataList): the items of the branch at an index, in path order.
using System.Collections.Generic;

namespace Grasshopper.Kernel.Data
{
    public partial class GH_Structure<T>
    {
        public List<T> get_DataList(int index) => get_Branch(Paths[index]);
    }
}
