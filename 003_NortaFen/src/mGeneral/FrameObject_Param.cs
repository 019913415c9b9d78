/*
 * The analysis parameters of a frame element: the YJK standard floor it stands on, its MIDAS
 * element type, its OpenSees element type and its plastic hinges. AssignFrameParams fills the
 * mMidasType, OSBeamType, storyStd and hinge fields; UpdateForFramegeomUpdate then hands them on to
 * the settings that GenFrameObj reads when it builds the frame (StdFlr, MidasMethod, AnalyzeType,
 * HingeAttibute), where an unset value is null and leaves the frame's own.
 */
using TigerKinLib.CSIGHComp.Wrapper.ObjectModel.YJK;
using TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special;
using TigerKinLib.StructureEntities;

namespace NortaFen.Entities
{
    public class FrameObject_Param
    {
        public tgkFrameObject_Base.mMidasType mMidasType { get; set; }
        public tgkFrameObject_Base.OSBeamType OSBeamType { get; set; }
        public tgkStdFlr storyStd { get; set; }
        public Attribute_Hinges hinge { get; set; }

        public tgkStdFlr StdFlr { get; set; }
        public tgkFrameObject_Base.mMidasType? MidasMethod { get; set; }
        public tgkFrameObject_Base.OSBeamType? AnalyzeType { get; set; }
        public Attribute_Hinges HingeAttibute { get; set; }

        /// <summary>Hands the assigned fields on to the settings the frame is built from.</summary>
        public void UpdateForFramegeomUpdate()
        {
            StdFlr = storyStd;
            MidasMethod = mMidasType;
            AnalyzeType = OSBeamType;
            HingeAttibute = hinge;
        }
    }
}
