// Stand-in for Office (not Office itself): Microsoft.Office.Core and stdole, the shared types
// the parts call.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Microsoft.Office.Core
{
    public enum MsoTriState { msoTrue = -1, msoFalse = 0, msoCTrue = 1, msoTriStateToggle = -3, msoTriStateMixed = -2 }

    public enum RibbonControlSize { RibbonControlSizeRegular = 0, RibbonControlSizeLarge = 1 }

    /// <summary>An add-in's ribbon: its XML, whose callbacks the host calls on this object.</summary>
    public interface IRibbonExtensibility
    {
        string GetCustomUI(string RibbonID);
    }

    /// <summary>The ribbon as shown; invalidating makes the host ask the callbacks again.</summary>
    public interface IRibbonUI
    {
        void Invalidate();
        void InvalidateControl(string ControlID);
    }

    /// <summary>The ribbon control a callback is asked about.</summary>
    public interface IRibbonControl
    {
        string Id { get; }
        object Context { get; }
        string Tag { get; }
    }

    /// <summary>An add-in loaded by the host, with the automation object it hands out.</summary>
    public interface COMAddIn
    {
        string ProgId { get; }
        string Description { get; }
        object Object { get; set; }
        bool Connect { get; set; }
    }

    public interface COMAddIns : IEnumerable
    {
        int Count { get; }
        COMAddIn Item(object Index);
    }

    public enum MsoDocProperties { msoPropertyTypeNumber = 1, msoPropertyTypeBoolean = 2, msoPropertyTypeDate = 3, msoPropertyTypeString = 4, msoPropertyTypeFloat = 5 }

    public interface DocumentProperty
    {
        string Name { get; }
        object Value { get; set; }
        MsoDocProperties Type { get; }
        void Delete();
    }

    /// <summary>A document's custom properties, by name or by 1-based index.</summary>
    public interface DocumentProperties : IEnumerable
    {
        int Count { get; }
        DocumentProperty this[object index] { get; }
        DocumentProperty Add(string Name, bool LinkToContent, object Type = null, object Value = null, object LinkSource = null);
    }
}

namespace Microsoft.Office.StandIn
{
    using Microsoft.Office.Core;

    /// <summary>The add-ins a host application has loaded.</summary>
    public class AddInList : COMAddIns
    {
        private readonly List<COMAddIn> _addIns = new List<COMAddIn>();
        public int Count => _addIns.Count;
        public COMAddIn Item(object Index) => Index is int i ? _addIns[i - 1] : _addIns.First(a => a.ProgId == (string)Index);
        public IEnumerator GetEnumerator() => _addIns.ToList().GetEnumerator();

        /// <summary>The host registers a loaded add-in with its automation object.</summary>
        public void Register(string progId, string description, object automationObject) =>
            _addIns.Add(new AddIn { ProgId = progId, Description = description, Object = automationObject, Connect = true });

        private class AddIn : COMAddIn
        {
            public string ProgId { get; set; }
            public string Description { get; set; }
            public object Object { get; set; }
            public bool Connect { get; set; }
        }
    }

    /// <summary>Custom document properties kept in the document's property dictionary.</summary>
    public class PropertyList : DocumentProperties
    {
        private readonly Dictionary<string, object> _values;
        private readonly Action _changed;

        public PropertyList(Dictionary<string, object> values, Action changed)
        {
            _values = values;
            _changed = changed;
        }

        public int Count => _values.Count;

        public DocumentProperty this[object index]
        {
            get
            {
                string name = index is int i ? _values.Keys.ElementAt(i - 1) : (string)index;
                if (!_values.ContainsKey(name)) throw new ArgumentException("No document property named " + name);
                return new Property(this, name);
            }
        }

        public DocumentProperty Add(string Name, bool LinkToContent, object Type = null, object Value = null, object LinkSource = null)
        {
            if (_values.ContainsKey(Name)) throw new ArgumentException("The document property " + Name + " exists.");
            // As in Office, a property holds a value of its type: none given is the type's empty value.
            _values[Name] = Value ?? EmptyValue(Type);
            _changed();
            return new Property(this, Name);
        }

        private static object EmptyValue(object type)
        {
            switch (type is IConvertible ? Convert.ToInt32(type) : (int)MsoDocProperties.msoPropertyTypeString)
            {
                case (int)MsoDocProperties.msoPropertyTypeNumber: return 0;
                case (int)MsoDocProperties.msoPropertyTypeBoolean: return false;
                case (int)MsoDocProperties.msoPropertyTypeDate: return DateTime.MinValue;
                case (int)MsoDocProperties.msoPropertyTypeFloat: return 0.0;
                default: return "";
            }
        }

        public IEnumerator GetEnumerator() => _values.Keys.ToList().Select(k => (DocumentProperty)new Property(this, k)).GetEnumerator();

