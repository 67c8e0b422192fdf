// Stands in for FastReport's report designer control: the layout text of the report with the
// list of its registered fields beside it, and a save command that the hosting form can take over.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace FastReport.Utils
{
    public enum UIStyle { }
}

namespace FastReport.Design
{
    public class DesignerCommand
    {
        public event EventHandler CustomAction;

        // Runs the host's action when it set one, else saves the report to its own file.
        internal void Invoke(object sender, Report report)
        {
            if (CustomAction != null) CustomAction(sender, EventArgs.Empty);
            else if (!string.IsNullOrEmpty(report.FileName)) report.Save(report.FileName);
        }
    }
}

namespace FastReport.Design.StandardDesigner
{
    public class DesignerControl : UserControl, ISupportInitialize
    {
        readonly TextBox layout = new TextBox { Multiline = true, AcceptsTab = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill, Font = new Font(FontFamily.GenericMonospace, 9f) };
        readonly ListBox fields = new ListBox { Dock = DockStyle.Left, Width = 220 };
        public readonly FastReport.Design.DesignerCommand cmdSave = new FastReport.Design.DesignerCommand();

        public DesignerControl()
        {
            var save = new Button { Text = "Kaydet", Dock = DockStyle.Top };
            save.Click += (s, e) => { if (Report != null) { Report.Layout = layout.Text; cmdSave.Invoke(this, Report); } };
            fields.DoubleClick += (s, e) => { if (fields.SelectedItem != null) layout.SelectedText = "[" + fields.SelectedItem + "]"; };
            Controls.Add(layout);
            Controls.Add(fields);
            Controls.Add(save);
        }

        public Report Report { get; set; }
        public bool AskSave { get; set; }
        public string LayoutState { get; set; }
        public FastReport.Utils.UIStyle UIStyle { get; set; }

        // Shows the current report's layout and fields.
        public void RefreshLayout()
        {
            fields.Items.Clear();
            if (Report == null) { layout.Text = ""; return; }
            foreach (var f in Report.FieldNames()) fields.Items.Add(f);
            layout.Text = Report.Layout.Replace("\r\n", "\n").Replace("\n", Environment.NewLine);
            layout.Select(0, 0);
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
