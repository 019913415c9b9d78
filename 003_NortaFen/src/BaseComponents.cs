/*
 * The common bases of the plug-in's Tigerkin and Ixviren components: Grasshopper components built
 * from the five display strings, as GH_Component is.
 */
using Grasshopper.Kernel;

namespace NortaFen
{
    public abstract class TigerkinBaseComp : GH_Component
    {
        protected TigerkinBaseComp(string name, string nickname, string description, string category, string subCategory)
            : base(name, nickname, description, category, subCategory)
        {
        }
    }

    public abstract class IxvirenBaseComp : GH_Component
    {
        protected IxvirenBaseComp(string name, string nickname, string description, string category, string subCategory)
            : base(name, nickname, description, category, subCategory)
        {
        }
    }
}
