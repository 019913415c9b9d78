using System;
using System.Collections.Generic;
using System.Linq;
using Grasshopper.Kernel;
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

    /// <summary>Each component of the solved definition, by id.</summary>
    public static Dictionary<string, GH_Component> Components(string definition) => GhHost.Solve(definition).ToDictionary(p => p.Key, p => p.Value);

    /// <summary>Every item of a component's output, in path order.</summary>
    public static List<object> Output(GH_Component c, string name) =>
        c.Params.Output.First(p => p.Name == name).VolatileData.AllGoo.Select(g => g?.ScriptVariable()).ToList();

    public static object Item(GH_Component c, string name) => Output(c, name).FirstOrDefault();
}
