// Stand-in for the DevExpress WinForms editors (not served here): plain System.Windows.Forms controls.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.Utils
{
    public class KeyShortcut
    {
        public KeyShortcut(Keys key) { Key = key; }
        public Keys Key { get; }
    }

    // Appearance settings of a control (or of a grid row); Font/colours reach the owner control at once.
    public class AppearanceObject
    {
        readonly Control owner;
        Font font; Color back, fore;
        public AppearanceObject(Control owner = null) { this.owner = owner; }
        /// <summary>
        /// Options are only stored. Font and colours reach the owner whatever the Use flags say,
        /// while in DevExpress a value counts only where its Use option is on.
        /// </summary>
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public Font Font { get => font ?? owner?.Font; set { font = value; if (owner != null) owner.Font = value; } }
        public Color BackColor { get => back; set { back = value; if (owner != null) owner.BackColor = value; } }
        public Color ForeColor { get => fore; set { fore = value; if (owner != null) owner.ForeColor = value; } }
    }

    public class AppearanceOptions
    {
        public bool UseFont { get; set; }
        public bool UseBackColor { get; set; }
        public bool UseForeColor { get; set; }
    }
}

namespace DevExpress.LookAndFeel
{
    /// <summary>
    /// Empty here, so no skin is applied; in DevExpress this component sets the application's
    /// default look and feel.
    /// </summary>
    public class DefaultLookAndFeel : Component { }
}

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { None, Numeric }

    public class MaskProperties
    {
        public MaskType MaskType { get; set; }
        /// <summary>
        /// Only stored. A Numeric mask just filters typed keys in TextEdit.OnKeyPress and does not
        /// format or limit the value as a DevExpress edit mask does.
        /// </summary>
        public string EditMask { get; set; } = "";
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines { Ellipsis, Combo }
    public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }

    public class EditorButton
    {
        public EditorButton() : this(ButtonPredefines.Ellipsis) { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; set; }
        public Utils.KeyShortcut Shortcut { get; set; }
        public string Caption => Kind == ButtonPredefines.Combo ? "▼" : "...";
    }

    public class EditorButtonCollection : System.Collections.ObjectModel.ObservableCollection<EditorButton>
    {
        public void AddRange(EditorButton[] buttons) { foreach (var b in buttons) Add(b); }
    }

    public class ButtonPressedEventArgs : EventArgs
    {
        public ButtonPressedEventArgs(EditorButton button) { Button = button; }
        public EditorButton Button { get; }
    }

    public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);
}

namespace DevExpress.XtraEditors.Repository
{
    // Settings of an editor (its Properties) or an in-place grid editor (GridColumn.ColumnEdit).
    public class RepositoryItem : Component, ISupportInitialize
    {
        internal Control Owner;
        public string Name { get; set; }
        public object Tag { get; set; }
        public bool AutoHeight { get; set; } = true;
        public Utils.AppearanceObject Appearance => appearance ?? (appearance = new Utils.AppearanceObject(Owner));
        Utils.AppearanceObject appearance;
        public event KeyEventHandler KeyDown;
        internal void RaiseKeyDown(object sender, KeyEventArgs e) => KeyDown?.Invoke(sender, e);
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        int maxLength; char passwordChar;
        TextBox Box => Owner as TextBox;
        /// <summary>
        /// Zero or less caps the box at 32767 characters, the TextBox default, whereas in
        /// DevExpress zero means no limit.
        /// </summary>
        public int MaxLength { get => maxLength; set { maxLength = value; if (Box != null) Box.MaxLength = value > 0 ? value : 32767; } }
        public char PasswordChar { get => passwordChar; set { passwordChar = value; if (Box != null) Box.PasswordChar = value; } }
        public Mask.MaskProperties Mask { get; } = new Mask.MaskProperties();
    }

    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        TextEditStyles style;
        public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();
        public TextEditStyles TextEditStyle
        {
            get => style;
            set
            {
                style = value;
                if (Owner is ComboBox c) c.DropDownStyle = value == TextEditStyles.Standard ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
                else if (Owner is TextBox t) t.ReadOnly = value != TextEditStyles.Standard;
            }
        }
        public event ButtonPressedEventHandler ButtonClick;
        internal void RaiseButtonClick(object sender, EditorButton b) => ButtonClick?.Invoke(sender, new ButtonPressedEventArgs(b));
    }

    public class RepositoryItemComboBox : RepositoryItemButtonEdit
    {
        /// <summary>
        /// This is the list of the owning ComboBox, so it exists only for a ComboBoxEdit's own
        /// Properties. A DevExpress repository item keeps its own item list.
        /// </summary>
        public ComboBox.ObjectCollection Items => ((ComboBox)Owner).Items;
    }

    public class RepositoryItemTimeEdit : RepositoryItemButtonEdit { }

    public class RepositoryItemDateEdit : RepositoryItemButtonEdit
    {
        public RepositoryItemTimeEdit VistaTimeProperties { get; } = new RepositoryItemTimeEdit();
        public RepositoryItemTimeEdit CalendarTimeProperties { get; } = new RepositoryItemTimeEdit();
    }

    public class RepositoryItemCheckEdit : RepositoryItem
    {
        public string Caption { get => Owner.Text; set => Owner.Text = value; }
    }

    public class RepositoryItemCollection : System.Collections.ObjectModel.Collection<RepositoryItem>
    {
        public void AddRange(RepositoryItem[] items) { foreach (var i in items) Add(i); }
    }
}

