using System;
using System.Linq;
using Grasshopper.Kernel.Types;

/// <summary>Solves a definition through the example host, with the plug-in built beside the tests.</summary>
static class Host
{
    static Host() => GhHost.LoadPlugins(AppDomain.CurrentDomain.BaseDirectory);

    /// <summary>The first item of the first output of each component, by id.</summary>
    public static Func<string, object> Solve(string definition)
    {
        var solved = GhHost.Solve(definition);
        return id => solved.First(p => p.Key == id).Value.Params.Output[0].VolatileData.AllGoo.FirstOrDefault()?.ScriptVariable();
    }
}
