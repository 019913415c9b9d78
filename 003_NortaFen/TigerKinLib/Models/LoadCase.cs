namespace TigerKinLib.Models.Structure.Define.Load
{
    /// <summary>A load case, known by its name.</summary>
    public partial class tgkLoadCase
    {
        public tgkLoadCase() { }
        public tgkLoadCase(string label) => Label = label;

        public string Label { get; set; }

        public override string ToString() => Label;
    }
}
