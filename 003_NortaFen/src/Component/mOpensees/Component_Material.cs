using System;

using Grasshopper.Kernel;
using Grasshopper.Kernel.Types;

using ArchiToolkit.Grasshopper;

using TigerKinLib;
using TigerKinLib.TgkEntity.Define.Material;

namespace NortaFen.Component.mOpensees
{
    /// <summary>
    /// Component to Generate a steel[Tigerkin]
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_GenSteel01 : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.mOpensees.Component_GenSteel01";

        public Component_GenSteel01()
          : base(
                ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"),
                ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"),
                ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"),
                ArchiToolkitResources.Get("Category.Tigerkin"),
                ArchiToolkitResources.Get("Subcategory.01.定义 Define")
            )
        { }
        public override Guid ComponentGuid => new Guid("fe850dca-8a1c-3f92-3267-16f5dcd1a101");
        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon($"NortaFen.Icons.{ResourceKey}.png");
        public override GH_Exposure Exposure => GH_Exposure.quinary;
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            {
                var p = new Grasshopper.Kernel.Parameters.Param_String(); p.SetPersistentData(new[] { "steel01" });
                pManager.AddParameter(p, ArchiToolkitResources.Get($"{ResourceKey}.matName.Name"), ArchiToolkitResources.Get($"{ResourceKey}.matName.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.matName.Description"), GH_ParamAccess.item);
            }
            {
                var p = new Grasshopper.Kernel.Parameters.Param_Number(); p.SetPersistentData(new object[] { 235 });
                pManager.AddParameter(p, ArchiToolkitResources.Get($"{ResourceKey}.fy.Name"), ArchiToolkitResources.Get($"{ResourceKey}.fy.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.fy.Description"), GH_ParamAccess.item);
            }
            {
                var p = new Grasshopper.Kernel.Parameters.Param_Number(); p.SetPersistentData(new object[] { 206000 });
                pManager.AddParameter(p, ArchiToolkitResources.Get($"{ResourceKey}.e0.Name"), ArchiToolkitResources.Get($"{ResourceKey}.e0.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.e0.Description"), GH_ParamAccess.item);
            }
            {
                var p = new Grasshopper.Kernel.Parameters.Param_Number(); p.SetPersistentData(new object[] { 0.001 });
                pManager.AddParameter(p, ArchiToolkitResources.Get($"{ResourceKey}.b.Name"), ArchiToolkitResources.Get($"{ResourceKey}.b.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.b.Description"), GH_ParamAccess.item);
            }
            {
                var p = new Grasshopper.Kernel.Parameters.Param_Number { Optional = true }; p.SetPersistentData(new object[] { 7.85e-06 });
                pManager.AddParameter(p, ArchiToolkitResources.Get($"{ResourceKey}.rho.Name"), ArchiToolkitResources.Get($"{ResourceKey}.rho.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.rho.Description"), GH_ParamAccess.item);
            }
        }
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            {
                var p = new Grasshopper.Kernel.Parameters.Param_GenericObject();
                pManager.AddParameter(p, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
            }
        }
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            String matName = ActiveObjectHelper.GetDataItem<String>(DA, 0);
            Double fy = ActiveObjectHelper.GetDataItem<Double>(DA, 1);
            Double e0 = ActiveObjectHelper.GetDataItem<Double>(DA, 2);
            Double b = ActiveObjectHelper.GetDataItem<Double>(DA, 3);
            Double rho = ActiveObjectHelper.GetDataItem<Double>(DA, 4);

            var result = Comp_Section.GenSteel01(matName, fy, e0, b, rho);

            ActiveObjectHelper.SetDataItem(DA, 0, result);
        }
        #region (De/Se)rialisation
        public override Boolean Read(GH_IO.Serialization.GH_IReader reader)
        {
            return base.Read(reader);
        }
        public override Boolean Write(GH_IO.Serialization.GH_IWriter writer)
        {
            return base.Write(writer);
        }
        #endregion
    }
    /// <summary>
    /// Component to Decontruction a steel[Tigerkin]
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_Steel01Decontruc : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.mOpensees.Component_Steel01Decontruc";

        public Component_Steel01Decontruc()
          : base(
                ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"),
                ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"),
                ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"),
                ArchiToolkitResources.Get("Category.Tigerkin"),
                ArchiToolkitResources.Get("Subcategory.01.定义 Define")
            )
        { }
        public override Guid ComponentGuid => new Guid("bfde92a3-585f-a5e6-1b82-b983f236d43c");
        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon($"NortaFen.Icons.{ResourceKey}.png");
        public override GH_Exposure Exposure => GH_Exposure.senary;
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            {
                var p = new Grasshopper.Kernel.Parameters.Param_GenericObject();
                pManager.AddParameter(p, ArchiToolkitResources.Get($"{ResourceKey}.steel01.Name"), ArchiToolkitResources.Get($"{ResourceKey}.steel01.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.steel01.Description"), GH_ParamAccess.item);
            }
        }
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            {
                var p = new Grasshopper.Kernel.Parameters.Param_Number();
                pManager.AddParameter(p, ArchiToolkitResources.Get($"{ResourceKey}.fy.Name"), ArchiToolkitResources.Get($"{ResourceKey}.fy.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.fy.Description"), GH_ParamAccess.item);
            }
            {
                var p = new Grasshopper.Kernel.Parameters.Param_Number();
                pManager.AddParameter(p, ArchiToolkitResources.Get($"{ResourceKey}.e0.Name"), ArchiToolkitResources.Get($"{ResourceKey}.e0.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.e0.Description"), GH_ParamAccess.item);
            }
            {
                var p = new Grasshopper.Kernel.Parameters.Param_Number();
                pManager.AddParameter(p, ArchiToolkitResources.Get($"{ResourceKey}.b.Name"), ArchiToolkitResources.Get($"{ResourceKey}.b.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.b.Description"), GH_ParamAccess.item);
            }
            {
                var p = new Grasshopper.Kernel.Parameters.Param_Number();
                pManager.AddParameter(p, ArchiToolkitResources.Get($"{ResourceKey}.a1.Name"), ArchiToolkitResources.Get($"{ResourceKey}.a1.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.a1.Description"), GH_ParamAccess.item);
            }
            {
                var p = new Grasshopper.Kernel.Parameters.Param_Number();
                pManager.AddParameter(p, ArchiToolkitResources.Get($"{ResourceKey}.a2.Name"), ArchiToolkitResources.Get($"{ResourceKey}.a2.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.a2.Description"), GH_ParamAccess.item);
            }
            {
                var p = new Grasshopper.Kernel.Parameters.Param_Number();
                pManager.AddParameter(p, ArchiToolkitResources.Get($"{ResourceKey}.a3.Name"), ArchiToolkitResources.Get($"{ResourceKey}.a3.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.a3.Description"), GH_ParamAccess.item);
            }
            {
                var p = new Grasshopper.Kernel.Parameters.Param_Number();
                pManager.AddParameter(p, ArchiToolkitResources.Get($"{ResourceKey}.a4.Name"), ArchiToolkitResources.Get($"{ResourceKey}.a4.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.a4.Description"), GH_ParamAccess.item);
            }
            {
                var p = new Grasshopper.Kernel.Parameters.Param_Number();
                pManager.AddParameter(p, ArchiToolkitResources.Get($"{ResourceKey}.rho.Name"), ArchiToolkitResources.Get($"{ResourceKey}.rho.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.rho.Description"), GH_ParamAccess.item);
            }
        }
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            tgkMaterial_Steel01 steel01 = ActiveObjectHelper.GetDataItem<tgkMaterial_Steel01>(DA, 0);

            Comp_Section.Steel01Decontruc(steel01,
              out double fy, out double e0, out double b, out double a1, out double a2, out double a3, out double a4, out double rho);

            ActiveObjectHelper.SetDataItem(DA, 0, fy);
            ActiveObjectHelper.SetDataItem(DA, 1, e0);
            ActiveObjectHelper.SetDataItem(DA, 2, b);
            ActiveObjectHelper.SetDataItem(DA, 3, a1);
            ActiveObjectHelper.SetDataItem(DA, 4, a2);
            ActiveObjectHelper.SetDataItem(DA, 5, a3);
            ActiveObjectHelper.SetDataItem(DA, 6, a4);
            ActiveObjectHelper.SetDataItem(DA, 7, rho);
        }
        #region (De/Se)rialisation
        public override Boolean Read(GH_IO.Serialization.GH_IReader reader)
        {
            return base.Read(reader);
        }
        public override Boolean Write(GH_IO.Serialization.GH_IWriter writer)
        {
            return base.Write(writer);
        }
        #endregion
    }
}