namespace DevExpress.XtraEditors.DXErrorProvider
{
    public class DXErrorProvider : ErrorProvider
    {
        public DXErrorProvider() { }
        public DXErrorProvider(IContainer container) : base(container) { }
        public void ClearErrors() => Clear();
    }
}

namespace DevExpress.XtraEditors
{
    public class XtraForm : Form { }

    public static class XtraMessageBox
    {
        public static DialogResult Show(string text) => MessageBox.Show(text);
        public static DialogResult Show(string text, string caption) => MessageBox.Show(text, caption);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons) => MessageBox.Show(text, caption, buttons);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => MessageBox.Show(text, caption, buttons, icon);
    }

    public class PanelControl : Panel, ISupportInitialize
    {
        public PanelControl() { BorderStyle = BorderStyle.FixedSingle; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class GroupControl : GroupBox, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class LabelControl : Label
    {
        public LabelControl() { AutoSize = true; Appearance = new Utils.AppearanceObject(this); }
        public Utils.AppearanceObject Appearance { get; }
    }

    public class SimpleButton : Button
    {
        public SimpleButton() { Appearance = new Utils.AppearanceObject(this); }
        public Utils.AppearanceObject Appearance { get; }
        public bool AllowFocus { get => GetStyle(ControlStyles.Selectable); set => SetStyle(ControlStyles.Selectable, value); }
    }

    public class CheckEdit : CheckBox
    {
        public CheckEdit() { Properties = new RepositoryItemCheckEdit { Owner = this }; }
        public RepositoryItemCheckEdit Properties { get; }
        public object EditValue { get => Checked; set => Checked = Convert.ToBoolean(value); }
    }

    // A text box; EditValue is its text. Enter moves on when EnterMoveNextControl is set.
    public class TextEdit : TextBox
    {
        public TextEdit() { Properties = CreateProperties(); Properties.Owner = this; }
        internal virtual RepositoryItemTextEdit CreateProperties() => new RepositoryItemTextEdit();
        public RepositoryItemTextEdit Properties { get; }
        public bool EnterMoveNextControl { get; set; }
        /// <summary>
        /// Reads back as the text whatever was assigned, and null reads back as an empty string.
        /// DevExpress keeps the assigned object, such as a number, as EditValue.
        /// </summary>
        public virtual object EditValue { get => Text; set => Text = Convert.ToString(value); }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (EnterMoveNextControl && e.KeyCode == Keys.Enter && !e.Handled && FindForm() is Form f)
                f.SelectNextControl(this, true, true, true, true);
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            if (Properties.Mask.MaskType == Mask.MaskType.Numeric && !char.IsControl(e.KeyChar) && !char.IsDigit(e.KeyChar)
                && e.KeyChar != '-' && CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.IndexOf(e.KeyChar) < 0)
                e.Handled = true;
            base.OnKeyPress(e);
        }
    }

    // A text box with buttons at its right edge; a button or its shortcut key raises ButtonClick.
    public class ButtonEdit : TextEdit
    {
        /// <summary>
        /// Starts with no buttons; a DevExpress ButtonEdit shows one ellipsis button by default.
        /// </summary>
        public ButtonEdit()
        {
            Properties.Buttons.CollectionChanged += (s, e) => MakeButtons();
        }
        internal override RepositoryItemTextEdit CreateProperties() => new RepositoryItemButtonEdit();
        public new RepositoryItemButtonEdit Properties => (RepositoryItemButtonEdit)base.Properties;
        public event ButtonPressedEventHandler ButtonClick;

        void MakeButtons() => AddButtons(this, Properties.Buttons, PerformButtonClick);
        protected override void OnResize(EventArgs e) { base.OnResize(e); Arrange(this, e); }

        // Puts a button for each EditorButton at the right edge of a text box.
        internal static void AddButtons(TextBox box, System.Collections.Generic.IEnumerable<EditorButton> buttons, Action<EditorButton> click)
        {
            box.Controls.Clear();
            foreach (var b in buttons)
            {
                var btn = new Label { Text = b.Caption, Width = 18, Cursor = Cursors.Default, BorderStyle = BorderStyle.FixedSingle, TextAlign = ContentAlignment.MiddleCenter, BackColor = SystemColors.Control };
                btn.Click += (s, e) => click(b);
                box.Controls.Add(btn);
            }
            Arrange(box, EventArgs.Empty);
        }

        internal static void Arrange(object sender, EventArgs e)
        {
            var box = (Control)sender; int x = box.ClientSize.Width;
            foreach (Control c in box.Controls) { x -= c.Width; c.SetBounds(x, 0, c.Width, box.ClientSize.Height); }
        }

        protected internal virtual void PerformButtonClick(EditorButton b)
        {
            ButtonClick?.Invoke(this, new ButtonPressedEventArgs(b));
            Properties.RaiseButtonClick(this, b);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            foreach (var b in Properties.Buttons)
                if (b.Shortcut != null && b.Shortcut.Key == e.KeyData) { PerformButtonClick(b); e.Handled = true; return; }
            base.OnKeyDown(e);
        }
    }

    // A date box: the button opens a calendar. EditValue is the Date or Nothing when empty.
    public class DateEdit : ButtonEdit
    {
        DateTime? value;
        bool setting;
        /// <summary>
        /// Gets no button of its own, so the calendar opens only from a button added to
        /// Properties.Buttons. A DevExpress DateEdit shows a drop-down button by default.
        /// </summary>
        internal override RepositoryItemTextEdit CreateProperties() => new RepositoryItemDateEdit();
        public new RepositoryItemDateEdit Properties => (RepositoryItemDateEdit)base.Properties;

        public DateTime DateTime { get => value ?? DateTime.MinValue; set => SetValue(value); }
        public override object EditValue { get => value; set => SetValue(value == null || value is DBNull ? (DateTime?)null : Convert.ToDateTime(value)); }

        void SetValue(DateTime? d)
        {
            value = d; setting = true;
            Text = d.HasValue ? d.Value.ToString("d") : "";
            setting = false;
        }

        protected override void OnTextChanged(EventArgs e)
        {
            if (!setting) value = DateTime.TryParse(Text, out var d) ? d : (DateTime?)null;
            base.OnTextChanged(e);
        }

        protected internal override void PerformButtonClick(EditorButton b)
        {
            var cal = new MonthCalendar { MaxSelectionCount = 1 };
            if (value.HasValue) cal.SetDate(value.Value);
            var drop = new ToolStripDropDown { Padding = Padding.Empty };
            drop.Items.Add(new ToolStripControlHost(cal));
            cal.DateSelected += (s, e) => { DateTime = e.Start.Date + (value ?? DateTime.Now).TimeOfDay; drop.Close(); };
            drop.Show(this, 0, Height);
            base.PerformButtonClick(b);
        }
    }

    // A drop-down list; Properties.Items is its item list.
    public class ComboBoxEdit : ComboBox
    {
        public ComboBoxEdit() { Properties = new RepositoryItemComboBox { Owner = this }; }
        public RepositoryItemComboBox Properties { get; }
        /// <summary>
        /// Only stored. This control handles no keys, so Enter does not move the focus as it does
        /// in DevExpress.
        /// </summary>
        public bool EnterMoveNextControl { get; set; }
        public object EditValue { get => SelectedItem ?? Text; set { SelectedItem = value; if (SelectedItem == null) Text = Convert.ToString(value); } }
    }
}
