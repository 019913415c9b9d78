/*
 * The object kinds that GetModel reads from a SAP2000 or ETABS model (in Rhino they are ticked in
 * the component's WPF dialog, which is not built here): points, frames, cables, links, tendons and
 * areas, all of them by default.
 */
namespace NortaFen.WPF
{
    public class Comp_GetModel_ViewModel
    {
        public bool Point { get; set; } = true;
        public bool Frame { get; set; } = true;
        public bool Cable { get; set; } = true;
        public bool Link { get; set; } = true;
        public bool Tendon { get; set; } = true;
        public bool Area { get; set; } = true;
    }
}
