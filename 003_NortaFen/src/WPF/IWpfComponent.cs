/*
 * Generic base for Grasshopper components that own a WPF dialog. At construction the component
 * gets its view model from ServiceManager. It opens a single view on demand, or brings the
 * existing one to the front. The view model is saved as JSON with the document. Custom attributes
 * add a button strip under the component body: a left click on the strip or a double click on the
 * body opens the dialog, and any other click on the strip closes it.
 */
using System;
using Grasshopper.GUI.Canvas;
using Grasshopper.GUI;
using Grasshopper.Kernel.Attributes;
using Grasshopper.Kernel;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.Extensions.DependencyInjection;

using Wpf.Ui.Controls;
// ReSharper disable SuggestBaseTypeForParameter

namespace NortaFen.WPF;

/// <summary>
/// Extends IGH_Component with an open state plus Show and Close calls.
/// </summary>
public interface IWpfComponent : IGH_Component
{
    /// <summary>
    /// True exactly while a window opened by Show is alive; the Closed handler resets it.
    /// </summary>
    bool IsOpen { get; }
    void Show();
    void Close();
}

public abstract class GhWpfComponent<TView, TViewModel> : GH_Component, IWpfComponent
    where TView : GhView
    where TViewModel : GhViewModel
{
    /// <summary>
    /// One view model per component, created in the constructor and reused by every window this
    /// component opens, so settings survive closing the dialog.
    /// </summary>
    protected TViewModel _viewModel;
    private TView? _window;

    protected GhWpfComponent(string name, string nickName, string description, string category, string subcategory)
        : base(name, nickName, description, category, subcategory)
    {
        // Transient registration in ServiceManager gives each component its own instance;
        // GetRequiredService throws if TViewModel is not registered.
        _viewModel = ServiceManager.ServiceProvider.GetRequiredService<TViewModel>();
        // Assigning Component runs the view model's SetComponent hook and ties its property
        // changes to this component's ExpireSolution.
        _viewModel.Component = this;
    }

    public bool IsOpen => _window is not null;
    public void Close() => _window?.Close();
    public void Show()
    {
        if (_window is not null)
        {
            _window.Activate();
        }
        else
        {
            // A new view is resolved each time because a closed WPF window cannot be shown again.
            _window = ServiceManager.ServiceProvider.GetRequiredService<TView>();
            _window.DataContext = _viewModel;
            // Navigation is copied only once, here, so the view must create it in its constructor
            // for the view model to see it.
            _viewModel.Navigation = _window.Navigation;
            _window.Show();
            // Clearing the field on close makes the next Show create a fresh window, and the
            // refresh turns the button back to grey.
            _window.Closed += (_, _) =>
            {
                _window = null;
                Grasshopper.Instances.ActiveCanvas.Refresh();
            };
        }

        // Deselecting and refreshing redraws the button, which is blue while IsOpen is true.
        Attributes.Selected = false;
        Grasshopper.Instances.ActiveCanvas.Refresh();
    }

    public override bool Read(GH_IO.Serialization.GH_IReader reader)
    {
        var jsonData = string.Empty;
        // A document without this key loads with the view model's constructor defaults.
        if (!reader.TryGetString(nameof(_viewModel), ref jsonData)) return base.Read(reader);

        try
        {
            // PopulateObject writes into the existing instance, so the Component link set in the
            // constructor stays. Malformed JSON is ignored so that the document still loads,
            // possibly with the view model only partly filled.
            Newtonsoft.Json.JsonConvert.PopulateObject(jsonData, _viewModel);
        }
        catch (Exception)
        {
            // ignored
        }
        return base.Read(reader);
    }

    public override bool Write(GH_IO.Serialization.GH_IWriter writer)
    {
        // Component carries JsonIgnore, so only the view model's own settings are written.
        var jsonData = Newtonsoft.Json.JsonConvert.SerializeObject(_viewModel);
        writer.SetString(nameof(_viewModel), jsonData);
        return base.Write(writer);
    }

    public sealed override void CreateAttributes() => m_attributes = new GhWpfComponentAttribute(this);
}

public class GhWpfComponentAttribute(IWpfComponent owner) : GH_ComponentAttributes(owner)
{
    const float ButtonHeight = 30f;
    const float ButtonOffset = 3f;

    private RectangleF _buttonRectangle;

    Bitmap? _buttonImage;
    private bool loaded;
    public Bitmap? ButtonImage => MYUDFRes.tgkGeneric;

    protected override void Layout()
    {
        base.Layout();
        // Example: a body 100 wide with its bottom at y=50 gives a strip from y=50 to 80. The
        // bounds grow by 30 to include the strip, and Inflate(-3,-3) shrinks the button to 94 by
        // 24, starting at y=53.
        _buttonRectangle = new RectangleF(Bounds.Left, Bounds.Bottom, Bounds.Width, ButtonHeight);
        Bounds = new RectangleF(Bounds.Left, Bounds.Top, Bounds.Width, Bounds.Height + ButtonHeight);
        _buttonRectangle.Inflate(-ButtonOffset, -ButtonOffset);
    }

    public override GH_ObjectResponse RespondToMouseDoubleClick(GH_Canvas sender, GH_CanvasMouseEvent e)
    {
        // Double clicks outside the inner body, including on the button strip below it, fall back
        // to the default handling.
        if (!m_innerBounds.Contains(e.CanvasLocation)) return base.RespondToMouseDoubleClick(sender, e);
        owner.Show();
        return GH_ObjectResponse.Handled;
    }

    public override GH_ObjectResponse RespondToMouseUp(GH_Canvas sender, GH_CanvasMouseEvent e)
    {
        if (!_buttonRectangle.Contains(e.CanvasLocation)) return base.RespondToMouseUp(sender, e);
        // The left button opens the dialog or brings it to the front; any other button closes it.
        if (e.Button == MouseButtons.Left) owner.Show(); else owner.Close();
        return GH_ObjectResponse.Handled;
    }

    protected override void Render(GH_Canvas canvas, Graphics graphics, GH_CanvasChannel channel)
    {
        base.Render(canvas, graphics, channel);
        // The capsule is drawn only during the Wires channel, so once per redraw.
        if (channel != GH_CanvasChannel.Wires) return;
        // Blue marks an open dialog and grey a closed one.
        var capsule = GH_Capsule.CreateCapsule(_buttonRectangle, owner.IsOpen ? GH_Palette.Blue : GH_Palette.Grey, 3, 0);

        var btnImage = ButtonImage;
        if (btnImage != null)
        {
            capsule.Render(graphics, ButtonImage, Selected, owner.Locked, owner.Hidden);
        }
        else
        {
            capsule.Render(graphics, Selected, owner.Locked, owner.Hidden);
        }
    }
}
