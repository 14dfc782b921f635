// Stands in for the DevExpress WinForms controls: forms, user controls, panels, labels, buttons and splitters.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors
{
    public class XtraForm : Form
    {
        public XtraForm() { Appearance = new AppearanceObject(this); }
        public AppearanceObject Appearance { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }

    public class XtraUserControl : UserControl
    {
        public XtraUserControl() { Appearance = new AppearanceObject(this); }
        public AppearanceObject Appearance { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }

    public class XtraScrollableControl : Panel
    {
        public XtraScrollableControl() { AutoScroll = true; Appearance = new AppearanceObject(this); }
        public AppearanceObject Appearance { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }

    // A panel with a one-line border in Appearance.BorderColor and an optional gradient background.
    public class PanelControl : Panel, ISupportInitialize
    {
        BorderStyles borderStyle;

        public PanelControl()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
            Appearance = new AppearanceObject(this);
        }

        public AppearanceObject Appearance { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public new BorderStyles BorderStyle { get { return borderStyle; } set { borderStyle = value; PerformLayout(); Invalidate(); } }
        public void BeginInit() { }
        public void EndInit() { }

        int BorderWidth { get { return borderStyle == BorderStyles.NoBorder ? 0 : 2; } }
        internal virtual int CaptionHeight { get { return 0; } }

        public override Rectangle DisplayRectangle
        {
            get
            {
                Rectangle r = base.DisplayRectangle;
                int b = BorderWidth, top = Math.Max(b, CaptionHeight);
                return new Rectangle(r.X + b, r.Y + top, Math.Max(0, r.Width - 2 * b), Math.Max(0, r.Height - top - b));
            }
        }

        protected override void OnPaintBackground(PaintEventArgs e)
        {
            if (Appearance.BackColor.IsEmpty || Appearance.BackColor2.IsEmpty || Width == 0 || Height == 0) base.OnPaintBackground(e);
            else using (var b = new LinearGradientBrush(ClientRectangle, Appearance.BackColor, Appearance.BackColor2, Appearance.GradientMode))
                e.Graphics.FillRectangle(b, ClientRectangle);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (borderStyle == BorderStyles.NoBorder) return;
            using (var p = new Pen(Appearance.BorderColor.IsEmpty ? SystemColors.ControlDark : Appearance.BorderColor))
                e.Graphics.DrawRectangle(p, 0, 0, Width - 1, Height - 1);
        }
    }

    // A panel with a caption bar; DisplayRectangle starts under the caption.
    public class GroupControl : PanelControl
    {
        Image captionImage;

        public GroupControl() { AppearanceCaption = new AppearanceObject(); AppearanceCaption.Changed = () => { PerformLayout(); Invalidate(); }; }
        public AppearanceObject AppearanceCaption { get; }
        public Image CaptionImage { get { return captionImage; } set { captionImage = value; Invalidate(); } }

        [Browsable(true)]
        public override string Text { get { return base.Text; } set { base.Text = value; Invalidate(); } }

        Font CaptionFont { get { return AppearanceCaption.Font ?? Font; } }
        internal override int CaptionHeight { get { return Math.Max(CaptionFont.Height, captionImage == null ? 0 : captionImage.Height) + 8; } }

        protected override void OnPaint(PaintEventArgs e)
        {
            var bar = new Rectangle(0, 0, Width, CaptionHeight);
            e.Graphics.FillRectangle(SystemBrushes.ControlLight, bar);
            int x = 6;
            if (captionImage != null) { e.Graphics.DrawImage(captionImage, x, (bar.Height - captionImage.Height) / 2); x += captionImage.Width + 4; }
            var flags = TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis |
                (AppearanceCaption.TextOptions.HAlignment == HorzAlignment.Center ? TextFormatFlags.HorizontalCenter
                : AppearanceCaption.TextOptions.HAlignment == HorzAlignment.Far ? TextFormatFlags.Right : TextFormatFlags.Left);
            // The caption text is drawn in the control's ForeColor, so AppearanceCaption.ForeColor
            // has no effect in this stub, unlike DevExpress, which paints the caption text in that
            // colour.
            TextRenderer.DrawText(e.Graphics, Text, CaptionFont, new Rectangle(x, 0, Width - x - 6, bar.Height), ForeColor, flags);
            base.OnPaint(e);
        }
    }

    // Sizes itself to its text unless AutoSizeMode is None; Appearance.TextOptions.HAlignment aligns the text.
    public class LabelControl : Label
    {
        LabelAutoSizeMode autoSizeMode;

        public LabelControl()
        {
            Appearance = new AppearanceObject();
            Appearance.Changed = () =>
            {
                Appearance.ApplyTo(this);
                var h = Appearance.TextOptions.HAlignment;
                TextAlign = h == HorzAlignment.Center ? ContentAlignment.TopCenter : h == HorzAlignment.Far ? ContentAlignment.TopRight : ContentAlignment.TopLeft;
            };
            AutoSize = true;
        }

        public AppearanceObject Appearance { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        /// <summary>
        /// Any mode other than None turns on Windows Forms AutoSize, which widens the label to fit
        /// its text on one line; DevExpress's Vertical mode instead keeps the width fixed and wraps
        /// the text, growing the height.
        /// </summary>
        public LabelAutoSizeMode AutoSizeMode { get { return autoSizeMode; } set { autoSizeMode = value; AutoSize = value != LabelAutoSizeMode.None; } }
    }

    public class SimpleButton : Button
    {
        static readonly System.Windows.Forms.ToolTip tips = new System.Windows.Forms.ToolTip();
        string toolTip;
        ImageLocation imageLocation;

        public SimpleButton() { Appearance = new AppearanceObject(this); TextImageRelation = TextImageRelation.ImageBeforeText; }
        public AppearanceObject Appearance { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public string ToolTip { get { return toolTip; } set { toolTip = value; tips.SetToolTip(this, value); } }

        public ImageLocation ImageLocation
        {
            get { return imageLocation; }
            // Only MiddleRight puts the image after the text; TopCenter and BottomCenter still put
            // it to the left of the text, unlike DevExpress, which places the image above or below
            // the text.
            set { imageLocation = value; TextImageRelation = value == ImageLocation.MiddleRight ? TextImageRelation.TextBeforeImage : TextImageRelation.ImageBeforeText; }
        }
    }

    public class SplitterControl : Splitter
    {
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }
}
