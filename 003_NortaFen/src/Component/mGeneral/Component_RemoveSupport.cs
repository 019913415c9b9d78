/*
 * Grasshopper component that removes one support from a model assembly. SolveInstance reads the
 * model from input 0 and an integer tag from input 1, and passes both to
 * Comp_General_04_Boundary.RemoveSupport. It writes the returned model to its only output. Names,
 * descriptions and the icon come from ArchiToolkitResources, keyed by ResourceKey.
 */
using System;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Rhino.Geometry;
using TigerKinLib.TgkEntity.Define.Support;
using TigerKinLib.mGrasshopper;
using NortaFen.mGeneral;

namespace NortaFen.Component.mGeneral
{
    /// <summary>
    /// 删除点支撑组件
    /// </summary>
    public sealed class Component_RemoveSupport : GH_Component
    { 

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {

            // The model arrives as a generic object and is read as tgkModelAssembly in
            // SolveInstance; the order of the inputs here fixes the indices 0 and 1 used there.
            pManager.AddParameter(new Param_GenericObject() , ArchiToolkitResources.Get($"{ResourceKey}.model.Name") , ArchiToolkitResources.Get($"{ResourceKey}.model.Nickname") , ArchiToolkitResources.Get($"{ResourceKey}.model.Description") , GH_ParamAccess.item);   
            pManager.AddParameter(new Param_Integer() , ArchiToolkitResources.Get($"{ResourceKey}.tag.Name") , ArchiToolkitResources.Get($"{ResourceKey}.tag.Nickname") , ArchiToolkitResources.Get($"{ResourceKey}.tag.Description") , GH_ParamAccess.item);   
            
        }

         
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {

            pManager.AddParameter(new Param_GenericObject() , ArchiToolkitResources.Get($"{ResourceKey}.rmodel.Name") , ArchiToolkitResources.Get($"{ResourceKey}.rmodel.Nickname") , ArchiToolkitResources.Get($"{ResourceKey}.rmodel.Description") , GH_ParamAccess.item);   
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // 声明变量 
            tgkModelAssembly model = ActiveObjectHelper.GetDataItem<tgkModelAssembly>(DA , 0);
            // The tag goes to RemoveSupport unchanged, and that call decides which support it
            // selects.
            int tag = ActiveObjectHelper.GetDataItem<int>(DA , 1);
            #region outputs的声明 
            // Filled by RemoveSupport as an out argument and sent to output 0 as the result model.
            tgkModelAssembly rmodel;
            #endregion
            // 执行函数 
            Comp_General_04_Boundary.RemoveSupport(model , tag , out rmodel); 
            // 设置变量
            ActiveObjectHelper.SetDataItem<tgkModelAssembly>(DA , 0 , rmodel); 
        }

 
        /// <summary>
        /// Stable identity of the component in saved Grasshopper files; keep it unchanged.
        /// </summary>
        public override Guid ComponentGuid => new Guid("3922ec1c-9350-2bd1-abb3-a41ee74f4f25");

        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon($"NortaFen.Icons.{ResourceKey}.png");

        private const string ResourceKey = @"NortaFen.Component.mGeneral.Component_RemoveSupport";

        public Component_RemoveSupport() : base( 
            ArchiToolkitResources.Get($"{ResourceKey}.Component.Name") ,
            ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname") ,
            ArchiToolkitResources.Get($"{ResourceKey}.Component.Description") ,
            ArchiToolkitResources.Get("Category.Tigerkin") ,
            ArchiToolkitResources.Get("Subcategory.04.边界 Boundary")
        )
        {

        } 

        /// <summary>
        /// Read and Write add no state of their own, so the component stores only what the base
        /// class stores.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader)
        {
            return base.Read(reader);
        }

         
        public override bool Write(GH_IO.Serialization.GH_IWriter writer)
        {
            return base.Write(writer);
        }

    }
}
