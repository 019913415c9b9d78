/*
 * Builds a fill-wall section object from a bulk density and a thickness, without accessing any
 * model.
 */
using Grasshopper;
using Grasshopper.Kernel;
using Rhino.Geometry;

using TigerKinLib.Extension;
using TigerKinLib.mGrasshopper;
using TigerKinLib.YJK.API;
using TigerKinLib.YJK.Entity;
using APIData;
using DataFuncApplication;

namespace NortaFen.Component.IxvirenYJK
{
    public static class Comp_02_Section
    {
        /// <summary>
        /// 填充墙
        /// </summary>
        /// <param name="bulkdensity"></param>
        /// <param name="thick"></param>
        /// <returns></returns>
        public static tgkFillWallSection FillWallSec(int bulkdensity, int thick)
        {
            // Both integers go straight to the constructor with no range check, so zero or
            // negative values reach tgkFillWallSection as given.
            tgkFillWallSection fillWallSection = new tgkFillWallSection(bulkdensity, thick);
            return fillWallSection;
        }
    }
}
