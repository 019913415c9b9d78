// Stand-in for Grasshopper: the document that components are placed in, and the notice a component
// gets when it is added to one.
namespace Grasshopper.Kernel
{
    public partial class GH_Document { }

    public abstract partial class GH_DocumentObject
    {
        /// <summary>Called when the object has been added to a document.</summary>
        public virtual void AddedToDocument(GH_Document document) { }
    }
}
