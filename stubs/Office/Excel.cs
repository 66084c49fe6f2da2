// Stand-in for Office (not Office itself): Excel's object model, with an in-memory application
// whose workbooks are sheets of cells that open from and save to files (StandInFile).
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Xml.Linq;
using Microsoft.Office.StandIn;

namespace Microsoft.Office.Interop.Excel
{
    public enum XlSaveAction { xlDoNotSaveChanges = 2, xlSaveChanges = 1 }
    public enum XlSaveAsAccessMode { xlExclusive = 3, xlNoChange = 1, xlShared = 2 }
    public enum XlFileFormat { xlExcel8 = 56, xlOpenXMLWorkbook = 51, xlWorkbookDefault = 51 }

    public delegate void AppEvents_WorkbookEventHandler(Workbook Wb);
    public delegate void AppEvents_WorkbookBeforeCloseEventHandler(Workbook Wb, ref bool Cancel);

    [ComImport, Guid("000208D5-0000-0000-C000-000000000046"), CoClass(typeof(ApplicationClass))]
    public interface Application
    {
        Application Application { get; }
        Microsoft.Office.Core.COMAddIns COMAddIns { get; }
        Window ActiveWindow { get; }
        event AppEvents_WorkbookEventHandler WorkbookOpen;
        event AppEvents_WorkbookEventHandler NewWorkbook;
        event AppEvents_WorkbookEventHandler WorkbookActivate;
        event AppEvents_WorkbookBeforeCloseEventHandler WorkbookBeforeClose;
        Workbook ActiveWorkbook { get; }
        Workbooks Workbooks { get; }
        dynamic ActiveSheet { get; }
        dynamic Selection { get; }
        Range ActiveCell { get; }
        Sheets Worksheets { get; }
        int SheetsInNewWorkbook { get; set; }
        bool AlertBeforeOverwriting { get; set; }
        bool DisplayAlerts { get; set; }
        bool Visible { get; set; }
        string Version { get; }
        void Quit();
    }

    /// <summary>The window a workbook is shown in.</summary>
    public interface Window
    {
        int WindowNumber { get; }
    }

    public interface Workbooks : IEnumerable
    {
        int Count { get; }
        Workbook this[object index] { get; }
        Workbook Add([Optional] object Template);
        Workbook Open(string Filename, [Optional] object UpdateLinks, [Optional] object ReadOnly, [Optional] object Format, [Optional] object Password,
            [Optional] object WriteResPassword, [Optional] object IgnoreReadOnlyRecommended, [Optional] object Origin, [Optional] object Delimiter,
            [Optional] object Editable, [Optional] object Notify, [Optional] object Converter, [Optional] object AddToMru, [Optional] object Local, [Optional] object CorruptLoad);
    }

    public interface Workbook
    {
        Application Application { get; }
        string Name { get; }
        string Path { get; }
        string FullName { get; }
        bool Saved { get; set; }
        bool ReadOnly { get; }
        dynamic ActiveSheet { get; }
        Sheets Worksheets { get; }
        object CustomDocumentProperties { get; }
        void Activate();
        void Save();
        void SaveAs([Optional] object Filename, [Optional] object FileFormat, [Optional] object Password, [Optional] object WriteResPassword,
            [Optional] object ReadOnlyRecommended, [Optional] object CreateBackup, [Optional] object AccessMode, [Optional] object ConflictResolution,
            [Optional] object AddToMru, [Optional] object TextCodepage, [Optional] object TextVisualLayout, [Optional] object Local);
        void Close([Optional] object SaveChanges, [Optional] object Filename, [Optional] object RouteWorkbook);
    }

    public interface Sheets : IEnumerable
    {
        int Count { get; }
        object this[object index] { get; }
        object Add([Optional] object Before, [Optional] object After, [Optional] object Count, [Optional] object Type);
    }

    public interface Worksheet
    {
        string Name { get; set; }
        Range Cells { get; }
        Range UsedRange { get; }
        Range get_Range(object Cell1, [Optional] object Cell2);
        void Activate();
        object Paste([Optional] object Destination, [Optional] object Link);
    }

    public interface Range : IEnumerable
    {
        int Row { get; }
        int Column { get; }
        Range Cells { get; }
        Range Rows { get; }
        Range Columns { get; }
        int Count { get; }
        object NumberFormat { get; set; }
        object Value { get; set; }
        object Value2 { get; set; }
        string Text { get; }
        Hyperlinks Hyperlinks { get; }
        Worksheet Worksheet { get; }
        object this[object RowIndex, [Optional] object ColumnIndex] { get; set; }
        object ClearContents();
        object Select();
    }

