using Grasshopper.Kernel;
using System;

namespace NortaFen
{
    /// <summary>
    /// 使用token读取json文件
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_ReadJsonProps : GH_Component
    {


        #region Name and Ribbon Layout 名字和功能区布局

        /// <summary>
        /// Initializes a new instance of the Component_ReadJsonProps class.
        /// </summary>
        public Component_ReadJsonProps()
          : base(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_ReadJsonProps.Component.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_ReadJsonProps.Component.Nickname"),
                ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_ReadJsonProps.Component.Description"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("Category.Ixviren"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("Subcategory.07.工具 Utility"))
        {

        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override Guid ComponentGuid
        {
            get { return new Guid("4836adcd-5994-029f-c6e0-ee03dffccaee"); }
        }


        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component_ReadJsonProps";
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon
        {
            get { return ArchiToolkit.Grasshopper.ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_ReadJsonProps.png"); }
        }


        #endregion

        /// <summary>
        /// Registers all the input parameters for this component.
        /// </summary>
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            Grasshopper.Kernel.Parameters.Param_String param_String = new Grasshopper.Kernel.Parameters.Param_String();
            pManager.AddParameter(param_String, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_ReadJsonProps.jsonfile.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_ReadJsonProps.jsonfile.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_ReadJsonProps.jsonfile.Description"), GH_ParamAccess.item);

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

            Grasshopper.Kernel.Parameters.Param_String param_String = new Grasshopper.Kernel.Parameters.Param_String();
            pManager.AddParameter(param_String, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_ReadJsonProps.result.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_ReadJsonProps.result.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_ReadJsonProps.result.Description"), GH_ParamAccess.list);

        }

        /// <summary>
        /// This is the method that actually does the work.
        /// </summary>
        /// <param name="DA">The DA object is used to retrieve from inputs and store in outputs.</param>
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            string s = ArchiToolkit.Grasshopper.ActiveObjectHelper.GetDataItem<string>(DA, 0);

            var result = Comp_GeneralFunc.ReadJsonProps(s);

            ArchiToolkit.Grasshopper.ActiveObjectHelper.SetDataList<string>(DA, 0, result);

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
