/*
 * Shared helpers. GhaFolder searches Grasshopper's plug-in folders for the subfolder that holds
 * NortaFen.gha, and two extension methods turn a wrapped input value into a SAP2000 or ETABS model
 * object.
 */
namespace NortaFen.Comm;

using ArchiToolkit.Grasshopper;
using Grasshopper;
using Grasshopper.Kernel.Types;
using System.IO;
using System.Linq;

public static class mApplication
{
    public static string GhaFolder()
    {
        var folders = Folders.AssemblyFolders.Select(x => x.Folder)
                                             .ToList();

        string name = string.Empty;
        // Only the direct subfolders of each assembly folder are checked, not the folder itself or
        // deeper levels.
        for (int i = 0; i < folders.Count; i++)
        {
            string[] directors = Directory.GetDirectories(folders[i]);
            for (int j = 0; j < directors.Length; j++)
            {
                // File names are upper-cased before comparing, so "NortaFen.gha" and
                // "nortafen.GHA" both match.
                if (Directory.GetFiles(directors[j])
                             .Select(x => Path.GetFileName(x)
                             .ToUpper()).Contains("NORTAFEN.GHA"))
                {
                    name = directors[j];
                    // This break leaves only the inner loop, so the outer loop keeps scanning and
                    // a later match overwrites name; an empty string comes back when nothing
                    // matches.
                    break;
                }
            }
        }
        return name;
    }
    public static SAP2000v1.cSapModel? CastToSAPModel(this Io<object> sapmodel)
    {
        // CastTo reports success through its return value; on failure null is returned rather than
        // a partial model.
        return ((IGH_Goo)sapmodel.Value).CastTo<SAP2000v1.cSapModel>(out var model) ? model : null;
    }
    public static ETABSv1.cSapModel? CastToEtabsModel(this Io<object> sapmodel)
    {
        return ((IGH_Goo)sapmodel.Value).CastTo<ETABSv1.cSapModel>(out var model) ? model : null;
    }

}
