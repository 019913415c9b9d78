// Stand-in for Rhino's display (Rhino.Display: the viewport's camera, 3-D text, display materials
// and the display pipeline), which Rhino3dm does not have. There is no screen: the pipeline keeps
// what it is asked to draw, one entry per call, in Drawn.
using System.Collections.Generic;
using System.Drawing;
using Rhino.Geometry;

namespace Rhino.Display
{
    /// <summary>A viewport's camera directions; a new viewport looks down from the top (world X right, Y up).</summary>
    public class RhinoViewport
    {
        public Vector3d CameraX { get; set; } = Vector3d.XAxis;
        public Vector3d CameraY { get; set; } = Vector3d.YAxis;
        public Vector3d CameraZ => Vector3d.CrossProduct(CameraX, CameraY);
    }

    /// <summary>Text of a height on a plane.</summary>
    public class Text3d
    {
        public Text3d(string text, Plane plane, double height)
        {
            Text = text;
            TextPlane = plane;
            Height = height;
        }

        public string Text { get; set; }
        public Plane TextPlane { get; set; }
        public double Height { get; set; }
    }

    public class DisplayMaterial
    {
        public DisplayMaterial(Color diffuse) => Diffuse = diffuse;
        public Color Diffuse { get; set; }
    }

    /// <summary>The drawing calls a preview makes, kept in order (what, and the geometry drawn).</summary>
    public class DisplayPipeline
    {
        public RhinoViewport Viewport { get; } = new RhinoViewport();
        public List<KeyValuePair<string, object>> Drawn { get; } = new List<KeyValuePair<string, object>>();

        void Add(string what, object geometry) => Drawn.Add(new KeyValuePair<string, object>(what, geometry));

        public void Draw3dText(Text3d text, Color color) => Add("text " + color.Name, text);
        public void DrawMeshShaded(Mesh mesh, DisplayMaterial material) => Add("shaded " + material.Diffuse.Name, mesh);
        public void DrawMeshWires(Mesh mesh, Color color) => Add("wires " + color.Name, mesh);
        public void DrawMeshFalseColors(Mesh mesh) => Add("false colors", mesh);
        public void DrawCurve(Curve curve, Color color, int thickness) => Add("curve " + color.Name, curve);
    }
}
