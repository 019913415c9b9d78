using Grasshopper.Kernel;
using Grasshopper.Kernel.Special;
using APIData;
using Newtonsoft.Json;
using Rhino.Geometry;
using md = NortaFen.Frm;
using mdCtr = NortaFen.App;
using comp = NortaFen.Component.TigerkinYJK;
using cmProps = NortaFen.Component.TigerkinYJK.ComponentProperties;
using cmAct = NortaFen.Component.TigerkinYJK.ComponentActions;
using static TigerKinLib.YJK.DataConvertFun;

namespace NortaFen.Component.TigerkinYJK
{
    [ArchiToolkit.Grasshopper.ArchiToolkitCopyright("Sample Author @ Example Design Institute", teamsEmail: "author@mail.example", archiToolkitVersion: "0.9.15.1")]
    public sealed partial class Component_BeamSegByStdFlr
    {
    }
}
