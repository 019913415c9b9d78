// Stand-in for Rhino's document and views (RhinoDoc.ActiveDoc.Views), which Rhino3dm does not have:
// a plain document whose view table keeps the views added to it, with no window behind them.
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using Rhino.Display;
using Rhino.DocObjects.Tables;

namespace Rhino
{
    public class RhinoDoc
    {
        /// <summary>The document Rhino has open (one, as when Rhino runs with a model).</summary>
        public static RhinoDoc ActiveDoc { get; set; } = new RhinoDoc();

        public ViewTable Views { get; } = new ViewTable();
    }
}

namespace Rhino.Display
{
    public class RhinoView
    {
        internal RhinoView(string title, DefinedViewportProjection projection, Rectangle screenRectangle, bool floating)
        {
            Title = title;
            Projection = projection;
            ScreenRectangle = screenRectangle;
            Floating = floating;
        }

        public string Title { get; }
        public DefinedViewportProjection Projection { get; }
        /// <summary>Where the view sits on the screen, in pixels.</summary>
        public Rectangle ScreenRectangle { get; }
        public bool Floating { get; }
    }
}

namespace Rhino.DocObjects.Tables
{
    public class ViewTable : IEnumerable<RhinoView>
    {
        readonly List<RhinoView> views = new List<RhinoView>();

        /// <summary>Adds a view with the given title and projection at a screen rectangle, floating or docked.</summary>
        public RhinoView Add(string title, DefinedViewportProjection projection, Rectangle position, bool floating)
        {
            var view = new RhinoView(title, projection, position, floating);
            views.Add(view);
            return view;
        }

        public IEnumerator<RhinoView> GetEnumerator() => views.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
}
