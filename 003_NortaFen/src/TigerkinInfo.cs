/*
 * Registers the plug-in assembly with Grasshopper. It supplies the display name, a fixed
 * identifying Guid and a version read from the compiled assembly, and leaves the icon, description
 * and author fields empty.
 */
using Grasshopper.Kernel;
using System;
using System.Drawing;


namespace NortaFen
{
    public class TigerkinMidasInfo : GH_AssemblyInfo
    {
        public override string Name => "TigerkinForGH Pro2";

        public override Bitmap Icon => null;

        public override string Description => "";

        public override Guid Id => new Guid("0f1d126f-aecc-4eb9-8c6b-408f899ee6f2");

        public override string AuthorName => "";

        public override string AuthorContact => "";

        public override string AssemblyVersion => GetType().Assembly.GetName().Version.ToString();

    }
}
