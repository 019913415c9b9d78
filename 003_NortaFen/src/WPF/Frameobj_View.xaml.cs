/*
 * Frame-object dialog window; its XAML adds nothing to the GhView base.
 */
namespace NortaFen.WPF;

public partial class Frameobj_View
{
    public Frameobj_View()
    {
        InitializeComponent();
    }
}
