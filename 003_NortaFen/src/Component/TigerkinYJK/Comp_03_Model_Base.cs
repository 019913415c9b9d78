/*
 * Builds a pile foundation object from a foundation node and a pile section. It also passes
 * through X and Y offsets, an angle, a pile length, a bottom elevation and a flag for whether that
 * elevation is absolute. Nothing is checked or converted here.
 */
using ETABSv1;
using Grasshopper.Kernel;
using Newtonsoft.Json;
using SAP2000v1;
using APIData;
using TigerKinLib.Entity.Wrapper.FoundationWrapper.Entity;
using TigerKinLib.Entity.Wrapper.FoundationWrapper.Section;
using TigerKinLib.PDK.DatStruct.YJK.Enum;
using TigerKinLib.YJK;
using TigerKinLib.YJK.Info;
using YJKAPI.YJKDataForDotNet;
using static TigerKinLib.YJK.Dat.tgkYJKData;
using static APIData.Hi_DbModelData;
using YJKAPI.YJKDataForDotNet.YJKInfo;
using TigerKinLib.YJK.Entity;

/// <summary>
/// 模型组成分析组件
/// </summary>
namespace NortaFen.Component.TigerkinYJK
{
    /// <summary>
    /// Comp_03_Model_Base
    /// </summary>
    public static class Comp_03_Model_Base
    {
        /// <summary>
        /// 生成Dias桩
        /// </summary>
        /// <param name="node"></param>
        /// <param name="kind"></param>
        /// <param name="ex"></param>
        /// <param name="ey"></param>
        /// <param name="ang"></param>
        /// <param name="idaispilelen"></param>
        /// <param name="dBotElevat"></param>
        /// <param name="isBGAbs"></param>
        /// <returns></returns>
        public static tgkDias GenDias(Mdl_jc_node node, tgkDiasSection kind, double ex, double ey, double ang,
        double idaispilelen, double dBotElevat, bool isBGAbs)
        {
            // Arguments are passed in the same order as received, so any unit or range rules are
            // those of the tgkDias constructor.
            var dias = new tgkDias(node, kind, ex, ey, ang, idaispilelen, dBotElevat, isBGAbs);
            return dias;
        }
    }
}
