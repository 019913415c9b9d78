/*
 * Unpacks foundation design results from a controller wrapped in Io into typed lists for component
 * outputs, with one method per result family: geometry with load cases, soil capacity, reactions,
 * total loads, internal forces, reinforcement, punching, local compression, shear, settlement and
 * total settlement. Every method uses the same gate. When runIt is false or the controller holds
 * no value, all of its out lists come back null and nothing is read. Otherwise each list is
 * fetched from the controller's value by its own getter. The methods keep no state of their own
 * between calls and fetch again on every call.
 */
using DataFuncApplication;
using Grasshopper.Kernel.Types;
using System.Collections.Generic;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using TigerKinLib;
using APIData;
using TigerKinLib.mYJK;
using System.Windows.Forms;

namespace NortaFen.Component.mYJK
{
    public static class Comp_06_Result
    {
        internal static bool runFlag;
        /// <summary>
        /// Returns geometry (nodes, grid, rooms, finite element points and elements) together with
        /// load cases and load combinations. Null, not empty lists, marks the idle case, so callers
        /// must test for null before reading Count or iterating.
        /// </summary>
        public static void FoundationResultFromControler(bool runIt, Io<JcResultDataFunc> controler, out List<Mdl_jcResult_geo_Node> geonode, out List<Mdl_jcResult_geo_Grid> geogrid, out List<Mdl_jcResult_geo_Room> georooms, out List<Mdl_jcResult_geo_FeaPoint> geo_FeaPoint, out List<Mdl_jcResult_geo_FeaElem> geo_FeaElem, out List<Mdl_jcResult_load_Case> loadcase, out List<Mdl_jcResult_load_Comb> loadcomb)
        {
            // The || short-circuits, so HasGot is not evaluated when runIt is false, and Value is
            // read only after HasGot is true. For example, runIt true with a controller that holds
            // nothing still yields seven nulls.
            if (runIt == false || !controler.HasGot)
            {
                // C# requires every out parameter to be assigned on each return path, which is why
                // all seven outputs are set to null explicitly before returning.
                geonode = null;
                geogrid = null;
                georooms = null;
                geo_FeaPoint = null;
                geo_FeaElem = null;
                loadcase = null;
                loadcomb = null;
                return;
            }
            else
            {
                // Each output comes from a separate getter call on the same controller value, in
                // the same order as the parameters.
                geonode = controler.Value.GetGeoNodeList();
                geogrid = controler.Value.GetGeoGridList();
                georooms = controler.Value.GetGeoRoomList();
                geo_FeaPoint = controler.Value.GetGeoFeaPointList();
                geo_FeaElem = controler.Value.GetGeoFeaElemList();
                loadcase = controler.Value.GetLoadCaseList();
                loadcomb = controler.Value.GetLoadCombList();
                return;
            }
        }

        /// <summary>
        /// Soil capacity results, split into five lists by foundation type, raft and pile among
        /// them. The null-on-idle gate is the same as in the geometry method.
        /// </summary>
        public static void FoundationsoilcapFromControler(bool runIt, Io<JcResultDataFunc> controler, out List<Mdl_jcResult_soilcap_DJ> DJ, out List<Mdl_jcResult_soilcap_FBeam> FBeam, out List<Mdl_jcResult_soilcap_Raft> Raft, out List<Mdl_jcResult_soilcap_FeaElem> FeaElem, out List<Mdl_jcResult_soilcap_Pile> Pile)
        {
            // With runIt true but no value in the controller, all five outputs are null and no
            // getter runs.
            if (runIt == false || !controler.HasGot)
            {
                DJ = null;
                FBeam = null;
                Raft = null;
                FeaElem = null;
                Pile = null;
                return;
            }
            else
            {
                DJ = controler.Value.GetSoilcapDJList();
                FBeam = controler.Value.GetSoilcapFBeamList();
                Raft = controler.Value.GetSoilcapRaftList();
                FeaElem = controler.Value.GetSoilcapFeaElemList();
                Pile = controler.Value.GetSoilcapPileList();
                return;
            }
        }

