using ArchiToolkit.Grasshopper;
using GH_IO.Serialization;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using System;
using System.CodeDom.Compiler;
using System.Diagnostics;
using TigerKinLib.Entities.mEntity.mDefine.mElement.General;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// 指定壳单元为线性弹簧的属性数据。
    /// </summary>
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed class Component_AreaSpring : GH_Component
    {
        /// <summary>
        /// Resource key prefix of this component's UI entries.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_AreaSpring";

        /// <summary>
        /// Initializes a new instance of the <see cref="Component_AreaSpring"/> class.
        /// </summary>
        public Component_AreaSpring() : base(ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.Component.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.Component.Description"), ArchiToolkitResources.Get("Category.TigerkinSAP"), ArchiToolkitResources.Get("Subcategory.02.单元 Element")){} 

        /// <summary>
        /// Gets the unique ID for this component. Do not change this ID after release.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("c176beb4-56c3-793a-8269-e3b9593c869b");

        /// <summary>
        /// Icon for the component, either 24by24 or 48by48 as type Bitmap.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_AreaSpring.png");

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
                var param = new Param_Integer();
                param.AddNamedValue(ArchiToolkitResources.Get("TigerkinLib.Entities.mEntity.mDefine.mElement.General.tgkAreaAttri_Spring.SpringType.TensionCompression"), (int)tgkAreaAttri_Spring.SpringType.TensionCompression);
                param.AddNamedValue(ArchiToolkitResources.Get("TigerkinLib.Entities.mEntity.mDefine.mElement.General.tgkAreaAttri_Spring.SpringType.Compression"), (int)tgkAreaAttri_Spring.SpringType.Compression);
                param.AddNamedValue(ArchiToolkitResources.Get("TigerkinLib.Entities.mEntity.mDefine.mElement.General.tgkAreaAttri_Spring.SpringType.Tension"), (int)tgkAreaAttri_Spring.SpringType.Tension);
                pManager.AddParameter(param, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.type.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.type.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.type.Description"), GH_ParamAccess.item);
            }

            {
                var param = new Param_Number();
                pManager.AddParameter(param, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.striffness.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.striffness.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.striffness.Description"), GH_ParamAccess.item);
            }

            {
                var param = new Param_Integer();
                param.AddNamedValue(ArchiToolkitResources.Get("TigerkinLib.Entities.mEntity.mDefine.mElement.General.tgkAreaAttri_Spring.FaceType.Bottom"), (int)tgkAreaAttri_Spring.FaceType.Bottom);
                param.AddNamedValue(ArchiToolkitResources.Get("TigerkinLib.Entities.mEntity.mDefine.mElement.General.tgkAreaAttri_Spring.FaceType.Top"), (int)tgkAreaAttri_Spring.FaceType.Top);
                pManager.AddParameter(param, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.face.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.face.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.face.Description"), GH_ParamAccess.item);
            }

            {
                var param = new Param_Boolean();
                param.SetPersistentData(true);
                pManager.AddParameter(param, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.outward.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.outward.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.outward.Description"), GH_ParamAccess.item);
            }

            {
                var param = new Param_Boolean();
                param.SetPersistentData(true);
                pManager.AddParameter(param, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.replace.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.replace.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.replace.Description"), GH_ParamAccess.item);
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
                pManager.AddParameter(param, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.result.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.result.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_AreaSpring.result.Description"), GH_ParamAccess.item);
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
            var type = (tgkAreaAttri_Spring.SpringType)ActiveObjectHelper.GetDataItem<tgkAreaAttri_Spring.SpringType>(DA, 0);
            var striffness = (double)ActiveObjectHelper.GetDataItem<double>(DA, 1);
            var face = (tgkAreaAttri_Spring.FaceType)ActiveObjectHelper.GetDataItem<tgkAreaAttri_Spring.FaceType>(DA, 2);
            var outward = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 3);
            var replace = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 4);

            var result = Comp_04_Attribute.AreaSpring(type, striffness, face, outward, replace);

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
