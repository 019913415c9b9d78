/*
 * Builds the dependency container once, in a static constructor; components get their views and
 * view models from it.
 */
using System.Linq;
using Microsoft.Extensions.DependencyInjection;
using Wpf.Ui;

namespace NortaFen.WPF;

public static class ServiceManager
{
    static ServiceManager()
    {
        // The theme and taskbar services are shared singletons, while every request for a
        // navigation service gets a new instance.
        var services = new ServiceCollection()
            .AddSingleton<IThemeService, ThemeService>()
            .AddSingleton<ITaskBarService, TaskBarService>()
            .AddTransient<INavigationService, NavigationService>()
            .AddViewModels()
            .AddViews();

        ServiceProvider = services.BuildServiceProvider();
    }

    public static ServiceProvider ServiceProvider { get; }

    private static IServiceCollection AddViewModels(this IServiceCollection serviceCollection)
    {
        // Reflection registers every concrete GhViewModel subclass in this assembly as transient
        // under its own type, so new view models need no manual registration and each resolve
        // returns a fresh object.
        foreach (var type in typeof(ServiceManager).Assembly.GetTypes().Where(t => !t.IsAbstract && typeof(GhViewModel).IsAssignableFrom(t)))
            serviceCollection = serviceCollection.AddTransient(type);
        return serviceCollection;
    }

    private static IServiceCollection AddViews(this IServiceCollection serviceCollection)
    {
        // Views are found the same way; transient matters because WPF windows cannot be reopened
        // after closing.
        foreach (var type in typeof(ServiceManager).Assembly.GetTypes().Where(t => !t.IsAbstract && typeof(GhView).IsAssignableFrom(t)))
            serviceCollection = serviceCollection.AddTransient(type);
        return serviceCollection;
    }
}
