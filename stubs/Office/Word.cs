// Stand-in for Office (not Office itself): Word's object model, with an in-memory application
// whose documents are text that opens from and saves to files (StandInFile).
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using System.Xml.Linq;
using Microsoft.Office.Core;
using Microsoft.Office.StandIn;

namespace Microsoft.Office.Interop.Word
{
    /// <summary>
    /// Imitates Word's interop object model in memory. Each document is one string, with paragraphs
    /// separated by \r, loaded from and saved to StandInFile. Ranges, the selection, paragraphs,
    /// words, pictures, hyperlinks and mail merge fields are offsets into that string. Every edit
    /// goes through DocumentClass.Replace, which also shifts the application's single selection
    /// range. Activating, opening, adding and closing documents update the active document and
    /// raise the application's events.
    /// </summary>
    public enum WdCollapseDirection { wdCollapseEnd = 0, wdCollapseStart = 1 }
    public enum WdColorIndex { wdAuto = 0, wdBlack = 1, wdBlue = 2, wdYellow = 7, wdNoHighlight = 0 }
    public enum WdSelectionType { wdNoSelection = 0, wdSelectionIP = 1, wdSelectionNormal = 2 }
    public enum WdSaveFormat { wdFormatDocument = 0, wdFormatTemplate = 1, wdFormatText = 2, wdFormatHTML = 8, wdFormatFilteredHTML = 10, wdFormatXMLDocument = 12, wdFormatXMLTemplate = 14, wdFormatDocumentDefault = 16 }
    public enum WdMailMergeDestination { wdSendToNewDocument = 0, wdSendToPrinter = 1, wdSendToEmail = 2, wdSendToFax = 3 }
    public enum WdMailMergeActiveRecord { wdNoActiveRecord = -1, wdNextRecord = -2, wdPreviousRecord = -3, wdFirstRecord = -4, wdLastRecord = -5 }
    public enum WdViewType { wdNormalView = 1, wdOutlineView = 2, wdPrintView = 3, wdPrintPreview = 4, wdMasterView = 5, wdWebView = 6, wdReadingView = 7 }
    public enum WdSaveOptions { wdDoNotSaveChanges = 0, wdPromptToSaveChanges = -2, wdSaveChanges = -1 }

    public delegate void ApplicationEvents4_DocumentChangeEventHandler();
    public delegate void ApplicationEvents4_DocumentOpenEventHandler(Document Doc);
    public delegate void ApplicationEvents4_DocumentBeforeCloseEventHandler(Document Doc, ref bool Cancel);
    public delegate void DocumentEvents2_CloseEventHandler();

    [ComImport, Guid("00020970-0000-0000-C000-000000000046"), CoClass(typeof(ApplicationClass))]
    public interface Application
    {
        Application Application { get; }
        Microsoft.Office.Core.COMAddIns COMAddIns { get; }
        event ApplicationEvents4_DocumentChangeEventHandler DocumentChange;
        event ApplicationEvents4_DocumentOpenEventHandler DocumentOpen;
        event ApplicationEvents4_DocumentBeforeCloseEventHandler DocumentBeforeClose;
        void Activate();
        Document ActiveDocument { get; }
        Documents Documents { get; }
        Selection Selection { get; }
        Options Options { get; }
        bool Visible { get; set; }
        string Version { get; }
        void Quit([Optional] ref object SaveChanges, [Optional] ref object OriginalFormat, [Optional] ref object RouteDocument);
    }

    public interface Documents : IEnumerable
    {
        int Count { get; }
        Document this[object index] { get; }
        Document Add([Optional] ref object Template, [Optional] ref object NewTemplate, [Optional] ref object DocumentType, [Optional] ref object Visible);
        Document Open(ref object FileName, [Optional] ref object ConfirmConversions, [Optional] ref object ReadOnly, [Optional] ref object AddToRecentFiles,
            [Optional] ref object PasswordDocument, [Optional] ref object PasswordTemplate, [Optional] ref object Revert, [Optional] ref object WritePasswordDocument,
            [Optional] ref object WritePasswordTemplate, [Optional] ref object Format, [Optional] ref object Encoding, [Optional] ref object Visible,
            [Optional] ref object OpenAndRepair, [Optional] ref object DocumentDirection, [Optional] ref object NoEncodingDialog, [Optional] ref object XMLTransform);
    }

    public interface DocumentEvents2_Event
    {
        event DocumentEvents2_CloseEventHandler Close;
    }