        /// <summary>
        /// Reaction results, using the same five-way split as soil capacity. They are read only
        /// once the controller holds a value.
        /// </summary>
        public static void FoundationReactFromControler(bool runIt, Io<JcResultDataFunc> controler, out List<Mdl_jcResult_reaction_DJ> DJ, out List<Mdl_jcResult_reaction_FBeam> FBeam, out List<Mdl_jcResult_reaction_Raft> Raft, out List<Mdl_jcResult_reaction_FeaElem> FeaElem, out List<Mdl_jcResult_reaction_Pile> Pile)
        {
            if (runIt == false || !controler.HasGot)
            {
                DJ = null;
                FBeam = null;
                Raft = null;
                FeaElem = null;
                Pile = null;
                return;
            }
            else
            {
                DJ = controler.Value.GetReactionDJList();
                FBeam = controler.Value.GetReactionFBeamList();
                Raft = controler.Value.GetReactionRaftList();
                FeaElem = controler.Value.GetReactionFeaElemList();
                Pile = controler.Value.GetReactionPileList();
                return;
            }

        }

        /// <summary>
        /// Total load results in three lists. Unlike the reaction split, there is no pile, beam or
        /// element list, and CT appears in place of FBeam.
        /// </summary>
        public static void FoundationTotalLoadFromControler(bool runIt, Io<JcResultDataFunc> controler, out List<Mdl_jcResult_totalload_DJ> DJ, out List<Mdl_jcResult_totalload_CT> CT, out List<Mdl_jcResult_totalload_Raft> Raft)
        {
            if (runIt == false || !controler.HasGot)
            {
                DJ = null;
                CT = null;
                Raft = null;
                return;
            }
            else
            {
                DJ = controler.Value.GetTotalloadDJList();
                CT = controler.Value.GetTotalloadCTList();
                Raft = controler.Value.GetTotalloadRaftList();
                return;
            }
          
        }

        /// <summary>
        /// Internal force results in six lists. The gate works as in the other methods, so a false
        /// runIt yields six nulls.
        /// </summary>
        public static void FoundationInForceFromControler(bool runIt, Io<JcResultDataFunc> controler, out List<Mdl_jcResult_inforce_DJ> DJ, out List<Mdl_jcResult_inforce_CT> CT, out List<Mdl_jcResult_inforce_CTBeam> CTBeam, out List<Mdl_jcResult_inforce_FeaElem> FeaElem, out List<Mdl_jcResult_inforce_FBeam> FBeam, out List<Mdl_jcResult_inforce_LL> LL)
        {
            if (runIt == false || !controler.HasGot)
            {
                DJ = null;
                CT = null;
                CTBeam = null;
                FeaElem = null;
                FBeam = null;
                LL = null;
                return;
            }
            else
            {
                DJ = controler.Value.GetInforceDJList();
                CT = controler.Value.GetInforceCTList();
                CTBeam = controler.Value.GetInforceCTBeamList();
                FeaElem = controler.Value.GetInforceFeaElemList();
                FBeam = controler.Value.GetInforceFBeamList();
                LL = controler.Value.GetInforceLLList();
                return;
            }
        }

        /// <summary>
        /// Reinforcement results. CTTri is fetched by its own getter beside CT, so the two arrive
        /// as separate lists and are not merged.
        /// </summary>
        public static void FoundationReinFromControler(bool runIt, Io<JcResultDataFunc> controler, out List<Mdl_jcResult_rein_DJ> DJ, out List<Mdl_jcResult_rein_CT> CT, out List<Mdl_jcResult_rein_CTBeam> CTBeam, out List<Mdl_jcResult_rein_CT_Tri> CTTri, out List<Mdl_jcResult_rein_FBeam> FBeam, out List<Mdl_jcResult_rein_LL> LL) 
        {
            if (runIt == false || !controler.HasGot)
            {
                DJ = null;
                CT = null;
                CTBeam = null;
                CTTri = null;
                FBeam = null;
                LL = null;
                return;
            }
            else
            {
                DJ = controler.Value.GetReinDJList();
                CT = controler.Value.GetReinCTList();
                CTBeam = controler.Value.GetReinCTBeamList();
                CTTri = controler.Value.GetReinCTTriList();
                FBeam = controler.Value.GetReinFBeamList();
                LL = controler.Value.GetReinLLList();
                return;
            }
        }

        /// <summary>
        /// Punching results in three lists. When the gate passes, each list is whatever its getter
        /// returns and is passed through unchanged.
        /// </summary>
        public static void FoundationpunchFromControler(bool runIt, Io<JcResultDataFunc> controler, out List<Mdl_jcResult_punch_DJ> DJ, out List<Mdl_jcResult_punch_CT> CT, out List<Mdl_jcResult_punch_Raft> Raft)
        {
            if (runIt == false || !controler.HasGot)
            {
                DJ = null;
                CT = null;
                Raft = null;
                return;
            }
            else
            {
                DJ = controler.Value.GetPunchDJList();
                CT = controler.Value.GetPunchCTList();
                Raft = controler.Value.GetPunchRaftList();
                return;
            }
        }

