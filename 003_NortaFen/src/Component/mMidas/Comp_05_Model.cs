/*
 * Reads model data from the structural analysis program through its API and turns it into Rhino
 * geometry, and can start an analysis or send nonlinear control settings. Every method first
 * checks runit: when it is false the method returns a finished task and sets any outputs to null,
 * so callers must null-check the outputs. Otherwise the read methods build API helpers from the
 * MRequest key, run the async calls inside Task.Run and block on task.Result. The caller
 * therefore gets filled outputs and a task that has already finished. The analysis methods
 * instead return the API's task without waiting on it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Grasshopper.Kernel;
using Rhino.Geometry;
using Grasshopper.Kernel.Types;
using TigerKinLib.Geometry.mExtension;
using TigerKinLib.Geometry.mExtension;
using TigerKinLib.MIDAS.API;
using TigerKinLib;
using TigerKinLib.Geometry;
using NortaFen.Utils;
using static NortaFen.Utils.PluginInfo;
using System.Threading.Tasks;
using TigerKinLib.MIDAS.API.Structure.ItemData;
using TigerKinLib.MIDAS.API.Analysis;
using TigerKinLib.MIDAS.API.Analysis.BLL;


namespace NortaFen.Component.mMidas
{
    public static class Comp_05_Model
    {
        #region MIDAS节点提取
        internal static bool runit;
        /// <summary>
        /// Looks up the given node tags and returns their coordinates as points, in the order the
        /// node lookup returns them.
        /// </summary>
        public static Task MidasGetNodes(bool runit, ref MRequest key
            , List<int> nodetags
            ,out List<Rhino.Geometry.Point3d> points)
        {
            if (!runit) { points = null; return Task.CompletedTask; }
            Element elefunc = new Element(key);
            var task = Task.Run(async () =>
            {
                List<mdl_Node> mypt = await elefunc.GetNodeByID_New(nodetags);
                return mypt;
            });
            // Reading task.Result blocks until the lookup finishes, and an exception thrown inside
            // the lookup surfaces here wrapped in an AggregateException.
            points = task.Result.Select(x => new Rhino.Geometry.Point3d(x.X, x.Y, x.Z)).ToList();
            return task;
        }
        #endregion

        #region MIDAS模型提取
        /// <summary>
        /// Reads the current selection and returns the selected nodes and the selected beams,
        /// trusses and plates, each with its tags, section ids, material ids and geometry.
        /// </summary>
        public static Task MidasGetModel(bool runit, ref MRequest key
            , out List<int> node_tags, out List<Rhino.Geometry.Point3d> points
            , out List<int> beam_tags, out List<int> beam_secid, out List<int> beam_matid, out List<Rhino.Geometry.Curve> beam_cvs
            , out List<int> truss_tags, out List<int> truss_secid, out List<int> truss_matid, out List<Rhino.Geometry.Curve> truss_cvs
            , out List<int> area_tags, out List<int> area_secid, out List<int> area_matid, out List<Rhino.Geometry.Mesh> mshs)
        {
            if (!runit)
            {
                node_tags = null; points = null;
                beam_tags = null; beam_secid = null; beam_matid = null;beam_cvs=null;
                truss_tags = null; truss_secid = null; truss_matid = null;truss_cvs=null;;
                area_tags = null; area_secid = null; area_matid = null;
                mshs = null;
                mshs =null;
                return Task.CompletedTask; }
            // Entity dictionaries are keyed by tag, so each tag appears at most once in the
            // outputs.
            Dictionary<int, mdl_Node> Nodes = new Dictionary<int, mdl_Node>();
            Dictionary<int, MElement> beams = new Dictionary<int, MElement>();
            Dictionary<int, MElement> trusses = new Dictionary<int, MElement>();
            Dictionary<int, MElement> plates = new Dictionary<int, MElement>();

            List<int> nodeIds = new List<int>();
            List<int> elemIds = new List<int>();
            List<int> beamsecs = new List<int>(); List<int> beammats = new List<int>();
            List<int> trusssecs = new List<int>(); List<int> trussmats = new List<int>();

            List<int> plateSects = new List<int>(); List<int> plateMats = new List<int>();
            List<TMesh> meshs = new List<TMesh>();

            List<TCurve> beamcrvs = new List<TCurve>();
            List<TCurve> trusscrvs = new List<TCurve>();

            Element eleFunc= new Element(key);
            mds_View selFunc = new mds_View(key);

            var task = Task.Run(async () =>
            {
                #region 读取当前选择
                // The current selection decides which nodes and elements are read, so the result
                // depends on what is selected in the analysis program when this runs.
                Host_Select sels = await selFunc.GetSelect();
                nodeIds = sels.Select.NodeList;
                elemIds = sels.Select.ElemList;
                #endregion
                //读取选中节点
                List<mdl_Node> mNodes = await eleFunc.GetNodeByID_New(nodeIds);
                // Pairs nodeIds[i] with mNodes[i] by position, so the lookup must return one node
                // per id in the same order. A duplicate id makes Add throw, and a shorter result
                // throws out of range.
                for (int i = 0; i < nodeIds.Count; i++)
                {
                    Nodes.Add(nodeIds[i], mNodes[i]);
                }
                //读取所有节点
                NodeWrapper allnode = await eleFunc.GetNode(); Dictionary<int, mdl_Node> nodeValuePairs= allnode.Assignments;
                //选择并读取选中单元
                beams = (Dictionary<int,MElement>)await eleFunc.GetElementByIDWithFilter(elemIds, mStype.BEAM);
                // Each filter call receives the whole element selection and keeps only one element
                // type. The cast requires the returned object to actually be a Dictionary<int,
                // MElement>.
                trusses = (Dictionary<int, MElement>)await eleFunc.GetElementByIDWithFilter(elemIds, mStype.TRUSS);
                plates = (Dictionary<int, MElement>)await eleFunc.GetElementByIDWithFilter(elemIds, mStype.PLATE);
                
                // Section and material lists follow the dictionary's enumeration order, the same
                // order later used for beam_tags, so index i lines up across tags, secid and
                // matid.
                beamsecs = beams.Select(x => x.Value.SECT).ToList();beammats = beams.Select(x => x.Value.MAT).ToList();

                trusssecs = trusses.Select(x => x.Value.SECT).ToList(); trussmats = trusses.Select(x => x.Value.MAT).ToList();

                foreach (var item in beams)
                {
                    // End nodes are looked up in the full node map, not just the selected nodes,
                    // so a beam draws even if its nodes were not selected. A beam whose node is
                    // missing is skipped, which leaves beam_cvs shorter than beam_tags and shifts
                    // the later indexes.
                    if(nodeValuePairs.TryGetValue(item.Value.Node[0],out var n1) 
                        && nodeValuePairs.TryGetValue(item.Value.Node[1],out var n2))
                        beamcrvs.Add(new TCurve(n1.ToTigerkin(), n2.ToTigerkin()));
                }
                foreach (var item in trusses)
                {
                    if (nodeValuePairs.TryGetValue(item.Value.Node[0], out var n1)
                        && nodeValuePairs.TryGetValue(item.Value.Node[1], out var n2))
                        trusscrvs.Add(new TCurve(n1.ToTigerkin(), n2.ToTigerkin()));
                }

                plateSects = plates.Select(x => x.Value.SECT).ToList(); plateMats = plates.Select(x => x.Value.MAT).ToList();
                // A zero in Node[3] marks a three-node plate. For example, Node {4,7,9,0} gives a
                // triangle through nodes 4, 7 and 9. Unlike the curve loops, the indexer throws
                // KeyNotFoundException if a node is missing.
                meshs = plates.Select(x => x.Value.Node[3] == 0
                    ? new TMesh(new List<TPoint3d>() { nodeValuePairs[x.Value.Node[0]].ToTigerkin(), nodeValuePairs[x.Value.Node[1]].ToTigerkin(), nodeValuePairs[x.Value.Node[2]].ToTigerkin() })
                    : new TMesh(new List<TPoint3d>() { nodeValuePairs[x.Value.Node[0]].ToTigerkin(), nodeValuePairs[x.Value.Node[1]].ToTigerkin(), nodeValuePairs[x.Value.Node[2]].ToTigerkin(), nodeValuePairs[x.Value.Node[3]].ToTigerkin() })).ToList();
                // The tuple takes its field names from these variables, so task.Result.beams works
                // below, while the first two fields are read as Item1 and Item2.
                return (nodeIds,Nodes, beams, beamsecs, beammats, beamcrvs,trusses, trusssecs, trussmats,trusscrvs, plates, plateSects, plateMats, meshs);
            });
            node_tags = task.Result.Item1;
            // Points come out in the Nodes dictionary's enumeration order and are converted to
            // Tigerkin and then to Rhino types.
            points = task.Result.Item2?.Select(x => x.Value.ToTigerkin().ToRhino()).ToList();

            beam_tags = task.Result.beams?.Select(x => x.Key).ToList();
            beam_secid = task.Result.beamsecs;beam_matid = task.Result.beammats;
            beam_cvs = task.Result.beamcrvs?.Select(x => x.ToRhino()).ToList();
            truss_tags = task.Result.trusses?.Select(x => x.Key).ToList(); 
            truss_secid = task.Result.trusssecs; truss_matid = task.Result.trussmats;
            truss_cvs=task.Result.trusscrvs?.Select(x => x.ToRhino()).ToList();

            area_tags = task.Result.plates?.Select(x => x.Key).ToList(); 
            area_secid = task.Result.plateSects;area_matid = task.Result.plateMats;
            // ToRhino yields a collection, and only its first mesh is kept, so an empty conversion
            // gives a null entry.
            mshs = task.Result.meshs?.Select(x => x.ToRhino().FirstOrDefault()).ToList();
            return task;
        }
        #endregion
        #region 执行分析
        public static Task MidasRunAnalyze(bool runit, ref MRequest key)
        {
            // The returned task is not awaited here, so the caller must await it to know when the
            // analysis has ended.
            if (!runit) return Task.CompletedTask;
            var task = new Analyze(key);
            return task.RunAnalysis();
        }
        #endregion

        /// <summary>
        /// Builds nonlinear analysis control data from the given settings and adds it through the
        /// API.
        /// </summary>
        public static Task NonliearAnalyze(bool runit, ref MRequest key
            , mds_NLCT.NonlinearType nonlinearType
            , mds_NLCT.IterationMethod iterationMethod
            , double energynorm, double displnorm, double forcenorm
            , int numStep = 1, int maxIter = 30)
        {
            if (!runit) return Task.CompletedTask;
            mds_NLCT.NonlinearType _nonlinearType = nonlinearType;
            mds_NLCT.IterationMethod _iterationMethod = iterationMethod;
            int _numStep = numStep;
            int _maxIter = maxIter;
            // A zero norm means unset and is passed as null. For example, energynorm 0 becomes
            // null, while 0.001 becomes 0.001f, narrowed from double to float.
            float? _energynorm = energynorm == 0 ? null : (float?)energynorm;
            float? _displnorm = displnorm == 0 ? null : (float?)displnorm;
            float? _forcenorm = forcenorm == 0 ? null : (float?)forcenorm;
            var iterData = new mds_NLCT(
                    _nonlinearType,
                    _iterationMethod,
                    _numStep,
                    _maxIter,
                    _energynorm, _displnorm, _forcenorm,
                    (NEWTON_ITEMS[])null, (DISPCT_ITEMS[])null
                    );
            return mdsNonLinearAnalyzeBLL.AddNLCT(iterData, 1, key);
        }
        

    }
}