    public interface Document : DocumentEvents2_Event
    {
        Application Application { get; }
        string Name { get; }
        string Path { get; }
        string FullName { get; }
        bool Saved { get; set; }
        bool ReadOnly { get; }
        Range Content { get; }
        Window ActiveWindow { get; }
        InlineShapes InlineShapes { get; }
        Hyperlinks Hyperlinks { get; }
        RangeList Words { get; }
        RangeList Sentences { get; }
        RangeList Characters { get; }
        object CustomDocumentProperties { get; }
        MailMerge MailMerge { get; }
        WebOptions WebOptions { get; }
        Paragraphs Paragraphs { get; }
        Range Range([Optional] ref object Start, [Optional] ref object End);
        void Activate();
        void Save();
        void SaveAs([Optional] ref object FileName, [Optional] ref object FileFormat, [Optional] ref object LockComments, [Optional] ref object Password,
            [Optional] ref object AddToRecentFiles, [Optional] ref object WritePassword, [Optional] ref object ReadOnlyRecommended, [Optional] ref object EmbedTrueTypeFonts,
            [Optional] ref object SaveNativePictureFormat, [Optional] ref object SaveFormsData, [Optional] ref object SaveAsAOCELetter, [Optional] ref object Encoding,
            [Optional] ref object InsertLineBreaks, [Optional] ref object AllowSubstitutions, [Optional] ref object LineEnding, [Optional] ref object AddBiDiMarks);
        void Close([Optional] ref object SaveChanges, [Optional] ref object OriginalFormat, [Optional] ref object RouteDocument);
    }

    public interface Range
    {
        int Start { get; set; }
        int End { get; set; }
        string Text { get; set; }
        WdColorIndex HighlightColorIndex { get; set; }
        InlineShapes InlineShapes { get; }
        Hyperlinks Hyperlinks { get; }
        Paragraphs Paragraphs { get; }
        void InsertAfter(string Text);
        void InsertBefore(string Text);
        void Collapse([Optional] ref object Direction);
        object Delete([Optional] ref object Unit, [Optional] ref object Count);
        void Select();
    }

    public interface WebOptions
    {
        int Encoding { get; set; }
        bool RelyOnCSS { get; set; }
        bool OrganizeInFolder { get; set; }
        bool UseLongFileNames { get; set; }
        bool AllowPNG { get; set; }
    }

    /// <summary>
    /// A merge document: its merge fields (written «Name» in the text), the records of its data
    /// source, and where Execute sends the merged records.
    /// </summary>
    public interface MailMerge
    {
        MailMergeFields Fields { get; }
        MailMergeDataSource DataSource { get; }
        WdMailMergeDestination Destination { get; set; }
        bool SuppressBlankLines { get; set; }
        bool MailAsAttachment { get; set; }
        string MailSubject { get; set; }
        string MailAddressFieldName { get; set; }
        int ViewMailMergeFieldCodes { get; set; }
        void OpenDataSource(string Name, [Optional] ref object Format, [Optional] ref object ConfirmConversions, [Optional] ref object ReadOnly,
            [Optional] ref object LinkToSource, [Optional] ref object AddToRecentFiles, [Optional] ref object PasswordDocument, [Optional] ref object PasswordTemplate,
            [Optional] ref object Revert, [Optional] ref object WritePasswordDocument, [Optional] ref object WritePasswordTemplate, [Optional] ref object Connection,
            [Optional] ref object SQLStatement, [Optional] ref object SQLStatement1, [Optional] ref object OpenExclusive, [Optional] ref object SubType);
        void Execute([Optional] ref object Pause);
    }

    public interface MailMergeFields : IEnumerable
    {
        int Count { get; }
        MailMergeField this[int Index] { get; }
        MailMergeField Add(Range Range, string Name);
    }

    public interface MailMergeField
    {
        Range Code { get; }
    }

    public interface MailMergeDataSource
    {
        string Name { get; }
        int ActiveRecord { get; set; }
        int FirstRecord { get; set; }
        int LastRecord { get; set; }
        int RecordCount { get; }
        MailMergeDataFields DataFields { get; }
    }

    public interface MailMergeDataFields : IEnumerable
    {
        int Count { get; }
        MailMergeDataField this[object Index] { get; }
    }

    public interface MailMergeDataField
    {
        string Name { get; }
        string Value { get; }
    }

