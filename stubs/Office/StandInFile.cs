// Stand-in for Office (not Office itself): how the stand-in applications keep a document on
// disk. A file is XML: its custom document properties, then its content as the application
// holds it (paragraph text, sheet cells, slide texts). A file in another format opens as text.
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace Microsoft.Office.StandIn
{
    public class StandInFile
    {
        public Dictionary<string, object> Properties = new Dictionary<string, object>();
        public XElement Content = new XElement("content");

        public static StandInFile Load(string path)
        {
            var file = new StandInFile();
            string text = File.ReadAllText(path);
            XDocument doc = null;
            try { doc = XDocument.Parse(text); } catch (System.Xml.XmlException) { }
            if (doc == null || doc.Root.Name != "officeDocument")
            {
                file.Content.Add(new XElement("text", text));
                return file;
            }
            foreach (var p in doc.Root.Elements("property"))
                file.Properties[(string)p.Attribute("name")] = Convert((string)p.Attribute("type"), p.Value);
            file.Content = doc.Root.Element("content") ?? file.Content;
            return file;
        }

        public void Save(string path)
        {
            var root = new XElement("officeDocument",
                Properties.Select(p => new XElement("property", new XAttribute("name", p.Key),
                    new XAttribute("type", p.Value == null ? "String" : p.Value.GetType().Name), System.Convert.ToString(p.Value, System.Globalization.CultureInfo.InvariantCulture))),
                Content);
            string folder = Path.GetDirectoryName(Path.GetFullPath(path));
            Directory.CreateDirectory(folder);
            // Carriage returns (paragraph and line breaks of the content) are kept as &#xD;.
            using (var writer = System.Xml.XmlWriter.Create(path, new System.Xml.XmlWriterSettings { Indent = true, NewLineHandling = System.Xml.NewLineHandling.Entitize }))
                new XDocument(root).Save(writer);
        }

        private static object Convert(string type, string value)
        {
            switch (type)
            {
                case "Int32": return int.Parse(value);
                case "Boolean": return bool.Parse(value);
                case "Double": return double.Parse(value, System.Globalization.CultureInfo.InvariantCulture);
                case "DateTime": return System.DateTime.Parse(value, System.Globalization.CultureInfo.InvariantCulture);
                default: return value;
            }
        }
    }
}