    public interface Hyperlinks : IEnumerable
    {
        int Count { get; }
        object Add(object Anchor, string Address, [Optional] object SubAddress, [Optional] object ScreenTip, [Optional] object TextToDisplay);
    }

    public class Hyperlink
    {
        public string Address { get; internal set; }
        public string TextToDisplay { get; internal set; }
        internal int Row, Column;
    }

    /// <summary>The in-memory Excel; "Excel.Application" for CreateObject. As in Excel, each New Application is an Excel of its own.</summary>
    [ProgId("Excel.Application")]
    public class ApplicationClass : Application, Workbooks
    {
        internal readonly List<WorkbookClass> OpenWorkbooks = new List<WorkbookClass>();
        internal WorkbookClass Active;
        internal RangeClass SelectionRange;
        private int _newCount;
        // The add-ins registered on the machine load in every Excel: each instance lists the one
        // that the host loaded.
        private static readonly AddInList _addIns = new AddInList();
        private int _sheetsInNewWorkbook = 1;
        private bool _alertBeforeOverwriting = true, _displayAlerts = true, _visible;

        public Application Application => this;
        public Microsoft.Office.Core.COMAddIns COMAddIns => _addIns;
        private AppEvents_WorkbookEventHandler _workbookOpen, _newWorkbook, _workbookActivate;
        private AppEvents_WorkbookBeforeCloseEventHandler _workbookBeforeClose;
        public event AppEvents_WorkbookEventHandler WorkbookOpen { add => _workbookOpen += value; remove => _workbookOpen -= value; }
        public event AppEvents_WorkbookEventHandler NewWorkbook { add => _newWorkbook += value; remove => _newWorkbook -= value; }
        public event AppEvents_WorkbookEventHandler WorkbookActivate { add => _workbookActivate += value; remove => _workbookActivate -= value; }
        public event AppEvents_WorkbookBeforeCloseEventHandler WorkbookBeforeClose { add => _workbookBeforeClose += value; remove => _workbookBeforeClose -= value; }

        /// <summary>Asks the add-ins whether the workbook may close.</summary>
        internal bool MayClose(WorkbookClass workbook)
        {
            bool cancel = false;
            _workbookBeforeClose?.Invoke(workbook, ref cancel);
            return !cancel;
        }

        public Workbook ActiveWorkbook => Active;
        public Window ActiveWindow => Active;
        public Workbooks Workbooks => this;
        public dynamic ActiveSheet => Active?.ActiveSheet;
        public dynamic Selection => SelectionRange;
        public Range ActiveCell => SelectionRange == null ? null : new RangeClass(SelectionRange.Sheet, SelectionRange.Row, SelectionRange.Column, SelectionRange.Row, SelectionRange.Column);
        public Sheets Worksheets => Active?.Worksheets;
        public int SheetsInNewWorkbook { get => _sheetsInNewWorkbook; set => _sheetsInNewWorkbook = value; }
        public bool AlertBeforeOverwriting { get => _alertBeforeOverwriting; set => _alertBeforeOverwriting = value; }
        public bool DisplayAlerts { get => _displayAlerts; set => _displayAlerts = value; }
        public bool Visible { get => _visible; set => _visible = value; }
        public string Version => "16.0";

        public void Quit()
        {
            foreach (var workbook in OpenWorkbooks.ToList()) workbook.Close(false);
        }

        public int Count => OpenWorkbooks.Count;
        /// <summary>
        /// A name that matches no open workbook throws InvalidOperationException from First, and a
        /// bad number throws ArgumentOutOfRangeException, where Excel raises a COMException.
        /// </summary>
        public Workbook this[object index] => index is int i ? OpenWorkbooks[i - 1] : OpenWorkbooks.First(w => w.Name == (string)index);
        public IEnumerator GetEnumerator() => OpenWorkbooks.ToList().GetEnumerator();

        public Workbook Add([Optional] object Template)
        {
            var workbook = new WorkbookClass(this, "Book" + ++_newCount, null);
            for (int sheet = 2; sheet <= SheetsInNewWorkbook; sheet++) workbook.Add();
            // A template path that is not an existing file is silently ignored here and leaves a
            // blank workbook; Excel raises an error instead.
            if (Template is string template && File.Exists(template)) workbook.LoadFrom(template);
            _newWorkbook?.Invoke(workbook);
            return Activate(workbook);
        }

