/*
 * Hands back the cross-section mesh that a frame member already holds, with no computation of its
 * own.
 */
namespace NortaFen.mGeneral
{
    using ArchiToolkit.Grasshopper.Generated;
    using Grasshopper.Kernel;

    public static partial class Comp_General_03_Model
    {
        [ArchiComponent(Id = "Component_FrameSectionMesh", Guid = "8eb4827e-ee30-35e4-87e2-e1c22da9afc2", Exposure = GH_Exposure.quarternary, Subcategory = "02.单元 Element")]
        [Input(Name = "frame", Nickname = "frame", Description = "frame", ParamAccess = GH_ParamAccess.item, DataType = typeof(TigerKinLib.mGrasshopper.tgkFrameObject))]
        [Output(Name = "result", Nickname = "result", Description = "result", ParamAccess = GH_ParamAccess.item, DataType = typeof(Rhino.Geometry.Mesh))]
        public static Rhino.Geometry.Mesh FrameSectionMesh(TigerKinLib.mGrasshopper.tgkFrameObject frame)
        {
            // The frame is used without a null check, so a null input throws here rather than
            // giving an empty mesh.
            return frame.SectionMesh;
        }
    }
}
