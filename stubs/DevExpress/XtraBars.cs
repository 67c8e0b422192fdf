// Stand-in for the DevExpress WinForms bars (not served here): bars become WinForms menu/tool/status strips.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    /// <summary>
    /// Only two values; DevExpress also has OnlyInCustomizing and OnlyInRuntime.
    /// </summary>
    public enum BarItemVisibility { Always, Never }
    /// <summary>
    /// Only Top and Bottom; DevExpress bars can also dock Left or Right, or float.
    /// </summary>
    public enum BarDockStyle { Top, Bottom }

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item) { Item = item; }
        public BarItem Item { get; }
    }

    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    public class LinkPersistInfo
    {
        public LinkPersistInfo(BarItem item) : this(item, false) { }
        public LinkPersistInfo(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        public BarItem Item { get; }
        public bool BeginGroup { get; }
    }

    public class LinksInfo : List<LinkPersistInfo> { }

    // A command; each strip item showing it follows its Caption, Glyph, Enabled and Visibility.
    public class BarItem : Component
    {
        internal readonly List<ToolStripItem> Links = new List<ToolStripItem>();
        string caption = ""; Image glyph; bool enabled = true; BarItemVisibility visibility;
        public string Caption { get => caption; set { caption = value; Links.ForEach(l => l.Text = value); } }
        public Image Glyph { get => glyph; set { glyph = value; Links.ForEach(l => l.Image = value); } }
        public bool Enabled { get => enabled; set { enabled = value; Links.ForEach(l => l.Enabled = value); } }
        public BarItemVisibility Visibility { get => visibility; set { visibility = value; Links.ForEach(l => l.Visible = Shown); } }
        internal bool Shown => visibility != BarItemVisibility.Never;
        public int Id { get; set; }
        public string Name { get; set; }
        public object Tag { get; set; }
        public event ItemClickEventHandler ItemClick;
        public void PerformClick() => ItemClick?.Invoke(this, new ItemClickEventArgs(this));

        // Makes a strip item for this command: a menu entry in menus, a button (or label) on tool bars.
        internal virtual ToolStripItem CreateLink(bool inMenu)
        {
            ToolStripItem t = inMenu ? new ToolStripMenuItem() : (ToolStripItem)new ToolStripButton();
            return Attach(t);
        }

        internal ToolStripItem Attach(ToolStripItem t)
        {
            t.Text = caption; t.Image = glyph; t.Enabled = enabled; t.Visible = Shown; t.Tag = this;
            t.Click += (s, e) => PerformClick();
            Links.Add(t);
            return t;
        }
    }

    public class BarButtonItem : BarItem { }

    public class BarLargeButtonItem : BarButtonItem
    {
        internal override ToolStripItem CreateLink(bool inMenu)
        {
            var t = base.CreateLink(inMenu);
            if (!inMenu) { t.TextImageRelation = TextImageRelation.ImageAboveText; t.ImageScaling = ToolStripItemImageScaling.None; }
            return t;
        }
    }

    public class BarStaticItem : BarItem
    {
        internal override ToolStripItem CreateLink(bool inMenu) => Attach(new ToolStripStatusLabel());
    }

    // A drop-down menu of its links.
    public class BarSubItem : BarItem
    {
        public LinksInfo LinksPersistInfo { get; } = new LinksInfo();

        internal override ToolStripItem CreateLink(bool inMenu)
        {
            var t = inMenu ? new ToolStripMenuItem() : (ToolStripDropDownItem)new ToolStripDropDownButton();
            Attach(t);
            BarManager.AddLinks(t.DropDownItems, LinksPersistInfo, true);
            return t;
        }
    }

    public class BarOptions
    {
        public bool MultiLine { get; set; }
        /// <summary>
        /// UseWholeRow is only stored. A strip docked to a side already spans that side, whether or
        /// not the flag is set.
        /// </summary>
        public bool UseWholeRow { get; set; }
        public bool DrawDragBorder { get; set; } = true;
    }

    public class Bar
    {
        public string BarName { get; set; }
        public string Text { get; set; }
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public BarDockStyle DockStyle { get; set; }
        public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
        public BarOptions OptionsBar { get; } = new BarOptions();
        internal ToolStrip Strip;
    }

    // The panel along a form edge that holds the bars docked there.
    public class BarDockControl : Control
    {
        public BarDockControl() { TabStop = false; }
    }

    public class BarCollection : List<Bar> { }
    public class BarItemCollection : List<BarItem> { }
    public class BarDockControlCollection : List<BarDockControl> { }

    // Builds the bars at EndInit: the main menu as a MenuStrip, the status bar as a StatusStrip,
    // other bars as ToolStrips, each in the dock control on its side of Form (or on Form itself).
    public class BarManager : Component, ISupportInitialize
    {
        public BarManager() { }
        public BarManager(IContainer container) { container?.Add(this); }
        public BarCollection Bars { get; } = new BarCollection();
        public BarItemCollection Items { get; } = new BarItemCollection();
        public BarDockControlCollection DockControls { get; } = new BarDockControlCollection();
        public Control Form { get; set; }
        public Bar MainMenu { get; set; }
        public Bar StatusBar { get; set; }
        /// <summary>
        /// Images and MaxItemId are only stored, and items show just their Glyph. DevExpress can
        /// also take an item's image from Images by index.
        /// </summary>
        public object Images { get; set; }
        public int MaxItemId { get; set; }

        public void BeginInit() { }

        public void EndInit()
        {
            if (Form == null) return;
            // Strips are built only when EndInit runs, from the bars and links present then. Links
            // added later to a bar that already has a strip never show. DevExpress also shows bars
            // and links added afterwards.
            foreach (var bar in Bars.Where(b => b.Strip == null).OrderByDescending(b => b.DockRow).ThenByDescending(b => b.DockCol))
            {
                ToolStrip strip = bar == MainMenu ? new MenuStrip() : bar == StatusBar ? new StatusStrip() : new ToolStrip();
                bool inMenu = strip is MenuStrip;
                strip.Name = bar.BarName; strip.Text = bar.Text;
                strip.Dock = bar.DockStyle == BarDockStyle.Bottom ? DockStyle.Bottom : DockStyle.Top;
                strip.GripStyle = bar.OptionsBar.DrawDragBorder && !inMenu && !(strip is StatusStrip) ? ToolStripGripStyle.Visible : ToolStripGripStyle.Hidden;
                if (bar.OptionsBar.MultiLine) strip.LayoutStyle = ToolStripLayoutStyle.Flow;
                AddLinks(strip.Items, bar.LinksPersistInfo, inMenu);
                bar.Strip = strip;
                var host = DockControls.FirstOrDefault(d => d.Dock == strip.Dock) ?? Form;
                host.Controls.Add(strip);
                strip.SendToBack();
                if (host is BarDockControl dc) { FitHeight(dc); strip.SizeChanged += (s, e) => FitHeight(dc); }
            }
            foreach (var dc in DockControls.Where(d => d.Controls.Count == 0)) dc.Size = Size.Empty;
        }

        static void FitHeight(BarDockControl dc) => dc.Height = dc.Controls.Cast<Control>().Sum(c => c.Height);

        internal static void AddLinks(ToolStripItemCollection items, LinksInfo links, bool inMenu)
        {
            foreach (var link in links)
            {
                if (link.BeginGroup && items.Count > 0)
                {
                    var sep = new ToolStripSeparator { Visible = link.Item.Shown };
                    link.Item.Links.Add(sep); items.Add(sep);
                }
                items.Add(link.Item.CreateLink(inMenu));
            }
        }
    }
}

namespace DevExpress.XtraTabbedMdi
{
    // Child forms open inside MdiParent (plain MDI windows here, not tabs).
    public class XtraTabbedMdiManager : Component
    {
        Form parent;
        public XtraTabbedMdiManager() { }
        public XtraTabbedMdiManager(IContainer container) { container?.Add(this); }
        public Form MdiParent { get => parent; set { parent = value; if (value != null) value.IsMdiContainer = true; } }
    }
}