    public interface Paragraphs : IEnumerable
    {
        int Count { get; }
        Paragraph First { get; }
        Paragraph this[int Index] { get; }
    }

    public interface Paragraph
    {
        Range Range { get; }
    }

    public interface RangeList : IEnumerable
    {
        int Count { get; }
        Range this[int index] { get; }
    }

    public interface Selection
    {
        Range Range { get; }
        WdSelectionType Type { get; }
        string Text { get; }
        void TypeText(string Text);
        void TypeParagraph();
        void Collapse([Optional] ref object Direction);
    }

    public interface Options
    {
        bool Overtype { get; set; }
        bool ReplaceSelection { get; set; }
    }

    public interface Window
    {
        Application Application { get; }
        bool Active { get; }
        View View { get; }
        void SetFocus();
        void Activate();
    }

    public interface View
    {
        WdViewType Type { get; set; }
    }

    public interface InlineShapes : IEnumerable
    {
        int Count { get; }
        InlineShape AddPicture(string FileName, [Optional] ref object LinkToFile, [Optional] ref object SaveWithDocument, [Optional] ref object Range);
    }

    public interface InlineShape
    {
        string FileName { get; }
        Range Range { get; }
    }

    public interface Hyperlinks : IEnumerable
    {
        int Count { get; }
        Hyperlink Add(object Anchor, [Optional] ref object Address, [Optional] ref object SubAddress, [Optional] ref object ScreenTip, [Optional] ref object TextToDisplay, [Optional] ref object Target);
    }

    public interface Hyperlink
    {
        string Address { get; }
        string TextToDisplay { get; }
    }

    /// <summary>Word's global object: the active window of the Word that last activated a document.</summary>
    [ComImport, Guid("000209B9-0000-0000-C000-000000000046"), CoClass(typeof(GlobalClass))]
    public interface Global
    {
        Window ActiveWindow { get; }
    }

    public class GlobalClass : Global
    {
        public Window ActiveWindow => ApplicationClass.Running?.Active;
    }

    /// <summary>The in-memory Word; "Word.Application" for CreateObject.</summary>
    [ProgId("Word.Application"), Guid("000209FF-0000-0000-C000-000000000046")]
    public class ApplicationClass : Application, Documents, Options
    {
        internal readonly List<DocumentClass> OpenDocuments = new List<DocumentClass>();
        internal static ApplicationClass Running;
        private static ApplicationClass _registered;
        private readonly ApplicationClass _main;
        internal DocumentClass Active;
        internal RangeClass SelectionRange;
        private int _newCount;
        private readonly AddInList _addIns = new AddInList();
        private bool _visible, _overtype, _replaceSelection = true;

        /// <summary>Once the host has registered its Word as the running one, New Application gives a handle on that one, as Word runs once.</summary>
        public ApplicationClass() { _main = _registered ?? this; }
        public void Register() => _registered = this;

        public Application Application => _main;
        public Microsoft.Office.Core.COMAddIns COMAddIns => _main._addIns;
        private ApplicationEvents4_DocumentChangeEventHandler _documentChange;
        private ApplicationEvents4_DocumentOpenEventHandler _documentOpen;
        private ApplicationEvents4_DocumentBeforeCloseEventHandler _documentBeforeClose;
        public event ApplicationEvents4_DocumentChangeEventHandler DocumentChange { add => _main._documentChange += value; remove => _main._documentChange -= value; }
        public event ApplicationEvents4_DocumentOpenEventHandler DocumentOpen { add => _main._documentOpen += value; remove => _main._documentOpen -= value; }
        public event ApplicationEvents4_DocumentBeforeCloseEventHandler DocumentBeforeClose { add => _main._documentBeforeClose += value; remove => _main._documentBeforeClose -= value; }

        /// <summary>Asks the add-ins whether the document may close.</summary>
        internal bool MayClose(DocumentClass document)
        {
            bool cancel = false;
            _documentBeforeClose?.Invoke(document, ref cancel);
            return !cancel;
        }

        internal void OnDocumentChange() => _documentChange?.Invoke();

        /// <summary>Brings the active document's window to the front.</summary>
        public void Activate() { if (_main.Active != null) _main.Activate(_main.Active); }

