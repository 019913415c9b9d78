using Rhino.Geometry;
using TigerKinLib.MIDAS;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;

namespace NortaFen.Component.mMidas
{
    /// <summary>
    /// Grasshopper component that reads the model from MIDAS.
    /// </summary> 
    public sealed partial class Component_MidasGetModel
        : GH_TaskCapableComponent<Component_MidasGetModel.TaskResult>
    {
        /// <summary>
        /// The resource key used for localized component metadata.
        /// </summary> 
        private const string ResourceKey = "NortaFen.Component.mMidas.Component_MidasGetModel";
    }
}
