using System;
using System.CodeDom.Compiler;
using System.Drawing;
using ArchiToolkit.Grasshopper;
using Rhino.Geometry;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using GH_IO.Serialization;
using ETABSv1;

namespace NortaFen.Component.mSAP2000
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_ETOExportFile : GH_Component
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override Guid ComponentGuid
        {
            get
            {
                return new Guid("3a6b5271-1438-4e70-b11a-00212b8b62cb");
            }
        }
        
        #region Component Configuration
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_ETOExportFile";

        public Component_ETOExportFile() : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"), ArchiToolkitResources.Get("Category.IxvirenSAP"), ArchiToolkitResources.Get("Subcategory.00.Ixviren"))
        {
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override Bitmap Icon
        {
            get
            {
                return ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_ETOExportFile.png");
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

            Param_Integer p2 = new Param_Integer();
            {
                p2.AddNamedValue(ArchiToolkitResources.Get("ETABSv1.eFileTypeIO.TextFile"), 1);
                p2.AddNamedValue(ArchiToolkitResources.Get("ETABSv1.eFileTypeIO.DBTablesExcel"), 2);
                p2.AddNamedValue(ArchiToolkitResources.Get("ETABSv1.eFileTypeIO.DBTablesAccess"), 3);
                p2.AddNamedValue(ArchiToolkitResources.Get("ETABSv1.eFileTypeIO.DBTablesText"), 4);
                p2.AddNamedValue(ArchiToolkitResources.Get("ETABSv1.eFileTypeIO.DBTablesXML"), 5);
            }
            pManager.AddParameter(p2,
                ArchiToolkitResources.Get(ResourceKey + ".kind.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".kind.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".kind.Description"),
                GH_ParamAccess.item);

            Param_Boolean p3 = new Param_Boolean();
            p3.SetPersistentData(false);
            pManager.AddParameter(p3,
                ArchiToolkitResources.Get(ResourceKey + ".runit.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".runit.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".runit.Description"),
                GH_ParamAccess.item);

        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            pManager.AddParameter(new Param_String(),
                ArchiToolkitResources.Get(ResourceKey + ".file.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".file.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".file.Description"),
                GH_ParamAccess.item);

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
            eFileTypeIO Kind = (eFileTypeIO)ActiveObjectHelper.GetDataItem<eFileTypeIO>(DA, 2);
            bool Runit = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 3);
            object Result = default;

            Result = Comp_00_General.ETOExportFile(SapModel, ref File, Kind, Runit);
                
            ActiveObjectHelper.SetDataItem<string>(DA, 0, File);
            ActiveObjectHelper.SetDataItem<object>(DA, 1, Result);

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
