// Stand-in for the DevExpress WinForms tab control (not served here): a plain TabControl.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace DevExpress.XtraTab
{
    public class XtraTabPage : TabPage { }

    public class TabPageChangedEventArgs : EventArgs
    {
        public TabPageChangedEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }
        public XtraTabPage PrevPage { get; }
        public XtraTabPage Page { get; }
    }

    public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);

    /// <summary>
    /// Derives from WinForms TabControl, so it also has SelectedIndex and SelectedTab, unlike the
    /// DevExpress XtraTabControl, which is not a TabControl.
    /// </summary>
    public class XtraTabControl : TabControl, ISupportInitialize
    {
        XtraTabPage last;
        bool initializing;
        public XtraTabPage SelectedTabPage { get => SelectedTab as XtraTabPage; set => SelectedTab = value; }
        public int SelectedTabPageIndex { get => SelectedIndex; set => SelectedIndex = value; }
        public event TabPageChangedEventHandler SelectedPageChanged;

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            var prev = last; last = SelectedTabPage;
            if (!initializing) SelectedPageChanged?.Invoke(this, new TabPageChangedEventArgs(prev, last));
        }

        // No SelectedPageChanged while the designer sets the control up.
        public void BeginInit() => initializing = true;
        public void EndInit() { initializing = false; last = SelectedTabPage; }
    }
}
