using System;
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Threading.Tasks;
using Rhino.Geometry;
using TigerKinLib.MIDAS;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.Component.mMidas
{
    /// <summary>
    /// Grasshopper component that reads the model from MIDAS.
    /// </summary>
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed partial class Component_MidasGetModel: GH_TaskCapableComponent<Component_MidasGetModel.TaskResult>
    {
        /// <summary>
        /// Initializes a new instance of the Component_MidasGetModel class.
        /// </summary>
        public Component_MidasGetModel()
            : base(name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.Component.Name"),
                   nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.Component.Nickname"),
                   description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.Component.Description"),
                   category: ArchiToolkitResources.Get("Category.IxvirenMIDAS"),
                   subCategory: ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        /// <summary>
        /// Gets the Component GUID.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid
        {
            get { return new Guid("e1bef536-3ca8-4208-b44f-4536707abc70"); }
        }

        /// <summary>
        /// Gets the Component GDI+ icon.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon
        {
            get { return ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mMidas.Component_MidasGetModel.png"); }
        }

        /// <summary>
        /// Gets the Component Exposure level.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override GH_Exposure Exposure
        {
            get { return GH_Exposure.secondary; }
        }

        /// <summary>
        /// Registers all the input parameters for this component.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_Component.GH_InputParamManager pManager)
        {
            var param_runit = new Param_Boolean();
            param_runit.SetPersistentData(Comp_05_Model.runit);
            pManager.AddParameter(param: param_runit,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.runit.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.runit.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.runit.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.item);
            var param_key = new Param_GenericObject();
            pManager.AddParameter(param: param_key,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.key.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.key.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.key.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.item);
        }

        /// <summary>
        /// Registers all the output parameters for this component.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_Component.GH_OutputParamManager pManager)
        {
            var param_key = new Param_GenericObject();
            pManager.AddParameter(param: param_key,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.key.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.key.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.key.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.item);
            var param_node_tags = new Param_Integer();
            pManager.AddParameter(param: param_node_tags,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.node_tags.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.node_tags.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.node_tags.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.list);
            var param_points = new Param_Point();
            pManager.AddParameter(param: param_points,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.points.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.points.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.points.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.list);
            var param_beam_tags = new Param_Integer();
            pManager.AddParameter(param: param_beam_tags,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.beam_tags.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.beam_tags.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.beam_tags.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.list);
            var param_beam_secid = new Param_Integer();
            pManager.AddParameter(param: param_beam_secid,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.beam_secid.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.beam_secid.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.beam_secid.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.list);
            var param_beam_matid = new Param_Integer();
            pManager.AddParameter(param: param_beam_matid,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.beam_matid.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.beam_matid.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.beam_matid.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.list);
            var param_beam_cvs = new Param_Curve();
            pManager.AddParameter(param: param_beam_cvs,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.beam_cvs.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.beam_cvs.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.beam_cvs.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.list);
            var param_truss_tags = new Param_Integer();
            pManager.AddParameter(param: param_truss_tags,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.truss_tags.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.truss_tags.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.truss_tags.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.list);
            var param_truss_secid = new Param_Integer();
            pManager.AddParameter(param: param_truss_secid,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.truss_secid.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.truss_secid.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.truss_secid.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.list);
            var param_truss_matid = new Param_Integer();
            pManager.AddParameter(param: param_truss_matid,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.truss_matid.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.truss_matid.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.truss_matid.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.list);
            var param_truss_cvs = new Param_Curve();
            pManager.AddParameter(param: param_truss_cvs,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.truss_cvs.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.truss_cvs.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.truss_cvs.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.list);
            var param_area_tags = new Param_Integer();
            pManager.AddParameter(param: param_area_tags,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.area_tags.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.area_tags.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.area_tags.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.list);
            var param_area_secid = new Param_Integer();
            pManager.AddParameter(param: param_area_secid,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.area_secid.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.area_secid.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.area_secid.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.list);
            var param_area_matid = new Param_Integer();
            pManager.AddParameter(param: param_area_matid,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.area_matid.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.area_matid.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.area_matid.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.list);
            var param_mshs = new Param_Mesh();
            pManager.AddParameter(param: param_mshs,
                                  name: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.mshs.Name"),
                                  nickname: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.mshs.Nickname"),
                                  description: ArchiToolkitResources.Get("NortaFen.Component.mMidas.Component_MidasGetModel.mshs.Description"),
                                  Grasshopper.Kernel.GH_ParamAccess.list);
        }

        /// <summary>
        /// This is the method that actually does the work.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            TaskResult results;
            if (InPreSolve)
            {
                bool runit = ActiveObjectHelper.GetDataItem<bool>(DA, 0);
                TigerKinLib.MIDAS.API.MRequest key = ActiveObjectHelper.GetDataItem<TigerKinLib.MIDAS.API.MRequest>(DA, 1);
                TaskList.Add(Compute(runit, key));
                return;
            }
            if (!GetSolveResults(DA, out results))
            {
                bool runit = ActiveObjectHelper.GetDataItem<bool>(DA, 0);
                TigerKinLib.MIDAS.API.MRequest key = ActiveObjectHelper.GetDataItem<TigerKinLib.MIDAS.API.MRequest>(DA, 1);
                Task<TaskResult> task = Compute(runit, key);
                results = task.Result;
            }
            ActiveObjectHelper.SetDataItem(DA, 0, results.key);
            ActiveObjectHelper.SetDataList(DA, 1, results.node_tags);
            ActiveObjectHelper.SetDataList(DA, 2, results.points);
            ActiveObjectHelper.SetDataList(DA, 3, results.beam_tags);
            ActiveObjectHelper.SetDataList(DA, 4, results.beam_secid);
            ActiveObjectHelper.SetDataList(DA, 5, results.beam_matid);
            ActiveObjectHelper.SetDataList(DA, 6, results.beam_cvs);
            ActiveObjectHelper.SetDataList(DA, 7, results.truss_tags);
            ActiveObjectHelper.SetDataList(DA, 8, results.truss_secid);
            ActiveObjectHelper.SetDataList(DA, 9, results.truss_matid);
            ActiveObjectHelper.SetDataList(DA, 10, results.truss_cvs);
            ActiveObjectHelper.SetDataList(DA, 11, results.area_tags);
            ActiveObjectHelper.SetDataList(DA, 12, results.area_secid);
            ActiveObjectHelper.SetDataList(DA, 13, results.area_matid);
            ActiveObjectHelper.SetDataList(DA, 14, results.mshs);
        }

        /// <summary>
        /// This method reads the component data.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Read(GH_IO.Serialization.GH_IReader reader)
        {
            return base.Read(reader);
        }

        /// <summary>
        /// This method writes the component data.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Write(GH_IO.Serialization.GH_IWriter writer)
        {
            return base.Write(writer);
        }

        /// <summary>
        /// This is the method that actually does the work in an async operation.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        private Task<TaskResult> Compute(bool runit, TigerKinLib.MIDAS.API.MRequest key)
        {
            return Task.Run(async () =>
            {
                await Comp_05_Model.MidasGetModel(runit: runit, key: ref key, node_tags: out var node_tags, points: out var points, beam_tags: out var beam_tags, beam_secid: out var beam_secid, beam_matid: out var beam_matid, beam_cvs: out var beam_cvs, truss_tags: out var truss_tags, truss_secid: out var truss_secid, truss_matid: out var truss_matid, truss_cvs: out var truss_cvs, area_tags: out var area_tags, area_secid: out var area_secid, area_matid: out var area_matid, mshs: out var mshs);
                return new TaskResult(key: key, node_tags: node_tags, points: points, beam_tags: beam_tags, beam_secid: beam_secid, beam_matid: beam_matid, beam_cvs: beam_cvs, truss_tags: truss_tags, truss_secid: truss_secid, truss_matid: truss_matid, truss_cvs: truss_cvs, area_tags: area_tags, area_secid: area_secid, area_matid: area_matid, mshs: mshs);
            }, CancelToken);
        }

        /// <summary>
        /// Holds Component_MidasGetModel.Solve_ results.
        /// </summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public readonly record struct TaskResult(TigerKinLib.MIDAS.API.MRequest key, System.Collections.Generic.List<int> node_tags, System.Collections.Generic.List<Rhino.Geometry.Point3d> points, System.Collections.Generic.List<int> beam_tags, System.Collections.Generic.List<int> beam_secid, System.Collections.Generic.List<int> beam_matid, System.Collections.Generic.List<Rhino.Geometry.Curve> beam_cvs, System.Collections.Generic.List<int> truss_tags, System.Collections.Generic.List<int> truss_secid, System.Collections.Generic.List<int> truss_matid, System.Collections.Generic.List<Rhino.Geometry.Curve> truss_cvs, System.Collections.Generic.List<int> area_tags, System.Collections.Generic.List<int> area_secid, System.Collections.Generic.List<int> area_matid, System.Collections.Generic.List<Rhino.Geometry.Mesh> mshs);
    }
}