        private class Property : DocumentProperty
        {
            private readonly PropertyList _list;
            public Property(PropertyList list, string name) { _list = list; Name = name; }
            public string Name { get; }
            public object Value { get => _list._values[Name]; set { _list._values[Name] = value; _list._changed(); } }
            public MsoDocProperties Type
            {
                get
                {
                    // In this stub the type is inferred from the stored value's runtime type, so a
                    // long, float or decimal reports msoPropertyTypeString, and a 5 added under
                    // the string type reports Number; Office keeps the type the property was added
                    // with.
                    object v = Value;
                    if (v is int) return MsoDocProperties.msoPropertyTypeNumber;
                    if (v is bool) return MsoDocProperties.msoPropertyTypeBoolean;
                    if (v is DateTime) return MsoDocProperties.msoPropertyTypeDate;
                    if (v is double) return MsoDocProperties.msoPropertyTypeFloat;
                    return MsoDocProperties.msoPropertyTypeString;
                }
            }
            public void Delete() { _list._values.Remove(Name); _list._changed(); }
        }
    }
}

namespace Microsoft.Office.Core
{
    public enum MsoControlType { msoControlButton = 1, msoControlEdit = 2, msoControlDropdown = 3, msoControlComboBox = 4, msoControlPopup = 10, msoControlAutoCompleteCombo = 26 }
    public enum MsoButtonStyle { msoButtonAutomatic = 0, msoButtonIcon = 1, msoButtonCaption = 2, msoButtonIconAndCaption = 3 }

    public delegate void _CommandBarButtonEvents_ClickEventHandler(CommandBarButton Ctrl, ref bool CancelDefault);

    /// <summary>The menus and tool bars of an Outlook window before the ribbon (Outlook 2007 and earlier).</summary>
    public interface CommandBars : IEnumerable
    {
        CommandBar ActiveMenuBar { get; }
        CommandBar this[object Index] { get; }
        CommandBar Add(object Name, object Position, object MenuBar, object Temporary);
        CommandBarControl FindControl(object Type, object Id, object Tag, object Visible);
        void ExecuteMso(string idMso);
    }

    public interface CommandBar
    {
        string Name { get; }
        bool Visible { get; set; }
        CommandBarControls Controls { get; }
        void Delete();
    }

    public interface CommandBarControls : IEnumerable
    {
        int Count { get; }
        CommandBarControl this[object Index] { get; }
        CommandBarControl Add(object Type, object Id, object Parameter, object Before, object Temporary);
    }

    public interface CommandBarControl
    {
        string Caption { get; set; }
        string Tag { get; set; }
        string TooltipText { get; set; }
        bool Visible { get; set; }
        bool Enabled { get; set; }
        bool BeginGroup { get; set; }
        void Delete(object Temporary);
    }

    public interface CommandBarButton : CommandBarControl
    {
        MsoButtonStyle Style { get; set; }
        int FaceId { get; set; }
        stdole.IPictureDisp Picture { get; set; }
        stdole.IPictureDisp Mask { get; set; }
        event _CommandBarButtonEvents_ClickEventHandler Click;
    }

    public interface CommandBarPopup : CommandBarControl
    {
        CommandBarControls Controls { get; }
    }

    public interface CommandBarComboBox : CommandBarControl
    {
        string Text { get; set; }
        int ListCount { get; }
        /// <summary>The entries, from 1 as Office counts them.</summary>
        CommandBarList List { get; }
    }
}

namespace Microsoft.Office.Core
{
    /// <summary>An Outlook window's menus and tool bars: a menu bar to begin with, and the bars added.</summary>
    public class CommandBarsClass : CommandBars
    {
        private readonly System.Collections.Generic.List<CommandBar> _bars = new System.Collections.Generic.List<CommandBar>();
        public CommandBarsClass() { _bars.Add(new CommandBarClass("Menu Bar")); }
        public CommandBar ActiveMenuBar => _bars[0];
        /// <summary>
        /// A name that matches no bar gives null here, where Office raises an error; a number out
        /// of range throws ArgumentOutOfRangeException.
        /// </summary>
        public CommandBar this[object Index] => Index is int i ? _bars[i - 1] : _bars.Find(b => b.Name == (string)Index);
        public CommandBar Add(object Name, object Position, object MenuBar, object Temporary)
        {
            var bar = new CommandBarClass(Name as string ?? "Custom " + _bars.Count);
            _bars.Add(bar);
            return bar;
        }

