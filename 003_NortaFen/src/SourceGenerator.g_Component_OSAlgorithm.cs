/*
 * The generated half of Component_OSAlgorithm: its identity, icon and place in the toolbar, as for
 * the other analysis-setting components.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;

namespace NortaFen
{
    public sealed partial class Component_OSAlgorithm
    {
        public override global::System.Guid ComponentGuid
        {
            // Keep this Guid constant, because saved definitions use it to recreate the component.
            get => new global::System.Guid("2364e9bd-b39e-46cc-8284-9c8a247b74aa");
        }

        protected override global::System.Drawing.Bitmap Icon
        {
            get => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_OSAlgorithm.png");
        }

        public override GH_Exposure Exposure
        {
            get => GH_Exposure.quarternary;
        }
    }
}
