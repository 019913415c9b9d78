/*
 * Static helpers that move a structural model between the canvas and YJK and exchange isolators
 * with ETABS or SAP2000. Every method first checks a run switch and returns null, an empty string,
 * empty lists or false when it is off. Outgoing data goes one way: model data is loaded into a
 * DataFunc, each extra object writes itself in through ToYJK, DbModel_Assign runs, and the result
 * is either saved as a YDB file or sent over the live link. Incoming data from a file or the link
 * goes through GetModelGeo and comes out as Rhino curves and meshes. Foundation methods wrap a
 * JcDataFunc read from disk and hand its record lists straight out.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using ArchiToolkit.Grasshopper;
using DataFuncApplication;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Types;
using Rhino.Geometry;
using TigerKinLib.CSIGHComp.Wrapper.ObjectModel;
using TigerKinLib.Entity.Wrapper.FoundationWrapper;
using TigerKinLib.Entity.WrapperForGh;
using TigerKinLib.Entity.YJKPost;
using TigerKinLib.Extension;
using TigerKinLib.Geometry.mExtension;
using TigerKinLib.mGrasshopper.Interface;
using TigerKinLib.YJK.API;
using TigerKinLib.YJK.API.Wrap;
using TigerKinLib.Geometry;
using TigerKinLib.Geometry.mExtension;
using TigerKinLib.StructureSoftWare.YJK;

namespace NortaFen.Component.IxvirenYJK;

public static class Comp_05_IO
{
    /// <summary>
    /// The run switches' default (off).
    /// </summary>
    internal static bool runFlag = false;
    #region 方法重写
    /// <summary>
    /// 构建数据数据
    /// </summary>
    /// <param name="runflag"></param>
    /// <param name="data"></param>
    /// <returns></returns>
    public static DataFunc? BuildDataFunc(bool runflag, APIData.Hi_DbModelData? data)
    {
        // Returns a new DataFunc holding the model only when running and data is present;
        // otherwise null.
        if (!runflag || data == null) return null;
        DataFunc df = new();
        df.SetModel(data);
        return df;
    }

    //读取DataFunc为覆盖写入
    public static APIData.Hi_DbModelData? GetDBFromModelControler(bool runIt, DataFunc? dataFunc)
    {
        if (!runIt || dataFunc == null) return null;

        // DbModel_Assign must run before GetDbModelData so the returned model data reflects what
        // the DataFunc holds.
        dataFunc.DbModel_Assign();
        var newdb = dataFunc.GetDbModelData();
        return newdb;
    }
    #endregion

    #region 导出YDB

    //构建模型----------------
    public static string ExportYDB(IGH_Component comp, bool runIt, APIData.Hi_DbModelData? DB, string dir, string filename)
    {
        // An empty string tells the caller that nothing was written.
        if (!runIt || DB == null) return string.Empty;
        //强制重新运行， 解决过期问题
        var ghdoc = comp.OnPingDocument();
        var list = ghdoc.ActiveObjects();
        foreach (var item in list)
        {
            if (item is GH_Component compone)
            {
                if (compone.ComponentGuid == Guid.Parse("4055E159-7083-4FDB-B141-AE6C23E65170")) //如果是塔筒则重新运行
                {
                    // ExpireSolution(true) marks the matched component expired and asks the
                    // document to recompute, so its output is current before the YDB is built.
                    compone.ExpireSolution(true);
                }
            }
        }

        //文件检查
        if (string.IsNullOrEmpty(dir)) dir = "C:\\ixviren";
        if (!Directory.Exists(dir)) Directory.CreateDirectory(dir);
        // The fallback name is minute, second and year. An export at minute 7, second 23 gets a
        // name starting "0723" followed by the year, so two exports at the same minute and second
        // of the same year get the same name.
        if (string.IsNullOrEmpty(filename)) filename = DateTime.Now.ToString("mmssyyy");
        //构建YDB
        CsToYjk.Hi_AddToAndReadYjk ydbControler = new(DB);
        // CreateYDB reports success as a bool. The full path is returned only when it succeeds; a
        // failure returns an empty string and leaves Message unchanged.
        var state = ydbControler.CreateYDB(dir, filename + ".ydb");
        if (state)
        {
            var final = Path.Combine(dir, filename + ".ydb");
            comp.Message = state.ToString();
            return final;
        }

        return string.Empty;
    }

    public static string ExportYDB2(IGH_Component comp, bool runIt, APIData.Hi_DbModelData? DB, List<object>? addition, string dir, string filename)
    {
        // Only runIt is checked here, and DB goes into SetModel even when it is null.
        if (!runIt) return string.Empty;
        comp.AddRuntimeMessage(GH_RuntimeMessageLevel.Remark, "爆红请中键画布 recompute");
        //文件检查
        if (string.IsNullOrEmpty(dir)) dir = "C:\\ixviren";
        if (!Directory.Exists(dir)) Directory.CreateDirectory(dir);
        if (string.IsNullOrEmpty(filename)) filename = DateTime.Now.ToString("mmssyyy");
        //构建YDB
        DataFunc df = new();
        df.SetModel(DB);
        // Each extra item is converted through IGH_Goo.CastTo to ItgkYJKObject, or taken as it is
        // when it is no goo. ToYJK then writes that object into the same DataFunc, so the exported
        // file holds the base model plus these additions.
        if (addition.IsValid())
            foreach (var item in addition)
            {
                ItgkYJKObject? yobj = null;
                var state = item is IGH_Goo goo && goo.CastTo(out yobj);
                if (state)
                {
                    yobj?.ToYJK(df);
                }
                else
                {
                    if (item is ItgkYJKObject other)
                    {
                        other.ToYJK(df);
                    }
                }
            }

        // Assignment runs after every addition has been written and before the data is read back,
        // so the file includes them.
        df.DbModel_Assign();
        // Unlike ExportYDB, this writer is built empty and given the assembled data through
        // SetDbmodel.
        CsToYjk.Hi_AddToAndReadYjk r = new CsToYjk.Hi_AddToAndReadYjk();
        r.SetDbmodel(df.GetDbModelData());

        var state2 = r.CreateYDB(dir, filename + ".ydb");
        if (state2)
        {
            var final = Path.Combine(dir, filename + ".ydb");
            comp.Message = state2.ToString();
            return final;
        }

        // The failure state is shown on the component.
        comp.Message = state2.ToString();
        // On failure this returns a failure text rather than an empty string, so callers cannot
        // test for emptiness to detect it.
        return "导出失败！";
    }
    #endregion

    #region API连接

    /// <summary>
    ///     从API中获得DB.
    /// </summary>
    /// <param name="runIt"></param>
    /// <returns></returns>
    public static APIData.Hi_DbModelData? GetDBFromAPI(bool runIt)
    {
        //获得数据-----------------
        if (!runIt) return null;
        // Reads the model currently open over the live link.
        return YJKtgkAPIFunction.GetcurrentModel();
    }

    public static List<Curve> GetGeometryFromAPI(bool runIt, out List<Curve> columns, out List<Curve> braces, out List<Mesh> walls, out List<Mesh> slabs)
    {
        if (!runIt)
        {
            columns = new List<Curve>();
            braces = new List<Curve>();
            walls = new List<Mesh>();
            slabs = new List<Mesh>();
            return null;
        }

        // GetModelGeo returns five groups, mapped below as Item1 beams, Item2 columns, Item3
        // braces, Item4 walls and Item5 slabs.
        var mDbModelData = YJKtgkAPIFunction.GetcurrentModel();
        //楼板
        var slab = tgkYJKAPIExtension.GetModelGeo(mDbModelData);
        var meshes = new List<Mesh>();
        // Null slab entries are skipped. One slab can become several meshes, and all of them are
        // added.
        foreach (var item in slab.Item5)
        {
            if (item == null) continue;
            meshes.AddRange(item.ToRhino());
        }

        var beams = slab.Item1.Select(x => x.ToRhino()).ToList();
        var mcolumns = slab.Item2.Select(x => x.ToRhino()).ToList();
        columns = mcolumns;
        braces = slab.Item3.Select(x => x.ToRhino()).ToList();
        // Each wall keeps only its first mesh, and a wall that yields none adds a null entry, so
        // the list stays index-aligned with Item4.
        walls = slab.Item4.Select(x => x.ToRhino().FirstOrDefault()).ToList();
        slabs = meshes;
        return beams;
    }

    #endregion

    #region YDB文件读取

    public static APIData.Hi_DbModelData? GetDBFromYDB(bool runIt, string ydbPath, out List<Curve> beams, out List<Curve> columns, out List<Curve> braces, out List<Mesh> walls,
        out List<Mesh> slabs, out List<Point3d> joints)
    {
        if (!runIt || string.IsNullOrEmpty(ydbPath))
        {
            beams = new List<Curve>();
            columns = new List<Curve>();
            braces = new List<Curve>();
            walls = new List<Mesh>();
            slabs = new List<Mesh>();
            joints = new List<Point3d>();
            return null;
        }

        var df = new DataFunc();
        CsToYjk.Hi_AddToAndReadYjk r = new CsToYjk.Hi_AddToAndReadYjk();
        // The YDB file is read straight into model data. Geometry is then derived exactly as in
        // GetGeometryFromAPI.
        var db = r.ReadYdb(ydbPath);

        var slab = tgkYJKAPIExtension.GetModelGeo(db);
        var meshes = new List<Mesh>();
        foreach (var item in slab.Item5)
        {
            if (item == null) continue;
            meshes.AddRange(item.ToRhino());
        }

        beams = slab.Item1.Select(x => x.ToRhino()).ToList();
        columns = slab.Item2.Select(x => x.ToRhino()).ToList();
        braces = slab.Item3.Select(x => x.ToRhino()).ToList();
        walls = slab.Item4.Select(x => x.ToRhino().FirstOrDefault()).ToList();
        slabs = meshes;
        // Joint points come from the first group of GetModelJoint.
        joints = tgkYJKAPIExtension.GetModelJoint(db).Item1.Select(x => x.ToRhino()).ToList();
        return db;
    }
    #endregion

    #region 数据读取

    public static void GetYJKEntityFormAPI(bool runIt, out List<int> jointIDs, out List<Point3d> joints,
        out List<yBeam> beams, out List<yColumn> cols, out  List<yBrace>braces,
        out List<yWallCol> walls, out List<Point3d> addjoint)
    {
        if (!runIt)
        {
            joints = null;
            jointIDs = null;
            beams = null;
            cols = null;
            braces = null;
            walls = null;
            addjoint = null;
            return;
        }
        // The tuple is unpacked by position, so the order here must match what ParseYJKEntity
        // returns. Joint points and additional joints are converted to Rhino points; the member
        // lists are passed through as they are.
        var (jointids,jointlist,listb,listc,listd,liste,listf) = YJKtgkAPIFunction.ParseYJKEntity();
        jointIDs = jointids;
        joints = jointlist.Select(x => x.ToRhino()).ToList();
        beams = listb;
        cols = listc;
        braces = listd;
        walls = liste;
        addjoint = listf.Select(x => x.ToRhino()).ToList();
    }
    #endregion

    #region YJK前置传入模式
    public enum ToYJKWay { 局部更新, 重新生成 }
    internal static ToYJKWay myway = ToYJKWay.重新生成;
    public static bool ModelToYJKAPI(bool runIt, ToYJKWay method, Io<APIData.Hi_DbModelData> DB, List<object> addition)
    {
        // Io.HasGot guards against an input that was never supplied.
        if (!runIt || !DB.HasGot) return false;
        DataFunc df = new();
        // InitForLink with the current union id is called before SetModel, so the DataFunc is tied
        // to the open YJK model before any data is loaded.
        df.InitForLink(YJKtgkAPIFunction.GetUnionID());
        df.SetModel(DB.Value);
        if (addition.IsValid())
            foreach (var item in addition)
            {
                // Additions that cannot be cast are silently skipped.
                var state = ((IGH_Goo)item).CastTo<ItgkYJKObject>(out var value);
                if (state) value.ToYJK(df);
            }
        df.DbModel_Assign();
        // 局部更新 sends only the change set from GetUpdateInfo, while 重新生成 sends the whole assembled
        // model. Either way the method returns true once TransferData returns, which does not
        // reflect how YJK handled the data.
        switch (method)
        {
            case ToYJKWay.局部更新:
                var updataInfo = df.GetUpdateInfo();
                YJKtgkAPIFunction.TransferData(updataInfo);
                break;
            case ToYJKWay.重新生成:
                var newdb = df.GetDbModelData();
                YJKtgkAPIFunction.TransferData(newdb);
                break;
        }
        return true;
    }
    #endregion

    #region 基础设计

    /// <summary>
    /// 基础点，轴，柱，墙，
    /// </summary>
    /// <param name="runIt"></param>
    /// <param name="ydb"></param>
    /// <param name="joints"></param>
    /// <param name="grids"></param>
    /// <param name="cols"></param>
    /// <param name="walls"></param>
    public static JcDataFunc GetFoundationModel(bool runIt, string ydb,out List<Point3d> joints,out List<Curve> grids,out List<Point3d> cols, out List<Curve>walls)
    {
        // File.Exists is false for a null, empty or missing path, so all four outputs are null in
        // those cases.
        if (!runIt || !File.Exists(ydb))
        {
            joints = null;
            grids = null;
            cols = null;
            walls = null;
            return null;
        }
        var jcfunc = tgkFoundationModelAssembly.ReadJCYbd(ydb);

        joints = jcfunc.GetJcNodeList().Select(x => x.ToRhino()).ToList();
        // Grid records are converted with the foundation data passed in, because ToIxviren takes
        // jcfunc as an argument when building each grid's geometry.
        grids = jcfunc.GetJcIwagList().Select(x=>x.ToIxviren(jcfunc).ToRhino()).ToList();
        cols = jcfunc.GetColumnNode().Select(x=>x.ToRhino()).ToList();
        walls = jcfunc.GetWallCurve().Select(x => x.ToRhino()).ToList();
        return jcfunc;
    }

    public static JcResultDataFunc GetFoundationResult(IGH_Component comp, bool runIt, string resultydb)
    {
        if (!runIt || !File.Exists(resultydb)) return null;
        string directory = Path.GetDirectoryName(resultydb);
        string filename = Path.GetFileName(resultydb);
        var jcFuncResult = new JcResultDataFunc();
        // ReadJcYdb takes the folder and file name separately, hence the split above. The result
        // object is returned even when reading fails, and the state shows only on the component
        // message.
        var state = jcFuncResult.ReadJcYdb(directory, filename);
        comp.Message = state.ToString();
        return jcFuncResult;
    }

    public static bool FoundationModelToYJK(bool runIt, Io<tgkFoundationModelAssembly> foundationModel, string yjkProjDirectory, bool isLink)
    {
        if (!runIt || !foundationModel.HasGot) return false;
        // Writes the foundation model into the given YJK project folder and passes isLink through.
        // The bool from ToYJK becomes the return value.
        var state = foundationModel.Value.ToYJK(yjkProjDirectory,isLink);
        return state;
    }

    public static void FoundationGeoFromDB(bool runIt, Io<JcDataFunc> controler,out List<APIData.Mdl_jc_node> nodes,out List<APIData.Mdl_jc_iwag> grids,out List<APIData.Mdl_jc_DEF_Pile> pileDefs,
        out List<APIData.Mdl_jc_app_Pile> pileApps,out List<APIData.Mdl_jc_DEF_dais> capsDefs,out List<APIData.Mdl_jc_app_dais> capsApps, out List<APIData.Mdl_jc_DEF_DJ> Djdefs,
        out List<APIData.Mdl_jc_app_DJ> DjApps, out List<APIData.Mdl_jc_DEF_TJ> TJdefs, out List<APIData.Mdl_jc_app_TJ> TJApps, out List<APIData.Mdl_jc_DEF_LL> LLdefs,
        out List<APIData.Mdl_jc_app_LL> LLApps, out List<APIData.Mdl_jc_DEF_ZD> ZDdefs, out List<APIData.Mdl_jc_app_column> ColumnApps,out List<APIData.Mdl_jc_RaftSlab>raftslab,out
    List<APIData.Mdl_jc_ChildRaft> raftchild, out List<APIData.Mdl_jc_RaftCornerPoint> raftapp, out List<APIData.Mdl_jc_Loads> loads, out List<APIData.Mdl_jc_LoadsLine> loadsLine)
    {
        // When not running, all nineteen outputs are set to null rather than to empty lists.
        if (!runIt || !controler.HasGot)
        {
            nodes = null;
            grids = null;
            pileApps = null;
            pileDefs = null;
            capsApps = null;
            capsDefs = null;
            loads = null;
            loadsLine = null;
            Djdefs = null;
            DjApps = null;
            TJdefs = null;
            TJApps = null;
            LLdefs = null;
            LLApps = null;
            ZDdefs = null;
            ColumnApps = null;
            raftslab = null;
            raftchild = null;
            raftapp = null;
            return;
        }
        // Every output is read directly from the wrapped JcDataFunc with one getter per record
        // type. None depends on another, so the order does not matter.
        nodes = controler.Value.GetJcNodeList();
        grids = controler.Value.GetJcIwagList();
        pileDefs = controler.Value.GetJcDEFPileList();
        pileApps = controler.Value.GetJcAppPileList();
        capsDefs = controler.Value.GetJcDEFDaisList();
        capsApps = controler.Value.GetJcAppDaisList();
        Djdefs = controler.Value.GetJcDEFDJList();
        DjApps = controler.Value.GetJcAppDJList();
        loads=controler.Value.GetJcLoadsList();
        loadsLine=controler.Value.GetJcLoadsLineList();
        TJdefs = controler.Value.GetJcDEFTJList();
        TJApps = controler.Value.GetJcAppTJList();
        LLdefs = controler.Value.GetJcDEFLLList();
        LLApps = controler.Value.GetJcAppLLList();
        ZDdefs = controler.Value.GetJcDEFZDList();
        ColumnApps = controler.Value.GetJcAppColumnList();
        raftslab=controler.Value.GetJcRaftSlabList();
        raftchild = controler.Value.GetJcChildRaftList();
        raftapp = controler.Value.GetJcRaftCornerPointList();
    }

    #endregion

    #region 隔震设计
    public static bool IsolatorSendToCSI(IGH_Component comp, bool runIt,Io<tgkIsolatorEntity> isolator,Io<string> stroyName, Io<Curve> curve)
    {
        // The run switch and the isolator are both required.
        if (!runIt) return false;
        if (!isolator.HasGot) return false;
        // A story name takes precedence: the ETABS branch is used whenever it is supplied, and the
        // curve is considered only when it is absent.
        if (stroyName.HasGot)
        {
            isolator.Value.ETABS_Story = (string)stroyName;
            if (TigerKinLib.CSI.ETABS.eGeneral.linkSuccess)
            {
                var sapModel= TigerKinLib.CSI.ETABS.eGeneral.SapModel;
                // Units are set to kN, mm and Celsius before writing, so the isolator's values are
                // read in those units.
                sapModel.SetPresentUnits(ETABSv1.eUnits.kN_mm_C);
                isolator.Value.ToETABS(sapModel);
                return true;
            }
            else
            {
                comp.AddRuntimeMessage(GH_RuntimeMessageLevel.Error, "未连接到ETABS！");
                return false;
            }
        }
        else if (curve.HasGot)
        {
            // The curve's start and end Z become the two elevations stored in Sap_Z before the
            // isolator is written to the SAP2000 model.
            isolator.Value.Sap_Z = new double[2] { curve.Value.PointAtStart.Z, curve.Value.PointAtEnd.Z };
            if (TigerKinLib.CSI.SAP2000.General.linkSuccess)
            {
                var sapModel = TigerKinLib.CSI.SAP2000.General.SapModel;
                sapModel.SetPresentUnits(SAP2000v1.eUnits.kN_mm_C);
                isolator.Value.ToSAP(sapModel);
                return true;
            }
            else
            {
                comp.AddRuntimeMessage(GH_RuntimeMessageLevel.Error, "未连接到SAP！");
                return false;
            }
        }
        return false;
    }
    #endregion

    #region 结构分析
    public static bool RunYJKAnalyze(IGH_Component comp, bool runIt)
    {
        if (!runIt) return false;
        // Analysis always runs in the fixed 高速 mode. The method returns true once the call
        // returns, regardless of the analysis outcome.
        YJKtgkAPIFunction.RunAnalyze(YJKtgkAPIFunction.tgkRunningMode.高速);
        return true;
    }
    #endregion

    internal static bool defaultFalse = false;
}
