using ArchiToolkit.Grasshopper;
using GH_IO.Serialization;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using System;
using System.CodeDom.Compiler;
using System.Diagnostics;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// 为指定或选定的杆件定义乘数列表，以修改其质量、重量、抗扭常数和剪切面积。
    /// </summary>
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed class Component_FrameSetModifier : GH_Component
    {
        /// <summary>
        /// Resource key prefix of this component's UI entries.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_FrameSetModifier";

        /// <summary>
        /// Initializes a new instance of the <see cref="Component_FrameSetModifier"/> class.
        /// </summary>
        public Component_FrameSetModifier() : base(ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.Component.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.Component.Description"), ArchiToolkitResources.Get("Category.TigerkinSAP"), ArchiToolkitResources.Get("Subcategory.02.单元 Element")){} 

        /// <summary>
        /// Gets the unique ID for this component. Do not change this ID after release.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("365a068a-5a9f-017a-4490-83113f67091d");

        /// <summary>
        /// Icon for the component, either 24by24 or 48by48 as type Bitmap.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_FrameSetModifier.png");

        /// <summary>
        /// Gets the exposure level for this component.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override GH_Exposure Exposure => GH_Exposure.secondary;

        /// <summary>
        /// Registers the input parameters.
        /// </summary>
        /// <param name="pManager"></param>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            {
                var param = new Param_Number();
                pManager.AddParameter(param, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.area.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.area.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.area.Description"), GH_ParamAccess.item);
            }

            {
                var param = new Param_Number();
                pManager.AddParameter(param, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.shear2.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.shear2.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.shear2.Description"), GH_ParamAccess.item);
            }

            {
                var param = new Param_Number();
                pManager.AddParameter(param, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.shear3.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.shear3.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.shear3.Description"), GH_ParamAccess.item);
            }

            {
                var param = new Param_Number();
                pManager.AddParameter(param, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.t.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.t.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.t.Description"), GH_ParamAccess.item);
            }

            {
                var param = new Param_Number();
                pManager.AddParameter(param, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.m2.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.m2.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.m2.Description"), GH_ParamAccess.item);
            }

            {
                var param = new Param_Number();
                pManager.AddParameter(param, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.m3.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.m3.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.m3.Description"), GH_ParamAccess.item);
            }

            {
                var param = new Param_Number();
                pManager.AddParameter(param, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.mass.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.mass.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.mass.Description"), GH_ParamAccess.item);
            }

            {
                var param = new Param_Number();
                pManager.AddParameter(param, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.weight.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.weight.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.weight.Description"), GH_ParamAccess.item);
            }
        }

        /// <summary>
        /// Registers the output parameters.
        /// </summary>
        /// <param name="pManager"></param>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            {
                var param = new Param_GenericObject();
                pManager.AddParameter(param, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.result.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.result.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_FrameSetModifier.result.Description"), GH_ParamAccess.item);
            }
        }

        /// <summary>
        /// This is the method that actually does the work.
        /// </summary>
        /// <param name="DA">The DA object is used to retrieve from inputs and store in outputs.</param>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var area = (double)ActiveObjectHelper.GetDataItem<double>(DA, 0);
            var shear2 = (double)ActiveObjectHelper.GetDataItem<double>(DA, 1);
            var shear3 = (double)ActiveObjectHelper.GetDataItem<double>(DA, 2);
            var t = (double)ActiveObjectHelper.GetDataItem<double>(DA, 3);
            var m2 = (double)ActiveObjectHelper.GetDataItem<double>(DA, 4);
            var m3 = (double)ActiveObjectHelper.GetDataItem<double>(DA, 5);
            var mass = (double)ActiveObjectHelper.GetDataItem<double>(DA, 6);
            var weight = (double)ActiveObjectHelper.GetDataItem<double>(DA, 7);

            var result = Comp_04_Attribute.FrameSetModifier(area, shear2, shear3, t, m2, m3, mass, weight);

            ActiveObjectHelper.SetDataItem(DA, 0, result);
        }

        /// <summary>
        /// Read the component from a binary stream.
        /// </summary>
        /// <param name="reader"></param>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Read(GH_IReader reader)
        {
			return base.Read(reader);
		}

        /// <summary>
        /// Write this object's data to the stream.
        /// </summary>
        /// <param name="writer"></param>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Write(GH_IWriter writer)
        {
			return base.Write(writer);
		}
    }
}