        public Workbook Open(string Filename, [Optional] object UpdateLinks, [Optional] object ReadOnly, [Optional] object Format, [Optional] object Password,
            [Optional] object WriteResPassword, [Optional] object IgnoreReadOnlyRecommended, [Optional] object Origin, [Optional] object Delimiter,
            [Optional] object Editable, [Optional] object Notify, [Optional] object Converter, [Optional] object AddToMru, [Optional] object Local, [Optional] object CorruptLoad)
        {
            string path = System.IO.Path.GetFullPath(Filename);
            var workbook = OpenWorkbooks.FirstOrDefault(w => w.FullName == path);
            if (workbook == null)
            {
                workbook = new WorkbookClass(this, System.IO.Path.GetFileName(path), path) { ReadOnly = ReadOnly is bool b && b };
                workbook.LoadFrom(path);
                _workbookOpen?.Invoke(workbook);
            }
            return Activate(workbook);
        }

        internal Workbook Activate(WorkbookClass workbook)
        {
            if (!OpenWorkbooks.Contains(workbook)) OpenWorkbooks.Add(workbook);
            Active = workbook;
            SelectionRange = new RangeClass(workbook.ActiveWorksheet, 1, 1, 1, 1);
            _workbookActivate?.Invoke(workbook);
            return workbook;
        }
    }

    public class WorkbookClass : Workbook, Sheets, Window
    {
        public int WindowNumber => Application.OpenWorkbooks.IndexOf(this) + 1;
        internal readonly ApplicationClass Application;
        internal readonly List<WorksheetClass> SheetList = new List<WorksheetClass>();
        internal WorksheetClass ActiveWorksheet;
        internal Dictionary<string, object> Properties = new Dictionary<string, object>();

        internal WorkbookClass(ApplicationClass application, string name, string fullName)
        {
            Application = application;
            Name = name;
            FullName = fullName ?? name;
            Saved = fullName != null;
            ActiveWorksheet = new WorksheetClass(this, "Sheet1");
            SheetList.Add(ActiveWorksheet);
        }

        internal void LoadFrom(string path)
        {
            var file = StandInFile.Load(path);
            Properties = file.Properties;
            var sheets = file.Content.Elements("sheet").ToList();
            if (sheets.Count == 0) return;
            SheetList.Clear();
            foreach (var sheetElement in sheets)
            {
                var sheet = new WorksheetClass(this, (string)sheetElement.Attribute("name"));
                foreach (var cell in sheetElement.Elements("cell"))
                    sheet.Values[Tuple.Create((int)cell.Attribute("row"), (int)cell.Attribute("column"))] = cell.Value;
                SheetList.Add(sheet);
            }
            ActiveWorksheet = SheetList[0];
        }

        Application Workbook.Application => Application;
        public string Name { get; private set; }
        public string FullName { get; private set; }
        public string Path => FullName == Name ? "" : System.IO.Path.GetDirectoryName(FullName);
        public bool Saved { get; set; }
        public bool ReadOnly { get; internal set; }
        public dynamic ActiveSheet => ActiveWorksheet;
        public Sheets Worksheets => this;
        public object CustomDocumentProperties => new PropertyList(Properties, () => Saved = false);
        public void Activate() => Application.Activate(this);

        public void Save()
        {
            if (FullName == Name) throw new InvalidOperationException("The workbook has no file yet: use SaveAs.");
            // Only sheet names, cell values and properties are written, so number formats,
            // hyperlinks and pasted pictures are lost when the file is reopened, unlike in an
            // Excel file.
            var file = new StandInFile { Properties = Properties };
            file.Content.Add(SheetList.Select(s => new XElement("sheet", new XAttribute("name", s.Name),
                s.Values.Select(v => new XElement("cell", new XAttribute("row", v.Key.Item1), new XAttribute("column", v.Key.Item2), Convert.ToString(v.Value))))));
            file.Save(FullName);
            Saved = true;
        }

        public void SaveAs([Optional] object Filename, [Optional] object FileFormat, [Optional] object Password, [Optional] object WriteResPassword,
            [Optional] object ReadOnlyRecommended, [Optional] object CreateBackup, [Optional] object AccessMode, [Optional] object ConflictResolution,
            [Optional] object AddToMru, [Optional] object TextCodepage, [Optional] object TextVisualLayout, [Optional] object Local)
        {
            // FileFormat and AccessMode are ignored here, so a name without an extension always
            // gets .xlsx, even with xlExcel8. An existing file is overwritten with no prompt,
            // though Excel asks when DisplayAlerts is on.
            if (Filename is string fileName)
            {
                // As Excel does, a name without an extension gets the default workbook's.
                if (!System.IO.Path.HasExtension(fileName)) fileName += ".xlsx";
                FullName = System.IO.Path.GetFullPath(fileName);
                Name = System.IO.Path.GetFileName(FullName);
            }
            ReadOnly = false;
            Save();
        }

