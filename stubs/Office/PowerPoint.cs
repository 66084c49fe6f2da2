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
    public enum PpPlaceholderType { ppPlaceholderTitle = 1, ppPlaceholderBody = 2, ppPlaceholderCenterTitle = 3, ppPlaceholderSubtitle = 4, ppPlaceholderVerticalTitle = 5 }
    public enum PpSaveAsFileType { ppSaveAsPresentation = 1, ppSaveAsDefault = 11, ppSaveAsOpenXMLPresentation = 24 }

    [ComImport, Guid("91493442-5A91-11CF-8700-00AA0060263B"), CoClass(typeof(ApplicationClass))]
    public interface Application
    {
        Presentation ActivePresentation { get; }
        Presentations Presentations { get; }
        string Version { get; }
        void Quit();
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

    /// <summary>The in-memory PowerPoint; "PowerPoint.Application" for CreateObject.</summary>
    [ProgId("PowerPoint.Application")]
    public class ApplicationClass : Application, Presentations
    {
        internal readonly List<PresentationClass> OpenPresentations = new List<PresentationClass>();
        internal PresentationClass Active;
        private int _newCount;

        public Presentation ActivePresentation => Active;
        public Presentations Presentations => this;
        public string Version => "16.0";
        public void Quit() { foreach (var p in OpenPresentations.ToList()) p.Close(); }

        public int Count => OpenPresentations.Count;
        public Presentation this[object index] => index is int i ? OpenPresentations[i - 1] : OpenPresentations.First(p => p.Name == (string)index);
        public IEnumerator GetEnumerator() => OpenPresentations.ToList().GetEnumerator();

        public Presentation Add(MsoTriState WithWindow = MsoTriState.msoTrue) => Activate(new PresentationClass(this, "Presentation" + ++_newCount, null));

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
            }
            return Activate(presentation);
        }

        internal Presentation Activate(PresentationClass presentation)
        {
            if (!OpenPresentations.Contains(presentation)) OpenPresentations.Add(presentation);
            Active = presentation;
            return presentation;
        }
    }

    public class PresentationClass : Presentation, Slides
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
        }

        public void SaveAs(string FileName, PpSaveAsFileType FileFormat = PpSaveAsFileType.ppSaveAsDefault, MsoTriState EmbedTrueTypeFonts = MsoTriState.msoTriStateMixed)
        {
            FullName = System.IO.Path.GetFullPath(FileName);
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
            _application.OpenPresentations.Remove(this);
            if (_application.Active == this) _application.Active = _application.OpenPresentations.LastOrDefault();
        }

        public int Count => SlideList.Count;
        public Slide this[int index] => SlideList[index - 1];
        public IEnumerator GetEnumerator() => SlideList.ToList().GetEnumerator();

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
