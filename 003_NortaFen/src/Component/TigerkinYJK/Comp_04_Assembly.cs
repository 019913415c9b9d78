/*
 * Lists the database's floors as three parallel integer lists: floor IDs returned, standard-floor
 * IDs and LevelB values through out parameters.
 */
using ETABSv1;
using Grasshopper.Kernel;
using Newtonsoft.Json;
using SAP2000v1;
using System.Collections.Generic;
using System.Linq;
using APIData;
using TigerKinLib.PDK.DatStruct.YJK.Enum;
using TigerKinLib.YJK;
using TigerKinLib.YJK.Info;
using YJKAPI.YJKDataForDotNet;
using static TigerKinLib.YJK.Dat.tgkYJKData;
using static APIData.Hi_DbModelData;
using YJKAPI.YJKDataForDotNet.YJKInfo;

/// <summary>
/// 模型组成分析组件
/// </summary>
namespace NortaFen.Component.TigerkinYJK
{
    /// <summary>
    /// Comp_04_Assembly
    /// </summary>
    public static class Comp_04_Assembly
    {
        /// <summary>
        /// 获取标准层节点信息
        /// </summary>
        /// <param name="DB"></param>
        /// <param name="stdflrs"></param>
        /// <param name="mylb"></param>
        /// <returns></returns>
        public static List<int> GetStdInf(Hi_DbModelData DB, out List<int> stdflrs, out List<int> mylb)
        {
            // A null database makes all three results null instead of empty.
            if (DB == null)
            {
                stdflrs = null;
                mylb = null;
                return null;
            }
            // All three lists project the same m_Floor sequence, so index i refers to the same
            // floor in each. Duplicates are kept: two floors on standard floor 1 give stdflrs
            // [1,1].
            var stdFlrIDs = DB.m_Floor.Select(x => x.StdFlrID).ToList();
            var flrIDs = DB.m_Floor.Select(x => x.ID).ToList();
            mylb = DB.m_Floor.Select(x => x.LevelB).ToList();
            stdflrs = stdFlrIDs;
            return flrIDs;
        }



    }
}