        public Document ActiveDocument => _main.Active;
        public Documents Documents => _main;
        public Selection Selection => _main.Active == null ? null : new SelectionClass(_main);
        public Options Options => _main;
        public bool Visible { get => _main._visible; set => _main._visible = value; }
        /// <summary>
        /// Always "16.0" in this stub; real Word reports the version that is installed.
        /// </summary>
        public string Version => "16.0";
        public bool Overtype { get => _main._overtype; set => _main._overtype = value; }
        public bool ReplaceSelection { get => _main._replaceSelection; set => _main._replaceSelection = value; }

        /// <summary>
        /// Only closes each open document, passing SaveChanges on, and the application object stays
        /// usable; real Word also exits its process.
        /// </summary>
        public void Quit([Optional] ref object SaveChanges, [Optional] ref object OriginalFormat, [Optional] ref object RouteDocument)
        {
            foreach (var document in _main.OpenDocuments.ToList()) document.Close(ref SaveChanges, ref OriginalFormat, ref RouteDocument);
        }

        public int Count => OpenDocuments.Count;
        public Document this[object index] => index is int i ? OpenDocuments[i - 1] : OpenDocuments.First(d => d.Name == (string)index || d.FullName == (string)index);
        public IEnumerator GetEnumerator() => OpenDocuments.ToList().GetEnumerator();

        public Document Add([Optional] ref object Template, [Optional] ref object NewTemplate, [Optional] ref object DocumentType, [Optional] ref object Visible)
        {
            var document = new DocumentClass(this, "Document" + ++_newCount, null);
            if (Template is string template && File.Exists(template)) document.LoadFrom(template);
            return Activate(document);
        }

        public Document Open(ref object FileName, [Optional] ref object ConfirmConversions, [Optional] ref object ReadOnly, [Optional] ref object AddToRecentFiles,
            [Optional] ref object PasswordDocument, [Optional] ref object PasswordTemplate, [Optional] ref object Revert, [Optional] ref object WritePasswordDocument,
            [Optional] ref object WritePasswordTemplate, [Optional] ref object Format, [Optional] ref object Encoding, [Optional] ref object Visible,
            [Optional] ref object OpenAndRepair, [Optional] ref object DocumentDirection, [Optional] ref object NoEncodingDialog, [Optional] ref object XMLTransform)
        {
            string path = System.IO.Path.GetFullPath((string)FileName);
            var document = OpenDocuments.FirstOrDefault(d => d.FullName == path);
            if (document == null)
            {
                document = new DocumentClass(this, System.IO.Path.GetFileName(path), path) { ReadOnly = ReadOnly is bool b && b };
                document.LoadFrom(path);
                Activate(document);
                _documentOpen?.Invoke(document);
            }
            return Activate(document);
        }

        internal Document Activate(DocumentClass document)
        {
            if (!OpenDocuments.Contains(document)) OpenDocuments.Add(document);
            Active = document;
            Running = this;
            SelectionRange = new RangeClass(document, document.Text.Length, document.Text.Length);
            OnDocumentChange();
            return document;
        }
    }

    /// <summary>A document: its text, pictures, hyperlinks and custom properties.</summary>
    public class DocumentClass : Document, Window
    {
        internal readonly ApplicationClass Owner;
        internal string Text = "";
        internal readonly List<InlineShapeClass> Pictures = new List<InlineShapeClass>();
        internal readonly List<HyperlinkClass> Links = new List<HyperlinkClass>();
        internal Dictionary<string, object> Properties = new Dictionary<string, object>();

        internal DocumentClass(ApplicationClass application, string name, string fullName)
        {
            Owner = application;
            Name = name;
            FullName = fullName ?? name;
            Saved = fullName != null;
        }

        internal void LoadFrom(string path)
        {
            var file = StandInFile.Load(path);
            Properties = file.Properties;
            Text = string.Join("\r", file.Content.Elements("text").Select(t => t.Value));
        }

        public string Name { get; private set; }
        public string FullName { get; private set; }
        public string Path => FullName == Name ? "" : System.IO.Path.GetDirectoryName(FullName);
        public bool Saved { get; set; }
        public bool ReadOnly { get; internal set; }
        public Range Content => new RangeClass(this, 0, Text.Length);
        public Window ActiveWindow => this;
        public InlineShapes InlineShapes => new InlineShapesClass(this, Content);
        public Hyperlinks Hyperlinks => new HyperlinksClass(this, Content);
        public RangeList Words => new RangeListClass(this, @"\S+\s*");
        public RangeList Sentences => new RangeListClass(this, @"[^.!?\r]+[.!?\r]*\s*");
        public RangeList Characters => new RangeListClass(this, @"(?s).");
        public object CustomDocumentProperties => new PropertyList(Properties, () => Saved = false);
        private MailMergeClass _mailMerge;
        public MailMerge MailMerge => _mailMerge ?? (_mailMerge = new MailMergeClass(this));
        public WebOptions WebOptions { get; } = new WebOptionsClass();
        public Paragraphs Paragraphs => Content.Paragraphs;

