/*
 * Draws a frame member's first local Y and Z axes as two lines starting at the point at parameter
 * 0.5 of the member's line. Each axis is unitized first, so every line is exactly size long
 * whatever the stored vector's length.
 */
namespace NortaFen.mGeneral
{
    using ArchiToolkit.Grasshopper.Generated;
    using Grasshopper.Kernel;

    public static partial class Comp_General_03_Model
    {
        [ArchiComponent(Id = "Component_ShowFrameLocalAxis", Guid = "ed7e35dc-1b01-7dac-cd6f-d4a644d4d06c", Exposure = GH_Exposure.quinary, Subcategory = "02.单元 Element")]
        [Input(Name = "frame", Nickname = "frame", Description = "frame", ParamAccess = GH_ParamAccess.item, DataMapping = GH_DataMapping.Flatten, DataType = typeof(TigerKinLib.mGrasshopper.tgkFrameObject))]
        [Output(Name = "localY", Nickname = "localY", Description = "localY", ParamAccess = GH_ParamAccess.item, DataType = typeof(Rhino.Geometry.Line))]
        [Output(Name = "localZ", Nickname = "localZ", Description = "localZ", ParamAccess = GH_ParamAccess.item, DataType = typeof(Rhino.Geometry.Line))]
        public static void ShowFrameLocalAxis(TigerKinLib.mGrasshopper.tgkFrameObject frame, out Rhino.Geometry.Line localY, out Rhino.Geometry.Line localZ, double size = 1)
        {
            // Both outputs start as default lines, so a null frame returns empty results instead
            // of leaving the outputs unassigned.
            localY = default;
            localZ = default;

            if(frame == null)
                return;

            // Only the first stored Y and Z vectors are used.
            var Vy = frame.localVys[0];
            var Vz = frame.localVzs[0];

            Vy.Unitize();
            Vz.Unitize();

            // For example, with size 2 each unit axis becomes a length-2 span, so the line runs 2
            // units from the midpoint point.
            localY = new Rhino.Geometry.Line(frame.line.PointAt(0.5), Vy * size);
            localZ = new Rhino.Geometry.Line(frame.line.PointAt(0.5), Vz * size);
        }
    }
}
