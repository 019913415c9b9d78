using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Types;
using NortaFen;
using Rhino.Geometry;
using ArchiToolkit.Grasshopper;

namespace NortaFen.mGeneral
{
    public partial class Component_PointFiberExplode : GH_Component
    {
    }



}
