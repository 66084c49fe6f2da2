// Stand-in for the VSTO runtime (not VSTO itself): Microsoft.Office.Tools' task panes and the
// designer ribbon's object model, holding what the add-ins set on them.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace Microsoft.Office.Tools
{
    public enum MsoCTPDockPosition { msoCTPDockPositionLeft = 0, msoCTPDockPositionTop = 1, msoCTPDockPositionRight = 2, msoCTPDockPositionBottom = 3, msoCTPDockPositionFloating = 4 }

    /// <summary>A task pane: a user control shown beside a window of the host.</summary>
    public class CustomTaskPane : IDisposable
    {
        private bool _visible;
        internal CustomTaskPane(UserControl control, string title, object window)
        {
            Control = control;
            Title = title;
            Window = window;
            _width = control.Width;
        }
        public UserControl Control { get; }
        public string Title { get; }
        public object Window { get; }
        private int _width;
        /// <summary>As in Office, setting the width resizes the pane: the host follows WidthChanged.</summary>
        public int Width
        {
            get => _width;
            set
            {
                if (_width == value) return;
                _width = value;
                WidthChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        public event EventHandler WidthChanged;
        public int Height { get; set; }
        public MsoCTPDockPosition DockPosition { get; set; } = MsoCTPDockPosition.msoCTPDockPositionRight;
        public event EventHandler VisibleChanged;
        public event EventHandler DockPositionChanged;

        public bool Visible
        {
            get => _visible;
            set
            {
                if (_visible == value) return;
                _visible = value;
                VisibleChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public void Dispose() => Control.Dispose();
        internal void OnDockPositionChanged() => DockPositionChanged?.Invoke(this, EventArgs.Empty);
    }

    /// <summary>The host's task panes of one add-in.</summary>
    public class CustomTaskPaneCollection : IEnumerable<CustomTaskPane>, IDisposable, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        /// <summary>Raised when the add-in adds a pane, so that the host can show it.</summary>
        public event EventHandler PaneAdded;
        private readonly List<CustomTaskPane> _panes = new List<CustomTaskPane>();
        public int Count => _panes.Count;
        public CustomTaskPane this[int index] => _panes[index];
        public CustomTaskPane Add(UserControl control, string title) => Add(control, title, null);
        public CustomTaskPane Add(UserControl control, string title, object window)
        {
            var pane = new CustomTaskPane(control, title, window);
            _panes.Add(pane);
            PaneAdded?.Invoke(pane, EventArgs.Empty);
            return pane;
        }
        public bool Remove(CustomTaskPane customTaskPane) => _panes.Remove(customTaskPane);
        public void RemoveAt(int index) => _panes.RemoveAt(index);
        public IEnumerator<CustomTaskPane> GetEnumerator() => _panes.ToList().GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
        public void Dispose() { foreach (var pane in _panes) pane.Dispose(); _panes.Clear(); }
    }

    /// <summary>Makes the add-in's host objects: its task pane collection and its ribbon factory.</summary>
    public class Factory
    {
        private readonly Ribbon.RibbonFactory _ribbonFactory = new Ribbon.RibbonFactory();
        /// <summary>The task panes of the add-in, for the host to show.</summary>
        public CustomTaskPaneCollection CustomTaskPanes { get; private set; }
        public CustomTaskPaneCollection CreateCustomTaskPaneCollection(object host, object container, string name, string identifier, object extension) => CustomTaskPanes = new CustomTaskPaneCollection();
        public Ribbon.RibbonFactory GetRibbonFactory() => _ribbonFactory;
    }

    /// <summary>What the host calls on an add-in: its start, its ribbon, its automation object and its end.</summary>
    public interface IAddInExtension
    {
        void Start();
        Microsoft.Office.Core.IRibbonExtensibility RibbonExtensibility { get; }
        object AutomationObject { get; }
        void Stop();
    }

    /// <summary>
    /// The base of an add-in's start class. The host's service provider gives the host items
    /// (the application) by their type. Start runs the VSTO life cycle: Initialize,
    /// InitializeDataBindings, FinishInitialization (which raises Startup through OnStartup).
    /// </summary>
    public abstract class AddInBase : Component, IAddInExtension, ISupportInitialize
    {
        private readonly IServiceProvider _serviceProvider;

        protected AddInBase(Factory factory, IServiceProvider serviceProvider, string primaryCookie, string identifier)
        {
            _serviceProvider = serviceProvider;
        }

        public event EventHandler Startup;
        public event EventHandler Shutdown;

        /// <summary>No document-level cached data in an add-in.</summary>
        protected Microsoft.VisualStudio.Tools.Applications.Runtime.ICachedDataHost DataHost => null;

        protected T GetHostItem<T>(Type type, string name) => (T)_serviceProvider.GetService(type);
        protected virtual void Initialize() { }
        protected virtual void InitializeDataBindings() { }
        protected virtual void FinishInitialization() => OnStartup();
        protected virtual void OnStartup() => Startup?.Invoke(this, EventArgs.Empty);
        protected virtual void OnShutdown() => Shutdown?.Invoke(this, EventArgs.Empty);
        protected virtual Microsoft.Office.Core.IRibbonExtensibility CreateRibbonExtensibilityObject() => null;
        protected virtual object RequestComAddInAutomationService() => null;
        public void BeginInit() { }
        public void EndInit() { }

        void IAddInExtension.Start()
        {
            Initialize();
            InitializeDataBindings();
            FinishInitialization();
        }

        Microsoft.Office.Core.IRibbonExtensibility IAddInExtension.RibbonExtensibility => CreateRibbonExtensibilityObject();
        object IAddInExtension.AutomationObject => RequestComAddInAutomationService();
        void IAddInExtension.Stop() => OnShutdown();
    }
}

namespace Microsoft.VisualStudio.Tools.Applications.Runtime
{
    /// <summary>Marks the start class of an add-in.</summary>
    [AttributeUsage(AttributeTargets.Class)]
    public class StartupObjectAttribute : Attribute
    {
        public StartupObjectAttribute(int index) { Index = index; }
        public int Index { get; }
    }

    /// <summary>Document-level cached data (not used by add-ins).</summary>
    public interface ICachedDataHost
    {
        bool IsCacheInitialized { get; }
        void FillCachedData(object host);
        void StartCaching(object host, string memberName);
        void StopCaching(object host, string memberName);
        bool IsCached(object host, string memberName);
        bool NeedsFill(object host, string memberName);
    }
}

namespace Microsoft.Office.Tools.Ribbon
{
    public enum RibbonControlIdType { Custom = 0, Office = 1 }

    /// <summary>What every designer-ribbon element has.</summary>
    public class RibbonComponent : Component
    {
        public string Name { get; set; }
        public object Tag { get; set; }
        public void SuspendLayout() { }
        public void ResumeLayout(bool performLayout) { }
        public void PerformLayout() { }
    }

    public class RibbonControlId
    {
        public RibbonControlIdType ControlIdType { get; set; }
        public string OfficeId { get; set; }
    }

    public class RibbonUIEventArgs : EventArgs { }
    public delegate void RibbonUIEventHandler(object sender, RibbonUIEventArgs e);

    /// <summary>Makes the designer ribbon's elements.</summary>
    public class RibbonFactory
    {
        public RibbonTab CreateRibbonTab() => new RibbonTab();
        public RibbonGroup CreateRibbonGroup() => new RibbonGroup();
        public RibbonButton CreateRibbonButton() => new RibbonButton();
        public RibbonToggleButton CreateRibbonToggleButton() => new RibbonToggleButton();
        public RibbonSplitButton CreateRibbonSplitButton() => new RibbonSplitButton();
        public RibbonMenu CreateRibbonMenu() => new RibbonMenu();
        public RibbonGallery CreateRibbonGallery() => new RibbonGallery();
        public RibbonDropDownItem CreateRibbonDropDownItem() => new RibbonDropDownItem();
        public RibbonBox CreateRibbonBox() => new RibbonBox();
        public RibbonEditBox CreateRibbonEditBox() => new RibbonEditBox();
        public RibbonSeparator CreateRibbonSeparator() => new RibbonSeparator();
    }

    /// <summary>
    /// The add-in's designer ribbons that the host loaded. An add-in that gives its ribbon as XML
    /// (CreateRibbonExtensibilityObject) gets no designer ribbon loaded.
    /// </summary>
    public class RibbonCollectionBase
    {
        private readonly List<RibbonBase> _ribbons = new List<RibbonBase>();
        protected RibbonCollectionBase(RibbonFactory factory) { }
        protected T GetRibbon<T>() where T : RibbonBase => _ribbons.OfType<T>().FirstOrDefault();
        /// <summary>The ribbons of one Outlook window; with no designer ribbon loaded, an empty collection of the same type.</summary>
        protected T GetRibbonContextCollection<T>(object context) where T : RibbonCollectionBase => (T)Activator.CreateInstance(typeof(T), System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Public, null, new object[] { new RibbonFactory() }, null);
    }

    public class RibbonControl : RibbonComponent
    {
        public bool Enabled { get; set; } = true;
        public bool Visible { get; set; } = true;
        public string Label { get; set; }
        public string ScreenTip { get; set; }
        public string SuperTip { get; set; }
        public System.Drawing.Image Image { get; set; }
        public string OfficeImageId { get; set; }
        public bool ShowImage { get; set; }
        public bool ShowLabel { get; set; } = true;
        public string KeyTip { get; set; }
        public Microsoft.Office.Core.RibbonControlSize ControlSize { get; set; }
        public RibbonControlId ControlId { get; } = new RibbonControlId();
    }

    public class RibbonDropDownItem : RibbonControl { }

    public class RibbonGallery : RibbonButton
    {
        public IList<RibbonButton> Buttons { get; } = new List<RibbonButton>();
        public IList<RibbonDropDownItem> Items { get; } = new List<RibbonDropDownItem>();
        public RibbonDropDownItem SelectedItem { get; set; }
        public int ColumnCount { get; set; } = 1;
        public System.Drawing.Size ItemImageSize { get; set; }
    }

    public class RibbonBox : RibbonControl
    {
        public IList<RibbonControl> Items { get; } = new List<RibbonControl>();
    }

    public class RibbonEditBox : RibbonControl
    {
        public string Text { get; set; }
        public int MaxLength { get; set; }
        public string SizeString { get; set; }
        public event RibbonControlEventHandler TextChanged;
    }

    public class RibbonControlEventArgs : EventArgs
    {
        public RibbonControlEventArgs(RibbonControl control) { Control = control; }
        public RibbonControl Control { get; }
    }

    public delegate void RibbonControlEventHandler(object sender, RibbonControlEventArgs e);

    public class RibbonButton : RibbonControl
    {
        public event RibbonControlEventHandler Click;
        public void PerformClick() => Click?.Invoke(this, new RibbonControlEventArgs(this));
    }

    public class RibbonToggleButton : RibbonButton
    {
        public bool Checked { get; set; }
    }

    public class RibbonSeparator : RibbonControl { }

    /// <summary>A control that holds further controls.</summary>
    public class RibbonItemsControl : RibbonButton
    {
        public IList<RibbonControl> Items { get; } = new List<RibbonControl>();
    }

    public class RibbonMenu : RibbonItemsControl { }

    public class RibbonSplitButton : RibbonItemsControl { }

    public class RibbonGroup : RibbonControl
    {
        public IList<RibbonControl> Items { get; } = new List<RibbonControl>();
    }

    public class RibbonTab : RibbonControl
    {
        public IList<RibbonGroup> Groups { get; } = new List<RibbonGroup>();
    }

    /// <summary>A designer ribbon: its tabs, built by the add-in's InitializeComponent.</summary>
    public class RibbonBase : Component
    {
        public RibbonBase() { }
        public RibbonBase(RibbonFactory factory) { Factory = factory; }
        public RibbonFactory Factory { get; }
        public IList<RibbonTab> Tabs { get; } = new List<RibbonTab>();
        public string RibbonType { get; set; }
        public string Name { get; set; }
        /// <summary>The window the ribbon stands in (an Outlook Explorer or Inspector).</summary>
        public object Context { get; set; }
        public event RibbonUIEventHandler Load;
        public void SuspendLayout() { }
        public void ResumeLayout(bool performLayout) { }
        public void PerformLayout() { }
    }
}

namespace Microsoft.Office.Tools.Outlook
{
    /// <summary>Outlook's factory: the host's factory, with Outlook's form regions.</summary>
    public class Factory : Microsoft.Office.Tools.Factory { }

    /// <summary>A form region in an Outlook window.</summary>
    public interface IFormRegion { }

    /// <summary>The base of an Outlook add-in's start class; it has no form regions of its own.</summary>
    public abstract class OutlookAddInBase : AddInBase
    {
        protected OutlookAddInBase(Factory factory, IServiceProvider serviceProvider, string primaryCookie, string identifier)
            : base(factory, serviceProvider, primaryCookie, identifier) { }

        public IList<IFormRegion> GetFormRegions() => new List<IFormRegion>();
        public object GetFormRegions(object window, Type collectionType) => Activator.CreateInstance(collectionType, new List<IFormRegion>());
    }

    /// <summary>The form regions of the add-in or of one window.</summary>
    public class FormRegionCollectionBase : System.Collections.ObjectModel.ReadOnlyCollection<IFormRegion>
    {
        public FormRegionCollectionBase(IList<IFormRegion> list) : base(list) { }
    }
}