        /// <summary>
        /// Local compression results in four lists, gated in the same way as the other methods.
        /// </summary>
        public static void FoundationLocalCompressFromControler(bool runIt, Io<JcResultDataFunc> controler, out List<Mdl_jcResult_localcompress_DJ> DJ, out List<Mdl_jcResult_localcompress_CT> CT, out List<Mdl_jcResult_localcompress_FBeam> FBeam, out List<Mdl_jcResult_localcompress_Raft> Raft )
        {
            if (runIt == false || !controler.HasGot)
            {
                DJ = null;
                CT = null;
                FBeam = null;
                Raft = null;
                return;
            }
            else
            {
                DJ = controler.Value.GetLocalcompressDJList();
                CT = controler.Value.GetLocalcompressCTList();
                FBeam = controler.Value.GetLocalcompressFBeamList();
                Raft = controler.Value.GetLocalcompressRaftList();
                return;
            }
        }

        /// <summary>
        /// Shear results in three lists. No raft list is read here, unlike punching and local
        /// compression.
        /// </summary>
        public static void FoundationShearFromControler(bool runIt, Io<JcResultDataFunc> controler, out List<Mdl_jcResult_shear_DJ> DJ, out List<Mdl_jcResult_shear_CT> CT, out List<Mdl_jcResult_shear_CTBeam> CTBeam)
        {
            if (runIt == false || !controler.HasGot)
            {
                DJ = null;
                CT = null;
                CTBeam = null;
                return;
            }
            else
            {
                DJ = controler.Value.GetShearDJList();
                CT = controler.Value.GetShearCTList();
                CTBeam = controler.Value.GetShearCTBeamList();
                return;
            }
        }

        /// <summary>
        /// Settlement results in six lists. This includes a FeaElem list that the total settlement
        /// method does not produce.
        /// </summary>
        public static void FoundationsettleFromControler(bool runIt,Io<JcResultDataFunc> controler, out List<Mdl_jcResult_settle_DJ> DJ, out List<Mdl_jcResult_settle_CT> CT, out List<Mdl_jcResult_settle_Raft> Raft, out List<Mdl_jcResult_settle_FBeam> FBeam, out List<Mdl_jcResult_settle_FeaElem> FeaElem, out List<Mdl_jcResult_settle_Pile> Pile)
        {
            if (runIt == false || !controler.HasGot)
            {
                DJ = null;
                CT = null;
                Raft = null;
                FBeam = null;
                FeaElem = null;
                Pile = null;
                return;
            }
            else
            {
                DJ = controler.Value.GetSettleDJList();
                CT = controler.Value.GetSettleCTList();
                Raft = controler.Value.GetSettleRaftList();
                FBeam = controler.Value.GetSettleFBeamList();
                FeaElem = controler.Value.GetSettleFeaElemList();
                Pile = controler.Value.GetSettlePileList();
                return;
            }
        }

        /// <summary>
        /// Total settlement results. The sixth output, Raft_KF, is filled from the anti-float raft
        /// getter, not a settle-total one, so it carries a different result family from the other
        /// five lists.
        /// </summary>
        public static void FoundationsettletotalFromControler(bool runIt,Io<JcResultDataFunc> controler, out List<Mdl_jcResult_settle_total_DJ> DJ, out List<Mdl_jcResult_settle_total_CT> CT, out List<Mdl_jcResult_settle_total_Raft> Raft, out List<Mdl_jcResult_settle_total_FBeam> FBeam, out List<Mdl_jcResult_settle_total_Pile> Pile,out List<Mdl_jcResult_antifloat_Raft> Raft_KF)
        {
            // An idle call sets all six outputs to null, the anti-float list included.
            if (runIt == false || !controler.HasGot)
            {
                DJ = null;
                CT = null;
                Raft = null;
                FBeam = null;
                Pile = null;
                Raft_KF= null;
                return;
            }
            else
            {
                DJ = controler.Value.GetSettleTotalDJList();
                CT = controler.Value.GetSettleTotalCTList();
                Raft = controler.Value.GetSettleTotalRaftList();
                FBeam = controler.Value.GetSettleTotalFBeamList();
                Pile = controler.Value.GetSettleTotalPileList();
                Raft_KF = controler.Value.GetAntifloatRaftList();
                return;
            }
        }

    }

}
