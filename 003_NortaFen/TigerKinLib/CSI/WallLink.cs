using System;
using System.Collections.Generic;
using TigerKinLib.Geometry;

namespace TigerKinLib.mGrasshopper
{
    /// <summary>A link property of a SAP2000/ETABS model (the link's section), known by its name there.</summary>
    public class tgkLinkSectionBase
    {
        public string Label { get; set; }

        public override string ToString() => Label;
    }

    /// <summary>An area (shell) section of a SAP2000/ETABS model, such as a wall's, known by its name there.</summary>
    public class tgkAreaSection
    {
        public string Label { get; set; }

        public override string ToString() => Label;
    }

    /// <summary>
    /// An energy-dissipating member (消能部件) of the wall type: a wall standing on the floor with a
    /// link on top of it up to the floor above, as a link-restrained wall is built in SAP2000/ETABS.
    /// The wall runs from Position along the plan direction of Direction for WallWidth, and is
    /// SpacingHeight − LinkHeight high (SpacingHeight is the floor height); the link goes from the
    /// middle of the wall's top straight up to the floor above, its local axes turned by LinkRotate
    /// degrees. Example: position (0,0,0), direction (1,0,0), 1500, 3000, 400 gives a wall of corners
    /// (0,0,0), (1500,0,0), (1500,0,2600), (0,0,2600) and a link from (750,0,2600) to (750,0,3000).
    /// </summary>
    public class tgkWallType_XNBJ
    {
        public tgkWallType_XNBJ(tgkLinkSectionBase linkSection, tgkAreaSection wallSection, TPoint3d position, TVector3d direction,
            double wallWidth, double spacingHeight, double linkHeight, double linkRotate)
        {
            double length = Math.Sqrt(direction.X * direction.X + direction.Y * direction.Y);
            if (length == 0) throw new ArgumentException("the wall's direction has no horizontal part");
            LinkSection = linkSection;
            WallSection = wallSection;
            Position = position;
            Direction = new TVector3d(direction.X / length, direction.Y / length, 0);
            WallWidth = wallWidth;
            SpacingHeight = spacingHeight;
            LinkHeight = linkHeight;
            LinkRotate = linkRotate;

            double wallHeight = spacingHeight - linkHeight;
            var end = new TPoint3d(position.X + Direction.X * wallWidth, position.Y + Direction.Y * wallWidth, position.Z);
            WallCorners = new List<TPoint3d>
            {
                new TPoint3d(position.X, position.Y, position.Z), end,
                new TPoint3d(end.X, end.Y, end.Z + wallHeight), new TPoint3d(position.X, position.Y, position.Z + wallHeight)
            };
            double cx = (position.X + end.X) / 2, cy = (position.Y + end.Y) / 2;
            LinkStart = new TPoint3d(cx, cy, position.Z + wallHeight);
            LinkEnd = new TPoint3d(cx, cy, position.Z + spacingHeight);
        }

        public tgkLinkSectionBase LinkSection { get; }
        public tgkAreaSection WallSection { get; }
        /// <summary>The wall's first bottom corner.</summary>
        public TPoint3d Position { get; }
        /// <summary>The wall's plan direction, of unit length.</summary>
        public TVector3d Direction { get; }
        public double WallWidth { get; }
        public double SpacingHeight { get; }
        public double LinkHeight { get; }
        /// <summary>The angle of the link's local 2 and 3 axes about its local 1 axis, in degrees.</summary>
        public double LinkRotate { get; }
        /// <summary>The wall's corners: the two bottom ones along the direction, then the two top ones back.</summary>
        public List<TPoint3d> WallCorners { get; }
        public TPoint3d LinkStart { get; }
        public TPoint3d LinkEnd { get; }
    }
}
