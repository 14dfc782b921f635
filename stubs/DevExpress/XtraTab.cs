// Stands in for the DevExpress WinForms controls: the tab control and its pages, and the image list box.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraTab
{
    public class TabPageChangedEventArgs : EventArgs { }
    public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);

    public class XtraTabControl : TabControl, ISupportInitialize
    {
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public new Padding Padding { get; set; }
        public ImageList Images { get { return ImageList; } set { ImageList = value; } }
        /// <summary>
        /// Only stored; in DevExpress it picks the paint style of the tabs.
        /// </summary>
        public string PaintStyleName { get; set; }
        public XtraTabPage SelectedTabPage { get { return SelectedTab as XtraTabPage; } set { SelectedTab = value; } }
        public int SelectedTabPageIndex { get { return SelectedIndex; } set { SelectedIndex = value; } }
        public event TabPageChangedEventHandler SelectedPageChanged;
        /// <summary>
        /// Empty here; in DevExpress they hold back layout and painting until EndInit.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            // The event data is empty here; in DevExpress it carries the previous and the new
            // page.
            if (SelectedPageChanged != null) SelectedPageChanged(this, new TabPageChangedEventArgs());
        }
    }

    public class XtraTabPage : TabPage
    {
        public XtraTabPage() { Appearance = new PageAppearance(this); }
        public PageAppearance Appearance { get; }
    }

    public class PageAppearance
    {
        internal PageAppearance(XtraTabPage page) { PageClient = new AppearanceObject(page); }
        public AppearanceObject PageClient { get; }
    }
}

namespace DevExpress.XtraEditors
{
    // A list box that draws each ImageListBoxItem with its image from ImageList.
    public class ImageListBoxControl : ListBox, ISupportInitialize
    {
        ImageList imageList;
        BorderStyles borderStyle;

        public ImageListBoxControl() { DrawMode = DrawMode.OwnerDrawFixed; Items = new ImageListBoxItemCollection(base.Items); }

        public new ImageListBoxItemCollection Items { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        /// <summary>
        /// GlyphAlignment through HotTrackSelectMode are only stored. OnDrawItem always puts the
        /// image at the left, and the list does no hot tracking, unlike DevExpress.
        /// </summary>
        public HorzAlignment GlyphAlignment { get; set; }
        public HighlightStyle HighlightedItemStyle { get; set; }
        public bool HotTrackItems { get; set; }
        public HotTrackSelectMode HotTrackSelectMode { get; set; }
        public void BeginInit() { }
        public void EndInit() { }

        public ImageList ImageList
        {
            get { return imageList; }
            set { imageList = value; if (value != null && ItemHeight < value.ImageSize.Height + 2) ItemHeight = value.ImageSize.Height + 2; Invalidate(); }
        }

        public new BorderStyles BorderStyle
        {
            get { return borderStyle; }
            set { borderStyle = value; base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }

        // The value of the selected item; setting it selects the item that holds this value.
        public new object SelectedValue
        {
            get { return SelectedIndex < 0 ? null : ImageListBoxItemCollection.ValueOf(base.Items[SelectedIndex]); }
            set { SelectedIndex = Items.IndexOf(value); }
        }

        public override string Text { get { return SelectedItem == null ? "" : SelectedItem.ToString(); } }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            e.DrawBackground();
            if (e.Index < 0 || e.Index >= base.Items.Count) return;
            object item = base.Items[e.Index];
            var ii = item as ImageListBoxItem;
            if (ii != null) ii.Changed = Invalidate; // a drawn item redraws the list when its Value changes
            int x = e.Bounds.X + 2;
            if (imageList != null)
            {
                if (ii != null && ii.ImageIndex >= 0 && ii.ImageIndex < imageList.Images.Count)
                    imageList.Draw(e.Graphics, x, e.Bounds.Y + (e.Bounds.Height - imageList.ImageSize.Height) / 2, ii.ImageIndex);
                x += imageList.ImageSize.Width + 4;
            }
            TextRenderer.DrawText(e.Graphics, item.ToString(), e.Font, new Rectangle(x, e.Bounds.Y, e.Bounds.Right - x, e.Bounds.Height), e.ForeColor,
                TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
            e.DrawFocusRectangle();
        }
    }

    public class ImageListBoxItemCollection : IEnumerable
    {
        readonly ListBox.ObjectCollection items;
        internal ImageListBoxItemCollection(ListBox.ObjectCollection items) { this.items = items; }

        internal static object ValueOf(object item) { var ii = item as ImageListBoxItem; return ii == null ? item : ii.Value; }

        public int Count { get { return items.Count; } }
        public object this[int index] { get { return items[index]; } set { items[index] = value; } }
        public int Add(object item) { return items.Add(item); }
        public int Add(object value, int imageIndex) { return items.Add(new ImageListBoxItem(value, imageIndex)); }
        public void Insert(int index, object item) { items.Insert(index, item); }
        public void Remove(object item) { int i = IndexOf(item); if (i >= 0) items.RemoveAt(i); }
        public void RemoveAt(int index) { items.RemoveAt(index); }
        public void Clear() { items.Clear(); }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }

        // The position of an item, or of the first item holding this value.
        public int IndexOf(object item)
        {
            int i = items.IndexOf(item);
            for (int j = 0; i < 0 && j < items.Count; j++) if (Equals(ValueOf(items[j]), item)) i = j;
            return i;
        }
    }
}
