using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Globalization;
using System.Resources;

namespace NortaFen
{
    [GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
    [DebuggerNonUserCode]
    internal class MYUDFRes
    {
        private static ResourceManager resourceMan;

        private static CultureInfo resourceCulture;

        internal MYUDFRes()
        {
        }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        internal static ResourceManager ResourceManager
        {
            get
            {
                if (MYUDFRes.resourceMan == null)
                {
                    ResourceManager resourceManager = new ResourceManager("NortaFen.MYUDFRes", typeof(MYUDFRes).Assembly);
                    MYUDFRes.resourceMan = resourceManager;
                }
                return MYUDFRes.resourceMan;
            }
        }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        internal static CultureInfo Culture
        {
            get
            {
                return MYUDFRes.resourceCulture;
            }
            set
            {
                MYUDFRes.resourceCulture = value;
            }
        }

        internal static Bitmap tgkGeneric
        {
            get
            {
                object @object = MYUDFRes.ResourceManager.GetObject("tgkGeneric", MYUDFRes.resourceCulture);
                return (Bitmap)@object;
            }
        }
    }
}
