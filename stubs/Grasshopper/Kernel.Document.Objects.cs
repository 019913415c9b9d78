// Stand-in for Grasshopper: the objects a document holds, and the document an object sits in.
using System.Collections.Generic;
using System.Linq;

namespace Grasshopper.Kernel
{
    public partial class GH_Document
    {
        readonly List<IGH_DocumentObject> objects = new List<IGH_DocumentObject>();

        public IList<IGH_DocumentObject> Objects => objects.AsReadOnly();

        /// <summary>Adds an object to the document and tells it so.</summary>
        public bool AddObject(IGH_DocumentObject obj)
        {
            if (obj == null || objects.Contains(obj)) return false;
            objects.Add(obj);
            if (obj is GH_DocumentObject placed)
            {
                placed.document = this;
                placed.AddedToDocument(this);
            }
            return true;
        }

        /// <summary>The document's active objects (components and parameters), in the order they were added.</summary>
        public List<IGH_ActiveObject> ActiveObjects() => objects.OfType<IGH_ActiveObject>().ToList();
    }

    public abstract partial class GH_DocumentObject
    {
        internal GH_Document document;

        /// <summary>The document this object sits in, or null.</summary>
        public GH_Document OnPingDocument() => document;
    }
}
