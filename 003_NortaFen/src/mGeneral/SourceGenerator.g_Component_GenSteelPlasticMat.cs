/*
 * Generated-style component for Comp_General_01_Define.GenSteelPlasticMat: an ideal plastic steel
 * from its yield strength and elastic modulus (defaults _y and _e).
 */
using System;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using TigerKinLib.TgkEntity.Define.Material;

namespace NortaFen.mGeneral
{
    /// <summary>
    /// Exposes Comp_General_01_Define.GenSteelPlasticMat: two number inputs, each preset to a
    /// static default of Comp_General_01_Define, are passed to the method, and the
    /// tgkMaterialPlasticSteel it hands back through its out parameter becomes the single output.
    /// Unlike the neighbouring components, it builds its keys by concatenating ResourceKey, so the
    /// icon resolves to "NortaFen.Icons.NortaFen.mGeneral.Component_GenSteelPlasticMat.png".
    /// </summary>
    public sealed class Component_GenSteelPlasticMat : GH_Component
    {
        private const string ResourceKey = "NortaFen.mGeneral.Component_GenSteelPlasticMat";

        public Component_GenSteelPlasticMat()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.01.定义 Define"))
        {
        }

        /// <summary>
        /// Grasshopper identifies saved instances of this component by this id, so it must not
        /// change.
        /// </summary>
        public override Guid ComponentGuid => new Guid("b6a589fc-83e9-4dbd-8264-f9e901b19dbf");

        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        public override GH_Exposure Exposure => GH_Exposure.quinary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var y = new Param_Number();
            // SetPersistentData gives each input a default, so the component solves with nothing
            // connected; a connected value overrides it.
            y.SetPersistentData(Comp_General_01_Define._y);
            pManager.AddParameter(y, ArchiToolkitResources.Get(ResourceKey + ".y.Name"), ArchiToolkitResources.Get(ResourceKey + ".y.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".y.Description"), GH_ParamAccess.item);
            var e = new Param_Number();
            e.SetPersistentData(Comp_General_01_Define._e);
            pManager.AddParameter(e, ArchiToolkitResources.Get(ResourceKey + ".e.Name"), ArchiToolkitResources.Get(ResourceKey + ".e.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".e.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // The output is a generic object parameter because the material is not a built-in
            // Grasshopper type; it holds exactly one material per solve.
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".mat.Name"), ArchiToolkitResources.Get(ResourceKey + ".mat.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".mat.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            double y = ActiveObjectHelper.GetDataItem<double>(DA, 0);
            double e = ActiveObjectHelper.GetDataItem<double>(DA, 1);
            // The material comes back through the out argument rather than as a return value, and
            // SetDataItem infers its type from that variable.
            Comp_General_01_Define.GenSteelPlasticMat(y, e, out tgkMaterialPlasticSteel mat);
            ActiveObjectHelper.SetDataItem(DA, 0, mat);
        }

        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