        public Range Range([Optional] ref object Start, [Optional] ref object End)
        {
            int start = Start is int s ? s : 0;
            int end = End is int e ? e : Text.Length;
            return new RangeClass(this, start, end);
        }

        public Application Application => Owner;
        public void Activate() => Owner.Activate(this);
        public void SetFocus() => Activate();
        bool Window.Active => Owner.Active == this;
        View Window.View => _view;
        private readonly ViewClass _view = new ViewClass();

        public void Save()
        {
            // This stub throws for a document never saved; real Word shows its Save As dialog
            // instead.
            if (FullName == Name) throw new InvalidOperationException("The document has no file yet: use SaveAs.");
            var file = new StandInFile { Properties = Properties };
            file.Content.Add(Text.Split('\r').Select(p => new XElement("text", p)));
            file.Save(FullName);
            Saved = true;
        }

        /// <summary>
        /// FileFormat, Password, Encoding, LineEnding and the other options are ignored in this
        /// stub, which always writes the StandInFile form; real Word writes the chosen format.
        /// </summary>
        public void SaveAs([Optional] ref object FileName, [Optional] ref object FileFormat, [Optional] ref object LockComments, [Optional] ref object Password,
            [Optional] ref object AddToRecentFiles, [Optional] ref object WritePassword, [Optional] ref object ReadOnlyRecommended, [Optional] ref object EmbedTrueTypeFonts,
            [Optional] ref object SaveNativePictureFormat, [Optional] ref object SaveFormsData, [Optional] ref object SaveAsAOCELetter, [Optional] ref object Encoding,
            [Optional] ref object InsertLineBreaks, [Optional] ref object AllowSubstitutions, [Optional] ref object LineEnding, [Optional] ref object AddBiDiMarks)
        {
            if (FileName is string fileName)
            {
                // As Word does, a name without an extension gets the default document's.
                if (!System.IO.Path.HasExtension(fileName)) fileName += ".docx";
                FullName = System.IO.Path.GetFullPath(fileName);
                Name = System.IO.Path.GetFileName(FullName);
            }
            ReadOnly = false;
            Save();
        }

        private DocumentEvents2_CloseEventHandler _close;
        event DocumentEvents2_CloseEventHandler DocumentEvents2_Event.Close { add => _close += value; remove => _close -= value; }

        public void Close([Optional] ref object SaveChanges, [Optional] ref object OriginalFormat, [Optional] ref object RouteDocument)
        {
            if (!Owner.MayClose(this)) return;
            // Only true or wdSaveChanges saves. A missing argument or wdPromptToSaveChanges closes
            // without saving, where real Word asks the user about a changed document. A plain int
            // such as -1 does not save here either.
            if ((SaveChanges is bool save && save) || (SaveChanges is WdSaveOptions option && option == WdSaveOptions.wdSaveChanges)) Save();
            _close?.Invoke();
            Owner.OpenDocuments.Remove(this);
            if (Owner.Active == this)
            {
                Owner.Active = null;
                var next = Owner.OpenDocuments.LastOrDefault();
                if (next != null) Owner.Activate(next);
                else Owner.OnDocumentChange();
            }
        }

        /// <summary>
        /// Replaces the text between start and end, moving what follows. As in Word, the selection
        /// follows: an edit before it moves it, one that reaches it leaves the insertion point after the new text.
        /// </summary>
        internal void Replace(int start, int end, string text)
        {
            Text = Text.Substring(0, start) + text + Text.Substring(end);
            Saved = false;
            var selection = Owner.SelectionRange;
            if (selection == null || selection.Document != this || selection.End < start) return;
            if (selection.Start > end)
            {
                selection.Start += text.Length - (end - start);
                selection.End += text.Length - (end - start);
            }
            else selection.Start = selection.End = start + text.Length;
        }
    }

    internal class ViewClass : View
    {
        public WdViewType Type { get; set; } = WdViewType.wdPrintView;
    }

    public class RangeClass : Range
    {
        internal readonly DocumentClass Document;

