// Stands in for the DevExpress WinForms controls: look and feel, appearance, skins and the shared enums.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace DevExpress.LookAndFeel
{
    public enum LookAndFeelStyle { Flat, UltraFlat, Style3D, Office2003, WindowsXP, Skin }

    // Look and feel is stored only; nothing is painted from it.
    public class UserLookAndFeel
    {
        internal static string DefaultSkinName = "Caramel";
        public string SkinName { get; set; } = DefaultSkinName;
        public LookAndFeelStyle Style { get; set; } = LookAndFeelStyle.Skin;
        public bool UseDefaultLookAndFeel { get; set; } = true;
        public bool UseWindowsXPTheme { get; set; }
        public string ActiveSkinName { get { return UseDefaultLookAndFeel ? DefaultSkinName : SkinName; } }
    }
}

namespace DevExpress.Skins
{
    public static class SkinManager
    {
        /// <summary>
        /// Does nothing in this stub, unlike DevExpress, where it lets the active skin paint the
        /// title bars and borders of XtraForm windows.
        /// </summary>
        public static void EnableFormSkins() { }
    }
}

namespace DevExpress.Utils
{
    public enum HorzAlignment { Default, Near, Center, Far }
    public enum WordWrap { Default, Wrap, NoWrap }
    public enum Trimming { Default, None, Character, Word, EllipsisCharacter, EllipsisWord, EllipsisPath }

    public class AppearanceOptions
    {
        public bool UseBackColor { get; set; }
        public bool UseBorderColor { get; set; }
        public bool UseFont { get; set; }
        public bool UseForeColor { get; set; }
        public bool UseTextOptions { get; set; }
    }

    public class TextOptions
    {
        readonly AppearanceObject owner;
        HorzAlignment hAlignment;
        internal TextOptions(AppearanceObject owner) { this.owner = owner; }
        public HorzAlignment HAlignment { get { return hAlignment; } set { hAlignment = value; owner.OnChanged(); } }
        /// <summary>
        /// WordWrap and Trimming are only stored in this stub and raise no change, unlike
        /// DevExpress, where they govern how the text is wrapped and cut off when drawn.
        /// </summary>
        public WordWrap WordWrap { get; set; }
        public Trimming Trimming { get; set; }
    }

    // Colours and font of a control or of a part of it. Set values are passed on to the control they belong to.
    public class AppearanceObject
    {
        Color backColor, foreColor, borderColor, backColor2;
        Font font;
        internal Action Changed;

        public AppearanceObject() { TextOptions = new TextOptions(this); }
        internal AppearanceObject(Control target) : this() { if (target != null) Changed = () => ApplyTo(target); }

        /// <summary>
        /// Setting a colour or font here leaves the matching Options flag (UseBackColor,
        /// UseForeColor, UseFont and the rest) false, unlike DevExpress, where assigning the value
        /// turns that flag on.
        /// </summary>
        public Color BackColor { get { return backColor; } set { backColor = value; OnChanged(); } }
        public Color BackColor2 { get { return backColor2; } set { backColor2 = value; OnChanged(); } }
        public Color BorderColor { get { return borderColor; } set { borderColor = value; OnChanged(); } }
        public Color ForeColor { get { return foreColor; } set { foreColor = value; OnChanged(); } }
        public Font Font { get { return font; } set { font = value; OnChanged(); } }
        public LinearGradientMode GradientMode { get; set; }
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public TextOptions TextOptions { get; }

        internal void OnChanged() { if (Changed != null) Changed(); }

        internal void ApplyTo(Control c)
        {
            if (!backColor.IsEmpty) c.BackColor = backColor;
            if (!foreColor.IsEmpty) c.ForeColor = foreColor;
            if (font != null) c.Font = font;
            c.Invalidate();
        }
    }
}

namespace DevExpress.XtraEditors
{
    public enum HighlightStyle { Default, Standard, Skinned, Office2007 }
    public enum HotTrackSelectMode { SelectItemOnHotTrack, SelectItemOnHotTrackEx, SelectItemOnClick }
    public enum LabelAutoSizeMode { Default, None, Horizontal, Vertical }
    public enum ImageLocation { Default, MiddleCenter, MiddleLeft, MiddleRight, TopCenter, BottomCenter }

    public static class XtraMessageBox
    {
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon)
        {
            // A plain Windows message box is shown, unlike DevExpress, which shows a skinned
            // dialog.
            return MessageBox.Show(owner, text, caption, buttons, icon);
        }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum BorderStyles { Default, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }
    public enum TextEditStyles { Standard = 0, DisableTextEditor = 1, HideTextEditor = 2 }
    public enum ButtonPredefines { Glyph = -6, Combo = -5, DropDown = -4, Ellipsis = -3, Delete = -2, OK = -1 }
    public enum ResizeMode { Default, FrameResize, LiveResize, LiveInplaceResize }

    public class EditorButton
    {
        public EditorButton() : this(ButtonPredefines.Combo) { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; set; }
    }

    public class LookUpColumnInfo
    {
        public LookUpColumnInfo(string fieldName, int width, string caption) { FieldName = fieldName; Width = width; Caption = caption; }
        public string FieldName { get; set; }
        public int Width { get; set; }
        public string Caption { get; set; }
    }

    public class RadioGroupItem
    {
        string description;
        internal Action Changed;
        public RadioGroupItem(object value, string description) { Value = value; this.description = description; }
        public object Value { get; set; }
        public string Description { get { return description; } set { description = value; if (Changed != null) Changed(); } }
    }

    public class ImageListBoxItem
    {
        object value;
        internal Action Changed;
        public ImageListBoxItem(object value, int imageIndex) { this.value = value; ImageIndex = imageIndex; }
        public object Value { get { return value; } set { this.value = value; if (Changed != null) Changed(); } }
        public int ImageIndex { get; set; }
        public override string ToString() { return Value == null ? "" : Value.ToString(); }
    }
}
