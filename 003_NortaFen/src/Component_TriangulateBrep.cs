using System;
using System.Collections.Generic;

using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Rhino.Geometry;

namespace NortaFen
{
    /// <summary>
    /// 用triangle库划分任意brep为三角网格
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_TriangulateBrep : TriangulateBrepComponent
    {

        #region Name and Ribbon Layout 名字和功能区布局

        /// <summary>
        /// Initializes a new instance of the Component_TriangulateBrep class.
        /// </summary>
        public Component_TriangulateBrep()
          : base(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_TriangulateBrep.Component.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_TriangulateBrep.Component.Nickname"),
                ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_TriangulateBrep.Component.Description"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("Category.Ixviren"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("Subcategory.07.工具 Utility"))
        {

        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override Guid ComponentGuid
        {
            get { return new Guid("39ccaa02-f0fb-a498-3319-7a34154b604c"); }
        }


        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component_TriangulateBrep";
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon
        {
            get { return ArchiToolkit.Grasshopper.ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_TriangulateBrep.png"); }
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
            Param_Brep param_Brep = new Param_Brep();
            pManager.AddParameter(param_Brep, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_TriangulateBrep.brep.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_TriangulateBrep.brep.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_TriangulateBrep.brep.Description"), GH_ParamAccess.item);
            Param_Number param_Number = new Param_Number();
            pManager.AddParameter(param_Number, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_TriangulateBrep.grid_size.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_TriangulateBrep.grid_size.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_TriangulateBrep.grid_size.Description"), GH_ParamAccess.item);
        }

        /// <summary>
        /// Registers all the output parameters for this component.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // Use the pManager object to register your output parameters.
            // You can use the many predefined parameter types, but they will not
            // choose the Access type for you so that has to be done below.

            Param_Mesh param_Mesh = new Param_Mesh();
            pManager.AddParameter(param_Mesh, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_TriangulateBrep.msh.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_TriangulateBrep.msh.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_TriangulateBrep.msh.Description"), GH_ParamAccess.item);
            Param_Point param_Point = new Param_Point();
            pManager.AddParameter(param_Point, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_TriangulateBrep.points.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_TriangulateBrep.points.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_TriangulateBrep.points.Description"), GH_ParamAccess.list);
        }

        /// <summary>
        /// This is the method that actually does the work.
        /// </summary>
        /// <param name="DA">The DA object is used to retrieve from inputs and store in outputs.</param>
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            Rhino.Geometry.Brep brep = (Rhino.Geometry.Brep)ArchiToolkit.Grasshopper.ActiveObjectHelper.GetDataItem<Rhino.Geometry.Brep>(DA, 0);
            double d = ArchiToolkit.Grasshopper.ActiveObjectHelper.GetDataItem<double>(DA, 1);

            Comp_Geo.TriangulateBrep(this, brep, d, out Rhino.Geometry.Mesh resultmesh, out List<Point3d> vec_Point);


            ArchiToolkit.Grasshopper.ActiveObjectHelper.SetDataItem<Rhino.Geometry.Mesh>(DA, 0, resultmesh);
            ArchiToolkit.Grasshopper.ActiveObjectHelper.SetDataList<Point3d>(DA, 1, vec_Point);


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
