/*
 * Static helpers for support records. One splits a point restraint into its Rhino point, tag and
 * restraint flags. The other returns a shallow copy of a model with a support removed by its tag.
 */
using System.Collections.Generic;
using System.Linq;
using Rhino.Geometry;
using TigerKinLib.Extension;
using TigerKinLib.Geometry.mExtension;
using TigerKinLib.mGrasshopper;
using TigerKinLib.TgkEntity.Define.Support;

namespace NortaFen.Component.mGeneral
{
    public static class Comp_General_04_Boundary
    {
        public static void DecunstructSupport(tgkPointRestraint supp, out Point3d point, out int tag, out List<bool> values)
        {
            point = supp.Point.ToRhino();
            tag = supp.Tag;
            values = supp.flag.ToList();
        }

        public static void RemoveSupport(tgkModelAssembly model,
            int tag,
            out tgkModelAssembly rmodel)
        {
            rmodel = tgkModelAssembly.ShallowCopy(model);
            if (rmodel == null) return;
            var supports = rmodel?.Supports?.Where(x => x.Tag == tag);
            if (supports.ToList().IsValid())
            {
                // Only the first support with the matching tag is removed, and further supports
                // sharing that tag stay in the model.
                rmodel.Supports?.Remove(rmodel.Supports.Where(x => x.Tag == tag).First());
            }
        }
    }
}
