/*
 * Gathers eleven wind-load settings from the component's inputs and hands them to
 * Comp_01_Load.GenLoadPatternAttri, which builds the load-pattern attribute object sent to the
 * single output. RegisterInputParams fixes the order, type and default of each input, and
 * SolveInstance reads them back by the same zero-based positions, so the two must stay aligned.
 * Choice inputs are integers with named values, and SolveInstance requests them as the matching
 * IxvirenLib types. No state is kept between solutions, and saving and loading only defer to the
 * base component.
 */
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;

using System;
using System.Drawing;
using ArchiToolkit.Grasshopper;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// Sealed Grasshopper component whose display text and icon are looked up in
    /// ArchiToolkitResources by key rather than written inline.
    /// </summary>
    public sealed class Component_GenLoadPatternAttri: GH_Component
    {
        /// <summary>
        /// The five lookups supply, in order, the name, nickname, description, category and
        /// subcategory that the GH_Component base constructor expects.
        /// </summary>
        public Component_GenLoadPatternAttri() : base(ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.Component.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.Component.Nickname"),
                ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.Component.Description"), ArchiToolkitResources.Get("Category.IxvirenSAP"), ArchiToolkitResources.Get("Subcategory.03.荷载 Load"))
        {
        }

        /// <summary>
        /// Grasshopper identifies the component by this GUID in saved definitions, so it must stay
        /// fixed and unique; a new value would leave existing files unable to find this component.
        /// </summary>
        public override Guid ComponentGuid => new Guid("39d67dbb-a8f8-4f50-8942-e267fb6f281b");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.png");

        public override GH_Exposure Exposure => GH_Exposure.primary;

        /// <summary>
        /// Registration order sets each input's index: exposure source 0, direction angle 1, shape
        /// factor 2, building width 3, basic wind pressure 4, terrain roughness 5, height-factor
        /// method 6, period method 7, user period 8, damping ratio 9, user-exposure flag 10.
        /// Inserting or moving an input here shifts every later index read in SolveInstance.
        /// </summary>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            Param_Integer para_exposureFrom = new Param_Integer();
            // Persistent data gives the input a starting value, so the component can solve before
            // anything is wired in; the value comes from Comp_01_Load.t1.
            para_exposureFrom.SetPersistentData(Comp_01_Load.t1);
            // Named values let the user pick a labelled option while the input still carries the
            // integer, here 1 or 2, which SolveInstance requests as ExposureFromType.
            para_exposureFrom.AddNamedValue(ArchiToolkitResources.Get("IxvirenLib.Models.Structure.Define.Load.tgkLoadPatternAttribute.ExposureFromType.RigidDiaphragms"), 1);//刚性楼板
            para_exposureFrom.AddNamedValue(ArchiToolkitResources.Get("IxvirenLib.Models.Structure.Define.Load.tgkLoadPatternAttribute.ExposureFromType.AreaObject"), 2);
            pManager.AddParameter(para_exposureFrom, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.exposureFrom.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.exposureFrom.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.exposureFrom.Description"), GH_ParamAccess.item);

            Param_Number para_dirAngle = new Param_Number();
            // Optional stops Grasshopper from reporting this input as missing when it holds no
            // data.
            para_dirAngle.Optional = true;
            para_dirAngle.SetPersistentData(Comp_01_Load.dr);
            pManager.AddParameter(para_dirAngle, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.dirAngle.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.dirAngle.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.dirAngle.Description"), GH_ParamAccess.item);

            Param_Number para_us = new Param_Number();
            para_us.Optional = true;
            para_us.SetPersistentData(Comp_01_Load.uss);
            pManager.AddParameter(para_us, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.us.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.us.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.us.Description"), GH_ParamAccess.item);

            Param_Number para_buildingWidth = new Param_Number();
            para_buildingWidth.SetPersistentData(Comp_01_Load.bw);
            pManager.AddParameter(para_buildingWidth, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.buildingWidth.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.buildingWidth.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.buildingWidth.Description"), GH_ParamAccess.item);

            Param_Number para_wzero = new Param_Number();
            para_wzero.SetPersistentData(Comp_01_Load.z0);
            pManager.AddParameter(para_wzero, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.wzero.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.wzero.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.wzero.Description"), GH_ParamAccess.item);

            Param_Integer para_RtTpye = new Param_Integer();
            para_RtTpye.SetPersistentData(Comp_01_Load.t2);
            // Terrain roughness offers four classes numbered 1 to 4, starting from 1 rather than
            // 0, and is requested later as RtTpye.
            para_RtTpye.AddNamedValue(ArchiToolkitResources.Get("IxvirenLib.Models.Structure.Define.Load.tgkLoadPatternAttribute.RtTpye.A"), 1);//"A类"
            para_RtTpye.AddNamedValue(ArchiToolkitResources.Get("IxvirenLib.Models.Structure.Define.Load.tgkLoadPatternAttribute.RtTpye.B"), 2);
            para_RtTpye.AddNamedValue(ArchiToolkitResources.Get("IxvirenLib.Models.Structure.Define.Load.tgkLoadPatternAttribute.RtTpye.C"), 3);
            para_RtTpye.AddNamedValue(ArchiToolkitResources.Get("IxvirenLib.Models.Structure.Define.Load.tgkLoadPatternAttribute.RtTpye.D"), 4);
            pManager.AddParameter(para_RtTpye, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.rt.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.rt.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.rt.Description"), GH_ParamAccess.item);

            Param_Integer para_phiZOpt = new Param_Integer();
            para_phiZOpt.SetPersistentData(Comp_01_Load.t3);
            // This choice and the period method below number their options from 0, unlike the
            // exposure and roughness inputs, which start at 1.
            para_phiZOpt.AddNamedValue(ArchiToolkitResources.Get("IxvirenLib.Models.Structure.Define.Load.tgkLoadPatternAttribute.PhiZOptTpye.ModaAnalysis"),0);
            para_phiZOpt.AddNamedValue(ArchiToolkitResources.Get("IxvirenLib.Models.Structure.Define.Load.tgkLoadPatternAttribute.PhiZOptTpye.ZHRatio"), 1);
            pManager.AddParameter(para_phiZOpt, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.phiZOpt.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.phiZOpt.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.phiZOpt.Description"), GH_ParamAccess.item);

            Param_Integer para_t1Opt = new Param_Integer();
            para_t1Opt.SetPersistentData(Comp_01_Load.t4);
            para_t1Opt.AddNamedValue(ArchiToolkitResources.Get("IxvirenLib.Models.Structure.Define.Load.tgkLoadPatternAttribute.T1OptTpye.ModaAnalysis"), 0);
            para_t1Opt.AddNamedValue(ArchiToolkitResources.Get("IxvirenLib.Models.Structure.Define.Load.tgkLoadPatternAttribute.T1OptTpye.UserDefine"), 1);
            pManager.AddParameter(para_t1Opt, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.t1Opt.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.t1Opt.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.t1Opt.Description"), GH_ParamAccess.item);

            Param_Number para_userT = new Param_Number();
            // Like the direction angle and shape factor, the user period may be left empty; it is
            // passed on whichever period method is chosen at index 7.
            para_userT.Optional = true;
            para_userT.SetPersistentData(Comp_01_Load.uss);
            pManager.AddParameter(para_userT, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.userT.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.userT.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.userT.Description"), GH_ParamAccess.item);

            Param_Number para_dampRatio = new Param_Number();
            para_dampRatio.SetPersistentData(Comp_01_Load.damp);
            pManager.AddParameter(para_dampRatio,ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.dampRatio.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.dampRatio.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.dampRatio.Description"), GH_ParamAccess.item);
            
            Param_Boolean para_userExposure = new Param_Boolean();
            // The user-exposure flag starts as false unless the user sets it.
            para_userExposure.SetPersistentData(false);
            pManager.AddParameter(para_userExposure, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.userExposure.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.userExposure.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.userExposure.Description"), GH_ParamAccess.item);
        }
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            Param_GenericObject para_result = new Param_GenericObject();
            pManager.AddParameter(para_result, ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.result.Name"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.result.Nickname"), ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_GenLoadPatternAttri.result.Description"), GH_ParamAccess.item);
        }

        /// <summary>
        /// Runs once per solution: each input is read by its registration index and typed to what
        /// GenLoadPatternAttri takes, the values are passed in the same order as the inputs, and
        /// the single result goes to output 0. No range or consistency checks are made here.
        /// </summary>
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Integer index 0 is requested as ExposureFromType, so the named values 1 and 2
            // registered above are what reach that type.
            var exposureFromType = ActiveObjectHelper.GetDataItem<TigerKinLib.Models.Structure.Define.Load.tgkLoadPatternAttribute.ExposureFromType>(DA, 0);
            var dirAngle= ActiveObjectHelper.GetDataItem<double>(DA, 1);
            var us = ActiveObjectHelper.GetDataItem<double>(DA, 2);
            var buildingWidth= ActiveObjectHelper.GetDataItem<double>(DA, 3);
            var wzero = ActiveObjectHelper.GetDataItem<double>(DA, 4);
            var rt= ActiveObjectHelper.GetDataItem<TigerKinLib.Models.Structure.Define.Load.tgkLoadPatternAttribute.RtTpye>(DA, 5);
            var phiZOpt = ActiveObjectHelper.GetDataItem<TigerKinLib.Models.Structure.Define.Load.tgkLoadPatternAttribute.PhiZOptTpye>(DA, 6);
            var t1Opt = ActiveObjectHelper.GetDataItem<TigerKinLib.Models.Structure.Define.Load.tgkLoadPatternAttribute.T1OptTpye>(DA, 7);
            var userT= ActiveObjectHelper.GetDataItem<double>(DA, 8);
            var dampRatio = ActiveObjectHelper.GetDataItem<double>(DA, 9);
            var userExposure = ActiveObjectHelper.GetDataItem<bool>(DA, 10);
            // Argument order mirrors input order; swapping two double arguments, such as
            // buildingWidth and wzero, would still compile but would silently exchange their
            // meanings.
            var result = Comp_01_Load.GenLoadPatternAttri(
                exposureFromType,dirAngle, us, buildingWidth,wzero,rt,phiZOpt,t1Opt,userT,dampRatio,userExposure);
            ActiveObjectHelper.SetDataItem(DA, 0, result);
        }

        /// <summary>
        /// Reading defers wholly to the base class, which restores the parameters' persistent
        /// values; the component has no fields of its own to load.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader)
        {
            return base.Read(reader);
        }

        /// <summary>
        /// Writing likewise adds nothing beyond what the base component saves, so Read and Write
        /// stay symmetric.
        /// </summary>
        public override bool Write(GH_IO.Serialization.GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }
}
