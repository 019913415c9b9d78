/*
 * Extends IGH_Component with an open state plus Show and Close calls.
 */
namespace NortaFen.WPF;

using Grasshopper.Kernel;

public interface IWpfComponent : IGH_Component
{
    bool IsOpen { get; }

    void Show();
    void Close();
}
