/*
 * The frame-element settings that GenFrameObj reads (in Rhino they are set in the component's WPF
 * dialog, which is not built here): whether the frame's extruded preview is drawn, and the detailed
 * end releases, one text per end as tgkFrameObject.GetSpringFromShapeVal reads it (six entries for
 * U1, U2, U3, R1, R2, R3: 1 released, 0 fixed, a released one optionally with ":" and a spring
 * stiffness).
 */
namespace NortaFen.WPF
{
    public class Comp_Frameobj_ViewModel
    {
        public bool DrawExtrude { get; set; } = true;
        public string StartReleaseInfo { get; set; } = "0,0,0,0,0,0";
        public string EndReleaseInfo { get; set; } = "0,0,0,0,0,0";
    }
}
