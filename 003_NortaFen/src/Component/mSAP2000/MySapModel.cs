/*
 * Holds a SAP2000 model and an ETABS model, both read from the static General.SapModel and
 * eGeneral.SapModel. RunTime decides which of the two Model returns, and IsValid tests only that
 * selected one.
 */
using TigerKinLib.CSI.ETABS;
using TigerKinLib.CSI.SAP2000;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    ///     SAP2000 / ETABS 模型
    /// </summary>
    public class MySapModel
    {
        public MySapModel()
        {
            // Both models are captured at construction. If the application's current model changes
            // later, Refresh must be called to pick it up.
            Refresh();
        }

        /// <summary>
        ///     重新获取当前模型
        /// </summary>
        public void Refresh()
        {
            SapModel = General.SapModel;
            Etmodel = eGeneral.SapModel;
        }

        private SAP2000v1.cSapModel SapModel { get; set; }

        private ETABSv1.cSapModel Etmodel { get; set; }

        /// <summary>
        ///     0 为 SAP2000，其他为 ETABS
        /// </summary>
        public int RunTime { get; set; }

        public object Model
        {
            get
            {
                // Only 0 selects SAP2000. Any other value, including negative ones, selects ETABS.
                if (RunTime == 0)
                {
                    return SapModel;
                }

                return Etmodel;
            }
        }

        public bool IsValid
        {
            get => Model != null;
        }
    }
}
