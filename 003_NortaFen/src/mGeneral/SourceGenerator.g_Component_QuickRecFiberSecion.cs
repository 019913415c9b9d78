/*
 * Generated-style component for Comp_General_01_Define.QuickRecFiberSecion: the fibres of a
 * rectangular reinforced concrete section (concrete mesh fibres, then rebar fibres) and the mesh
 * faces of its concrete, with the method's default dimensions.
 */
using System;
using System.Collections.Generic;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special;
using TigerKinLib.TgkEntity.Define.Material;

namespace NortaFen.mGeneral
{
    /// <summary>
    /// Component for Comp_General_01_Define.QuickRecFiberSecion with eleven item inputs and two
    /// list outputs. The three small helpers keep each input registration to one line.
    /// </summary>
    public sealed class Component_QuickRecFiberSecion : GH_Component
    {
        /// <summary>
        /// Every resource key of this component is built from this prefix, including the
        /// per-parameter keys assembled in Add.
        /// </summary>
        private const string ResourceKey = "NortaFen.mGeneral.Component_QuickRecFiberSecion";

        public Component_QuickRecFiberSecion()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.01.定义 Define"))
        {
        }

        /// <summary>
        /// The GUID that saved definitions use to find this component. Changing it orphans the
        /// component in existing files.
        /// </summary>
        public override Guid ComponentGuid => new Guid("c1a93f99-3fa8-4ff4-9afb-ba94516789ff");

        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        /// <summary>
        /// Quinary: the fifth group of the subcategory's toolbar panel.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.quinary;

        /// <summary>
        /// Registers an item-access input whose texts come from ResourceKey + "." + name. For
        /// example, "b" reads ResourceKey + ".b.Name", ".b.Nickname" and ".b.Description".
        /// </summary>
        void Add(GH_InputParamManager pManager, IGH_Param p, string name) =>
            pManager.AddParameter(p, ArchiToolkitResources.Get(ResourceKey + "." + name + ".Name"), ArchiToolkitResources.Get(ResourceKey + "." + name + ".Nickname"), ArchiToolkitResources.Get(ResourceKey + "." + name + ".Description"), GH_ParamAccess.item);

        /// <summary>
        /// Returns a number parameter that holds value as persistent data, so the input carries
        /// that value until something is wired in.
        /// </summary>
        static Param_Number Number(double value)
        {
            var p = new Param_Number();
            p.SetPersistentData(value);
            return p;
        }

        /// <summary>
        /// Integer counterpart of Number, used for the two count inputs.
        /// </summary>
        static Param_Integer Integer(int value)
        {
            var p = new Param_Integer();
            p.SetPersistentData(value);
            return p;
        }

        /// <summary>
        /// Registration order fixes indices 0 to 10 for SolveInstance: materials at 0 and 1, then
        /// b, h, Dcor, Dx, Dy, numofX, numofY, mas and meshSiz. The two materials get no default,
        /// so if either is unwired Grasshopper reports it failed to collect data and skips the
        /// solve.
        /// </summary>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            Add(pManager, new Param_GenericObject(), "matofConcrete");
            Add(pManager, new Param_GenericObject(), "matofRebar");
            Add(pManager, Number(400), "b");
            Add(pManager, Number(400), "h");
            Add(pManager, Number(25), "Dcor");
            Add(pManager, Number(25), "Dx");
            Add(pManager, Number(25), "Dy");
            Add(pManager, Integer(3), "numofX");
            Add(pManager, Integer(3), "numofY");
            Add(pManager, Number(35), "mas");
            Add(pManager, Number(20), "meshSiz");
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // List access, so each solve emits every mesh and every fibre of one section in one
            // branch.
            pManager.AddParameter(new Param_Mesh(), ArchiToolkitResources.Get(ResourceKey + ".mymesh.Name"), ArchiToolkitResources.Get(ResourceKey + ".mymesh.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".mymesh.Description"), GH_ParamAccess.list);
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            tgkMaterial matofConcrete = ActiveObjectHelper.GetDataItem<tgkMaterial>(DA, 0);
            tgkMaterial matofRebar = ActiveObjectHelper.GetDataItem<tgkMaterial>(DA, 1);
            double b = ActiveObjectHelper.GetDataItem<double>(DA, 2);
            double h = ActiveObjectHelper.GetDataItem<double>(DA, 3);
            double Dcor = ActiveObjectHelper.GetDataItem<double>(DA, 4);
            double Dx = ActiveObjectHelper.GetDataItem<double>(DA, 5);
            double Dy = ActiveObjectHelper.GetDataItem<double>(DA, 6);
            int numofX = ActiveObjectHelper.GetDataItem<int>(DA, 7);
            int numofY = ActiveObjectHelper.GetDataItem<int>(DA, 8);
            double mas = ActiveObjectHelper.GetDataItem<double>(DA, 9);
            double meshSiz = ActiveObjectHelper.GetDataItem<double>(DA, 10);
            // mymesh comes back through the third argument, between the materials and the
            // dimensions, yet goes to output 0. The returned fibres go to output 1. Keep both
            // positions in step if either signature changes.
            List<tgkPointFiber> result = Comp_General_01_Define.QuickRecFiberSecion(matofConcrete, matofRebar, out List<Rhino.Geometry.Mesh> mymesh, b, h, Dcor, Dx, Dy, numofX, numofY, mas, meshSiz);
            ActiveObjectHelper.SetDataList(DA, 0, mymesh);
            ActiveObjectHelper.SetDataList(DA, 1, result);
        }

        /// <summary>
        /// Read and Write defer to the base, so only the parameters' own data, including the
        /// defaults above, is saved.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
