/*
 * Static helpers for loads. They read load cases and load patterns from a model, add the program's
 * default design combinations, and build wind load pattern attributes. The read and combination
 * methods share the same guard as the file helpers: an empty Io or a false run flag produces null
 * or false before any cast. A runtime flag picks between the SAP2000 cast and the ETABS cast where
 * both are supported. The internal static fields hold shared, mutable default values. Any code
 * that changes one of them changes it for every later reader in the assembly.
 */
using System.Collections.Generic;
using ArchiToolkit.Grasshopper;
using TigerKinLib.CSI.Extension;
using NortaFen.Comm;
using TigerKinLib.Models.Structure.Define.Load;

// ReSharper disable InconsistentNaming
// ReSharper disable CompareOfFloatsByEqualityOperator
// ReSharper disable once CheckNamespace

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    ///     荷载
    /// </summary>
    public static class Comp_01_Load
    {
        internal static bool runit = false;
        internal static double damp = 0.02;
        internal static double z0 = 0.3;
        internal static double bw = 1000;
        internal static double dr = 0;
        internal static double uss = 0.5;
        /// <summary>
        /// This default and the next are set by casting the integer 2, not by naming an enum
        /// member. If the enum's numbering changes, these defaults change silently.
        /// </summary>
        internal static tgkLoadPatternAttribute.ExposureFromType t1 = (tgkLoadPatternAttribute.ExposureFromType)2;
        internal static tgkLoadPatternAttribute.RtTpye t2 = (tgkLoadPatternAttribute.RtTpye)2;
        internal static tgkLoadPatternAttribute.PhiZOptTpye t3 = tgkLoadPatternAttribute.PhiZOptTpye.PhiZOpt;

        internal static tgkLoadPatternAttribute.T1OptTpye t4 = tgkLoadPatternAttribute.T1OptTpye.T1;

        /// <summary>
        ///     从纯净的SAP里获取模型信息，url为 . Model.CaseDefinitions.LoadCases.CaseList.GetNameList
        /// </summary>
        /// <param name="sapmodel">输入一个SAP2000模型</param>
        /// <param name="runIt">开启</param>
        /// <param name="runtime">输出TG模型数据类型就默认True，如果是ETABS等就是 false</param>
        public static List<tgkLoadCase> SAPGetLoadCase(Io<object> sapmodel, bool runIt, bool runtime = true)
        {
            if (!sapmodel.HasGot || !runIt)
            {
                return null;
            }

            // When runtime is true the input is treated as SAP2000, and when false as ETABS. In
            // both cases GetLoadCase(false) is called, and a null cast yields null through the ?.
            // operator.
            if (runtime)
            {
                var myModel = mApplication.CastToSAPModel(sapmodel);
                return myModel?.GetLoadCase(false);
            }
            else
            {
                var myModel = mApplication.CastToEtabsModel(sapmodel);
                return myModel?.GetLoadCase(false);
            }
        }

        /// <summary>
        ///     获取荷载模式，一般来个空白工况就行了
        /// </summary>
        /// <param name="sapmodel">SAP2000模型</param>
        /// <param name="runIt">开启</param>
        /// <returns>输出荷载模式</returns>
        public static List<tgkLoadPattern> SAPGetLoadPattern(Io<object> sapmodel, bool runIt)
        {
            if (!sapmodel.HasGot || !runIt)
            {
                return null;
            }

            // Always cast as SAP2000, since this method has no runtime switch.
            var myModel = mApplication.CastToSAPModel(sapmodel);
            return myModel?.GetAllLoadPattern();
        }

        /// <summary>
        ///     添加sap2000默认的设计工况，self,sw,rw,rsw四种工况
        /// </summary>
        /// <param name="sapmodel">SAP模型</param>
        /// <param name="runIt">开启设计</param>
        /// <param name="mysapp">输出模型</param>
        /// <param name="DesignSteel">选择添加钢结构默认的对应</param>
        /// <param name="DesignConcrete">选择添加混凝土默认的对应</param>
        /// <param name="DesignAluminum">选择添加铝结构对应</param>
        /// <param name="DesignColdFormed">选择添加冷隔结构对应</param>
        /// <param name="runtime">输入模型为ETABS是为假</param>
        public static bool SAPAddDesignDefaultCombos(Io<object> sapmodel, bool runIt, out object mysapp,
            bool DesignSteel = true, bool DesignConcrete = false, bool DesignAluminum = false,
            bool DesignColdFormed = false, bool runtime = true)
        {
            if (!sapmodel.HasGot || !runIt)
            {
                mysapp = null;
                return false;
            }

            // Both branches overwrite this value. The -1 start only guarantees a non-zero value
            // before either call.
            var ret = -1;
            if (runtime)
            {
                var myModel = mApplication.CastToSAPModel(sapmodel);
                // The four design flags pass straight through, in the API's order: steel,
                // concrete, aluminum, cold-formed. With the defaults, only steel combinations are
                // requested.
                ret = myModel.RespCombo.AddDesignDefaultCombos(DesignSteel, DesignConcrete, DesignAluminum,
                    DesignColdFormed);
                mysapp = myModel;
            }
            else
            {
                var myModel = mApplication.CastToEtabsModel(sapmodel);
                ret = myModel.RespCombo.AddDesignDefaultCombos(DesignSteel, DesignConcrete, DesignAluminum,
                    DesignColdFormed);
                // The out model is set even when the API call fails, so callers should check the
                // return value rather than whether the model is null.
                mysapp = myModel;
            }

            // The CSI API returns 0 on success. For example, a status of 1 gives false here while
            // mysapp still holds the model.
            return ret == 0;
        }

        #region 风荷载相关

        public static tgkLoadPatternAttribute GenLoadPatternAttri(tgkLoadPatternAttribute.ExposureFromType exposureFrom,
            double dirAngle, double us, double buildingWidth, double wzero,
            tgkLoadPatternAttribute.RtTpye rt, tgkLoadPatternAttribute.PhiZOptTpye phiZOpt,
            tgkLoadPatternAttribute.T1OptTpye t1Opt, double userT, double dampRatio, bool userExposure = false)
        {
            // The literals false, 1, false, 0, 0 fill the constructor slots between buildingWidth
            // and wzero, so callers cannot change them. For example, buildingWidth 1000 and wzero
            // 0.3 land in their own slots and these five fixed values sit between them.
            var attri = new tgkLoadPatternAttribute(
                exposureFrom, dirAngle, us, buildingWidth, false, 1, false, 0, 0,
                wzero, rt, phiZOpt, t1Opt, userT, dampRatio, userExposure
            );
            return attri;
        }

        #endregion
    }
}