        /// <summary>The first control of the given type, id or tag, on any bar or in any menu.</summary>
        public CommandBarControl FindControl(object Type, object Id, object Tag, object Visible)
        {
            // Visible is ignored here, so hidden controls are found too, unlike Office, where
            // Visible true limits the search to visible controls.
            foreach (CommandBarClass bar in _bars)
                foreach (var control in bar.Items.All())
                    if ((Type is MsoControlType t ? control.Type == t : true) && (Id is int id ? control.Id == id : true) && (Tag is string tag ? control.Tag == tag : true))
                        return control;
            return null;
        }

        /// <summary>What the window does for Office's own commands (NavBack, NavForward).</summary>
        internal Action<string> Commands;
        /// <summary>
        /// Any idMso that Commands does not handle does nothing here, and so does every idMso while
        /// Commands is unset, where Office runs its built-in command.
        /// </summary>
        public void ExecuteMso(string idMso) => Commands?.Invoke(idMso);
        public IEnumerator GetEnumerator() => _bars.GetEnumerator();
    }

    public class CommandBarClass : CommandBar
    {
        internal readonly CommandBarControlsClass Items = new CommandBarControlsClass();
        internal CommandBarClass(string name) { Name = name; }
        public string Name { get; }
        public bool Visible { get; set; }
        public CommandBarControls Controls => Items;
        /// <summary>
        /// Delete has an empty body here: the bar stays in CommandBarsClass's list and can still be
        /// found by name, whereas Office removes a custom bar.
        /// </summary>
        public void Delete() { }
    }

    public class CommandBarControlsClass : CommandBarControls
    {
        internal readonly System.Collections.Generic.List<CommandBarControlClass> List = new System.Collections.Generic.List<CommandBarControlClass>();
        public int Count => List.Count;
        /// <summary>
        /// A lookup by name matches the caption and gives null when none matches, where Office
        /// raises an error.
        /// </summary>
        public CommandBarControl this[object Index] => Index is int i ? List[i - 1] : List.Find(c => c.Caption == (string)Index);

        /// <summary>A button, a menu or a combo box, as Type says; Before puts it at that position (from 1).</summary>
        public CommandBarControl Add(object Type, object Id, object Parameter, object Before, object Temporary)
        {
            var type = Type is MsoControlType t ? t : MsoControlType.msoControlButton;
            CommandBarControlClass control = type == MsoControlType.msoControlPopup ? new CommandBarPopupClass()
                : type == MsoControlType.msoControlButton ? new CommandBarButtonClass() : (CommandBarControlClass)new CommandBarComboBoxClass();
            control.Type = type;
            control.Id = Id is int id ? id : 1;
            control.Parent = this;
            if (Before is int before) List.Insert(before - 1, control); else List.Add(control);
            return control;
        }

        internal System.Collections.Generic.IEnumerable<CommandBarControlClass> All()
        {
            foreach (var control in List.ToArray())
            {
                yield return control;
                if (control is CommandBarPopupClass popup)
                    foreach (var inner in popup.Items.All()) yield return inner;
            }
        }

        public IEnumerator GetEnumerator() => List.ToArray().GetEnumerator();
    }

    public abstract class CommandBarControlClass : CommandBarControl
    {
        internal MsoControlType Type;
        internal int Id;
        internal CommandBarControlsClass Parent;
        public string Caption { get; set; }
        public string Tag { get; set; }
        public string TooltipText { get; set; }
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public bool BeginGroup { get; set; }
        public void Delete(object Temporary) => Parent.List.Remove(this);
    }

    public class CommandBarButtonClass : CommandBarControlClass, CommandBarButton
    {
        public MsoButtonStyle Style { get; set; }
        public int FaceId { get; set; }
        public stdole.IPictureDisp Picture { get; set; }
        public stdole.IPictureDisp Mask { get; set; }
        public event _CommandBarButtonEvents_ClickEventHandler Click;

        /// <summary>What Office does when the button is clicked: each handler runs, its error reported as Office does.</summary>
        public void Execute() => Microsoft.Office.Interop.Outlook.Events.Fire(Click, this, false);
    }

    public class CommandBarPopupClass : CommandBarControlClass, CommandBarPopup
    {
        internal readonly CommandBarControlsClass Items = new CommandBarControlsClass();
        public CommandBarControls Controls => Items;
    }

    public class CommandBarComboBoxClass : CommandBarControlClass, CommandBarComboBox
    {
        public string Text { get; set; }
        public int ListCount => List.Entries.Count;
        public CommandBarList List { get; } = new CommandBarList();
    }

    /// <summary>A combo box's entries, read from 1.</summary>
    public class CommandBarList
    {
        internal readonly System.Collections.Generic.List<string> Entries = new System.Collections.Generic.List<string>();
        public string this[int Index] => Entries[Index - 1];
    }
}

namespace stdole
{
    /// <summary>A picture handed to a command bar button or a ribbon callback.</summary>
    public interface IPictureDisp { }
}