        public void Close([Optional] object SaveChanges, [Optional] object Filename, [Optional] object RouteWorkbook)
        {
            if (!Application.MayClose(this)) return;
            // When SaveChanges is omitted, a workbook with unsaved changes closes here without
            // saving and without the prompt Excel shows when DisplayAlerts is on.
            if ((SaveChanges is bool save && save) || (SaveChanges is XlSaveAction action && action == XlSaveAction.xlSaveChanges)) Save();
            Application.OpenWorkbooks.Remove(this);
            if (Application.Active == this)
            {
                Application.Active = null;
                Application.SelectionRange = null;
                var next = Application.OpenWorkbooks.LastOrDefault();
                if (next != null) Application.Activate(next);
            }
        }

        public int Count => SheetList.Count;
        public object this[object index] => index is int i ? SheetList[i - 1] : SheetList.First(s => s.Name == (string)index);
        public IEnumerator GetEnumerator() => SheetList.ToList().GetEnumerator();

        public object Add([Optional] object Before, [Optional] object After, [Optional] object Count, [Optional] object Type)
        {
            // Before, After, Count and Type are ignored: one sheet is always appended last, where
            // Excel inserts it before the active sheet by default.
            var sheet = new WorksheetClass(this, "Sheet" + (SheetList.Count + 1));
            SheetList.Add(sheet);
            ActiveWorksheet = sheet;
            Saved = false;
            return sheet;
        }
    }

    public class WorksheetClass : Worksheet
    {
        internal readonly WorkbookClass Workbook;
        internal readonly Dictionary<Tuple<int, int>, object> Values = new Dictionary<Tuple<int, int>, object>();
        internal readonly List<Hyperlink> Links = new List<Hyperlink>();
        internal readonly List<Tuple<int, int, System.Drawing.Image>> Pictures = new List<Tuple<int, int, System.Drawing.Image>>();

        internal WorksheetClass(WorkbookClass workbook, string name)
        {
            Workbook = workbook;
            Name = name;
        }

        public string Name { get; set; }
        public Range Cells => new RangeClass(this, 1, 1, 1048576, 16384);
        internal readonly Dictionary<Tuple<int, int>, object> Formats = new Dictionary<Tuple<int, int>, object>();

        /// <summary>As in Excel, from the first to the last row and column that hold a value (A1 on an empty sheet).</summary>
        public Range UsedRange => new RangeClass(this, Values.Keys.Select(k => k.Item1).DefaultIfEmpty(1).Min(), Values.Keys.Select(k => k.Item2).DefaultIfEmpty(1).Min(),
            Values.Keys.Select(k => k.Item1).DefaultIfEmpty(1).Max(), Values.Keys.Select(k => k.Item2).DefaultIfEmpty(1).Max());

        /// <summary>A range by address, "A1" or "A1:C3".</summary>
        public Range get_Range(object Cell1, [Optional] object Cell2)
        {
            // Only cell addresses parse here: a whole column such as "A:A" leaves no digits for
            // int.Parse and throws FormatException, though Excel accepts it.
            var parts = ((string)Cell1).Split(':');
            var first = RangeClass.Parse(parts[0]);
            var last = RangeClass.Parse(Cell2 as string ?? parts[parts.Length - 1]);
            return new RangeClass(this, first.Item1, first.Item2, last.Item1, last.Item2);
        }

        public void Activate()
        {
            Workbook.ActiveWorksheet = this;
            Workbook.Activate();
        }

        /// <summary>
        /// Places the clipboard's picture at the destination cell; as in Excel, Link can't go with a
        /// destination. Mono's clipboard gives no picture back, so here nothing is pasted.
        /// </summary>
        public object Paste([Optional] object Destination, [Optional] object Link)
        {
            if (Destination != null && Link != Type.Missing) throw new COMException("Paste method of Worksheet class failed");
            var at = (RangeClass)(Destination ?? Workbook.Application.SelectionRange);
            var picture = System.Windows.Forms.Clipboard.GetImage() ?? throw new COMException("Nothing to paste.");
            Pictures.Add(Tuple.Create(at.Row, at.Column, picture));
            Workbook.Saved = false;
            return null;
        }
    }

    public class RangeClass : Range, Hyperlinks
    {
        internal readonly WorksheetClass Sheet;
        private readonly int _lastRow, _lastColumn;

        internal RangeClass(WorksheetClass sheet, int row, int column, int lastRow, int lastColumn)
        {
            Sheet = sheet;
            Row = row;
            Column = column;
            _lastRow = lastRow;
            _lastColumn = lastColumn;
        }

