// Stand-in for Office (not Office itself): Microsoft.Office.Core and stdole, the shared types
// the parts call.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Microsoft.Office.Core
{
    public enum MsoTriState { msoTrue = -1, msoFalse = 0, msoCTrue = 1, msoTriStateToggle = -3, msoTriStateMixed = -2 }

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
            _values[Name] = Value;
            _changed();
            return new Property(this, Name);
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
