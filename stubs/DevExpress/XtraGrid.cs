// Stand-in for the DevExpress WinForms grid (not served here): a DataGridView with a view object over it.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid
{
    // Shows its MainView's rows; a row handle is the DataGridView row index.
    public class GridControl : DataGridView
    {
        BaseView mainView; object dataSource;
        public GridControl()
        {
            AutoGenerateColumns = false; AllowUserToAddRows = false; AllowUserToDeleteRows = false;
            BackgroundColor = SystemColors.Window; RowHeadersWidth = 24;
        }
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public ViewCollection ViewCollection { get; } = new ViewCollection();
        public BaseView MainView { get => mainView; set { mainView = value; if (value != null) value.GridControl = this; } }
        GridView View => mainView as GridView;

        public new object DataSource
        {
            get => dataSource;
            set { dataSource = value; View?.PopulateColumns(value); Rebind(); }
        }

        // Re-reads the bound list (items added to or removed from it in place).
        public void RefreshDataSource() { Rebind(); Invalidate(); }

        // Shows the rows of DataSource that match every column's FilterInfo: a filtered DataView of a table,
        // or a filtered copy of a list (the items themselves), so row handles count the rows shown.
        internal void Rebind()
        {
            ShowPostedValue();
            var shown = dataSource;
            var filters = View?.Columns.Where(c => c.FilterInfo.Match != null).ToList();
            if (shown != null && filters?.Count > 0)
            {
                var list = ListBindingHelper.GetList(shown);
                if (list is DataView dv)
                    shown = new DataView(dv.Table, string.Join(" AND ", filters.Select(c => "(" + c.FilterInfo.FilterString + ")")), dv.Sort, DataViewRowState.CurrentRows);
                else
                {
                    var props = ListBindingHelper.GetListItemProperties(shown);
                    var copy = (IList)Activator.CreateInstance(typeof(List<>).MakeGenericType(ListBindingHelper.GetListItemType(shown)));
                    foreach (var item in (IEnumerable)list)
                        if (filters.All(c => c.FilterInfo.Match(Convert.ToString(props.Find(c.FieldName, false)?.GetValue(item))))) copy.Add(item);
                    shown = copy;
                }
            }
            if (!ReferenceEquals(base.DataSource, shown)) base.DataSource = shown;
            else if (shown != null && BindingContext?[shown] is CurrencyManager cm) cm.Refresh();
        }

        // Moving the current cell from code opens its editor only while the grid has the focus, as the
        // control it stands in for does; the editor opens when the grid gets the focus.
        protected override void OnCellBeginEdit(DataGridViewCellCancelEventArgs e)
        {
            var active = (GetContainerControl() as ContainerControl)?.ActiveControl;
            e.Cancel = active == null || !(active == this || Contains(active));
            base.OnCellBeginEdit(e);
        }
        protected override void OnEnter(EventArgs e) { base.OnEnter(e); BeginInvoke((Action)(() => { if (!IsCurrentCellInEditMode) BeginEdit(false); })); }
        protected override void OnClick(EventArgs e) { base.OnClick(e); View?.RaiseClick(e); }
        protected override void OnDoubleClick(EventArgs e) { base.OnDoubleClick(e); View?.RaiseDoubleClick(e); }

        // Keys go to the active in-place editor's repository item (its shortcut buttons, KeyDown), then to the
        // view's KeyDown; Enter then only commits the value being typed (it does not move to the next row).
        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            var view = View;
            if (view == null) return base.ProcessCmdKey(ref msg, keyData);
            var e = new KeyEventArgs(keyData);
            if (IsCurrentCellInEditMode && EditingControl is TextBox box && view.Columns.FirstOrDefault(c => c.Col.Index == CurrentCell.ColumnIndex)?.ColumnEdit is RepositoryItem ri)
            {
                var be = ri as RepositoryItemButtonEdit;
                var b = be?.Buttons.FirstOrDefault(x => x.Shortcut != null && x.Shortcut.Key == keyData);
                if (b != null) { be.RaiseButtonClick(InPlace(be, box), b); return true; }
                ri.RaiseKeyDown(InPlace(be, box), e);
            }
            if (!e.Handled) view.RaiseKeyDown(e);
            if (e.Handled) return true;
            if (e.KeyCode == Keys.Enter) { view.PostEditor(); return true; }
            return base.ProcessCmdKey(ref msg, keyData);
        }

        protected override void OnCellFormatting(DataGridViewCellFormattingEventArgs e)
        {
            base.OnCellFormatting(e);
            var view = View;
            if (view == null || e.RowIndex < 0) return;
            var col = view.Columns.FirstOrDefault(c => c.Col.Index == e.ColumnIndex);
            if (col?.ColumnEdit is RepositoryItemTextEdit te && te.PasswordChar != '\0' && e.Value != null)
            { e.Value = new string(te.PasswordChar, Convert.ToString(e.Value).Length); e.FormattingApplied = true; }
            // Only RowStyle's back and fore colours reach the cell. A Font set on e.Appearance is
            // ignored here, while DevExpress applies it to the row too.
            var a = view.RaiseRowStyle(e.RowIndex);
            if (a == null) return;
            if (!a.BackColor.IsEmpty) e.CellStyle.BackColor = a.BackColor;
            if (!a.ForeColor.IsEmpty) e.CellStyle.ForeColor = a.ForeColor;
        }

        // Whether the open editor's text changed since it opened or since PostEditor saved it.
        internal bool Edited;
        void OnEdited(object sender, EventArgs e) => Edited = true;

        // Code that moves the current cell or re-reads the rows closes the editor: one with nothing typed since
        // its value was saved first shows the item's value, so that closing it does not write an older one back.
        internal void ShowPostedValue()
        {
            if (IsCurrentCellInEditMode && !Edited && EditingControl != null) EditingControl.Text = Convert.ToString(CurrentCell.FormattedValue);
        }

        // A closing editor that is the form's active control hands that to the grid, not to the form's next control.
        protected override void OnControlRemoved(ControlEventArgs e)
        {
            if (e.Control == EditingControl && GetContainerControl() is ContainerControl c && c.ActiveControl == e.Control) c.ActiveControl = this;
            base.OnControlRemoved(e);
        }

        // In-place editors: a text column editor's password char, a button editor's button, key and shortcut events.
        protected override void OnEditingControlShowing(DataGridViewEditingControlShowingEventArgs e)
        {
            base.OnEditingControlShowing(e);
            if (!(e.Control is TextBox box)) return;
            box.Controls.Clear(); box.PasswordChar = '\0';
            box.TextChanged -= OnEdited; box.TextChanged += OnEdited; Edited = false;
            var ri = View?.Columns.FirstOrDefault(c => c.Col.Index == CurrentCell.ColumnIndex)?.ColumnEdit as RepositoryItemTextEdit;
            if (ri == null) return;
            box.PasswordChar = ri.PasswordChar;
            box.Resize -= ButtonEdit.Arrange; box.Resize += ButtonEdit.Arrange;
            if (ri is RepositoryItemButtonEdit be) ButtonEdit.AddButtons(box, be.Buttons, b => be.RaiseButtonClick(InPlace(be, box), b));
        }

        // The editor handed to in-place editor events: a ButtonEdit whose Tag is its repository item.
        readonly ButtonEdit inPlace = new ButtonEdit();
        object InPlace(RepositoryItemButtonEdit ri, TextBox box)
        {
            if (ri == null) return box;
            inPlace.Tag = ri; inPlace.Text = box.Text;
            return inPlace;
        }
    }

    public class ViewCollection : List<BaseView>
    {
        public void AddRange(BaseView[] views) => base.AddRange(views);
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public class BaseView : Component, ISupportInitialize
    {
        GridControl grid;
        public string Name { get; set; }
        public GridControl GridControl { get => grid; set { grid = value; OnGridChanged(); } }
        protected virtual void OnGridChanged() { }
        public void BeginInit() { }
        public void EndInit() => OnGridChanged();
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public class RowStyleEventArgs : EventArgs
    {
        public RowStyleEventArgs(int rowHandle) { RowHandle = rowHandle; }
        public int RowHandle { get; }
        public Utils.AppearanceObject Appearance { get; } = new Utils.AppearanceObject();
    }

    public delegate void RowStyleEventHandler(object sender, RowStyleEventArgs e);

    public class GridOptionsView
    {
        internal Action Changed = delegate { };
        bool autoWidth = true;
        /// <summary>
        /// ShowAutoFilterRow, ShowFooter and ShowGroupPanel are only stored, so no filter row,
        /// footer or group panel is shown. DevExpress draws them when they are on.
        /// </summary>
        public bool ShowAutoFilterRow { get; set; }
        public bool ShowFooter { get; set; }
        public bool ShowGroupPanel { get; set; } = true;
        public bool ColumnAutoWidth { get => autoWidth; set { autoWidth = value; Changed(); } }
    }

    public class GridOptionsBehavior
    {
        internal Action Changed = delegate { };
        bool editable = true;
        public bool Editable { get => editable; set { editable = value; Changed(); } }
    }

    public class GridOptionsSelection
    {
        internal Action Changed = delegate { };
        bool multi;
        public bool MultiSelect { get => multi; set { multi = value; Changed(); } }
    }

    public class GridView : BaseView
    {
        public GridView()
        {
            OptionsView.Changed = OptionsBehavior.Changed = OptionsSelection.Changed = OnGridChanged;
        }
        public GridColumnCollection Columns { get; } = new GridColumnCollection();
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public event EventHandler Click, DoubleClick;
        public event KeyEventHandler KeyDown;
        public event RowStyleEventHandler RowStyle;
        internal void RaiseClick(EventArgs e) => Click?.Invoke(this, e);
        internal void RaiseDoubleClick(EventArgs e) => DoubleClick?.Invoke(this, e);
        internal void RaiseKeyDown(KeyEventArgs e) => KeyDown?.Invoke(this, e);
        internal Utils.AppearanceObject RaiseRowStyle(int row)
        {
            if (RowStyle == null) return null;
            var e = new RowStyleEventArgs(row); RowStyle(this, e); return e.Appearance;
        }

        GridControl Grid => GridControl?.MainView == this ? GridControl : null;

        protected override void OnGridChanged()
        {
            var g = Grid; if (g == null) return;
            g.ReadOnly = !OptionsBehavior.Editable;
            g.SelectionMode = OptionsBehavior.Editable ? DataGridViewSelectionMode.CellSelect : DataGridViewSelectionMode.FullRowSelect;
            g.EditMode = DataGridViewEditMode.EditOnEnter;
            g.MultiSelect = OptionsSelection.MultiSelect;
            g.AutoSizeColumnsMode = OptionsView.ColumnAutoWidth ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None;
        }

        // Columns come from the source's item properties (in declaration order) when the view has none of its fields.
        internal void PopulateColumns(object source)
        {
            var g = Grid; if (g == null || source == null) return;
            var props = ListBindingHelper.GetListItemProperties(source);
            if (Columns.Any(c => props.Find(c.FieldName, false) != null)) return;
            Columns.Clear(); g.Columns.Clear();
            foreach (PropertyDescriptor p in props)
            {
                DataGridViewColumn c = p.PropertyType == typeof(bool) ? new DataGridViewCheckBoxColumn() : (DataGridViewColumn)new DataGridViewTextBoxColumn();
                c.Name = p.Name; c.DataPropertyName = p.Name; c.HeaderText = p.DisplayName; c.ReadOnly = p.IsReadOnly;
                g.Columns.Add(c);
                Columns.Add(new GridColumn(this, c));
            }
        }

        public int RowCount => Grid?.Rows.Count ?? 0;
        bool Valid(int h) => h >= 0 && h < RowCount;

        public object GetRow(int rowHandle) => Valid(rowHandle) ? Grid.Rows[rowHandle].DataBoundItem : null;

        // The handle of the row that shows item dataSourceIndex of the bound list; int.MinValue (InvalidRowHandle) when none does.
        public int GetRowHandle(int dataSourceIndex)
        {
            var list = Grid?.DataSource == null ? null : ListBindingHelper.GetList(Grid.DataSource) as IList;
            if (list == null || dataSourceIndex < 0 || dataSourceIndex >= list.Count) return int.MinValue;
            var row = Grid.Rows.Cast<DataGridViewRow>().FirstOrDefault(r => Equals(r.DataBoundItem, list[dataSourceIndex]));
            return row?.Index ?? int.MinValue;
        }

        public object GetRowCellValue(int rowHandle, GridColumn column) => column == null || !Valid(rowHandle) ? null : Grid.Rows[rowHandle].Cells[column.Col.Index].Value;
        /// <summary>
        /// With no view column for that field this gives null. DevExpress reads the field from the
        /// row's bound item even when no column shows it.
        /// </summary>
        public object GetRowCellValue(int rowHandle, string fieldName) => GetRowCellValue(rowHandle, Columns[fieldName]);

        public void SetRowCellValue(int rowHandle, GridColumn column, object value)
        {
            if (column != null && Valid(rowHandle)) Grid.Rows[rowHandle].Cells[column.Col.Index].Value = value;
        }
        /// <summary>
        /// Does nothing when no view column has that field; DevExpress writes that field of the
        /// bound item even without a column.
        /// </summary>
        public void SetRowCellValue(int rowHandle, string fieldName, object value) => SetRowCellValue(rowHandle, Columns[fieldName], value);

        public int[] GetSelectedRows() =>
            Grid == null ? new int[0] : Grid.SelectedCells.Cast<DataGridViewCell>().Select(c => c.RowIndex)
                .Concat(Grid.SelectedRows.Cast<DataGridViewRow>().Select(r => r.Index)).Distinct().OrderBy(i => i).ToArray();

        public int FocusedRowHandle
        {
            get => Grid?.CurrentCellAddress.Y ?? -1;
            set { if (Valid(value)) SetCurrent(value, Grid.CurrentCellAddress.X); }
        }

        public GridColumn FocusedColumn
        {
            get => Columns.FirstOrDefault(c => c.Col.Index == (Grid?.CurrentCellAddress.X ?? -1));
            set { if (value != null && RowCount > 0) SetCurrent(Math.Max(FocusedRowHandle, 0), value.Col.Index); }
        }

        void SetCurrent(int row, int col)
        {
            var g = Grid;
            g.ShowPostedValue();
            if (col < 0 || !g.Columns[col].Visible) col = g.Columns.Cast<DataGridViewColumn>().FirstOrDefault(c => c.Visible)?.Index ?? -1;
            if (col >= 0 && g.Rows[row].Visible) g.CurrentCell = g.Rows[row].Cells[col];
        }

        // Commits the value being typed in the active cell to the bound item; the editor stays open.
        public void PostEditor()
        {
            var g = Grid;
            if (g != null && g.IsCurrentCellInEditMode) { g.CommitEdit(DataGridViewDataErrorContexts.Commit); g.Edited = false; }
        }

        IEnumerable<GridColumn> Shown => Columns.Where(c => c.Visible).OrderBy(c => c.VisibleIndex);
        IEnumerable<DataGridViewRow> ShownRows => Grid == null ? Enumerable.Empty<DataGridViewRow>() : Grid.Rows.Cast<DataGridViewRow>().Where(r => r.Visible);

        // Writes the visible rows and columns as an HTML table, which Excel opens as a sheet.
        public void ExportToXls(string filePath)
        {
            // DevExpress writes a native Excel file here. This file is HTML whatever its name
            // says, and holds only each shown cell's formatted text.
            var sb = new StringBuilder("<html><head><meta http-equiv=\"Content-Type\" content=\"text/html; charset=utf-8\"></head><body><table border=\"1\">\n<tr>");
            foreach (var c in Shown) sb.Append("<th>").Append(WebUtility.HtmlEncode(c.Caption)).Append("</th>");
            sb.Append("</tr>\n");
            foreach (var r in ShownRows)
            {
                sb.Append("<tr>");
                foreach (var c in Shown) sb.Append("<td>").Append(WebUtility.HtmlEncode(Convert.ToString(r.Cells[c.Col.Index].FormattedValue))).Append("</td>");
                sb.Append("</tr>\n");
            }
            File.WriteAllText(filePath, sb.Append("</table></body></html>").ToString(), Encoding.UTF8);
        }

        // Saves and restores each column's visibility, position and width.
        public void SaveLayoutToXml(string xmlFile) =>
            new XElement("Layout", Columns.Select(c => new XElement("Column", new XAttribute("FieldName", c.FieldName),
                new XAttribute("Visible", c.Visible), new XAttribute("VisibleIndex", c.Col.DisplayIndex), new XAttribute("Width", c.Width)))).Save(xmlFile);

        /// <summary>
        /// Reads only the Layout/Column form that SaveLayoutToXml writes, not a layout file saved
        /// by DevExpress. Sorting, grouping and filters are neither saved nor restored here, though
        /// DevExpress layouts keep them. Columns the file does not name keep their current
        /// settings.
        /// </summary>
        public void RestoreLayoutFromXml(string xmlFile)
        {
            foreach (var e in XElement.Load(xmlFile).Elements("Column").OrderBy(e => (int)e.Attribute("VisibleIndex")))
            {
                var c = Columns[(string)e.Attribute("FieldName")];
                if (c == null) continue;
                c.Col.DisplayIndex = Math.Min((int)e.Attribute("VisibleIndex"), Grid.Columns.Count - 1);
                c.Visible = (bool)e.Attribute("Visible"); c.Width = (int)e.Attribute("Width");
            }
        }

        // The standard Print dialog, then the visible rows printed as a plain table; nothing on Cancel.
        // The page is laid out in points (72 per inch, margins given in hundredths), where Mono's printer also places text.
        public void PrintDialog()
        {
            // Every column gets an equal share of the page width, and cells print as plain black
            // text without the grid's column widths, colours or lines. DevExpress prints the grid
            // through its own printing library instead.
            var cols = Shown.ToList(); var rows = ShownRows.ToList(); int next = 0;
            var noClip = new StringFormat(StringFormatFlags.NoClip);
            var doc = new PrintDocument();
            doc.BeginPrint += (s, e) => next = 0;
            doc.PrintPage += (s, e) =>
            {
                e.Graphics.PageUnit = GraphicsUnit.Point;
                var m = e.MarginBounds; const float pt = 0.72f;
                var font = Grid.Font; float y = m.Top * pt, h = font.GetHeight(e.Graphics) + 4;
                float w = m.Width * pt / Math.Max(cols.Count, 1);
                Action<Func<GridColumn, string>> line = text =>
                {
                    for (int i = 0; i < cols.Count; i++)
                        e.Graphics.DrawString(text(cols[i]), font, Brushes.Black, new RectangleF(m.Left * pt + i * w, y, w, h), noClip);
                    y += h;
                };
                line(c => c.Caption);
                while (next < rows.Count && y + h <= m.Bottom * pt) { var r = rows[next++]; line(c => Convert.ToString(r.Cells[c.Col.Index].FormattedValue)); }
                e.HasMorePages = next < rows.Count;
            };
            using (var dlg = new System.Windows.Forms.PrintDialog { Document = doc })
                if (dlg.ShowDialog(Grid?.FindForm()) == DialogResult.OK) doc.Print();
        }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public class ColumnFilterInfo
    {
        public ColumnFilterInfo() { }
        // Criteria of the form [Field] LIKE 'pattern' (% and _ wildcards) or [Field] = 'value', case-insensitive.
        public ColumnFilterInfo(string filterString)
        {
            FilterString = filterString;
            var m = Regex.Match(filterString ?? "", @"^\s*\[[^\]]*\]\s*(LIKE|=)\s*'(.*)'\s*$", RegexOptions.IgnoreCase);
            // Criteria that do not have this form, such as a comparison with < or > or an unquoted
            // number, leave Match null. Rebind then skips the column, so the filter has no effect;
            // DevExpress evaluates its whole criteria language.
            if (!m.Success) return;
            var text = m.Groups[2].Value.Replace("''", "'");
            var pattern = m.Groups[1].Value == "=" ? Regex.Escape(text) : Regex.Escape(text).Replace("%", ".*").Replace("_", ".");
            var re = new Regex("^" + pattern + "$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            Match = re.IsMatch;
        }
        public string FilterString { get; } = "";
        internal Func<string, bool> Match;
    }

    public class OptionsColumn
    {
        readonly GridColumn c;
        internal OptionsColumn(GridColumn c) { this.c = c; }
        public bool AllowEdit { get => !c.Col.ReadOnly; set => c.Col.ReadOnly = !value; }
    }

    // One column of a GridView, over its DataGridView column.
    public class GridColumn
    {
        readonly GridView view;
        ColumnFilterInfo filter = new ColumnFilterInfo();
        internal readonly DataGridViewColumn Col;
        internal GridColumn(GridView view, DataGridViewColumn col) { this.view = view; Col = col; OptionsColumn = new OptionsColumn(this); }
        public string FieldName => Col.DataPropertyName;
        public string Caption { get => Col.HeaderText; set => Col.HeaderText = value; }
        public bool Visible { get => Col.Visible; set => Col.Visible = value; }
        public int VisibleIndex { get => Col.Visible ? Col.DisplayIndex : -1; set { Col.Visible = value >= 0; if (value >= 0) Col.DisplayIndex = value; } }
        public int Width { get => Col.Width; set => Col.Width = value; }
        public OptionsColumn OptionsColumn { get; }
        /// <summary>
        /// Only text-based items (RepositoryItemTextEdit and those derived from it) change a cell's
        /// editor, and then only the box's PasswordChar and buttons, not MaxLength or Mask. A
        /// combo, date or check item does not by itself give the cell a list, calendar or check box
        /// as DevExpress does.
        /// </summary>
        public RepositoryItem ColumnEdit { get; set; }
        public ColumnFilterInfo FilterInfo { get => filter; set { filter = value ?? new ColumnFilterInfo(); view.GridControl?.Rebind(); } }
        public void ClearFilter() => FilterInfo = null;
    }

    public class GridColumnCollection : List<GridColumn>
    {
        public GridColumn this[string fieldName] => Find(c => c.FieldName == fieldName);
        public new GridColumn this[int index] => base[index];
    }
}
