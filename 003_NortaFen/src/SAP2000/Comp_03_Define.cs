/*
 * Reads from a running analysis model the property name assigned to a named object of a given
 * element kind, and turns a model handle into its list of database sections. The static _sapmodel
 * is shared by every caller; it is taken once when the type is initialized and fetched again only
 * when it is found null.
 */
using System.Collections.Generic;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Rhino.Geometry;
using SAP2000v1;
using TigerKinLib.CSI;
using TigerKinLib.CSI.Extension;
using TigerKinLib.mGrasshopper;
using NortaFen.Comm;

namespace NortaFen.SAP2000;

public static class Comp_03_Define
{
    public static cSapModel _sapmodel = TigerKinLib.CSI.SAP2000.General.SapModel;
    internal static bool _detoggle = false;

    public static void GetFrameSection(IGH_Component comp, bool toggle, SAPElemType type, ref string label, out string secName)
    {
        // With the toggle off, the method returns an empty name without touching the model.
        if (!toggle) { secName = string.Empty; return; }
        if (_sapmodel == null)
        {
            try { _sapmodel = TigerKinLib.CSI.SAP2000.General.SapModel; }
            catch (System.Exception) { }
            secName = string.Empty;
            // If fetching the model again still gives null, the method ends here with an error and
            // an empty name.
            if (_sapmodel == null) { comp.AddRuntimeMessage(GH_RuntimeMessageLevel.Error, "未连接到SAP2000"); return; }
        }

        string name = string.Empty;
        switch (type)
        {
            case SAPElemType.frame:
                // FrameObj.GetSection fills a second value besides the section name; that value is
                // thrown away.
                string temp1 = string.Empty;
                _sapmodel.FrameObj.GetSection(label, ref name, ref temp1);
                secName = name;
                break;
            case SAPElemType.area:
                _sapmodel.AreaObj.GetProperty(label, ref name);
                secName = name;
                break;
            case SAPElemType.cable:
                _sapmodel.CableObj.GetProperty(label, ref name);
                secName = name;
                break;
            case SAPElemType.tendon:
                _sapmodel.TendonObj.GetProperty(label, ref name);
                secName = name;
                break;
            case SAPElemType.link:
                _sapmodel.LinkObj.GetProperty(label, ref name);
                secName = name;
                break;
            case SAPElemType.solid:
                _sapmodel.SolidObj.GetProperty(label, ref name);
                secName = name;
                break;
            // Any enum value without a case gives an empty name.
            default:
                secName = string.Empty;
                break;
        }
    }

    public enum SAPElemType
    {
        frame, area, cable, tendon, link, solid
    }

    public static List<tgkFrameSectionBase> ParseDBSection(Io<object> sapmodel, bool runIt = false)
    {
        // Returns null rather than an empty list when runIt is off or the handle does not give a
        // valid model, so callers must check for null.
        if (!runIt) return null;
        var realsew = mApplication.CastToSAPModel(sapmodel);
        if (realsew.IsValid())
        {
            var sec = realsew.GetDBSection();
            return sec;
        }

        return null;
    }
}
