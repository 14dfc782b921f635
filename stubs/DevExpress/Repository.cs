// Stands in for the DevExpress WinForms controls: the editors' "Properties" objects and their collections.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItem : ISupportInitialize
    {
        protected readonly Control owner;
        BorderStyles borderStyle;
        bool readOnly;

        internal RepositoryItem(Control owner) { this.owner = owner; Appearance = new AppearanceObject(owner); }

        public AppearanceObject Appearance { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        /// <summary>
        /// Empty here; in DevExpress they hold back property changes until EndInit.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }

        public virtual bool ReadOnly
        {
            get { return readOnly; }
            set { readOnly = value; var t = owner as TextBox; if (t != null) t.ReadOnly = value; }
        }

        public BorderStyles BorderStyle
        {
            get { return borderStyle; }
            set
            {
                borderStyle = value;
                var b = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle;
                if (owner is PictureBox) ((PictureBox)owner).BorderStyle = b;
                else if (owner is Panel) ((Panel)owner).BorderStyle = b;
            }
        }
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        internal RepositoryItemTextEdit(Control owner) : base(owner) { }
    }

    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        internal RepositoryItemButtonEdit(Control owner) : base(owner) { }
        public List<EditorButton> Buttons { get; } = new List<EditorButton>();
    }

    public class RepositoryItemDateEdit : RepositoryItemButtonEdit
    {
        internal RepositoryItemDateEdit(Control owner) : base(owner) { }
        public RepositoryItemButtonEdit VistaTimeProperties { get; } = new RepositoryItemButtonEdit(null);
    }

    public class RepositoryItemComboBox : RepositoryItemButtonEdit
    {
        TextEditStyles textEditStyle;
        internal RepositoryItemComboBox(ComboBox owner) : base(owner) { }

        public ComboBox.ObjectCollection Items { get { return ((ComboBox)owner).Items; } }
        /// <summary>
        /// Only stored here; DevExpress applies both to the popup list.
        /// </summary>
        public HighlightStyle HighlightedItemStyle { get; set; }
        public ResizeMode PopupResizeMode { get; set; }

        // Without a text editor the user can only pick an item of the list.
        public TextEditStyles TextEditStyle
        {
            get { return textEditStyle; }
            set
            {
                textEditStyle = value;
                ((ComboBox)owner).DropDownStyle = value == TextEditStyles.Standard ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
            }
        }
    }

    public class RepositoryItemLookUpEdit : RepositoryItemButtonEdit
    {
        object dataSource;
        internal RepositoryItemLookUpEdit(LookUpEdit owner) : base(owner) { }

        public string NullText { get; set; }
        public List<LookUpColumnInfo> Columns { get; } = new List<LookUpColumnInfo>();
        public string DisplayMember { get; set; }
        public string ValueMember { get; set; }
        /// <summary>
        /// DropDownRows through ShowPopupShadow are only stored; in DevExpress they shape the popup
        /// list.
        /// </summary>
        public int DropDownRows { get; set; }
        public int PopupWidth { get; set; }
        public bool ShowFooter { get; set; }
        public bool ShowHeader { get; set; }
        public bool ShowLines { get; set; }
        public bool ShowPopupShadow { get; set; }

        public object DataSource
        {
            get { return dataSource; }
            // Binding happens only here, with the members set so far, so DisplayMember and
            // ValueMember must be set first; DevExpress also rebinds when they change later.
            set { dataSource = value; ((LookUpEdit)owner).Bind(value, DisplayMember, ValueMember); }
        }
    }

    public class RepositoryItemCheckEdit : RepositoryItem
    {
        internal RepositoryItemCheckEdit(CheckBox owner) : base(owner) { }
        public string Caption { get { return owner.Text; } set { owner.Text = value; } }
    }

    public class RepositoryItemProgressBar : RepositoryItem
    {
        internal RepositoryItemProgressBar(ProgressBar owner) : base(owner) { }
        public int Maximum { get { return ((ProgressBar)owner).Maximum; } set { ((ProgressBar)owner).Maximum = value; } }
        public int Minimum { get { return ((ProgressBar)owner).Minimum; } set { ((ProgressBar)owner).Minimum = value; } }
        /// <summary>
        /// Only stored; DevExpress paints the bar with them.
        /// </summary>
        public Color EndColor { get; set; }
        public bool ShowTitle { get; set; }
    }

    public class RepositoryItemTrackBar : RepositoryItem
    {
        internal RepositoryItemTrackBar(TrackBar owner) : base(owner) { }
        TrackBar Bar { get { return (TrackBar)owner; } }
        public int Maximum { get { return Bar.Maximum; } set { Bar.Maximum = value; } }
        public int Minimum { get { return Bar.Minimum; } set { Bar.Minimum = value; } }
        public int LargeChange { get { return Bar.LargeChange; } set { Bar.LargeChange = value; } }
        public TickStyle TickStyle { get { return Bar.TickStyle; } set { Bar.TickStyle = value; } }
    }

    public class RepositoryItemRadioGroup : RepositoryItem
    {
        internal RepositoryItemRadioGroup(RadioGroup owner) : base(owner) { Items = new RadioGroupItemCollection(owner); }
        public RadioGroupItemCollection Items { get; }
    }

    public class RadioGroupItemCollection : List<RadioGroupItem>
    {
        readonly RadioGroup owner;
        internal RadioGroupItemCollection(RadioGroup owner) { this.owner = owner; }
        /// <summary>
        /// Only AddRange makes the group rebuild its buttons; DevExpress also reacts to Add and
        /// Remove.
        /// </summary>
        public new void AddRange(IEnumerable<RadioGroupItem> items) { base.AddRange(items); owner.CreateButtons(); }
    }
}
