using Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using System.Linq;

namespace NortaFen
{
    /// <summary>
    /// 偏移mesh
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_MeshOffset : GH_Component
    {

        #region Name and Ribbon Layout 名字和功能区布局

        /// <summary>
        /// Initializes a new instance of the Component_MeshOffset class.
        /// </summary>
        public Component_MeshOffset()
          : base(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.Component.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.Component.Nickname"),
                ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.Component.Description"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("Category.Ixviren"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("Subcategory.07.工具 Utility"))
        {

        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override Guid ComponentGuid
        {
            get { return new Guid("18f9f49d-6dda-80e4-d1df-8289729c8196"); }
        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component_MeshOffset";
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon
        {
            get { return ArchiToolkit.Grasshopper.ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_MeshOffset.png"); }
        }


        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override Grasshopper.Kernel.GH_Exposure Exposure => GH_Exposure.tertiary;

        #endregion



        /// <summary>
        /// Registers all the input parameters for this component.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            Param_Boolean param_Boolean = new Param_Boolean();
            pManager.AddParameter(param_Boolean, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.runit.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.runit.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.runit.Description"), GH_ParamAccess.item);

            Param_Mesh param_Mesh = new Param_Mesh();
            pManager.AddParameter(param_Mesh, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.mesh.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.mesh.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.mesh.Description"), GH_ParamAccess.item);

            Param_Number param_Number = new Param_Number();
            param_Number.SetPersistentData(Comp_GeometryUtility.offsetval);
            pManager.AddParameter(param_Number, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.distance.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.distance.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.distance.Description"), GH_ParamAccess.item);


            Param_Boolean param_Boolean2 = new Param_Boolean();
            param_Boolean2.SetPersistentData(Comp_GeometryUtility.solidflag);
            pManager.AddParameter(param_Boolean2, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.solid.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.solid.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.solid.Description"), GH_ParamAccess.item);
        }

        /// <summary>
        /// Registers all the output parameters for this component.
        /// Output parameters do not have default values, but they too must have the correct access type.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // Use the pManager object to register your output parameters.
            // You can use the many predefined parameter types, but they will not
            // choose the Access type for you so that has to be done below.

            Param_Mesh param_Mesh = new Param_Mesh();
            pManager.AddParameter(param_Mesh, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.result.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.result.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_MeshOffset.result.Description"), GH_ParamAccess.item);
        }

        /// <summary>
        /// This is the method that actually does the work.
        /// </summary>
        /// <param name="DA">The DA object is used to retrieve from inputs and store in outputs.</param>
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            bool runit = ArchiToolkit.Grasshopper.ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            Rhino.Geometry.Mesh mesh = ArchiToolkit.Grasshopper.ActiveObjectHelper.GetDataItem<Rhino.Geometry.Mesh>(DA, 1);
            double d = ArchiToolkit.Grasshopper.ActiveObjectHelper.GetDataItem<double>(DA, 2);
            bool solid = ArchiToolkit.Grasshopper.ActiveObjectHelper.GetDataItem<bool>(DA, 3);





            var resultmesh = Comp_GeometryUtility.MeshOffset(runit, mesh, d, solid);

            ArchiToolkit.Grasshopper.ActiveObjectHelper.SetDataItem<Rhino.Geometry.Mesh>(DA, 0, resultmesh);

        }
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override bool Read(GH_IO.Serialization.GH_IReader reader)
        {
            return base.Read(reader);
        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override bool Write(GH_IO.Serialization.GH_IWriter writer)
        {
            return base.Write(writer);
        }

    }

}
