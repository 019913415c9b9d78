// Stand-in for Grasshopper's viewport preview of a component: the preview arguments (the display
// pipeline and viewport being drawn), the component's draw passes and clipping box, and its
// attributes' selected state. There is no canvas: a host that wants a preview calls the draw passes
// with a GH_PreviewArgs and reads what the pipeline was asked to draw.
using Rhino.Display;
using Rhino.Geometry;

namespace Grasshopper.Kernel
{
    public interface IGH_PreviewArgs
    {
        DisplayPipeline Display { get; }
        RhinoViewport Viewport { get; }
    }

    public class GH_PreviewArgs : IGH_PreviewArgs
    {
        public DisplayPipeline Display { get; } = new DisplayPipeline();
        public RhinoViewport Viewport => Display.Viewport;
    }

    public class GH_Attributes
    {
        public bool Selected { get; set; }
    }

    public abstract partial class GH_Component
    {
        public GH_Attributes Attributes { get; } = new GH_Attributes();
        public virtual bool IsPreviewCapable => true;
        /// <summary>An empty box: a component draws nothing of its own unless it says so.</summary>
        public virtual BoundingBox ClippingBox => BoundingBox.Empty;
        public virtual void DrawViewportWires(IGH_PreviewArgs args) { }
        public virtual void DrawViewportMeshes(IGH_PreviewArgs args) { }
        /// <summary>Asks for a redraw; with no viewport here there is nothing to redraw.</summary>
        public void ExpirePreview(bool redraw) { }
    }
}
