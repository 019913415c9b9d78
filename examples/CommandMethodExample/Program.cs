// Reads the CommandMethod attribute off a method and prints its group and command parts.
using System;
using System.Reflection;

static class Program
{
    [CommandMethod("Draw_Line")]
    static void DrawLine() { }

    static void Main()
    {
        foreach (var attribute in typeof(Program).GetMethod(nameof(DrawLine), BindingFlags.Static | BindingFlags.NonPublic).GetCustomAttributes<CommandMethod>())
            Console.WriteLine($"group: {attribute.CmdGroupName}, command: {attribute.CmdGlobalName}");
    }
}
