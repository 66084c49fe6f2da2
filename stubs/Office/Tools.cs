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
            Width = control.Width;
        }
        public UserControl Control { get; }
        public string Title { get; }
        public object Window { get; }
        public int Width { get; set; }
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
    public class CustomTaskPaneCollection : IEnumerable<CustomTaskPane>, IDisposable
    {
        private readonly List<CustomTaskPane> _panes = new List<CustomTaskPane>();
        public int Count => _panes.Count;
        public CustomTaskPane this[int index] => _panes[index];
        public CustomTaskPane Add(UserControl control, string title) => Add(control, title, null);
        public CustomTaskPane Add(UserControl control, string title, object window)
        {
            var pane = new CustomTaskPane(control, title, window);
            _panes.Add(pane);
            return pane;
        }
        public bool Remove(CustomTaskPane customTaskPane) => _panes.Remove(customTaskPane);
        public void RemoveAt(int index) => _panes.RemoveAt(index);
        public IEnumerator<CustomTaskPane> GetEnumerator() => _panes.ToList().GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
        public void Dispose() { foreach (var pane in _panes) pane.Dispose(); _panes.Clear(); }
    }
}

namespace Microsoft.Office.Tools.Ribbon
{
    /// <summary>What every designer-ribbon element has.</summary>
    public class RibbonComponent : Component
    {
        public string Name { get; set; }
        public object Tag { get; set; }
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
        public IList<RibbonTab> Tabs { get; } = new List<RibbonTab>();
        public string RibbonType { get; set; }
    }
}
