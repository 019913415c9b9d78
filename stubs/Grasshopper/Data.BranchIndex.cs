// Stand-in for Grasshopper's GH_Structure<T> indexer by branch index: the branch at an index, in path order.
using System.Collections.Generic;

namespace Grasshopper.Kernel.Data
{
    public partial class GH_Structure<T>
    {
        public List<T> this[int index] => get_Branch(Paths[index]);
    }
}
