// Stand-in for Office (not Office itself): PowerPoint's object model, with an in-memory
// application whose presentations are slide texts that open from and save to files (StandInFile).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Xml.Linq;
using Microsoft.Office.Core;
using Microsoft.Office.StandIn;

namespace Microsoft.Office.Interop.PowerPoint
{
    /// <summary>
    /// Keeps an in-memory PowerPoint object model. An ApplicationClass made after Register forwards
    /// its members and events to the registered one, which holds the open presentations and the
    /// active one. Each presentation is a list of slide texts, loaded and saved through
    /// StandInFile. Each slide offers a title placeholder and a body placeholder, split at the
    /// text's first carriage return.
    /// </summary>
    public enum PpPlaceholderType { ppPlaceholderTitle = 1, ppPlaceholderBody = 2, ppPlaceholderCenterTitle = 3, ppPlaceholderSubtitle = 4, ppPlaceholderVerticalTitle = 5 }
    public enum PpSaveAsFileType { ppSaveAsPresentation = 1, ppSaveAsDefault = 11, ppSaveAsOpenXMLPresentation = 24 }

    public delegate void EApplication_PresentationEventHandler(Presentation Pres);
    public delegate void EApplication_WindowActivateEventHandler(Presentation Pres, DocumentWindow Wn);

    [ComImport, Guid("91493442-5A91-11CF-8700-00AA0060263B"), CoClass(typeof(ApplicationClass))]
    public interface Application
    {
        Presentation ActivePresentation { get; }
        Presentations Presentations { get; }
        DocumentWindow ActiveWindow { get; }
        DocumentWindows Windows { get; }
        COMAddIns COMAddIns { get; }
        MsoTriState Visible { get; set; }
        string Version { get; }
        void Activate();
        void Quit();
        event EApplication_PresentationEventHandler NewPresentation;
        event EApplication_PresentationEventHandler PresentationOpen;
        event EApplication_PresentationEventHandler PresentationSave;
        event EApplication_PresentationEventHandler PresentationClose;
        event EApplication_WindowActivateEventHandler WindowActivate;
    }

    /// <summary>The window a presentation is shown in.</summary>
    public interface DocumentWindow
    {
        Application Application { get; }
        Presentation Presentation { get; }
        MsoTriState Active { get; }
    }

    public interface DocumentWindows : IEnumerable
    {
        int Count { get; }
        Application Application { get; }
    }

    public interface Presentations : IEnumerable
    {
        int Count { get; }
        Presentation this[object index] { get; }
        Presentation Add(MsoTriState WithWindow = MsoTriState.msoTrue);
        Presentation Open(string FileName, MsoTriState ReadOnly = MsoTriState.msoFalse, MsoTriState Untitled = MsoTriState.msoFalse, MsoTriState WithWindow = MsoTriState.msoTrue);
    }

    public interface Presentation
    {
        Application Application { get; }
        string Name { get; }
        string Path { get; }
        string FullName { get; }
        MsoTriState Saved { get; set; }
        MsoTriState ReadOnly { get; }
        Slides Slides { get; }
        object CustomDocumentProperties { get; }
        void Save();
        void SaveAs(string FileName, PpSaveAsFileType FileFormat = PpSaveAsFileType.ppSaveAsDefault, MsoTriState EmbedTrueTypeFonts = MsoTriState.msoTriStateMixed);
        void Close();
        object NewWindow();
    }

    public interface Slides : IEnumerable
    {
        int Count { get; }
        Slide this[int index] { get; }
        Slide AddSlide(int Index, object CustomLayout);
    }

    public interface Slide
    {
        int SlideIndex { get; }
        string Text { get; set; }
        Shapes Shapes { get; }
    }

    public interface Shapes : IEnumerable
    {
        int Count { get; }
        Placeholders Placeholders { get; }
    }

    public interface Placeholders : IEnumerable
    {
        int Count { get; }
    }

    /// <summary>A placeholder of a slide: its title or its body text.</summary>
    public interface Shape
    {
        PlaceholderFormat PlaceholderFormat { get; }
        TextFrame TextFrame { get; }
    }

    public interface PlaceholderFormat { PpPlaceholderType Type { get; } }
    public interface TextFrame { TextRange TextRange { get; } }
    public interface TextRange { string Text { get; set; } }

