/*
 * Grasshopper component that takes one point support object and splits it into a point, an integer
 * tag and a list of boolean values. SolveInstance reads the support from input 0 and hands it to
 * Comp_General_04_Boundary.DecunstructSupport. It then writes the three results to outputs 0, 1
 * and 2, in the order they are registered. All display text and the icon are looked up through
 * ArchiToolkitResources, with ResourceKey as the prefix.
 */
using System;
using System.Collections.Generic;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Rhino.Geometry;
using TigerKinLib.TgkEntity.Define.Support;
using NortaFen.mGeneral;

namespace NortaFen.Component.mGeneral
{
    /// <summary>
    /// 炸开节点支撑组件
    /// </summary>
    public sealed class Component_DecunstructSupport : GH_Component
    { 

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {

            // The single input is a generic object, so any value can be wired in; SolveInstance
            // reads it as tgkPointRestraint through ActiveObjectHelper.
            pManager.AddParameter(new Param_GenericObject() , ArchiToolkitResources.Get($"{ResourceKey}.supp.Name") , ArchiToolkitResources.Get($"{ResourceKey}.supp.Nickname") , ArchiToolkitResources.Get($"{ResourceKey}.supp.Description") , GH_ParamAccess.item);   
            
        }

         
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // 注册输出参数 
            pManager.AddParameter(new Param_Point() , ArchiToolkitResources.Get($"{ResourceKey}.point.Name") , ArchiToolkitResources.Get($"{ResourceKey}.point.Nickname") , ArchiToolkitResources.Get($"{ResourceKey}.point.Description") , GH_ParamAccess.item);   
            pManager.AddParameter(new Param_Integer() , ArchiToolkitResources.Get($"{ResourceKey}.tag.Name") , ArchiToolkitResources.Get($"{ResourceKey}.tag.Nickname") , ArchiToolkitResources.Get($"{ResourceKey}.tag.Description") , GH_ParamAccess.item);   
            // The boolean output uses list access, so the whole values list goes out on each
            // solve, while point and tag are single items.
            pManager.AddParameter(new Param_Boolean() , ArchiToolkitResources.Get($"{ResourceKey}.values.Name") , ArchiToolkitResources.Get($"{ResourceKey}.values.Nickname") , ArchiToolkitResources.Get($"{ResourceKey}.values.Description") , GH_ParamAccess.list);   
        }

        /// <summary>
        /// Output indices 0, 1 and 2 must stay in step with the registration order in
        /// RegisterOutputParams, or results land on the wrong outputs.
        /// </summary>
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // 声明变量 
            tgkPointRestraint supp = ActiveObjectHelper.GetDataItem<tgkPointRestraint>(DA , 0);
            #region outputs的声明 
            Point3d point;
            int tag;
            List<bool> values;
            #endregion
            // 执行函数 
            Comp_General_04_Boundary.DecunstructSupport(supp , out point , out tag , out values); 
            // 设置变量
            ActiveObjectHelper.SetDataItem<Point3d>(DA , 0 , point); 
            ActiveObjectHelper.SetDataItem<int>(DA , 1 , tag); 
            ActiveObjectHelper.SetDataList<bool>(DA , 2 , values); 
        }

 
        /// <summary>
        /// Grasshopper identifies saved instances of the component by this Guid, so changing it
        /// breaks existing definitions.
        /// </summary>
        public override Guid ComponentGuid => new Guid("3a1d9ba8-cdb3-bf1c-7fdc-7fb8704b0347");

        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon($"NortaFen.Icons.{ResourceKey}.png");

        /// <summary>
        /// Prefix for every resource lookup in this class; it must match the resource keys and the
        /// icon file name.
        /// </summary>
        private const string ResourceKey = @"NortaFen.Component.mGeneral.Component_DecunstructSupport";

        public Component_DecunstructSupport() : base( 
            ArchiToolkitResources.Get($"{ResourceKey}.Component.Name") ,
            ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname") ,
            ArchiToolkitResources.Get($"{ResourceKey}.Component.Description") ,
            ArchiToolkitResources.Get("Category.Tigerkin") ,
            ArchiToolkitResources.Get("Subcategory.04.边界 Boundary")
        )
        {

        } 

        public override bool Read(GH_IO.Serialization.GH_IReader reader)
        {
            return base.Read(reader);
        }

         
        public override bool Write(GH_IO.Serialization.GH_IWriter writer)
        {
            return base.Write(writer);
        }

        public override GH_Exposure Exposure => GH_Exposure.tertiary;
    }
}
