using System;
using System.Data;
using System.Windows.Forms;

namespace TeldeVik
{
	/// <summary>
	/// The models library dialog: shows the models as cards (picture, title, description), filters
	/// them by category and, on Select or a double click, puts the chosen model's file name in
	/// mr.modelFullName and closes with OK.
	/// </summary>
	public partial class frmViewModels : DevExpress.XtraEditors.XtraForm
	{
		public ModelsRepository mr;

		private DataTable _dt;
		// Category keys of the resources; the first one lists every model.
		private string[] _categories = new string[] { "All", "General", "EductionAndCommerce", "HomeAndPersonal", "InformationTechnology", "Professional" };

		public frmViewModels(DataTable dt)
		{
			InitializeComponent();
			_dt = dt;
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
