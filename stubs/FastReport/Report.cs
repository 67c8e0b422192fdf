// Stands in for FastReport's Report (report engine and renderer), which cannot be had here.
// A layout is plain text kept in its file: "[Source.Field]" takes the value of a registered
// object's property, and a line naming a list field ("[Source.Lines.Field]") is repeated for
// each item of that list. A report without a layout lists every registered field.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using FastReport.Data;

namespace FastReport
{
    public class Report
    {
        readonly List<DataSourceBase> sources = new List<DataSourceBase>();
        string layout = "";

        public string FileName { get; set; }

        public static Report FromFile(string fileName)
        {
            // Reads the file as plain layout text, unlike FastReport, which loads an XML report
            // definition from it.
            return new Report { layout = File.ReadAllText(fileName), FileName = fileName };
        }

        public void Save(string fileName)
        {
            // Writes the layout as plain text, where FastReport writes an XML report; when no
            // layout was set, the generated listing of every registered field is what gets saved.
            File.WriteAllText(fileName, Layout);
            FileName = fileName;
        }

        public void RegisterData(object data, string name, int maxNestingLevel)
        {
            // The maxNestingLevel argument is ignored here, while FastReport uses it to limit how
            // deep the properties of nested objects are registered.
            sources.RemoveAll(s => s.Name == name);
            sources.Add(new DataSourceBase(name, data));
        }

        public DataSourceBase GetDataSource(string alias)
        {
            return sources.FirstOrDefault(s => s.Name == alias);
        }

        // The designer edits this text; an empty layout becomes one listing every registered field.
        internal string Layout
        {
            get { return layout.Length > 0 ? layout : DefaultLayout(); }
            set { layout = value ?? ""; }
        }

        internal IEnumerable<string> FieldNames()
        {
            foreach (var s in sources)
                foreach (PropertyDescriptor p in TypeDescriptor.GetProperties(s.ItemType))
                {
                    var itemType = ListItemType(p.PropertyType);
                    if (itemType == null) yield return s.Name + "." + p.Name;
                    else foreach (PropertyDescriptor q in TypeDescriptor.GetProperties(itemType))
                            yield return s.Name + "." + p.Name + "." + q.Name;
                }
        }

        string DefaultLayout()
        {
            var sb = new StringBuilder();
            foreach (var s in sources)
                foreach (PropertyDescriptor p in TypeDescriptor.GetProperties(s.ItemType))
                {
                    var itemType = ListItemType(p.PropertyType);
                    if (itemType == null) { sb.AppendLine(p.DisplayName + ": [" + s.Name + "." + p.Name + "]"); continue; }
                    var cols = TypeDescriptor.GetProperties(itemType).Cast<PropertyDescriptor>().ToList();
                    sb.AppendLine(string.Join("\t", cols.Select(q => q.DisplayName)));
                    sb.AppendLine(string.Join("\t", cols.Select(q => "[" + s.Name + "." + p.Name + "." + q.Name + "]")));
                }
            return sb.ToString();
        }

        static Type ListItemType(Type t)
        {
            if (t == typeof(string) || !typeof(IEnumerable).IsAssignableFrom(t)) return null;
            var g = t.GetInterfaces().Concat(new[] { t }).FirstOrDefault(i => i.IsGenericType && i.GetGenericTypeDefinition() == typeof(IEnumerable<>));
            return g != null ? g.GetGenericArguments()[0] : typeof(object);
        }

        static readonly Regex Field = new Regex(@"\[([^\[\]\.]+)\.([^\[\]\.]+)(?:\.([^\[\]\.]+))?\]");

        // The text of the report: the layout filled in once for each row of the enabled sources.
        internal string Prepare()
        {
            var sb = new StringBuilder();
            foreach (var s in sources.Where(x => x.Enabled))
                foreach (var row in s.Rows())
                {
                    foreach (var line in Layout.Replace("\r\n", "\n").Split('\n'))
                    {
                        var list = Field.Matches(line).Cast<Match>().FirstOrDefault(m => m.Groups[1].Value == s.Name && m.Groups[3].Success);
                        if (list == null) { sb.AppendLine(Fill(line, s.Name, row, null, null)); continue; }
                        var items = Value(row, list.Groups[2].Value) as IEnumerable;
                        if (items != null)
                            foreach (var item in items) sb.AppendLine(Fill(line, s.Name, row, list.Groups[2].Value, item));
                    }
                    sb.AppendLine();
                }
            return sb.ToString();
        }

        static string Fill(string line, string source, object row, string listName, object item)
        {
            return Field.Replace(line, m =>
            {
                if (m.Groups[1].Value != source) return m.Value;
                var v = !m.Groups[3].Success ? Value(row, m.Groups[2].Value)
                    : m.Groups[2].Value == listName ? Value(item, m.Groups[3].Value) : null;
                return v is DateTime ? ((DateTime)v).ToShortDateString() : Convert.ToString(v);
            });
        }

        static object Value(object o, string name)
        {
            var p = o == null ? null : TypeDescriptor.GetProperties(o)[name];
            return p == null ? null : p.GetValue(o);
        }

        // Prepares the report and shows it in a plain preview window, from which it can be printed.
        public void Show()
        {
            // Shows the prepared text in a plain text window with a print button instead of
            // FastReport's own preview.
            using (var preview = new PreviewForm(Prepare(), FileName)) preview.ShowDialog();
        }
    }

    class PreviewForm : Form
    {
        readonly TextBox text = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill, Font = new Font(FontFamily.GenericMonospace, 9f) };

        public PreviewForm(string prepared, string title)
        {
            Text = "Önizleme " + Path.GetFileName(title ?? "");
            Size = new Size(800, 600);
            text.Text = prepared;
            var print = new Button { Text = "Yazdır", Dock = DockStyle.Top };
            print.Click += (s, e) => PrintText();
            Controls.Add(text);
            Controls.Add(print);
            Shown += (s, e) => text.Select(0, 0);
        }

        void PrintText()
        {
            var lines = text.Lines;
            int next = 0;
            using (var doc = new PrintDocument())
            using (var dialog = new PrintDialog { Document = doc })
            {
                // Laid out in points (72 per inch, margins given in hundredths), where Mono's printer also places text.
                doc.PrintPage += (s, e) =>
                {
                    e.Graphics.PageUnit = GraphicsUnit.Point;
                    var m = e.MarginBounds; const float pt = 0.72f;
                    float y = m.Top * pt, h = text.Font.GetHeight(e.Graphics);
                    while (next < lines.Length && y + h <= m.Bottom * pt)
                    { e.Graphics.DrawString(lines[next++], text.Font, Brushes.Black, m.Left * pt, y); y += h; }
                    e.HasMorePages = next < lines.Length;
                };
                if (dialog.ShowDialog(this) == DialogResult.OK) doc.Print();
            }
        }
    }
}
