/*
 * Stand-in for YJK's .NET API: foundation (JC) data. JcDataFunc holds a foundation model
 * (Jccad .ydb: nodes, grid lines, walls, pile/cap/footing/beam definitions and placements, rafts,
 * loads); JcResultDataFunc holds a foundation result file (geometry, load cases and combinations,
 * and per-member results: each result record is a member (ElemID), a load combination (CombID)
 * and a value).
 * Both read their .ydb (SQLite, one table per record type, see Ydb.cs).
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace APIData
{
    public class Mdl_jc_node { public int ID { get; set; } public double X { get; set; } public double Y { get; set; } public double Z { get; set; } }
    public class Mdl_jc_iwag { public int ID { get; set; } public int Node1ID { get; set; } public int Node2ID { get; set; } }
    public class Mdl_jc_wall { public int ID { get; set; } public double X1 { get; set; } public double Y1 { get; set; } public double X2 { get; set; } public double Y2 { get; set; } }
    public class Mdl_jc_DEF_Pile { public int ID { get; set; } public string Name { get; set; } public double Diameter { get; set; } public double Length { get; set; } }
    public class Mdl_jc_app_Pile { public int ID { get; set; } public int DefID { get; set; } public int NodeID { get; set; } }
    public class Mdl_jc_DEF_dais { public int ID { get; set; } public string Name { get; set; } public double Height { get; set; } }
    public class Mdl_jc_app_dais { public int ID { get; set; } public int DefID { get; set; } public int NodeID { get; set; } }
    public class Mdl_jc_DEF_DJ { public int ID { get; set; } public string Name { get; set; } public double Width { get; set; } public double Height { get; set; } }
    public class Mdl_jc_app_DJ { public int ID { get; set; } public int DefID { get; set; } public int NodeID { get; set; } }
    public class Mdl_jc_DEF_TJ { public int ID { get; set; } public string Name { get; set; } public double Width { get; set; } public double Height { get; set; } }
    public class Mdl_jc_app_TJ { public int ID { get; set; } public int DefID { get; set; } public int IwagID { get; set; } }
    public class Mdl_jc_DEF_LL { public int ID { get; set; } public string Name { get; set; } public double Width { get; set; } public double Height { get; set; } }
    public class Mdl_jc_app_LL { public int ID { get; set; } public int DefID { get; set; } public int IwagID { get; set; } }
    public class Mdl_jc_DEF_ZD { public int ID { get; set; } public string Name { get; set; } public double Width { get; set; } public double Height { get; set; } }
    public class Mdl_jc_app_column { public int ID { get; set; } public int NodeID { get; set; } }
    public class Mdl_jc_RaftSlab { public int ID { get; set; } public double Thick { get; set; } }
    public class Mdl_jc_ChildRaft { public int ID { get; set; } public int RaftID { get; set; } public double Thick { get; set; } }
    public class Mdl_jc_RaftCornerPoint { public int ID { get; set; } public int RaftID { get; set; } public double X { get; set; } public double Y { get; set; } }
    public class Mdl_jc_Loads { public int ID { get; set; } public int NodeID { get; set; } public string Case { get; set; } public double N { get; set; } }
    public class Mdl_jc_LoadsLine { public int ID { get; set; } public int IwagID { get; set; } public string Case { get; set; } public double Q { get; set; } }
    public class Mdl_jcResult_geo_Node { public int ID { get; set; } public double X { get; set; } public double Y { get; set; } public double Z { get; set; } }
    public class Mdl_jcResult_geo_Grid { public int ID { get; set; } public int Node1ID { get; set; } public int Node2ID { get; set; } }
    public class Mdl_jcResult_geo_Room { public int ID { get; set; } public string Name { get; set; } }
    public class Mdl_jcResult_geo_FeaPoint { public int ID { get; set; } public double X { get; set; } public double Y { get; set; } public double Z { get; set; } }
    public class Mdl_jcResult_geo_FeaElem { public int ID { get; set; } public int Node1ID { get; set; } public int Node2ID { get; set; } public int Node3ID { get; set; } }
    public class Mdl_jcResult_load_Case { public int ID { get; set; } public string Name { get; set; } }
    public class Mdl_jcResult_load_Comb { public int ID { get; set; } public string Name { get; set; } }
    public class Mdl_jcResult_soilcap_DJ { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_soilcap_FBeam { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_soilcap_Raft { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_soilcap_FeaElem { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_soilcap_Pile { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_reaction_DJ { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_reaction_FBeam { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_reaction_Raft { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_reaction_FeaElem { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_reaction_Pile { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_totalload_DJ { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_totalload_CT { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_totalload_Raft { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_inforce_DJ { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_inforce_CT { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_inforce_CTBeam { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_inforce_FeaElem { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_inforce_FBeam { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_inforce_LL { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_rein_DJ { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_rein_CT { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_rein_CTBeam { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_rein_CT_Tri { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_rein_FBeam { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_rein_LL { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_punch_DJ { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_punch_CT { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_punch_Raft { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_localcompress_DJ { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_localcompress_CT { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_localcompress_FBeam { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_localcompress_Raft { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_shear_DJ { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_shear_CT { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_shear_CTBeam { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_settle_DJ { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_settle_CT { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_settle_Raft { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_settle_FBeam { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_settle_FeaElem { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_settle_Pile { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_settle_total_DJ { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_settle_total_CT { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_settle_total_Raft { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_settle_total_FBeam { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_settle_total_Pile { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
    public class Mdl_jcResult_antifloat_Raft { public int ID { get; set; } public int ElemID { get; set; } public int CombID { get; set; } public double Value { get; set; } }
}

namespace DataFuncApplication
{
    using APIData;

    /// <summary>A foundation model: its tables, read from and written to a .ydb file.</summary>
    public class JcDataFunc
    {
        public List<Mdl_jc_node> m_node { get; set; } = new List<Mdl_jc_node>();
        public List<Mdl_jc_iwag> m_iwag { get; set; } = new List<Mdl_jc_iwag>();
        public List<Mdl_jc_wall> m_wall { get; set; } = new List<Mdl_jc_wall>();
        public List<Mdl_jc_DEF_Pile> m_DEF_Pile { get; set; } = new List<Mdl_jc_DEF_Pile>();
        public List<Mdl_jc_app_Pile> m_app_Pile { get; set; } = new List<Mdl_jc_app_Pile>();
        public List<Mdl_jc_DEF_dais> m_DEF_dais { get; set; } = new List<Mdl_jc_DEF_dais>();
        public List<Mdl_jc_app_dais> m_app_dais { get; set; } = new List<Mdl_jc_app_dais>();
        public List<Mdl_jc_DEF_DJ> m_DEF_DJ { get; set; } = new List<Mdl_jc_DEF_DJ>();
        public List<Mdl_jc_app_DJ> m_app_DJ { get; set; } = new List<Mdl_jc_app_DJ>();
        public List<Mdl_jc_DEF_TJ> m_DEF_TJ { get; set; } = new List<Mdl_jc_DEF_TJ>();
        public List<Mdl_jc_app_TJ> m_app_TJ { get; set; } = new List<Mdl_jc_app_TJ>();
        public List<Mdl_jc_DEF_LL> m_DEF_LL { get; set; } = new List<Mdl_jc_DEF_LL>();
        public List<Mdl_jc_app_LL> m_app_LL { get; set; } = new List<Mdl_jc_app_LL>();
        public List<Mdl_jc_DEF_ZD> m_DEF_ZD { get; set; } = new List<Mdl_jc_DEF_ZD>();
        public List<Mdl_jc_app_column> m_app_column { get; set; } = new List<Mdl_jc_app_column>();
        public List<Mdl_jc_RaftSlab> m_RaftSlab { get; set; } = new List<Mdl_jc_RaftSlab>();
        public List<Mdl_jc_ChildRaft> m_ChildRaft { get; set; } = new List<Mdl_jc_ChildRaft>();
        public List<Mdl_jc_RaftCornerPoint> m_RaftCornerPoint { get; set; } = new List<Mdl_jc_RaftCornerPoint>();
        public List<Mdl_jc_Loads> m_Loads { get; set; } = new List<Mdl_jc_Loads>();
        public List<Mdl_jc_LoadsLine> m_LoadsLine { get; set; } = new List<Mdl_jc_LoadsLine>();

        /// <summary>Reads the tables of a foundation model file (missing tables stay empty).</summary>
        public void ReadYdb(string path) => Ydb.Load(this, path);

        /// <summary>Writes the tables into a foundation model file.</summary>
        public void SaveYdb(string path) => Ydb.Save(this, path);

        public List<Mdl_jc_node> GetJcNodeList() => m_node;
        public List<Mdl_jc_iwag> GetJcIwagList() => m_iwag;
        public List<Mdl_jc_DEF_Pile> GetJcDEFPileList() => m_DEF_Pile;
        public List<Mdl_jc_app_Pile> GetJcAppPileList() => m_app_Pile;
        public List<Mdl_jc_DEF_dais> GetJcDEFDaisList() => m_DEF_dais;
        public List<Mdl_jc_app_dais> GetJcAppDaisList() => m_app_dais;
        public List<Mdl_jc_DEF_DJ> GetJcDEFDJList() => m_DEF_DJ;
        public List<Mdl_jc_app_DJ> GetJcAppDJList() => m_app_DJ;
        public List<Mdl_jc_Loads> GetJcLoadsList() => m_Loads;
        public List<Mdl_jc_LoadsLine> GetJcLoadsLineList() => m_LoadsLine;
        public List<Mdl_jc_DEF_TJ> GetJcDEFTJList() => m_DEF_TJ;
        public List<Mdl_jc_app_TJ> GetJcAppTJList() => m_app_TJ;
        public List<Mdl_jc_DEF_LL> GetJcDEFLLList() => m_DEF_LL;
        public List<Mdl_jc_app_LL> GetJcAppLLList() => m_app_LL;
        public List<Mdl_jc_DEF_ZD> GetJcDEFZDList() => m_DEF_ZD;
        public List<Mdl_jc_app_column> GetJcAppColumnList() => m_app_column;
        public List<Mdl_jc_RaftSlab> GetJcRaftSlabList() => m_RaftSlab;
        public List<Mdl_jc_ChildRaft> GetJcChildRaftList() => m_ChildRaft;
        public List<Mdl_jc_RaftCornerPoint> GetJcRaftCornerPointList() => m_RaftCornerPoint;

        /// <summary>The nodes that columns stand on.</summary>
        public List<Mdl_jc_node> GetColumnNode() => m_app_column.Select(c => m_node.FirstOrDefault(n => n.ID == c.NodeID)).Where(n => n != null).ToList();

        public List<Mdl_jc_wall> GetWallCurve() => m_wall;
    }

    /// <summary>A foundation result file's tables.</summary>
    public class JcResultDataFunc
    {
        public List<Mdl_jcResult_geo_Node> m_geo_Node { get; set; } = new List<Mdl_jcResult_geo_Node>();
        public List<Mdl_jcResult_geo_Grid> m_geo_Grid { get; set; } = new List<Mdl_jcResult_geo_Grid>();
        public List<Mdl_jcResult_geo_Room> m_geo_Room { get; set; } = new List<Mdl_jcResult_geo_Room>();
        public List<Mdl_jcResult_geo_FeaPoint> m_geo_FeaPoint { get; set; } = new List<Mdl_jcResult_geo_FeaPoint>();
        public List<Mdl_jcResult_geo_FeaElem> m_geo_FeaElem { get; set; } = new List<Mdl_jcResult_geo_FeaElem>();
        public List<Mdl_jcResult_load_Case> m_load_Case { get; set; } = new List<Mdl_jcResult_load_Case>();
        public List<Mdl_jcResult_load_Comb> m_load_Comb { get; set; } = new List<Mdl_jcResult_load_Comb>();
        public List<Mdl_jcResult_soilcap_DJ> m_soilcap_DJ { get; set; } = new List<Mdl_jcResult_soilcap_DJ>();
        public List<Mdl_jcResult_soilcap_FBeam> m_soilcap_FBeam { get; set; } = new List<Mdl_jcResult_soilcap_FBeam>();
        public List<Mdl_jcResult_soilcap_Raft> m_soilcap_Raft { get; set; } = new List<Mdl_jcResult_soilcap_Raft>();
        public List<Mdl_jcResult_soilcap_FeaElem> m_soilcap_FeaElem { get; set; } = new List<Mdl_jcResult_soilcap_FeaElem>();
        public List<Mdl_jcResult_soilcap_Pile> m_soilcap_Pile { get; set; } = new List<Mdl_jcResult_soilcap_Pile>();
        public List<Mdl_jcResult_reaction_DJ> m_reaction_DJ { get; set; } = new List<Mdl_jcResult_reaction_DJ>();
        public List<Mdl_jcResult_reaction_FBeam> m_reaction_FBeam { get; set; } = new List<Mdl_jcResult_reaction_FBeam>();
        public List<Mdl_jcResult_reaction_Raft> m_reaction_Raft { get; set; } = new List<Mdl_jcResult_reaction_Raft>();
        public List<Mdl_jcResult_reaction_FeaElem> m_reaction_FeaElem { get; set; } = new List<Mdl_jcResult_reaction_FeaElem>();
        public List<Mdl_jcResult_reaction_Pile> m_reaction_Pile { get; set; } = new List<Mdl_jcResult_reaction_Pile>();
        public List<Mdl_jcResult_totalload_DJ> m_totalload_DJ { get; set; } = new List<Mdl_jcResult_totalload_DJ>();
        public List<Mdl_jcResult_totalload_CT> m_totalload_CT { get; set; } = new List<Mdl_jcResult_totalload_CT>();
        public List<Mdl_jcResult_totalload_Raft> m_totalload_Raft { get; set; } = new List<Mdl_jcResult_totalload_Raft>();
        public List<Mdl_jcResult_inforce_DJ> m_inforce_DJ { get; set; } = new List<Mdl_jcResult_inforce_DJ>();
        public List<Mdl_jcResult_inforce_CT> m_inforce_CT { get; set; } = new List<Mdl_jcResult_inforce_CT>();
        public List<Mdl_jcResult_inforce_CTBeam> m_inforce_CTBeam { get; set; } = new List<Mdl_jcResult_inforce_CTBeam>();
        public List<Mdl_jcResult_inforce_FeaElem> m_inforce_FeaElem { get; set; } = new List<Mdl_jcResult_inforce_FeaElem>();
        public List<Mdl_jcResult_inforce_FBeam> m_inforce_FBeam { get; set; } = new List<Mdl_jcResult_inforce_FBeam>();
        public List<Mdl_jcResult_inforce_LL> m_inforce_LL { get; set; } = new List<Mdl_jcResult_inforce_LL>();
        public List<Mdl_jcResult_rein_DJ> m_rein_DJ { get; set; } = new List<Mdl_jcResult_rein_DJ>();
        public List<Mdl_jcResult_rein_CT> m_rein_CT { get; set; } = new List<Mdl_jcResult_rein_CT>();
        public List<Mdl_jcResult_rein_CTBeam> m_rein_CTBeam { get; set; } = new List<Mdl_jcResult_rein_CTBeam>();
        public List<Mdl_jcResult_rein_CT_Tri> m_rein_CT_Tri { get; set; } = new List<Mdl_jcResult_rein_CT_Tri>();
        public List<Mdl_jcResult_rein_FBeam> m_rein_FBeam { get; set; } = new List<Mdl_jcResult_rein_FBeam>();
        public List<Mdl_jcResult_rein_LL> m_rein_LL { get; set; } = new List<Mdl_jcResult_rein_LL>();
        public List<Mdl_jcResult_punch_DJ> m_punch_DJ { get; set; } = new List<Mdl_jcResult_punch_DJ>();
        public List<Mdl_jcResult_punch_CT> m_punch_CT { get; set; } = new List<Mdl_jcResult_punch_CT>();
        public List<Mdl_jcResult_punch_Raft> m_punch_Raft { get; set; } = new List<Mdl_jcResult_punch_Raft>();
        public List<Mdl_jcResult_localcompress_DJ> m_localcompress_DJ { get; set; } = new List<Mdl_jcResult_localcompress_DJ>();
        public List<Mdl_jcResult_localcompress_CT> m_localcompress_CT { get; set; } = new List<Mdl_jcResult_localcompress_CT>();
        public List<Mdl_jcResult_localcompress_FBeam> m_localcompress_FBeam { get; set; } = new List<Mdl_jcResult_localcompress_FBeam>();
        public List<Mdl_jcResult_localcompress_Raft> m_localcompress_Raft { get; set; } = new List<Mdl_jcResult_localcompress_Raft>();
        public List<Mdl_jcResult_shear_DJ> m_shear_DJ { get; set; } = new List<Mdl_jcResult_shear_DJ>();
        public List<Mdl_jcResult_shear_CT> m_shear_CT { get; set; } = new List<Mdl_jcResult_shear_CT>();
        public List<Mdl_jcResult_shear_CTBeam> m_shear_CTBeam { get; set; } = new List<Mdl_jcResult_shear_CTBeam>();
        public List<Mdl_jcResult_settle_DJ> m_settle_DJ { get; set; } = new List<Mdl_jcResult_settle_DJ>();
        public List<Mdl_jcResult_settle_CT> m_settle_CT { get; set; } = new List<Mdl_jcResult_settle_CT>();
        public List<Mdl_jcResult_settle_Raft> m_settle_Raft { get; set; } = new List<Mdl_jcResult_settle_Raft>();
        public List<Mdl_jcResult_settle_FBeam> m_settle_FBeam { get; set; } = new List<Mdl_jcResult_settle_FBeam>();
        public List<Mdl_jcResult_settle_FeaElem> m_settle_FeaElem { get; set; } = new List<Mdl_jcResult_settle_FeaElem>();
        public List<Mdl_jcResult_settle_Pile> m_settle_Pile { get; set; } = new List<Mdl_jcResult_settle_Pile>();
        public List<Mdl_jcResult_settle_total_DJ> m_settle_total_DJ { get; set; } = new List<Mdl_jcResult_settle_total_DJ>();
        public List<Mdl_jcResult_settle_total_CT> m_settle_total_CT { get; set; } = new List<Mdl_jcResult_settle_total_CT>();
        public List<Mdl_jcResult_settle_total_Raft> m_settle_total_Raft { get; set; } = new List<Mdl_jcResult_settle_total_Raft>();
        public List<Mdl_jcResult_settle_total_FBeam> m_settle_total_FBeam { get; set; } = new List<Mdl_jcResult_settle_total_FBeam>();
        public List<Mdl_jcResult_settle_total_Pile> m_settle_total_Pile { get; set; } = new List<Mdl_jcResult_settle_total_Pile>();
        public List<Mdl_jcResult_antifloat_Raft> m_antifloat_Raft { get; set; } = new List<Mdl_jcResult_antifloat_Raft>();

        /// <summary>Reads directory/fileName; false (tables left empty) when the file is missing or is no result file.</summary>
        public bool ReadJcYdb(string directory, string fileName)
        {
            try
            {
                Ydb.Load(this, Path.Combine(directory, fileName));
                return true;
            }
            catch (System.Exception e) when (e is IOException || e is System.Data.SQLite.SQLiteException)
            {
                return false;
            }
        }

        public List<Mdl_jcResult_geo_Node> GetGeoNodeList() => m_geo_Node;
        public List<Mdl_jcResult_geo_Grid> GetGeoGridList() => m_geo_Grid;
        public List<Mdl_jcResult_geo_Room> GetGeoRoomList() => m_geo_Room;
        public List<Mdl_jcResult_geo_FeaPoint> GetGeoFeaPointList() => m_geo_FeaPoint;
        public List<Mdl_jcResult_geo_FeaElem> GetGeoFeaElemList() => m_geo_FeaElem;
        public List<Mdl_jcResult_load_Case> GetLoadCaseList() => m_load_Case;
        public List<Mdl_jcResult_load_Comb> GetLoadCombList() => m_load_Comb;
        public List<Mdl_jcResult_soilcap_DJ> GetSoilcapDJList() => m_soilcap_DJ;
        public List<Mdl_jcResult_soilcap_FBeam> GetSoilcapFBeamList() => m_soilcap_FBeam;
        public List<Mdl_jcResult_soilcap_Raft> GetSoilcapRaftList() => m_soilcap_Raft;
        public List<Mdl_jcResult_soilcap_FeaElem> GetSoilcapFeaElemList() => m_soilcap_FeaElem;
        public List<Mdl_jcResult_soilcap_Pile> GetSoilcapPileList() => m_soilcap_Pile;
        public List<Mdl_jcResult_reaction_DJ> GetReactionDJList() => m_reaction_DJ;
        public List<Mdl_jcResult_reaction_FBeam> GetReactionFBeamList() => m_reaction_FBeam;
        public List<Mdl_jcResult_reaction_Raft> GetReactionRaftList() => m_reaction_Raft;
        public List<Mdl_jcResult_reaction_FeaElem> GetReactionFeaElemList() => m_reaction_FeaElem;
        public List<Mdl_jcResult_reaction_Pile> GetReactionPileList() => m_reaction_Pile;
        public List<Mdl_jcResult_totalload_DJ> GetTotalloadDJList() => m_totalload_DJ;
        public List<Mdl_jcResult_totalload_CT> GetTotalloadCTList() => m_totalload_CT;
        public List<Mdl_jcResult_totalload_Raft> GetTotalloadRaftList() => m_totalload_Raft;
        public List<Mdl_jcResult_inforce_DJ> GetInforceDJList() => m_inforce_DJ;
        public List<Mdl_jcResult_inforce_CT> GetInforceCTList() => m_inforce_CT;
        public List<Mdl_jcResult_inforce_CTBeam> GetInforceCTBeamList() => m_inforce_CTBeam;
        public List<Mdl_jcResult_inforce_FeaElem> GetInforceFeaElemList() => m_inforce_FeaElem;
        public List<Mdl_jcResult_inforce_FBeam> GetInforceFBeamList() => m_inforce_FBeam;
        public List<Mdl_jcResult_inforce_LL> GetInforceLLList() => m_inforce_LL;
        public List<Mdl_jcResult_rein_DJ> GetReinDJList() => m_rein_DJ;
        public List<Mdl_jcResult_rein_CT> GetReinCTList() => m_rein_CT;
        public List<Mdl_jcResult_rein_CTBeam> GetReinCTBeamList() => m_rein_CTBeam;
        public List<Mdl_jcResult_rein_CT_Tri> GetReinCTTriList() => m_rein_CT_Tri;
        public List<Mdl_jcResult_rein_FBeam> GetReinFBeamList() => m_rein_FBeam;
        public List<Mdl_jcResult_rein_LL> GetReinLLList() => m_rein_LL;
        public List<Mdl_jcResult_punch_DJ> GetPunchDJList() => m_punch_DJ;
        public List<Mdl_jcResult_punch_CT> GetPunchCTList() => m_punch_CT;
        public List<Mdl_jcResult_punch_Raft> GetPunchRaftList() => m_punch_Raft;
        public List<Mdl_jcResult_localcompress_DJ> GetLocalcompressDJList() => m_localcompress_DJ;
        public List<Mdl_jcResult_localcompress_CT> GetLocalcompressCTList() => m_localcompress_CT;
        public List<Mdl_jcResult_localcompress_FBeam> GetLocalcompressFBeamList() => m_localcompress_FBeam;
        public List<Mdl_jcResult_localcompress_Raft> GetLocalcompressRaftList() => m_localcompress_Raft;
        public List<Mdl_jcResult_shear_DJ> GetShearDJList() => m_shear_DJ;
        public List<Mdl_jcResult_shear_CT> GetShearCTList() => m_shear_CT;
        public List<Mdl_jcResult_shear_CTBeam> GetShearCTBeamList() => m_shear_CTBeam;
        public List<Mdl_jcResult_settle_DJ> GetSettleDJList() => m_settle_DJ;
        public List<Mdl_jcResult_settle_CT> GetSettleCTList() => m_settle_CT;
        public List<Mdl_jcResult_settle_Raft> GetSettleRaftList() => m_settle_Raft;
        public List<Mdl_jcResult_settle_FBeam> GetSettleFBeamList() => m_settle_FBeam;
        public List<Mdl_jcResult_settle_FeaElem> GetSettleFeaElemList() => m_settle_FeaElem;
        public List<Mdl_jcResult_settle_Pile> GetSettlePileList() => m_settle_Pile;
        public List<Mdl_jcResult_settle_total_DJ> GetSettleTotalDJList() => m_settle_total_DJ;
        public List<Mdl_jcResult_settle_total_CT> GetSettleTotalCTList() => m_settle_total_CT;
        public List<Mdl_jcResult_settle_total_Raft> GetSettleTotalRaftList() => m_settle_total_Raft;
        public List<Mdl_jcResult_settle_total_FBeam> GetSettleTotalFBeamList() => m_settle_total_FBeam;
        public List<Mdl_jcResult_settle_total_Pile> GetSettleTotalPileList() => m_settle_total_Pile;
        public List<Mdl_jcResult_antifloat_Raft> GetAntifloatRaftList() => m_antifloat_Raft;
    }
}