        internal static Tuple<int, int> Parse(string address)
        {
            address = address.Replace("$", "").ToUpperInvariant();
            int column = 0, i = 0;
            for (; i < address.Length && char.IsLetter(address[i]); i++) column = column * 26 + (address[i] - 'A' + 1);
            return Tuple.Create(int.Parse(address.Substring(i)), column);
        }

        public int Row { get; }
        public int Column { get; }
        public Range Cells => this;
        public Range Rows => new RangeClass(Sheet, Row, Column, _lastRow, Column);
        public Range Columns => new RangeClass(Sheet, Row, Column, Row, _lastColumn);

        /// <summary>The number of cells; of rows for Rows, of columns for Columns.</summary>
        public int Count => (_lastRow - Row + 1) * (_lastColumn - Column + 1);

        public object NumberFormat
        {
            // Only the first cell's format is read or set, where Excel applies it to the whole
            // range.
            get { Sheet.Formats.TryGetValue(Tuple.Create(Row, Column), out object f); return f ?? "General"; }
            set => Sheet.Formats[Tuple.Create(Row, Column)] = value;
        }
        public Worksheet Worksheet => Sheet;
        public Hyperlinks Hyperlinks => this;

        private IEnumerable<Tuple<int, int>> Addresses =>
            Sheet.Values.Keys.Where(k => k.Item1 >= Row && k.Item1 <= _lastRow && k.Item2 >= Column && k.Item2 <= _lastColumn).ToList();

        public object Value
        {
            // The getter reads only the range's first cell, where Excel gives a two-dimensional
            // array for a range of several cells.
            get { Sheet.Values.TryGetValue(Tuple.Create(Row, Column), out object v); return v; }
            set
            {
                // Filling stops after 1001 rows and 1001 columns, so Cells.Value = x fills only
                // that corner, while Excel fills the whole range. An array value is stored whole
                // in each cell instead of being spread across the range.
                for (int r = Row; r <= Math.Min(_lastRow, Row + 1000); r++)
                    for (int c = Column; c <= Math.Min(_lastColumn, Column + 1000); c++)
                        this[r - Row + 1, c - Column + 1] = value;
            }
        }

        public object Value2 { get => Value; set => Value = value; }
        /// <summary>
        /// Text is the raw value as a string and ignores NumberFormat, where Excel shows the
        /// formatted text.
        /// </summary>
        public string Text => Convert.ToString(Value);

        /// <summary>The cell at row and column counted from this range's first cell (1-based).</summary>
        public object this[object RowIndex, [Optional] object ColumnIndex]
        {
            get => new RangeClass(Sheet, Row + (int)RowIndex - 1, Column + (ColumnIndex is int c ? c : 1) - 1, Row + (int)RowIndex - 1, Column + (ColumnIndex is int c2 ? c2 : 1) - 1);
            set
            {
                var key = Tuple.Create(Row + (int)RowIndex - 1, Column + (ColumnIndex is int c ? c : 1) - 1);
                object stored = value is RangeClass range ? range.Value : value;
                if (stored == null) Sheet.Values.Remove(key); else Sheet.Values[key] = stored;
                Sheet.Workbook.Saved = false;
            }
        }

        public object ClearContents()
        {
            foreach (var key in Addresses) Sheet.Values.Remove(key);
            Sheet.Workbook.Saved = false;
            return true;
        }

        public object Select()
        {
            Sheet.Workbook.Application.SelectionRange = this;
            return true;
        }

        /// <summary>
        /// Only cells that hold a value are enumerated, and enumerating Hyperlinks yields these
        /// same cells rather than links; Excel yields every cell, and Hyperlink objects.
        /// </summary>
        public IEnumerator GetEnumerator() => Addresses.Select(k => new RangeClass(Sheet, k.Item1, k.Item2, k.Item1, k.Item2)).GetEnumerator();

        int Hyperlinks.Count => Sheet.Links.Count(l => l.Row >= Row && l.Row <= _lastRow && l.Column >= Column && l.Column <= _lastColumn);

        /// <summary>Links the anchor's first cell to Address and shows the text to display there.</summary>
        public object Add(object Anchor, string Address, [Optional] object SubAddress, [Optional] object ScreenTip, [Optional] object TextToDisplay)
        {
            var anchor = (RangeClass)Anchor;
            string text = TextToDisplay as string ?? Address;
            anchor[1, 1] = text;
            var link = new Hyperlink { Address = Address, TextToDisplay = text, Row = anchor.Row, Column = anchor.Column };
            Sheet.Links.Add(link);
            return link;
        }
    }
}
