/*
 * Builds a Grasshopper component that turns three coded choices and one number into a
 * tgkAreaUniformLoad made by Comp_01_Load.SkinLOad. Unlike the general load component it takes no
 * model data, so it only constructs the load object and holds no state between solves.
 * SolveInstance casts each integer input to its IxviRenLib.mGrasshopper enum, so the codes
 * registered below have to match those enums.
 */
using ArchiToolkit.Grasshopper;
using GH_IO.Serialization;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using System.Drawing;
using TigerKinLib.mGrasshopper;

namespace NortaFen.Component.IxvirenYJK
{
    public sealed class Component_SkinLOad : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.IxvirenYJK.Component_SkinLOad";

        /// <summary>
        /// Uses the same resource-driven registration as the general load component, so both appear
        /// in the same category and load subcategory.
        /// </summary>
        public Component_SkinLOad()
            : base(
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.Component.Name"),
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.Component.Nickname"),
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.Component.Description"),
                ArchiToolkitResources.Get("Category.IxvirenYJK"),
                ArchiToolkitResources.Get("Subcategory.03.荷载 Load"))
        {
        }

        /// <summary>
        /// Grasshopper stores this fixed identity in saved files to find the component again.
        /// Changing it breaks existing definitions that use it.
        /// </summary>
        public override Guid ComponentGuid => new Guid("9325563a-4bb1-4d52-93f5-914911910364");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.IxvirenYJK.Component_SkinLOad.png");

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var p0 = new Param_GenericObject();
            pManager.AddParameter(p0, 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.result.Name"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.result.Nickname"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.result.Description"), 
                GH_ParamAccess.item);
        }

        /// <summary>
        /// SolveInstance reads the four item inputs by index 0 to 3. With Grasshopper's default
        /// longest-list matching, three numbers on the value input and single items elsewhere run
        /// SolveInstance three times. Each run reuses the last kind, style and direction, so the
        /// component yields three loads.
        /// </summary>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // Codes 0 to 5 run without gaps, one per eSkinLoadKind label. Each integer is what
            // becomes the enum after the cast in SolveInstance.
            var p0 = new Param_Integer();
            p0.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.mGrasshopper.eSkinLoadKind.Dead"), 0);
            p0.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.mGrasshopper.eSkinLoadKind.Live"), 1);
            p0.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.mGrasshopper.eSkinLoadKind.WindXPlus"), 2);
            p0.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.mGrasshopper.eSkinLoadKind.WindXMinus"), 3);
            p0.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.mGrasshopper.eSkinLoadKind.WindYPlus"), 4);
            p0.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.mGrasshopper.eSkinLoadKind.WindYMinus"), 5);
            pManager.AddParameter(p0, 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.skinkind.Name"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.skinkind.Nickname"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.skinkind.Description"), 
                GH_ParamAccess.item);

            // This two-way choice is cast to eSkinLoadStyle, 0 for the Load label and 1 for
            // ShapeFactor. The number on input 3 is passed unchanged under either choice, and this
            // code does not scale or convert it.
            var p1 = new Param_Integer();
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.mGrasshopper.eSkinLoadStyle.Load"), 0);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.mGrasshopper.eSkinLoadStyle.ShapeFactor"), 1);
            pManager.AddParameter(p1, 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.stype.Name"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.stype.Nickname"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.stype.Description"), 
                GH_ParamAccess.item);

            // Cast to eSkinLoadDir, 0 for the Project label and 1 for Normal, in the same way as
            // the style input.
            var p2 = new Param_Integer();
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.mGrasshopper.eSkinLoadDir.Project"), 0);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.mGrasshopper.eSkinLoadDir.Normal"), 1);
            pManager.AddParameter(p2, 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.dir.Name"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.dir.Nickname"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.dir.Description"), 
                GH_ParamAccess.item);

            // Item access gives a single number per solve, unlike the list input of the general
            // load component.
            var p3 = new Param_Number();
            pManager.AddParameter(p3, 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.value.Name"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.value.Nickname"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_SkinLOad.value.Description"), 
                GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            eSkinLoadKind skinkind2 = (eSkinLoadKind)ActiveObjectHelper.GetDataItem<eSkinLoadKind>(DA, 0);
            eSkinLoadStyle stype3 = (eSkinLoadStyle)ActiveObjectHelper.GetDataItem<eSkinLoadStyle>(DA, 1);
            eSkinLoadDir dir4 = (eSkinLoadDir)ActiveObjectHelper.GetDataItem<eSkinLoadDir>(DA, 2);
            double value5 = (double)ActiveObjectHelper.GetDataItem<double>(DA, 3);
            // The four values go straight to SkinLOad with no checks here, so any number reaches
            // it as given. The returned load is the only output.
            tgkAreaUniformLoad result = Comp_01_Load.SkinLOad(skinkind2, stype3, dir4, value5);
            ActiveObjectHelper.SetDataItem<tgkAreaUniformLoad>(DA, 0, result);
        }

        /// <summary>
        /// Read and Write only defer to the base class, because the component keeps no fields of
        /// its own to persist.
        /// </summary>
        public override bool Read(GH_IReader reader)
        {
            return base.Read(reader);
        }

        public override bool Write(GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }
}
