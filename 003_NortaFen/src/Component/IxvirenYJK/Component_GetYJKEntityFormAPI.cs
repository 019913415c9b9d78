/*
 * Reads a single boolean run input and passes it to Comp_05_IO.GetYJKEntityFormAPI, which returns
 * seven lists through out parameters. Each list is then written to its own output slot. The output
 * indexes used in SolveInstance (0 to 6) must follow the order in which RegisterOutputParams adds
 * the outputs, so adding, removing or reordering an output means changing both methods together.
 * The run input's default comes from Comp_05_IO.runFlag, which the model-sending component also
 * uses.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using ArchiToolkit.Grasshopper;
using GH_IO.Serialization;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Rhino.Geometry;
using TigerKinLib.Entity.YJKPost;

namespace NortaFen.Component.IxvirenYJK
{
    /// <summary>
    /// Component_GetYJKEntityFormAPI 连接 YJK API 并获取构件
    /// </summary>
    public sealed class Component_GetYJKEntityFormAPI : GH_Component
    {
        /// <summary>
        /// Every localized lookup key and the icon path are built from this prefix, for example
        /// "NortaFen.Component.IxvirenYJK.Component_GetYJKEntityFormAPI.runIt.Name", so renaming
        /// the class changes every key through nameof.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.IxvirenYJK." + nameof(Component_GetYJKEntityFormAPI);
        public Component_GetYJKEntityFormAPI() :
            base(
                ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"),
                ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"),
                ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"),
                ArchiToolkitResources.Get("Category.IxvirenYJK"),
                ArchiToolkitResources.Get("Subcategory.05.分析 Analyze")
                )
        { }
        public override GH_Exposure Exposure => GH_Exposure.secondary;
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon($"NortaFen.Icons.{ResourceKey}.png");
        /// <summary>
        /// Saved Grasshopper documents find this component by this GUID, so changing it stops
        /// existing definitions from loading it.
        /// </summary>
        public override Guid ComponentGuid => Guid.Parse("bbce600c-0380-4f35-9aaf-be3b08724331");

        /// <summary>
        /// 设置输入
        /// </summary>
        /// <param name="pManager">输入参数管理器</param>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var runParam = new Param_Boolean();
            // The run input holds Comp_05_IO.runFlag as persistent data, so the component has a
            // value to solve with even when nothing is wired in.
            runParam.SetPersistentData(Comp_05_IO.runFlag);
            pManager.AddParameter(runParam,
            ArchiToolkitResources.Get($"{ResourceKey}.runIt.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.runIt.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.runIt.Description"),
            GH_ParamAccess.item);

        }

        /// <summary>
        /// 设置输出
        /// </summary>
        /// <param name="pManager">输出参数管理器</param>
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {

            // Output 0 holds joint IDs and output 1 holds joint points, and SolveInstance writes
            // to them in that order, so the two are set side by side.
            pManager.AddParameter(new Param_Integer(), ArchiToolkitResources.Get($"{ResourceKey}.jointIDs.Name"), ArchiToolkitResources.Get($"{ResourceKey}.jointIDs.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.jointIDs.Description"), GH_ParamAccess.list);
            pManager.AddParameter(new Param_Point(), ArchiToolkitResources.Get($"{ResourceKey}.joints.Name"), ArchiToolkitResources.Get($"{ResourceKey}.joints.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.joints.Description"), GH_ParamAccess.list);

            // Beams, columns, braces and walls are returned as yBeam, yColumn, yBrace and yWallCol
            // objects, so these outputs use generic parameters instead of geometry types.
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get($"{ResourceKey}.beams.Name"), ArchiToolkitResources.Get($"{ResourceKey}.beams.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.beams.Description"), GH_ParamAccess.list);
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get($"{ResourceKey}.cols.Name"), ArchiToolkitResources.Get($"{ResourceKey}.cols.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.cols.Description"), GH_ParamAccess.list);
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get($"{ResourceKey}.braces.Name"), ArchiToolkitResources.Get($"{ResourceKey}.braces.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.braces.Description"), GH_ParamAccess.list);
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get($"{ResourceKey}.walls.Name"), ArchiToolkitResources.Get($"{ResourceKey}.walls.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.walls.Description"), GH_ParamAccess.list);
            // Output 6 holds the points from the addjoint out list.
            pManager.AddParameter(new Param_Point(), ArchiToolkitResources.Get($"{ResourceKey}.addjoint.Name"), ArchiToolkitResources.Get($"{ResourceKey}.addjoint.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.addjoint.Description"), GH_ParamAccess.list);
        }

        /// <summary>
        /// 执行命令部分
        /// </summary>
        /// <param name="DA">输出参数获取</param>
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Input 0 is the only input, the run flag.
            bool runIt = ActiveObjectHelper.GetDataItem<bool>(DA, 0);

            // All seven lists come from this one call, so the outputs always describe the same
            // read.
            Comp_05_IO.GetYJKEntityFormAPI(runIt, out List<int> jointIDs, out List<Point3d> joints, out List<yBeam> beams, out List<yColumn> cols, out List<yBrace> braces, out List<yWallCol> walls, out List<Point3d> addjoint);
            ActiveObjectHelper.SetDataList(DA, 0, jointIDs);
            ActiveObjectHelper.SetDataList(DA, 1, joints);
            ActiveObjectHelper.SetDataList(DA, 2, beams);
            ActiveObjectHelper.SetDataList(DA, 3, cols);
            ActiveObjectHelper.SetDataList(DA, 4, braces);
            ActiveObjectHelper.SetDataList(DA, 5, walls);
            ActiveObjectHelper.SetDataList(DA, 6, addjoint);
        }

        /// <summary>
        /// Read and Write only call the base methods, so nothing beyond standard component state is
        /// saved with the document.
        /// </summary>
        public override bool Read(GH_IReader reader)
        {
            return base.Read(reader);
        }

        public override bool Write(GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }
}
