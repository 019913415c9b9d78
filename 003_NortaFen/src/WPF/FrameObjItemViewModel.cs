/*
 * Holds one item's start and end flags and values. The generated properties raise change
 * notifications, and each one re-solves the owning component.
 */
using CommunityToolkit.Mvvm.ComponentModel;
using Newtonsoft.Json;
using NortaFen.WPF;

namespace NortaFen.WPF;

public partial class FrameObjItemViewModel : GhViewModel
{
    private readonly string _itemName;

    [ObservableProperty]
    [NotifyPropertyChangedFor(nameof(StartSignal))]
    private bool _start;

    [ObservableProperty]
    [NotifyPropertyChangedFor(nameof(EndSignal))]
    private bool _end;

    [ObservableProperty]
    private double _startVar;

    [ObservableProperty]
    private double _endVar;
    public FrameObjItemViewModel(string name) => _itemName = name;

    [JsonIgnore]
    public string ItemName => _itemName;

    [JsonIgnore]
    public int StartSignal =>Start? 1: 0;
    [JsonIgnore]
    public int EndSignal => End ? 1 : 0;
}
