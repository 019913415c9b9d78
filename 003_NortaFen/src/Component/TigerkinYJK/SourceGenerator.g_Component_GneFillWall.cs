/*
 * The generated half of Component_GneFillWall: an infill wall of the given section on a standard
 * floor from a start to an end point (Comp_03_Model.GneFillWall).
 */
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Drawing;
using GH_IO.Serialization;
using Grasshopper.Kernel.Parameters;
using TigerKinLib.YJK.Entity;

namespace NortaFen.Component.TigerkinYJK
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed partial class Component_GneFillWall : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.TigerkinYJK.Component_GneFillWall";

        public Component_GneFillWall()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.TigerkinYJK"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }

        /// <summary>Fixed, so that saved definitions find this component again.</summary>
        public override System.Guid ComponentGuid => new System.Guid("6b0d2f0e-5f7e-4c1a-9a53-0e3f1c6a2b11");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        public override GH_Exposure Exposure => GH_Exposure.primary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var secParam = new Param_GenericObject();
            pManager.AddParameter(secParam, ArchiToolkitResources.Get(ResourceKey + ".sec.Name"), ArchiToolkitResources.Get(ResourceKey + ".sec.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".sec.Description"), GH_ParamAccess.item);
            var stdFlrIDParam = new Param_Integer();
            pManager.AddParameter(stdFlrIDParam, ArchiToolkitResources.Get(ResourceKey + ".stdFlrID.Name"), ArchiToolkitResources.Get(ResourceKey + ".stdFlrID.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".stdFlrID.Description"), GH_ParamAccess.item);
            var startPointParam = new Param_Point();
            pManager.AddParameter(startPointParam, ArchiToolkitResources.Get(ResourceKey + ".startPoint.Name"), ArchiToolkitResources.Get(ResourceKey + ".startPoint.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".startPoint.Description"), GH_ParamAccess.item);
            var endPointParam = new Param_Point();
            pManager.AddParameter(endPointParam, ArchiToolkitResources.Get(ResourceKey + ".endPoint.Name"), ArchiToolkitResources.Get(ResourceKey + ".endPoint.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".endPoint.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var resultParam = new Param_GenericObject();
            pManager.AddParameter(resultParam, ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var sec = (tgkFillWallSection)ActiveObjectHelper.GetDataItem<tgkFillWallSection>(DA, 0);
            var stdFlrID = (int)ActiveObjectHelper.GetDataItem<int>(DA, 1);
            var startPoint = (Rhino.Geometry.Point3d)ActiveObjectHelper.GetDataItem<Rhino.Geometry.Point3d>(DA, 2);
            var endPoint = (Rhino.Geometry.Point3d)ActiveObjectHelper.GetDataItem<Rhino.Geometry.Point3d>(DA, 3);
            tgkFillWallObject result = Comp_03_Model.GneFillWall(sec, stdFlrID, startPoint, endPoint);
            ActiveObjectHelper.SetDataItem<tgkFillWallObject>(DA, 0, result);
        }

        public override bool Read(GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IWriter writer) => base.Write(writer);
    }
}