        internal RangeClass(DocumentClass document, int start, int end)
        {
            Document = document;
            Start = Math.Max(0, Math.Min(start, document.Text.Length));
            End = Math.Max(Start, Math.Min(end, document.Text.Length));
        }

        public int Start { get; set; }
        public int End { get; set; }
        public WdColorIndex HighlightColorIndex { get; set; }
        public InlineShapes InlineShapes => new InlineShapesClass(Document, this);
        public Hyperlinks Hyperlinks => new HyperlinksClass(Document, this);

        /// <summary>The paragraphs (text up to each paragraph mark) within this range.</summary>
        public Paragraphs Paragraphs => new ParagraphsClass(Regex.Matches(Text, @"[^\r]+\r?|\r").Cast<Match>()
            .Select(m => (Paragraph)new ParagraphClass(new RangeClass(Document, Start + m.Index, Start + m.Index + m.Length))).ToList());

        public string Text
        {
            get => Document.Text.Substring(Start, End - Start);
            set { Document.Replace(Start, End, value ?? ""); End = Start + (value ?? "").Length; }
        }

        public void InsertAfter(string Text) { Document.Replace(End, End, Text); End += Text.Length; }
        public void InsertBefore(string Text) { Document.Replace(Start, Start, Text); End += Text.Length; }

        public void Collapse([Optional] ref object Direction)
        {
            if (Direction is WdCollapseDirection d && d == WdCollapseDirection.wdCollapseEnd) Start = End; else End = Start;
        }

        /// <summary>
        /// Unit and Count are ignored in this stub, and a collapsed range deletes nothing and
        /// returns 0. Real Word deletes by the given unit, and on an insertion point deletes the
        /// next character.
        /// </summary>
        public object Delete([Optional] ref object Unit, [Optional] ref object Count)
        {
            int length = End - Start;
            Document.Replace(Start, End, "");
            End = Start;
            return length;
        }

        public void Select()
        {
            Document.Activate();
            Document.Owner.SelectionRange = new RangeClass(Document, Start, End);
        }
    }

    internal class WebOptionsClass : WebOptions
    {
        public int Encoding { get; set; } = 65001;
        public bool RelyOnCSS { get; set; }
        public bool OrganizeInFolder { get; set; }
        public bool UseLongFileNames { get; set; }
        public bool AllowPNG { get; set; }
    }

    public class MailMergeClass : MailMerge, MailMergeFields, MailMergeDataSource, MailMergeDataFields
    {
        private static readonly Regex FieldPattern = new Regex("«(?<name>[^»]+)»");
        private readonly DocumentClass _document;
        private List<string> _columns = new List<string>();
        private List<string[]> _records = new List<string[]>();
        private int _active = -1;

        internal MailMergeClass(DocumentClass document) { _document = document; }

        public MailMergeFields Fields => this;
        public MailMergeDataSource DataSource => this;
        public WdMailMergeDestination Destination { get; set; }
        public bool SuppressBlankLines { get; set; }
        public bool MailAsAttachment { get; set; }
        public string MailSubject { get; set; }
        public string MailAddressFieldName { get; set; }
        public int ViewMailMergeFieldCodes { get; set; }

        /// <summary>Reads the records: a text file whose first line names the fields, values separated by tabs.</summary>
        public void OpenDataSource(string Name, [Optional] ref object Format, [Optional] ref object ConfirmConversions, [Optional] ref object ReadOnly,
            [Optional] ref object LinkToSource, [Optional] ref object AddToRecentFiles, [Optional] ref object PasswordDocument, [Optional] ref object PasswordTemplate,
            [Optional] ref object Revert, [Optional] ref object WritePasswordDocument, [Optional] ref object WritePasswordTemplate, [Optional] ref object Connection,
            [Optional] ref object SQLStatement, [Optional] ref object SQLStatement1, [Optional] ref object OpenExclusive, [Optional] ref object SubType)
        {
            var lines = File.ReadAllLines(Name).Where(l => l.Length > 0).ToList();
            _columns = lines[0].Split('\t').ToList();
            _records = lines.Skip(1).Select(l => l.Split('\t')).ToList();
            this.Name = Name;
            FirstRecord = 1;
            LastRecord = _records.Count;
            _active = _records.Count > 0 ? 1 : -1;
        }

