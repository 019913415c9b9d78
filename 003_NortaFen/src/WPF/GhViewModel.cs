/*
 * Base view model that links dialog settings to their Grasshopper component, so that any property
 * change re-solves that component.
 */
using CommunityToolkit.Mvvm.ComponentModel;
using System.ComponentModel;
using Grasshopper.Kernel;
using Wpf.Ui;
using Newtonsoft.Json;

namespace NortaFen.WPF;

public abstract class GhViewModel : ObservableObject
{
    public INavigationService? Navigation { get; set; }

    private IGH_Component? _component;

    [JsonIgnore]
    public IGH_Component? Component
    {
        get => _component;
        set
        {
            _component = value;
            // Clearing the component skips SetComponent, so derived hooks only ever receive a
            // non-null component.
            if (_component == null) return;

            SetComponent(_component);
        }
    }

    protected virtual void SetComponent(IGH_Component component)
    {
    }

    protected sealed override void OnPropertyChanged(PropertyChangedEventArgs e)
    {
        // Expiring is skipped while the component is computing, so a property set during its own
        // solve does not start another solve.
        if (Component?.Phase != GH_SolutionPhase.Computing)
            Component?.ExpireSolution(true);
        base.OnPropertyChanged(e);
    }
}
