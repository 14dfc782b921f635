// Stands in for the DevExpress WinForms controls: the editors, each built on the nearest System.Windows.Forms control.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    public class TextEdit : TextBox
    {
        public TextEdit() { Properties = new RepositoryItemTextEdit(this); }
        public RepositoryItemTextEdit Properties { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        /// <summary>
        /// Returns the text, not the value that was set: a number assigned here comes back as a
        /// string, and null comes back as an empty string, unlike DevExpress, where EditValue keeps
        /// the assigned object and Text only displays it.
        /// </summary>
        public virtual object EditValue { get { return Text; } set { Text = value == null ? "" : value.ToString(); } }
    }

    public class MemoEdit : TextEdit
    {
        public MemoEdit() { Multiline = true; ScrollBars = ScrollBars.Vertical; }
    }

    // A date typed as text in the short date pattern; an empty text is an empty value.
    public class DateEdit : TextEdit
    {
        /// <summary>
        /// In this stub a DateEdit is a plain text box with no drop-down calendar, unlike
        /// DevExpress, whose DateEdit opens a calendar for picking the date.
        /// </summary>
        public DateEdit() { Properties = new RepositoryItemDateEdit(this); }
        public new RepositoryItemDateEdit Properties { get; }

        public override object EditValue
        {
            get { DateTime d; return DateTime.TryParse(Text, out d) ? (object)d : null; }
            set
            {
                DateTime d;
                if (value == null || value is DBNull || "".Equals(value)) Text = "";
                else if (value is DateTime) Text = ((DateTime)value).ToShortDateString();
                else Text = DateTime.TryParse(value.ToString(), out d) ? d.ToShortDateString() : value.ToString();
            }
        }
    }

    public class ComboBoxEdit : ComboBox
    {
        public ComboBoxEdit() { Properties = new RepositoryItemComboBox(this); }
        public RepositoryItemComboBox Properties { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();

        // A value that is not in the list leaves nothing selected.
        public new object SelectedItem
        {
            get { return base.SelectedItem; }
            set { SelectedIndex = value == null ? -1 : Items.IndexOf(value); }
        }

        // Setting the text selects the item that has this text.
        public override string Text
        {
            get { return base.Text; }
            set
            {
                int i = value == null ? -1 : FindStringExact(value);
                if (i != SelectedIndex) SelectedIndex = i;
                if (i < 0 && DropDownStyle != ComboBoxStyle.DropDownList) base.Text = value;
            }
        }
    }

    // A list bound to a table that starts with nothing selected; EditValue is the value of the selected row.
    public class LookUpEdit : ComboBox
    {
        object editValue;
        bool syncing;

        /// <summary>
        /// The drop-down is a plain list of DisplayMember texts, unlike the DevExpress LookUpEdit,
        /// whose popup shows the rows in columns under a header.
        /// </summary>
        public LookUpEdit() { Properties = new RepositoryItemLookUpEdit(this); DropDownStyle = ComboBoxStyle.DropDownList; }
        public RepositoryItemLookUpEdit Properties { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();

        public object EditValue { get { return editValue; } set { editValue = value; Sync(); } }
        public int ItemIndex { get { return SelectedIndex; } set { SelectedIndex = value; } }

        internal void Bind(object source, string displayMember, string valueMember)
        {
            Quiet(() => { DisplayMember = displayMember; ValueMember = valueMember; DataSource = source; });
            Sync();
        }

        // Selection changes made here or by the binding itself do not change EditValue.
        void Quiet(Action a)
        {
            bool was = syncing;
            syncing = true;
            a();
            syncing = was;
        }

        void Sync()
        {
            Quiet(() =>
            {
                if (editValue == null || editValue is DBNull || DataSource == null) SelectedIndex = -1;
                else
                {
                    SelectedValue = editValue;
                    if (SelectedIndex >= 0 && !Equals(SelectedValue, editValue)) SelectedIndex = -1;
                }
            });
        }

        protected override void OnBindingContextChanged(EventArgs e)
        {
            Quiet(() => base.OnBindingContextChanged(e));
            Sync();
        }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            if (!syncing) editValue = SelectedIndex >= 0 ? SelectedValue : null;
            base.OnSelectedIndexChanged(e);
        }
    }

    public class CheckEdit : CheckBox
    {
        public CheckEdit() { Properties = new RepositoryItemCheckEdit(this); }
        public RepositoryItemCheckEdit Properties { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }

    public class PictureEdit : PictureBox
    {
        public PictureEdit() { Properties = new RepositoryItem(this); }
        public RepositoryItem Properties { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public bool AutoSizeInLayoutControl { get; set; }
        /// <summary>
        /// Anything that is not an Image, such as a byte array, clears the picture in this stub,
        /// unlike DevExpress, whose PictureEdit also accepts image bytes as EditValue.
        /// </summary>
        public object EditValue { get { return Image; } set { Image = value as Image; } }
        public new BorderStyles BorderStyle { get { return Properties.BorderStyle; } set { Properties.BorderStyle = value; } }
    }

    // Position and EditValue outside [Minimum, Maximum] are brought back into the range.
    public class ProgressBarControl : ProgressBar
    {
        public ProgressBarControl() { Properties = new RepositoryItemProgressBar(this); }
        public RepositoryItemProgressBar Properties { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public int Position { get { return Value; } set { Value = Math.Max(Minimum, Math.Min(Maximum, value)); } }
        public object EditValue { get { return Position; } set { Position = Convert.ToInt32(value); } }
    }

    public class TrackBarControl : TrackBar
    {
        // Mono's TrackBar raises ValueChanged without calling OnValueChanged, so the event is
        // followed rather than the method overridden.
        public TrackBarControl() { Properties = new RepositoryItemTrackBar(this); ValueChanged += (s, e) => { if (EditValueChanged != null) EditValueChanged(this, e); }; }
        public RepositoryItemTrackBar Properties { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public event EventHandler EditValueChanged;
        public new int Value { get { return base.Value; } set { base.Value = Math.Max(Minimum, Math.Min(Maximum, value)); } }
        public object EditValue { get { return Value; } set { Value = Convert.ToInt32(value); } }
    }

    // A panel of radio buttons, one per item; a click on a button is a click on the group.
    public class RadioGroup : Panel
    {
        int selectedIndex = -1;

        public RadioGroup() { Properties = new RepositoryItemRadioGroup(this); Properties.BorderStyle = BorderStyles.Default; }
        public RepositoryItemRadioGroup Properties { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public event EventHandler SelectedIndexChanged;

        public int SelectedIndex
        {
            get { return selectedIndex; }
            set
            {
                if (value == selectedIndex) return;
                selectedIndex = value;
                for (int i = 0; i < Controls.Count; i++) ((RadioButton)Controls[i]).Checked = i == value;
                if (SelectedIndexChanged != null) SelectedIndexChanged(this, EventArgs.Empty);
            }
        }

        // As in DevExpress, the group's text is the value of the selected item.
        public override string Text
        {
            get { return selectedIndex >= 0 && selectedIndex < Properties.Items.Count ? Convert.ToString(Properties.Items[selectedIndex].Value) : ""; }
            set { base.Text = value; }
        }

        internal void CreateButtons()
        {
            SuspendLayout();
            Controls.Clear();
            foreach (RadioGroupItem item in Properties.Items)
            {
                var rb = new RadioButton { Text = item.Description, AutoSize = false, Checked = Controls.Count == selectedIndex };
                item.Changed = () => rb.Text = item.Description;
                rb.CheckedChanged += (s, e) => { if (rb.Checked) SelectedIndex = Controls.IndexOf(rb); };
                rb.Click += (s, e) => OnClick(e);
                Controls.Add(rb);
            }
            ResumeLayout();
        }

        // Items go one under the other when the height allows it, else side by side.
        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            int n = Controls.Count;
            if (n == 0) return;
            Rectangle r = DisplayRectangle;
            bool vertical = r.Height >= n * (Font.Height + 6);
            for (int i = 0; i < n; i++)
                Controls[i].Bounds = vertical
                    ? new Rectangle(r.X + 2, r.Y + i * r.Height / n, r.Width - 4, r.Height / n)
                    : new Rectangle(r.X + 2 + i * r.Width / n, r.Y, r.Width / n - 2, r.Height);
        }
    }
}
