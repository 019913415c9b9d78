using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using System.CodeDom.Compiler;
using System.Threading.Tasks;
using TigerKinLib.MIDAS.API;

namespace NortaFen.Component.mMidas;

public sealed partial class Component_SaveAs
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    private Task<TaskResult> Compute(bool runit, string name, MRequest mapikey)
        => Task.Run(async () =>
        {
            var result = await Comp_00_General.SaveAs(runit, name, ref mapikey);
            return new TaskResult(mapikey, result);
        }, CancelToken);

    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DataTypeGenerator", "0.9.15.1")]
    public readonly record struct TaskResult(MRequest mapikey, string result);
}
