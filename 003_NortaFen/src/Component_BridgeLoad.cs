/*
 * Builds rhythmic crowd loads for comfort checks by passing seven scalar inputs straight to
 * TigerkinForGH_Load.BridgeLoad and publishing its seven results. The inputs are two frequencies,
 * an area, a damping value, an activity type, a time step and a time span. Every input has a
 * default taken from a TigerkinForGH_Load field, so the component can solve with nothing wired in.
 * The first three outputs are flat lists and the last four are data trees, in two times/values
 * pairs, the second marked with the same L suffix as the fL input. SolveInstance reads and writes
 * purely by index, so it depends on the order of the Add calls in both Register methods.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using System.Collections.Generic;
using TigerKinLib.StructureAnalyze.SlabComfort.models;
using TigerKinLib.StructureAnalyze.SlabComfort.Service;

namespace NortaFen
{
    [ArchiGenerator]
    public sealed partial class Component_BridgeLoad : TigerkinBaseComp
    {
        /// <summary>
        /// Derives from TigerkinBaseComp rather than GH_Component directly, and the constructor
        /// only forwards resource-keyed names and the Load subcategory.
        /// </summary>
        public Component_BridgeLoad():
            base
            (
                name: ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.Component.Name"),
                nickname: ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.Component.Nickname"),
                description: ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.Component.Description"),
                category: ArchiToolkitResources.Get("Category.Tigerkin"),
                subCategory: ArchiToolkitResources.Get("Subcategory.03.荷载 Load")
            )
        {
        }

        [ArchiGenerator]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // Both f and fL default to the same TigerkinForGH_Load.freq, so unless one is wired,
            // the two load sets are built from equal frequencies.
            pManager.AddNumberParameter(ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.f.Name"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.f.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.f.Description"), GH_ParamAccess.item, IxvirenForGH_Load.freq);
            pManager.AddNumberParameter(ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.fL.Name"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.fL.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.fL.Description"), GH_ParamAccess.item, IxvirenForGH_Load.freq);
            pManager.AddNumberParameter(ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad._area.Name"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad._area.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad._area.Description"), GH_ParamAccess.item,IxvirenForGH_Load.marea);
            pManager.AddNumberParameter(ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad._damping.Name"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad._damping.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad._damping.Description"), GH_ParamAccess.item,IxvirenForGH_Load._damp);
            // The named values are attached to the integer parameter just created. The
            // default TigerkinForGH_Load.mtype is read back as ComfortHelper.rhythmicType at index
            // 4.
            var parameter = (Param_Integer)pManager[pManager.AddIntegerParameter(ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.type.Name"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.type.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.type.Description"), GH_ParamAccess.item, (int)IxvirenForGH_Load.mtype)];
            {
                // Each menu entry stores the enum's integer value through the cast, so the order
                // of these four lines does not matter, but the enum's values do.
                parameter.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.StructureAnalyze.SlabComfort.Service.ComfortHelper.rhythmicType.跳舞"), (int)ComfortHelper.rhythmicType.跳舞);
                parameter.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.StructureAnalyze.SlabComfort.Service.ComfortHelper.rhythmicType.看台活动"), (int)ComfortHelper.rhythmicType.看台活动);
                parameter.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.StructureAnalyze.SlabComfort.Service.ComfortHelper.rhythmicType.看台活动无固定位"), (int)ComfortHelper.rhythmicType.看台活动无固定位);
                parameter.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.StructureAnalyze.SlabComfort.Service.ComfortHelper.rhythmicType.健身操"), (int)ComfortHelper.rhythmicType.健身操);
            }
            // deltaT and timeSpan become the sixth and seventh arguments of BridgeLoad. This
            // method applies no range check, so zero or negative entries reach it unchanged.
            pManager.AddNumberParameter(ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.deltaT.Name"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.deltaT.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.deltaT.Description"), GH_ParamAccess.item,IxvirenForGH_Load.deltat);
            pManager.AddNumberParameter(ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.timeSpan.Name"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.timeSpan.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.timeSpan.Description"), GH_ParamAccess.item,IxvirenForGH_Load.tspan);
        }

        [ArchiGenerator]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // List access means each solve writes one flat list per frequency output, taken as-is
            // from BridgeLoad.
            pManager.AddNumberParameter(ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.fqe1.Name"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.fqe1.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.fqe1.Description"), GH_ParamAccess.list);
            pManager.AddNumberParameter(ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.fqe2.Name"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.fqe2.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.fqe2.Description"), GH_ParamAccess.list);
            pManager.AddNumberParameter(ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.fqeL.Name"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.fqeL.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.fqeL.Description"), GH_ParamAccess.list);
            // The time-history outputs use tree access because BridgeLoad returns GH_Structure
            // objects, and these are published with whatever branch paths it built.
            pManager.AddNumberParameter(ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.times.Name"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.times.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.times.Description"), GH_ParamAccess.tree);
            pManager.AddNumberParameter(ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.values.Name"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.values.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.values.Description"), GH_ParamAccess.tree);
            pManager.AddNumberParameter(ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.timesL.Name"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.timesL.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.timesL.Description"), GH_ParamAccess.tree);
            pManager.AddNumberParameter(ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.valuesL.Name"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.valuesL.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_BridgeLoad.valuesL.Description"), GH_ParamAccess.tree);
        }

        [ArchiGenerator]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Indices 0 to 6 follow registration order: f, fL, area, damping, type, deltaT,
            // timeSpan. Reordering the inputs without updating these reads would silently swap
            // values.
            var t1 = ActiveObjectHelper.GetDataItem<double>(DA, 0);
            var t2 = ActiveObjectHelper.GetDataItem<double>(DA, 1);
            var t3 = ActiveObjectHelper.GetDataItem<double>(DA, 2);
            var t4 = ActiveObjectHelper.GetDataItem<double>(DA, 3);
            // The integer from the type menu is requested as the enum, so the helper converts the
            // stored named value back to its rhythmicType member.
            var t5 = ActiveObjectHelper.GetDataItem<ComfortHelper.rhythmicType>(DA, 4);
            var t6 = ActiveObjectHelper.GetDataItem<double>(DA, 5);
            var t7 = ActiveObjectHelper.GetDataItem<double>(DA, 6);
            // These are left unassigned because BridgeLoad returns them all through out parameters
            // and must assign each one.
            List<double> t8;
            List<double> t9;
            List<double> t10;
            GH_Structure<GH_Number> t11;
            GH_Structure<GH_Number> t12;
            GH_Structure<GH_Number> t13;
            GH_Structure<GH_Number> t14;
            // The single call does all the computation. Its argument order matches the input
            // indices above, and its out order matches the output indices below.
            IxvirenForGH_Load.BridgeLoad(t1, t2, t3, t4, t5, t6, t7, out t8, out t9, out t10, out t11, out t12, out t13, out t14);
            // Outputs 0 to 2 are the list outputs registered first, so their indices must stay in
            // step with RegisterOutputParams.
            ActiveObjectHelper.SetDataList<double>(DA, 0, t8);
            ActiveObjectHelper.SetDataList<double>(DA, 1, t9);
            ActiveObjectHelper.SetDataList<double>(DA, 2, t10);
            // Outputs 3 to 6 are trees, in the pairs times/values and timesL/valuesL, matching the
            // order they were registered in.
            ActiveObjectHelper.SetDataTree(DA, 3, t11);
            ActiveObjectHelper.SetDataTree(DA, 4, t12);
            ActiveObjectHelper.SetDataTree(DA, 5, t13);
            ActiveObjectHelper.SetDataTree(DA, 6, t14);
        }
    }
}
