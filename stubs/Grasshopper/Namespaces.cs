// Stand-in for Grasshopper: the namespaces that the plug-in's files import without using a type
// from them (besides GH_NumberSlider, named by a `using static`). Each needs one type to exist.
namespace Grasshopper.Kernel.Special
{
    public class GH_NumberSlider { }
}

namespace Grasshopper.Kernel.Hints
{
    internal static class NamespaceMarker { }
}

namespace Grasshopper.Kernel.Collections
{
    internal static class NamespaceMarker { }
}

namespace Grasshopper.GUI
{
    internal static class NamespaceMarker { }
}

namespace Grasshopper.GUI.Canvas
{
    internal static class NamespaceMarker { }
}

namespace Grasshopper.GUI.Gradient
{
    internal static class NamespaceMarker { }
}

namespace Grasshopper.GUI.Base
{
    internal static class NamespaceMarker { }
}

namespace Grasshopper.Kernel.Parameters.Hints
{
    internal static class NamespaceMarker { }
}
