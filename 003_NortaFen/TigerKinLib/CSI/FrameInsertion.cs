namespace TigerKinLib.mGrasshopper
{
    /// <summary>A frame section's insertion (cardinal) point, as SAP2000 numbers them.</summary>
    public enum PositionPoint
    {
        BottomLeft = 1, BottomCenter = 2, BottomRight = 3, MiddleLeft = 4, MiddleCenter = 5, MiddleRight = 6,
        TopLeft = 7, TopCenter = 8, TopRight = 9, Centroid = 10, ShearCenter = 11
    }

    /// <summary>The frame's insertion point: which point of its section lies on the centre line,
    /// whether the section is mirrored about its local 2 and 3 axes, and whether the frame's
    /// stiffness is transformed for the offset.</summary>
    public partial class tgkFrameObject
    {
        public PositionPoint CardinalPoint { get; set; } = PositionPoint.Centroid;
        public bool Mirror2 { get; set; }
        public bool Mirror3 { get; set; }
        public bool StiffTransform { get; set; }

        /// <summary>A frame of the same values (lists and arrays shared).</summary>
        public tgkFrameObject ShallowCopy() => (tgkFrameObject)MemberwiseClone();
    }
}