        /// <summary>Merges the records FirstRecord to LastRecord into one new document, each record on its own page.</summary>
        public void Execute([Optional] ref object Pause)
        {
            if (_records.Count == 0) throw new InvalidOperationException("The document has no data source.");
            var pages = Enumerable.Range(FirstRecord, LastRecord - FirstRecord + 1).Select(r =>
                FieldPattern.Replace(_document.Text, m => Value(r, m.Groups["name"].Value) ?? ""));
            // Printer, e-mail and fax destinations end here without sending anything, and
            // SuppressBlankLines is never applied. Real Word carries out each destination.
            if (Destination != WdMailMergeDestination.wdSendToNewDocument) return;
            object missing = System.Type.Missing;
            var merged = (DocumentClass)_document.Owner.Add(ref missing, ref missing, ref missing, ref missing);
            merged.Text = string.Join("\f", pages);
        }

        private string Value(int record, string field)
        {
            field = field.Split(' ')[0]; // a field's name comes before its switches («Name \* MERGEFORMAT»)
            int column = _columns.FindIndex(c => string.Equals(c, field, StringComparison.OrdinalIgnoreCase));
            var values = _records[record - 1];
            return column < 0 || column >= values.Length ? null : values[column];
        }

        private List<MailMergeField> FieldList =>
            FieldPattern.Matches(_document.Text).Cast<Match>().Select(m => (MailMergeField)new MailMergeFieldClass(m.Groups["name"].Value)).ToList();
        int MailMergeFields.Count => FieldList.Count;
        MailMergeField MailMergeFields.this[int Index] => FieldList[Index - 1];
        IEnumerator IEnumerable.GetEnumerator() => FieldList.GetEnumerator();

        /// <summary>Writes the merge field «Name» over the range.</summary>
        public MailMergeField Add(Range Range, string Name)
        {
            // Writes plain text «Name» rather than a MERGEFIELD field, as real Word inserts.
            // Execute and Fields find it again only by that text pattern.
            Range.Text = "«" + Name + "»";
            return new MailMergeFieldClass(Name);
        }

        public string Name { get; private set; } = "";
        public int FirstRecord { get; set; }
        public int LastRecord { get; set; }
        public int RecordCount => _records.Count;
        public MailMergeDataFields DataFields => this;

        /// <summary>The record shown, 1-based; the WdMailMergeActiveRecord values move it.</summary>
        public int ActiveRecord
        {
            get => _active;
            set
            {
                switch ((WdMailMergeActiveRecord)value)
                {
                    case WdMailMergeActiveRecord.wdFirstRecord: _active = 1; break;
                    case WdMailMergeActiveRecord.wdLastRecord: _active = _records.Count; break;
                    case WdMailMergeActiveRecord.wdNextRecord: _active = Math.Min(_active + 1, _records.Count); break;
                    case WdMailMergeActiveRecord.wdPreviousRecord: _active = Math.Max(_active - 1, 1); break;
                    default: _active = value; break;
                }
            }
        }

        int MailMergeDataFields.Count => _columns.Count;
        MailMergeDataField MailMergeDataFields.this[object Index]
        {
            get
            {
                string name = Index is int i ? _columns[i - 1] : (string)Index;
                return new MailMergeDataFieldClass(name, Value(_active, name));
            }
        }
    }

    internal class MailMergeFieldClass : MailMergeField
    {
        private readonly string _name;
        public MailMergeFieldClass(string name) { _name = name; }
        public Range Code => new CodeRange(" MERGEFIELD " + _name + " ");

        /// <summary>The field's code as text, apart from the document.</summary>
        private class CodeRange : RangeClass
        {
            private readonly string _code;
            /// <summary>
            /// Code lives in a throwaway document, so setting its Text leaves the merge document
            /// unchanged; in real Word, editing a field's Code edits the field itself.
            /// </summary>
            public CodeRange(string code) : base(new DocumentClass(new ApplicationClass(), "code", null) { Text = code }, 0, code.Length) { _code = code; }
        }
    }

    internal class MailMergeDataFieldClass : MailMergeDataField
    {
        public MailMergeDataFieldClass(string name, string value) { Name = name; Value = value; }
        public string Name { get; }
        public string Value { get; }
    }

    internal class ParagraphClass : Paragraph
    {
        public ParagraphClass(Range range) { Range = range; }
        public Range Range { get; }
    }

    internal class ParagraphsClass : Paragraphs
    {
        private readonly List<Paragraph> _paragraphs;
        public ParagraphsClass(List<Paragraph> paragraphs) { _paragraphs = paragraphs; }
        public int Count => _paragraphs.Count;
        public Paragraph First => _paragraphs.FirstOrDefault();
        public Paragraph this[int Index] => _paragraphs[Index - 1];
        public IEnumerator GetEnumerator() => _paragraphs.GetEnumerator();
    }

