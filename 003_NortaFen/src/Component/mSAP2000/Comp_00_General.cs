/*
 * Static helpers that open, save, import and export model files through the SAP2000 or ETABS API.
 * Every method follows the same steps: it returns null unless the Io holds a value and the run
 * flag is true; it casts the value to a SAP2000 or ETABS model through mApplication; it calls one
 * File member; and it returns the model so downstream steps can chain on it. The integer status
 * these API calls return is discarded. A non-null result therefore only means the call was
 * attempted, not that it succeeded. The file paths declared as ref are never assigned, so callers
 * get back the value they passed in.
 */
using ArchiToolkit.Grasshopper;
using ETABSv1;
using NortaFen.Comm;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// 通用
    /// </summary>
    public static class Comp_00_General
    {
        /// <summary>
        /// SAP2000通用的打开文件
        /// </summary>
        /// <param name="sapmodel">sap模型</param>
        /// <param name="file">文件路径</param>
        /// <param name="runit">开启</param>
        /// <returns></returns>
        public static object SAPOpenfile(Io<object> sapmodel, string file, bool runit)
        {
            // Both conditions must hold. An empty input or a false flag returns null, and no file
            // call is made.
            if (!sapmodel.HasGot || !runit)
            {
                return null;
            }

            var myModel = mApplication.CastToSAPModel(sapmodel);
            // The OpenFile status code is ignored, so a missing or unreadable path still returns
            // the model.
            myModel.File.OpenFile(file);
            return myModel;
        }

        /// <summary>
        /// SAP2000通用的保存文件
        /// </summary>
        /// <param name="sapmodel">sap2000模型</param>
        /// <param name="file">文件路径，输出参数</param>
        /// <param name="runit">开启</param>
        /// <returns></returns>
        public static object SAPOExportFile(Io<object> sapmodel, ref string file, bool runit = false)
        {
            if (!sapmodel.HasGot || !runit)
            {
                return null;
            }

            var myModel = mApplication.CastToSAPModel(sapmodel);
            // The model is saved to the given path. The ref parameter is only read here.
            myModel.File.Save(file);
            return myModel;
        }

        /// <summary>
        /// ETABs 打开文件
        /// </summary>
        /// <param name="sapmodel"></param>
        /// <param name="file"></param>
        /// <param name="runit"></param>
        /// <returns></returns>
        public static object ETABSOpenfile(Io<object> sapmodel, string file, bool runit = false)
        {
            if (!sapmodel.HasGot || !runit)
            {
                return null;
            }

            // Unlike the SAP2000 helpers above, this one casts through the ETABS variant, so it
            // expects an ETABS model in the Io.
            var myModel = mApplication.CastToEtabsModel(sapmodel);
            myModel.File.OpenFile(file);
            return myModel;
        }

        /// <summary>
        /// ETABs 导入文件
        /// </summary>
        /// <param name="sapmodel">Sap模型</param>
        /// <param name="file">文件路径</param>
        /// <param name="kind">文件类型枚举</param>
        /// <param name="type">参数类型，默认为1</param>
        /// <param name="runit"></param>
        /// <returns></returns>
        public static object ETABSImportfile(Io<object> sapmodel, ref string file, eFileTypeIO kind, int type = 1,
            bool runit = false)
        {
            if (!sapmodel.HasGot || !runit)
            {
                return null;
            }

            var myModel = mApplication.CastToEtabsModel(sapmodel);
            // The kind and type values pass straight to ImportFile. When the caller omits type, it
            // is 1.
            myModel.File.ImportFile(file, kind, type);
            return myModel;
        }

        /// <summary>
        /// ETABS 导出文件
        /// </summary>
        /// <param name="sapmodel"></param>
        /// <param name="file"></param>
        /// <param name="kind"></param>
        /// <param name="runit"></param>
        /// <returns></returns>
        public static object ETOExportFile(Io<object> sapmodel, ref string file, eFileTypeIO kind,
            bool runit = false)
        {
            if (!sapmodel.HasGot || !runit)
            {
                return null;
            }

            var myModel = mApplication.CastToEtabsModel(sapmodel);
            // ExportFile takes only the path and kind. Its status is discarded, as in the other
            // methods.
            myModel.File.ExportFile(file, kind);
            return myModel;
        }
    }
}
