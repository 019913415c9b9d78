using System.CodeDom.Compiler;
using System.Resources;
using System.Drawing;
using System.Diagnostics;
using System.Reflection;
using System.Globalization;

namespace ArchiToolkit.Grasshopper
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.InitGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    internal static class ArchiToolkitResources
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.ResourceGenerator", "0.9.15.1")]
        static ResourceManager _resourceManager;

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.InitGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public static Bitmap GetIcon(string resourceName)
        {
            using var stream = typeof(ArchiToolkitResources).Assembly.GetManifestResourceStream(resourceName);
            if (stream == null) return null;
            var bitmap = new Bitmap(stream);
            if (bitmap.Width < 2 || bitmap.Height < 2) return null;
            return bitmap;
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.InitGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        static string GetKey(string key, string value)
        {
            if (!string.IsNullOrEmpty(key)) return key;

            var caller = new StackFrame(2).GetMethod();
            if (caller == null) return value;
            var type = caller.DeclaringType?.FullName ?? string.Empty;
            var method = caller.Name;
            return type + "." + method + "." + value;
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.InitGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public static string Loc(this string value, string key = "") => Get(GetKey(key, value));

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.ResourceGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        static ResourceManager ResourceManager => _resourceManager ?? (_resourceManager = new ResourceManager("NortaFen.l10n.ArchiToolkit.Resources", typeof(ArchiToolkitResources).Assembly));

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.ResourceGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public static CultureInfo Culture { get; set; }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.ResourceGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        internal static string Get(string name) => ResourceManager.GetString(name, Culture) ?? name;
    }
}