    /// <summary>
    /// The in-memory PowerPoint; "PowerPoint.Application" for CreateObject. Once the host has
    /// registered its PowerPoint as the running one, New Application gives a handle on that one,
    /// as PowerPoint runs once.
    /// </summary>
    [ProgId("PowerPoint.Application")]
    public class ApplicationClass : Application, Presentations, DocumentWindows
    {
        private static ApplicationClass _running;
        private readonly ApplicationClass _main;
        internal readonly List<PresentationClass> OpenPresentations = new List<PresentationClass>();
        internal PresentationClass Active;
        private int _newCount;
        private readonly AddInList _addIns = new AddInList();
        private MsoTriState _visible;

        public ApplicationClass() { _main = _running ?? this; }

        /// <summary>The host makes this the running PowerPoint.</summary>
        public void Register() => _running = this;

        public Presentation ActivePresentation => _main.Active;
        public Presentations Presentations => _main;
        public DocumentWindow ActiveWindow => _main.Active;
        public DocumentWindows Windows => _main;
        public COMAddIns COMAddIns => _main._addIns;
        public MsoTriState Visible { get => _main._visible; set => _main._visible = value; }
        public Application Application => _main;
        /// <summary>
        /// The version is fixed here, whereas PowerPoint reports the version that is installed.
        /// </summary>
        public string Version => "16.0";
        /// <summary>
        /// Unlike PowerPoint, which ends the application, this only closes each open presentation,
        /// raising PresentationClose for each.
        /// </summary>
        public void Quit() { foreach (var p in _main.OpenPresentations.ToList()) p.Close(); }
        /// <summary>Brings the active presentation's window to the front.</summary>
        public void Activate() { if (_main.Active != null) _main.Activate(_main.Active); }

        private EApplication_PresentationEventHandler _newPresentation, _presentationOpen, _presentationSave, _presentationClose;
        private EApplication_WindowActivateEventHandler _windowActivate;
        public event EApplication_PresentationEventHandler NewPresentation { add => _main._newPresentation += value; remove => _main._newPresentation -= value; }
        public event EApplication_PresentationEventHandler PresentationOpen { add => _main._presentationOpen += value; remove => _main._presentationOpen -= value; }
        public event EApplication_PresentationEventHandler PresentationSave { add => _main._presentationSave += value; remove => _main._presentationSave -= value; }
        public event EApplication_PresentationEventHandler PresentationClose { add => _main._presentationClose += value; remove => _main._presentationClose -= value; }
        public event EApplication_WindowActivateEventHandler WindowActivate { add => _main._windowActivate += value; remove => _main._windowActivate -= value; }
        internal void OnSave(PresentationClass presentation) => _presentationSave?.Invoke(presentation);
        internal void OnClose(PresentationClass presentation) => _presentationClose?.Invoke(presentation);

        public int Count => OpenPresentations.Count;
        public Presentation this[object index] => index is int i ? OpenPresentations[i - 1] : OpenPresentations.First(p => p.Name == (string)index);
        public IEnumerator GetEnumerator() => OpenPresentations.ToList().GetEnumerator();

        /// <summary>
        /// WithWindow is ignored: the new presentation always becomes the active one. PowerPoint,
        /// given msoFalse, makes it without a window.
        /// </summary>
        public Presentation Add(MsoTriState WithWindow = MsoTriState.msoTrue)
        {
            var presentation = new PresentationClass(this, "Presentation" + ++_newCount, null);
            _newPresentation?.Invoke(presentation);
            return Activate(presentation);
        }

        /// <summary>
        /// Untitled and WithWindow are ignored here, and the opened presentation is always made
        /// active. ReadOnly is only recorded.
        /// </summary>
        public Presentation Open(string FileName, MsoTriState ReadOnly = MsoTriState.msoFalse, MsoTriState Untitled = MsoTriState.msoFalse, MsoTriState WithWindow = MsoTriState.msoTrue)
        {
            string path = System.IO.Path.GetFullPath(FileName);
            var presentation = OpenPresentations.FirstOrDefault(p => p.FullName == path);
            if (presentation == null)
            {
                presentation = new PresentationClass(this, System.IO.Path.GetFileName(path), path) { ReadOnly = ReadOnly };
                var file = StandInFile.Load(path);
                presentation.Properties = file.Properties;
                presentation.SlideList.AddRange(file.Content.Elements("slide").Select((s, i) => new SlideClass(presentation) { Text = s.Value }));
                _presentationOpen?.Invoke(presentation);
            }
            return Activate(presentation);
        }

        internal Presentation Activate(PresentationClass presentation)
        {
            if (!OpenPresentations.Contains(presentation)) OpenPresentations.Add(presentation);
            Active = presentation;
            _windowActivate?.Invoke(presentation, presentation);
            return presentation;
        }
    }

