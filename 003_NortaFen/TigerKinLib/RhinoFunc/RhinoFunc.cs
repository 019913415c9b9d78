using System;
using System.Collections.Generic;
using System.Linq;
using Rhino.Geometry;
using TigerKinLib.Geometry;
using TigerKinLib.Geometry.mExtension;

namespace TigerKinLib.RhinoFunc
{
    /// <summary>Geometry helpers over Rhino geometry.</summary>
    public static partial class RhinoFunc
    {
        /// <summary>Splits a curve into num pieces of equal length (the curve itself for num of 1 or less).</summary>
        public static List<Curve> CurveSplitByNum(Curve cv, int num)
        {
            if (cv == null) return new List<Curve>();
            if (num <= 1) return new List<Curve> { cv.DuplicateCurve() };
            // Length along the curve from dense samples, then the parameters at k/num of it.
            const int samples = 2000;
            var t = new double[samples + 1];
            var s = new double[samples + 1];
            for (int i = 0; i <= samples; i++)
            {
                t[i] = cv.Domain.ParameterAt((double)i / samples);
                if (i > 0) s[i] = s[i - 1] + cv.PointAt(t[i - 1]).DistanceTo(cv.PointAt(t[i]));
            }
            var cuts = new List<double>();
            for (int k = 1, i = 1; k < num; k++)
            {
                var length = s[samples] * k / num;
                while (s[i] < length) i++;
                cuts.Add(t[i - 1] + (t[i] - t[i - 1]) * (length - s[i - 1]) / (s[i] - s[i - 1]));
            }
            return cv.Split(cuts).ToList();
        }

        /// <summary>
        /// The transform that maps the original plane onto a plane at the segment's start whose Z axis
        /// runs along the segment, turned by rotate degrees about it. The target plane's X axis is
        /// horizontal (world Z x segment), or world X for a vertical segment.
        /// </summary>
        public static Transform GetPlaneToPlaneTransform(Plane original, TCurve segment, double rotate)
        {
            var start = segment.StartPoint.ToRhino();
            var z = segment.EndPoint.ToRhino() - start;
            z.Unitize();
            var x = Vector3d.CrossProduct(Vector3d.ZAxis, z);
            if (!x.Unitize()) x = Vector3d.XAxis;
            var target = new Plane(start, x, Vector3d.CrossProduct(z, x));
            target.Rotate(rotate * Math.PI / 180, target.ZAxis);
            return Transform.PlaneToPlane(original, target);
        }
    }
}
