// Stand-in for the Sunny.UI control library (not served here): the controls the code uses, as the
// plain WinForms controls they extend.
namespace Sunny.UI
{
    public class UIDataGridView : System.Windows.Forms.DataGridView { }

    public class UIComboBox : System.Windows.Forms.ComboBox { }

    public class UIRichTextBox : System.Windows.Forms.RichTextBox { }

    public class UICheckBox : System.Windows.Forms.CheckBox { }
}
