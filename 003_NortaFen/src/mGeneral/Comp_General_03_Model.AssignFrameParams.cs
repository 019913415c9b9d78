/*
 * Builds a FrameObject_Param from four optional inputs and fills in a fallback value for any input
 * that is not valid. Storey, element type, beam analysis type and hinge attributes are each copied
 * in or defaulted independently. The assembled parameters are then brought in line with the frame
 * geometry through UpdateForFramegeomUpdate.
 */
namespace NortaFen.mGeneral
{
    using ArchiToolkit.Grasshopper;
    using ArchiToolkit.Grasshopper.Generated;
    using Grasshopper.Kernel;
    using NortaFen.Entities;
    using TigerKinLib.CSIGHComp.Wrapper.ObjectModel.YJK;
    using TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special;
    using mMidasType = TigerKinLib.StructureEntities.tgkFrameObject_Base.mMidasType;
    using OSBeamType = TigerKinLib.StructureEntities.tgkFrameObject_Base.OSBeamType;

    public static partial class Comp_General_03_Model
    {
        /// <summary>
        /// The YieldStrings lists limit the choices to BEAM or TRUSS for midasType and to three
        /// OpenSees-style beam types for analyzeType.
        /// </summary>
        [ArchiComponent(Id = "Component_AssignFrameParams", Guid = "8eb4827e-ee30-45e4-87e2-e1c22da9afc2", Exposure = GH_Exposure.secondary, Subcategory = "02.单元 Element")]
        [Input(Name = "stdflr", Nickname = "stdflr", Description = "stdflr", ParamAccess = GH_ParamAccess.item, Optional = true, DataType = typeof(tgkStdFlr))]
        [Input(Name = "midasType", Nickname = "midasType", Description = "midasType", ParamAccess = GH_ParamAccess.item, Optional = true, YieldEnum = typeof(mMidasType), YieldStrings = new[] { nameof(mMidasType.BEAM), nameof(mMidasType.TRUSS) })]
        [Input(Name = "analyzeType", Nickname = "analyzeType", Description = "analyzeType", ParamAccess = GH_ParamAccess.item, Optional = true, YieldEnum = typeof(OSBeamType), YieldStrings = new[] { nameof(OSBeamType.elasticBeamColumn), nameof(OSBeamType.nonlinearBeamColumn), nameof(OSBeamType.beamWithHinges) })]
        [Input(Name = "hingeatt", Nickname = "hingeatt", Description = "hingeatt", ParamAccess = GH_ParamAccess.item, Optional = true, DataType = typeof(Attribute_Hinges))]
        [Output(Name = "frameparams", Nickname = "frameparams", Description = "frameparams", ParamAccess = GH_ParamAccess.item, DataType = typeof(FrameObject_Param))]
        public static void AssignFrameParams(Io<tgkStdFlr> stdflr, Io<mMidasType> midasType, Io<OSBeamType> analyzeType, Io<Attribute_Hinges> hingeatt, out FrameObject_Param frameparams)
        {
            frameparams = new FrameObject_Param();

            // A missing or invalid midasType falls back to BEAM.
            if(!midasType.IsValid)
                frameparams.mMidasType = TigerKinLib.StructureEntities.tgkFrameObject_Base.mMidasType.BEAM;
            else
                frameparams.mMidasType = midasType.Item;

            // A missing or invalid analyzeType falls back to nonlinearBeamColumn, not
            // elasticBeamColumn.
            if(!analyzeType.IsValid)
                frameparams.OSBeamType = TigerKinLib.StructureEntities.tgkFrameObject_Base.OSBeamType.nonlinearBeamColumn;
            else
                frameparams.OSBeamType = analyzeType.Item;

            // The storey is the only field left null when its input is absent.
            frameparams.storyStd = stdflr.IsValid ? stdflr.Item : null;

            // A fresh Attribute_Hinges is used when no hinge input is valid, so hinge is never
            // null here.
            frameparams.hinge = hingeatt.IsValid ? hingeatt.Item : new Attribute_Hinges();

            // This runs last, after every field above has been assigned.
            frameparams.UpdateForFramegeomUpdate(); // hinge支持多塑性铰，.UpdateFramegeom() 不支持
        }
    }
}