    public class PresentationClass : Presentation, Slides, DocumentWindow
    {
        private readonly ApplicationClass _application;
        internal readonly List<SlideClass> SlideList = new List<SlideClass>();
        internal Dictionary<string, object> Properties = new Dictionary<string, object>();

        internal PresentationClass(ApplicationClass application, string name, string fullName)
        {
            _application = application;
            Name = name;
            FullName = fullName ?? name;
            Saved = fullName != null ? MsoTriState.msoTrue : MsoTriState.msoFalse;
        }

        public Application Application => _application;
        public Presentation Presentation => this;
        public MsoTriState Active => _application.Active == this ? MsoTriState.msoTrue : MsoTriState.msoFalse;
        public string Name { get; private set; }
        public string FullName { get; private set; }
        public string Path => FullName == Name ? "" : System.IO.Path.GetDirectoryName(FullName);
        public MsoTriState Saved { get; set; }
        public MsoTriState ReadOnly { get; internal set; }
        public Slides Slides => this;
        public object CustomDocumentProperties => new PropertyList(Properties, () => Saved = MsoTriState.msoFalse);

        public void Save()
        {
            if (FullName == Name) throw new InvalidOperationException("The presentation has no file yet: use SaveAs.");
            var file = new StandInFile { Properties = Properties };
            file.Content.Add(SlideList.Select(s => new XElement("slide", s.Text)));
            file.Save(FullName);
            Saved = MsoTriState.msoTrue;
            _application.OnSave(this);
        }

        public void SaveAs(string FileName, PpSaveAsFileType FileFormat = PpSaveAsFileType.ppSaveAsDefault, MsoTriState EmbedTrueTypeFonts = MsoTriState.msoTriStateMixed)
        {
            // As PowerPoint does, a name without an extension gets the default presentation's.
            FullName = System.IO.Path.GetFullPath(System.IO.Path.HasExtension(FileName) ? FileName : FileName + ".pptx");
            Name = System.IO.Path.GetFileName(FullName);
            ReadOnly = MsoTriState.msoFalse;
            Save();
        }

        /// <summary>Shows the presentation in a window of its own.</summary>
        public object NewWindow()
        {
            _application.Activate(this);
            return this;
        }

        public void Close()
        {
            _application.OnClose(this);
            _application.OpenPresentations.Remove(this);
            if (_application.Active == this) _application.Active = _application.OpenPresentations.LastOrDefault();
        }

        public int Count => SlideList.Count;
        public Slide this[int index] => SlideList[index - 1];
        public IEnumerator GetEnumerator() => SlideList.ToList().GetEnumerator();

        /// <summary>
        /// CustomLayout is ignored. An Index past the end is clamped to append the slide (Index 9
        /// with 3 slides inserts at position 4), where PowerPoint fails on an index out of range.
        /// </summary>
        public Slide AddSlide(int Index, object CustomLayout)
        {
            var slide = new SlideClass(this);
            SlideList.Insert(Math.Min(Index - 1, SlideList.Count), slide);
            Saved = MsoTriState.msoFalse;
            return slide;
        }
    }

    /// <summary>A slide: its text, whose first line is its title.</summary>
    public class SlideClass : Slide, Shapes, Placeholders
    {
        private readonly PresentationClass _presentation;
        private string _text = "";
        internal SlideClass(PresentationClass presentation) { _presentation = presentation; }
        public int SlideIndex => _presentation.SlideList.IndexOf(this) + 1;
        public string Text { get => _text; set { _text = value; _presentation.Saved = MsoTriState.msoFalse; } }
        public Shapes Shapes => this;
        public Placeholders Placeholders => this;
        /// <summary>
        /// The count is fixed at 2, since the layout does not shape the placeholders here as it
        /// does in PowerPoint.
        /// </summary>
        public int Count => 2;

        public IEnumerator GetEnumerator()
        {
            int newLine = _text.IndexOf('\r');
            yield return new PlaceholderClass(PpPlaceholderType.ppPlaceholderTitle, newLine < 0 ? _text : _text.Substring(0, newLine));
            yield return new PlaceholderClass(PpPlaceholderType.ppPlaceholderBody, newLine < 0 ? "" : _text.Substring(newLine + 1));
        }
    }

    internal class PlaceholderClass : Shape, PlaceholderFormat, TextFrame, TextRange
    {
        public PlaceholderClass(PpPlaceholderType type, string text) { Type = type; Text = text; }
        public PlaceholderFormat PlaceholderFormat => this;
        public TextFrame TextFrame => this;
        public TextRange TextRange => this;
        public PpPlaceholderType Type { get; }
        public string Text { get; set; }
    }
}
