using System;
using System.CodeDom.Compiler;
using System.Drawing;
using ArchiToolkit.Grasshopper;
using Rhino.Geometry;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using GH_IO.Serialization;

namespace NortaFen.Component.mSAP2000
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_ETABSOpenfile : GH_Component
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override Guid ComponentGuid
        {
            get
            {
                return new Guid("06fef531-d245-4501-9e01-1b69753dad7c");
            }
        }
        
        #region Component Configuration
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_ETABSOpenfile";

        public Component_ETABSOpenfile() : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"), ArchiToolkitResources.Get("Category.IxvirenSAP"), ArchiToolkitResources.Get("Subcategory.00.Ixviren"))
        {
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override Bitmap Icon
        {
            get
            {
                return ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_ETABSOpenfile.png");
            }
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override GH_Exposure Exposure
        {
            get
            {
                return GH_Exposure.primary;
            }
        }
        #endregion

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            pManager.AddParameter(new Param_GenericObject(),
                ArchiToolkitResources.Get(ResourceKey + ".sapmodel.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".sapmodel.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".sapmodel.Description"),
                GH_ParamAccess.item);

            pManager.AddParameter(new Param_String(),
                ArchiToolkitResources.Get(ResourceKey + ".file.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".file.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".file.Description"),
                GH_ParamAccess.item);

            Param_Boolean p2 = new Param_Boolean();
            p2.SetPersistentData(false);
            pManager.AddParameter(p2,
                ArchiToolkitResources.Get(ResourceKey + ".runit.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".runit.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".runit.Description"),
                GH_ParamAccess.item);

        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            pManager.AddParameter(new Param_GenericObject(),
                ArchiToolkitResources.Get(ResourceKey + ".result.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".result.Description"),
                GH_ParamAccess.item);

        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            Io<object> SapModel = ActiveObjectHelper.GetDataItem<object>(DA, 0);
            string File = (string)ActiveObjectHelper.GetDataItem<string>(DA, 1);
            bool Runit = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 2);
            object Result = default;

            Result = Comp_00_General.ETABSOpenfile(SapModel, File, Runit);
                
            ActiveObjectHelper.SetDataItem<object>(DA, 0, Result);

        }
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override bool Read(GH_IReader reader)
        {
            return base.Read(reader);	
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override bool Write(GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }
}