    internal class RangeListClass : RangeList
    {
        private readonly List<Range> _ranges;
        public RangeListClass(DocumentClass document, string pattern)
        {
            _ranges = Regex.Matches(document.Text, pattern).Cast<Match>().Select(m => (Range)new RangeClass(document, m.Index, m.Index + m.Length)).ToList();
        }
        public int Count => _ranges.Count;
        public Range this[int index] => _ranges[index - 1];
        public IEnumerator GetEnumerator() => _ranges.GetEnumerator();
    }

    internal class SelectionClass : Selection
    {
        private readonly ApplicationClass _application;
        public SelectionClass(ApplicationClass application) { _application = application; }
        /// <summary>As Word's, a new range over the selection: changing it moves the selection as any edit does.</summary>
        public Range Range => new RangeClass(_application.SelectionRange.Document, _application.SelectionRange.Start, _application.SelectionRange.End);
        public WdSelectionType Type => Range.Start == Range.End ? WdSelectionType.wdSelectionIP : WdSelectionType.wdSelectionNormal;
        public string Text => Range.Text;
        /// <summary>
        /// Options.ReplaceSelection and Overtype are stored but never read here, so typing always
        /// replaces the selection. Real Word with ReplaceSelection off inserts the text before the
        /// selection instead.
        /// </summary>
        public void TypeText(string Text) => Range.Text = Text;
        public void TypeParagraph() => TypeText("\r");
        public void Collapse([Optional] ref object Direction) => _application.SelectionRange.Collapse(ref Direction);
    }

    public class InlineShapeClass : InlineShape
    {
        public string FileName { get; internal set; }
        public Range Range { get; internal set; }
    }

    internal class InlineShapesClass : InlineShapes
    {
        private readonly DocumentClass _document;
        private readonly Range _range;
        public InlineShapesClass(DocumentClass document, Range range) { _document = document; _range = range; }
        private IEnumerable<InlineShapeClass> Within => _document.Pictures.Where(p => p.Range.Start >= _range.Start && p.Range.Start <= _range.End);
        public int Count => Within.Count();
        public IEnumerator GetEnumerator() => Within.ToList().GetEnumerator();

        /// <summary>Puts the picture at the start of Range (or of this range) as one object character.</summary>
        public InlineShape AddPicture(string FileName, [Optional] ref object LinkToFile, [Optional] ref object SaveWithDocument, [Optional] ref object Range)
        {
            if (!File.Exists(FileName)) throw new FileNotFoundException("The picture file does not exist.", FileName);
            int at = (Range as Range ?? _range).Start;
            _document.Replace(at, at, "\u0001");
            var picture = new InlineShapeClass { FileName = FileName, Range = new RangeClass(_document, at, at + 1) };
            _document.Pictures.Add(picture);
            return picture;
        }
    }

    public class HyperlinkClass : Hyperlink
    {
        public string Address { get; internal set; }
        public string TextToDisplay { get; internal set; }
        internal Range Range;
    }

    internal class HyperlinksClass : Hyperlinks
    {
        private readonly DocumentClass _document;
        private readonly Range _range;
        public HyperlinksClass(DocumentClass document, Range range) { _document = document; _range = range; }
        private IEnumerable<HyperlinkClass> Within => _document.Links.Where(l => l.Range.Start >= _range.Start && l.Range.Start <= _range.End);
        public int Count => Within.Count();
        public IEnumerator GetEnumerator() => Within.ToList().GetEnumerator();

        /// <summary>Writes the text to display (or the address) over the anchor and links it.</summary>
        public Hyperlink Add(object Anchor, [Optional] ref object Address, [Optional] ref object SubAddress, [Optional] ref object ScreenTip, [Optional] ref object TextToDisplay, [Optional] ref object Target)
        {
            // SubAddress, ScreenTip and Target are ignored in this stub, and Anchor must be a
            // Range or the cast throws; real Word stores those parts of the link.
            var anchor = (Range)Anchor;
            string text = TextToDisplay as string ?? Address as string;
            anchor.Text = text;
            var link = new HyperlinkClass { Address = Address as string, TextToDisplay = text, Range = anchor };
            _document.Links.Add(link);
            return link;
        }
    }
}
