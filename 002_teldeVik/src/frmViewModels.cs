using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace TeldeVik
{
	/// <summary>
	/// The models library dialog: shows the models as cards (picture, title, description), filters
	/// them by category and, on Select or a double click, puts the chosen model's file name in
	/// mr.modelFullName and closes with OK.
	/// </summary>
	public class frmViewModels : DevExpress.XtraEditors.XtraForm
	{
		public ModelsRepository mr;

		private DataTable _dt;
		// Category keys of the resources; the first one lists every model.
		private string[] _categories = new string[] { "All", "General", "EductionAndCommerce", "HomeAndPersonal", "InformationTechnology", "Professional" };

		private Panel pnlTop;
		private Label lblCategory;
		private ComboBox cboCategory;
		private Panel pnlBottom;
		private Button btnSelect;
		private Button btnCancel;
		private ucCardsViewBase cardsView;

		public frmViewModels(DataTable dt)
		{
			InitializeComponent();
			_dt = dt;
		}

		private void InitializeComponent()
		{
			pnlTop = new Panel();
			lblCategory = new Label();
			cboCategory = new ComboBox();
			pnlBottom = new Panel();
			btnSelect = new Button();
			btnCancel = new Button();
			cardsView = new ucCardsViewBase();
			pnlTop.SuspendLayout();
			pnlBottom.SuspendLayout();
			SuspendLayout();

			lblCategory.AutoSize = true;
			lblCategory.Location = new Point(10, 12);
			lblCategory.Name = "lblCategory";
			cboCategory.DropDownStyle = ComboBoxStyle.DropDownList;
			cboCategory.Location = new Point(160, 8);
			cboCategory.Name = "cboCategory";
			cboCategory.Size = new Size(220, 21);
			cboCategory.SelectedIndexChanged += new EventHandler(cboCategory_SelectedIndexChanged);
			pnlTop.Controls.Add(lblCategory);
			pnlTop.Controls.Add(cboCategory);
			pnlTop.Dock = DockStyle.Top;
			pnlTop.Height = 38;

			pnlBottom.Size = new Size(624, 44);
			btnSelect.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			btnSelect.Location = new Point(426, 9);
			btnSelect.Name = "btnSelect";
			btnSelect.Size = new Size(90, 26);
			btnSelect.Click += new EventHandler(btnSelect_Click);
			btnCancel.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			btnCancel.DialogResult = DialogResult.Cancel;
			btnCancel.Location = new Point(524, 9);
			btnCancel.Name = "btnCancel";
			btnCancel.Size = new Size(90, 26);
			pnlBottom.Controls.Add(btnSelect);
			pnlBottom.Controls.Add(btnCancel);
			pnlBottom.Dock = DockStyle.Bottom;

			cardsView.Dock = DockStyle.Fill;
			cardsView.Name = "cardsView";
			cardsView.CardsViewBGColor = Color.White;
			cardsView.SkinName = "Blue";
			cardsView.CardType = 4;
			cardsView.ImageFieldName = "Image";
			cardsView.TitleFieldName = "Title";
			cardsView.SubTitleFieldName = "Name";
			cardsView.DescriptionFieldName = "Description";
			cardsView.ViewSubTitle = false;
			cardsView.ViewHeader = false;
			cardsView.ItemSize = new Size(290, 130);
			cardsView.ItemMaxSize = new Size(110, 100);
			cardsView.TitleFont = new Font(Font, FontStyle.Bold);
			cardsView.ItemClicked += new ucCardsViewBase.ItemClickedHandler(cardsView_ItemClicked);

			AcceptButton = btnSelect;
			CancelButton = btnCancel;
			ClientSize = new Size(624, 440);
			Controls.Add(cardsView);
			Controls.Add(pnlTop);
			Controls.Add(pnlBottom);
			FormBorderStyle = FormBorderStyle.Sizable;
			MinimizeBox = false;
			MaximizeBox = false;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			Name = "frmViewModels";
			Load += new EventHandler(frmViewModels_Load);
			pnlTop.ResumeLayout(false);
			pnlTop.PerformLayout();
			pnlBottom.ResumeLayout(false);
			ResumeLayout(false);
		}

		private void frmViewModels_Load(object sender, EventArgs e)
		{
			Text = mr.DW_GetText("ModelManager");
			lblCategory.Text = mr.DW_GetText("FilterByCat");
			btnSelect.Text = mr.DW_GetText("Select");
			btnCancel.Text = mr.DW_GetText("Cancel");
			foreach (string cat in _categories)
				cboCategory.Items.Add(mr.DW_GetText(cat) ?? cat);

			// Choosing "All" binds the cards.
			cboCategory.SelectedIndex = 0;
		}

		private void cboCategory_SelectedIndexChanged(object sender, EventArgs e)
		{
			_dt = mr.CreateDataTable(cboCategory.Text);
			cardsView.BindData(_dt);
			cardsView.SetSelectedCard(0);
		}

		private void btnSelect_Click(object sender, EventArgs e)
		{
			if (cardsView._lastSelectedCard == null)
				return;
			mr.modelFullName = _dt.Rows[cardsView._lastSelectedCard.Index]["Name"].ToString();
			DialogResult = DialogResult.OK;
		}

		private void cardsView_ItemClicked(int indx)
		{
			btnSelect_Click(this, EventArgs.Empty);
		}
	}
}
