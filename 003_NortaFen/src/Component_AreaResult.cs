/*
 * Grasshopper component that takes a model assembly, a load-case name and a step number, passes
 * them to Comp_Result.AreaResult, and publishes both of its results: a returned list of numbers
 * and a data tree filled through an out parameter. Inputs and outputs are registered with
 * localized names from ArchiToolkitResources. SolveInstance reads and writes them by the same
 * indices, in registration order. Saving and loading are left entirely to the base class.
 */
using Grasshopper.Kernel;

using System;
using System.Collections.Generic;
using System.Drawing;
using ArchiToolkit.Grasshopper.SourceGenerator; using ArchiToolkit.Grasshopper;
using NortaFen;
using TigerKinLib.mGrasshopper;
using GH_IO.Serialization;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Types;

namespace NortaFen
{
    /// <summary>
    /// NortaFen 组件
    /// </summary>
    [ComponentCategory("Ixviren")]
    [ComponentSubcategory("06.结果 Result")]
    [ComponentVersion(introduced: "1.0.16")]
    [CodeGenerateFull]
    public sealed class Component_AreaResult : IxvirenBaseComp
    {
        /// <inheritdoc />
        public Component_AreaResult() : base(ArchiToolkitResources.Get("NortaFen.Component_AreaResult.Component.Name"), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.Component.Description"), ArchiToolkitResources.Get("Category.Ixviren"), ArchiToolkitResources.Get("Subcategory.06.结果 Result")) { }

        /// <inheritdoc />
        [CodeGenerateIgnore]
        public override Guid ComponentGuid => new Guid("20262217-da4b-4b09-8766-0472eb9cc3f9");

        /// <inheritdoc />
        [CodeGenerateIgnore]
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_AreaResult.png");

        /// <inheritdoc />
        public override GH_Exposure Exposure => GH_Exposure.primary;
     

        /// <summary>
        /// 注册输入组件
        /// </summary>
        /// <param name="pManager">输入组件管理器</param>
        /// <remarks>CodeGenerateFull</remarks>
        [CodeGenerateIgnore]
        protected override void RegisterInputParams(GH_InputParamManager pManager) {
            // Input 0 is a generic object that SolveInstance reads as a tgkModelAssembly, so it
            // must stay first.
            pManager.AddParameter(new Grasshopper.Kernel.Parameters.Param_GenericObject(), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.modelassem.Name"), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.modelassem.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.modelassem.Description"), GH_ParamAccess.item);
            // Input 1 is the load-case name as text, read at index 1.
            pManager.AddParameter(new Grasshopper.Kernel.Parameters.Param_String(), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.ld.Name"), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.ld.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.ld.Description"), GH_ParamAccess.item);
            // Input 2 is the integer step, read at index 2; reordering these three registrations
            // means changing the indices in SolveInstance too.
            pManager.AddParameter(new Grasshopper.Kernel.Parameters.Param_Integer(), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.step.Name"), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.step.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.step.Description"), GH_ParamAccess.item);
  
        }
  
        /// <summary>
        /// 注册输出组件
        /// </summary>
        /// <param name="pManager">输出组件管理器</param>
        /// <remarks>CodeGenerateFull</remarks>
        [CodeGenerateIgnore]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager) {
            // Output 0 uses tree access because SolveInstance writes the GH_Structure from the out
            // parameter to this index.
            pManager.AddParameter(new Grasshopper.Kernel.Parameters.Param_Number(), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.myout.Name"), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.myout.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.myout.Description"), GH_ParamAccess.tree);
            // Output 1 uses list access and receives the List<double> that AreaResult returns.
            pManager.AddParameter(new Grasshopper.Kernel.Parameters.Param_Number(), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.result.Name"), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.result.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_AreaResult.result.Description"), GH_ParamAccess.list);

        }


        /// <summary>
        /// 求解实例
        /// </summary>
        /// <param name="DA">数据接口</param>
        /// <remarks>CodeGenerateFull</remarks>
        [CodeGenerateIgnore]
        protected override void SolveInstance(IGH_DataAccess DA) {
            // Index 0 matches the first registered input, and the value is passed straight to
            // AreaResult.
            var modelassem = ActiveObjectHelper.GetDataItem<tgkModelAssembly>(DA, 0);
            var ld = (String)ActiveObjectHelper.GetDataItem<String>(DA, 1);
            var step = (Int32)ActiveObjectHelper.GetDataItem<Int32>(DA, 2);
            // AreaResult returns the flat list and fills the tree through its out argument. The
            // tree goes to output 0 and the list to output 1, matching the tree and list access
            // registered above.
            List<double> myout = Comp_Result.AreaResult(modelassem, ld, step, out GH_Structure<GH_Number> result); ActiveObjectHelper.SetDataTree(DA, 0, result); ActiveObjectHelper.SetDataList(DA, 1, myout);
        }

        /// <inheritdoc />
        [CodeGenerateIgnore]
        public override bool Read(GH_IReader reader) => base.Read(reader);
  
        /// <inheritdoc />
        [CodeGenerateIgnore]
        public override bool Write(GH_IWriter writer) => base.Write(writer);
    }
}
