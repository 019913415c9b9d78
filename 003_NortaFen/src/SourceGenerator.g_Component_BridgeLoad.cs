/*
 * The generated half of Component_BridgeLoad: its identity, icon and place in the toolbar, as for
 * the other load components.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;

namespace NortaFen
{
    public sealed partial class Component_BridgeLoad
    {
        public override global::System.Guid ComponentGuid
        {
            // Keep this Guid constant, because saved definitions use it to recreate the component.
            get => new global::System.Guid("615d047c-a3b8-4bd9-b031-9a27137e7ea7");
        }

        protected override global::System.Drawing.Bitmap Icon
        {
            get => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_BridgeLoad.png");
        }

        public override GH_Exposure Exposure
        {
            get => GH_Exposure.tertiary;
        }
    }
}
