/*
 * Names that the fragment files of this folder (Component_GneFillWall, Component_BeamSegByStdFlr,
 * Component_SlabByStdFlr) alias as md, mdCtr, cmProps and cmAct and never use; an alias must name
 * something that exists.
 */
namespace NortaFen
{
    internal static class Frm { }
    internal static class App { }
}

namespace NortaFen.Component.TigerkinYJK
{
    internal static class ComponentProperties { }
    internal static class ComponentActions { }
}
