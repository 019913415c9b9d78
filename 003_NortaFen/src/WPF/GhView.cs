/*
 * Base window for the plug-in's WPF dialogs. Each window is owned by the Grasshopper editor and
 * has a rounded Mica Fluent frame, centred on screen. It carries its own light-theme and control
 * resources. The constructor then starts following the system theme and hooks up theme-change
 * handling, which reapplies the current theme while the window is loaded.
 */
using System.Windows;
using System.Windows.Interop;

using Wpf.Ui.Appearance;
using Wpf.Ui.Controls;
using System.Windows.Media;
using Wpf.Ui;
using Wpf.Ui.Markup;

namespace NortaFen.WPF;

public abstract class GhView : FluentWindow
{
    public INavigationService? Navigation { get; protected set; }

    protected GhView()
    {
        // Setting the Win32 owner keeps the dialog above the Grasshopper editor and lets it
        // minimize and close together with that window.
        new WindowInteropHelper(this).Owner = Grasshopper.Instances.DocumentEditor.Handle;
        WindowBackdropType = WindowBackdropType.Mica;
        WindowCornerPreference = WindowCornerPreference.Round;
        WindowStartupLocation = WindowStartupLocation.CenterScreen;
        ExtendsContentIntoTitleBar = true;

        // The styles are merged into this window's own resources, starting from the light theme;
        // the watcher below then follows the system theme.
        Resources = new ResourceDictionary
        {
            MergedDictionaries =
            {
                new ThemesDictionary { Theme = ApplicationTheme.Light },
                new ControlsDictionary()
            }
        };

        //给窗体设置系统主题
        SystemThemeWatcher.Watch(this, WindowBackdropType.Mica, true);
        ApplyTheme(this);
    }

    /// <summary>
    /// ChangeTheme is subscribed only while the element is loaded: Loaded adds it and Unloaded
    /// removes it, so the static Changed event stops referencing an unloaded window. The IsLoaded
    /// check covers elements whose Loaded event has already fired.
    /// </summary>
    private static void ApplyTheme(FrameworkElement frameworkElement)
    {
        ApplicationThemeManager.Apply(frameworkElement);

        if (frameworkElement.IsLoaded)
        {
            ApplicationThemeManager.Changed += ChangeTheme;
        }

        frameworkElement.Loaded += (_, _) => ApplicationThemeManager.Changed += ChangeTheme;
        frameworkElement.Unloaded += (_, _) => ApplicationThemeManager.Changed -= ChangeTheme;
        return;

        // Reapplies the theme to this element. For any window other than the application's main
        // window, it also redraws the background with no backdrop.
        void ChangeTheme(ApplicationTheme sender, Color args)
        {
            ApplicationThemeManager.Apply(frameworkElement);
            if (frameworkElement is not Window window) return;
            if (window == UiApplication.Current.MainWindow) return;
            WindowBackgroundManager.UpdateBackground(window, sender, WindowBackdropType.None);
        }
    }
}
