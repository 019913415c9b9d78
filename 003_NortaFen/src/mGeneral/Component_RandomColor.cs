/*
 * Labels the random colour component with its own name when it is added to a Grasshopper document.
 */
using Grasshopper.Kernel;

using Rhino.Geometry;
using NortaFen;
using System.Windows.Interop;


using Microsoft.Win32;
using ArchiToolkit.Grasshopper;
namespace NortaFen.mGeneral
{
    public partial class Component_RandomColor : GH_Component
    {
        public override void AddedToDocument(GH_Document document)
        {
            // Message is the text Grasshopper draws beneath the component on the canvas.
            Message = Name;
            base.AddedToDocument(document);
        }
    }
}
