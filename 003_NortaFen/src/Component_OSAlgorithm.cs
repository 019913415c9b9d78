/*
 * Wraps the user's choice of solution algorithm in an analysis-algorithm object that other
 * components can use. The only input is an integer parameter whose named values map to
 * tgkAlgorithm members. SolveInstance reads that integer back as the enum and hands it to
 * Comp_Assembly.OSAlgorithm. It then writes the returned tgkAnalyzeAlgorithm to the only output,
 * and nothing is kept between solves.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Collections;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using System.Runtime.CompilerServices;
using TigerKinLib;
using TigerKinLib.mGrasshopper;

namespace NortaFen
{
    [ArchiGenerator]
    public sealed partial class Component_OSAlgorithm : GH_Component
    {
        /// <summary>
        /// Display text and placement come from resource keys rather than literals, so changing a
        /// key here also means changing the resource table.
        /// </summary>
        public Component_OSAlgorithm() :
            base(name: ArchiToolkitResources.Get("NortaFen.Component_OSAlgorithm.Component.Name"),
                nickname: ArchiToolkitResources.Get("NortaFen.Component_OSAlgorithm.Component.Nickname"),
                description: ArchiToolkitResources.Get("NortaFen.Component_OSAlgorithm.Component.Description"),
                category: ArchiToolkitResources.Get("Category.Tigerkin"),
                subCategory: ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        [ArchiGenerator]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // Named values let the user pick from a menu while the wire still carries a plain
            // integer.
            var parameter = new Param_Integer();
            // Each entry stores the enum's integer value, so SolveInstance's conversion lands on
            // the matching tgkAlgorithm member only while these casts and the enum agree.
            parameter.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkAlgorithm.Newton"), (int)tgkAlgorithm.Newton);
            parameter.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkAlgorithm.Linear"), (int)tgkAlgorithm.Linear);
            parameter.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkAlgorithm.ModifiedNewton"), (int)tgkAlgorithm.ModifiedNewton);
            parameter.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkAlgorithm.KrylovNewton"), (int)tgkAlgorithm.KrylovNewton);
            pManager.AddParameter(parameter, ArchiToolkitResources.Get("NortaFen.Component_OSAlgorithm.type.Name"), ArchiToolkitResources.Get("NortaFen.Component_OSAlgorithm.type.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OSAlgorithm.type.Description"), GH_ParamAccess.item);
        }

        [ArchiGenerator]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // The output is generic because tgkAnalyzeAlgorithm is a library type with no matching
            // built-in Grasshopper parameter.
            pManager.AddGenericParameter(ArchiToolkitResources.Get("NortaFen.Component_OSAlgorithm.result.Name"), ArchiToolkitResources.Get("NortaFen.Component_OSAlgorithm.result.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OSAlgorithm.result.Description"), GH_ParamAccess.item);
        }

        [ArchiGenerator]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Index 0 is the only input, and it is requested as tgkAlgorithm rather than int, so
            // the helper handles the conversion from the stored integer.
            var t1 = ActiveObjectHelper.GetDataItem<tgkAlgorithm>(DA, 0);
            tgkAnalyzeAlgorithm t2 = Comp_Assembly.OSAlgorithm(t1);
            ActiveObjectHelper.SetDataItem<tgkAnalyzeAlgorithm>(DA, 0, t2);
        }
    }
}
