namespace NortaFen.Utils
{
    /// <summary>The plug-in's own facts; Component/mMidas/Comp_05_Model imports it and takes no member from it.</summary>
    public static class PluginInfo
    {
    }
}
