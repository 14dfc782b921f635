using System;
using System.Data;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using MelraRex;

namespace TeldeVik
{
	/// <summary>
	/// Designer of a table's card list: picks the fields that feed the card's image, title,
	/// subtitle and description, which parts show, the card style and the sizes, writes them into
	/// the clsTable and shows a preview in CardsViewer.
	/// The table keeps the fields in ListFields at fixed positions: 1 image, 2 title, 3 subtitle,
	/// 4 description (an empty FieldName when no field is chosen).
	/// </summary>
	public partial class ucCardViewDesigner : DevExpress.XtraEditors.XtraUserControl
	{
		protected clsTable _tbl;
		private string _applicationLanguage = "en";
		private bool _loading;

		public ucCardViewDesigner()
		{
			InitializeComponent();
			SetTexts();
		}

		#region Properties
		/// <summary>The list title shown above the designer.</summary>
		public string Title
		{
			get { return lblTitle.Text; }
			set { lblTitle.Text = value; }
		}
		public string TitleText
		{
			get { return chkTitle.Text; }
			set { chkTitle.Text = value; }
		}
		public string SubTitleText
		{
			get { return chkSubTitle.Text; }
			set { chkSubTitle.Text = value; }
		}
		public string DescriptionText
		{
			get { return chkDescription.Text; }
			set { chkDescription.Text = value; }
		}
		public string ApplicationLanguage
		{
			get { return _applicationLanguage; }
			set
			{
				_applicationLanguage = value;
				SetTexts();
			}
		}

		/// <summary>The image gallery shows only image and title, in style 0.</summary>
		protected virtual bool IsGallery
		{
			get { return false; }
		}
		#endregion Properties

		private void SetTexts()
		{
			lblDataSource.Text = DW_GetText("DataSource");
			chkImage.Text = DW_GetText("Image");
			chkHeader.Text = DW_GetText("ViewHeader");
			lblStyle.Text = DW_GetText("Style");
			lblCardSize.Text = DW_GetText("CardSize") + " (" + DW_GetText("Width") + ", " + DW_GetText("Height") + ")";
			lblImageSize.Text = DW_GetText("ImageSize") + " (" + DW_GetText("Width") + ", " + DW_GetText("Height") + ")";
		}

		public string DW_GetText(string sCte)
		{
			return teldeVik.Properties.Resources.ResourceManager.GetString(sCte + "_" + _applicationLanguage);
		}

		/// <summary>
		/// Shows the card settings of tbl. A table that has fewer than four list fields gets
		/// default choices (the first image field, then the first other fields in order; a part
		/// that no field fills starts unticked), which are written into the table at once.
		/// </summary>
		public void init(clsTable tbl)
		{
			_tbl = tbl;
			_loading = true;
			if (IsGallery)
			{
				_tbl.ListType = "ImagesGallery";
				_tbl.CardStyle = 0;
				_tbl.ViewSubTitle = false;
				_tbl.ViewDescription = false;
				_tbl.ViewHeader = false;
			}
			else
			{
				_tbl.ListType = "CardsGallery";
				if (_tbl.CardStyle < 1 || _tbl.CardStyle > 9)
					_tbl.CardStyle = 4;
			}

			ComboBox[] combos = new ComboBox[] { cboImage, cboTitle, cboSubTitle, cboDescription };
			foreach (ComboBox c in combos)
			{
				c.Items.Clear();
				c.Items.Add("");
			}
			foreach (BoundField bf in _tbl.Fields)
			{
				if (bf.GetType().Name.ToLower() == "imageboundfield")
					cboImage.Items.Add(bf.DataField);
				else if (!bf.IsIdentity)
				{
					cboTitle.Items.Add(bf.DataField);
					cboSubTitle.Items.Add(bf.DataField);
					cboDescription.Items.Add(bf.DataField);
				}
			}

			bool defaults = _tbl.ListFields.Count < 4;
			for (int i = 0; i < combos.Length; i++)
			{
				string name = "";
				if (!defaults)
					name = ((clsField)_tbl.ListFields[i + 1]).FieldName;
				else if (combos[i].Items.Count > Math.Max(i, 1))
					// Image takes the first image field; title, subtitle and description the
					// first, second and third other fields.
					name = combos[i].Items[Math.Max(i, 1)].ToString();
				combos[i].SelectedIndex = Math.Max(0, combos[i].Items.IndexOf(name ?? ""));
			}

			chkImage.Checked = _tbl.ViewImage && !(defaults && cboImage.SelectedIndex == 0);
			chkTitle.Checked = _tbl.ViewTitle && !(defaults && cboTitle.SelectedIndex == 0);
			chkSubTitle.Checked = _tbl.ViewSubTitle && !(defaults && cboSubTitle.SelectedIndex == 0);
			chkDescription.Checked = _tbl.ViewDescription && !(defaults && cboDescription.SelectedIndex == 0);
			chkHeader.Checked = _tbl.ViewHeader;
			numStyle.Value = Math.Max(numStyle.Minimum, Math.Min(numStyle.Maximum, _tbl.CardStyle));
			numCardWidth.Value = Math.Max(numCardWidth.Minimum, Math.Min(numCardWidth.Maximum, _tbl.ItemWidth));
			numCardHeight.Value = Math.Max(numCardHeight.Minimum, Math.Min(numCardHeight.Maximum, _tbl.ItemHeight));
			numImageWidth.Value = Math.Max(numImageWidth.Minimum, Math.Min(numImageWidth.Maximum, _tbl.ImageMaxWidth));
			numImageHeight.Value = Math.Max(numImageHeight.Minimum, Math.Min(numImageHeight.Maximum, _tbl.ImageMaxHeight));

			chkSubTitle.Visible = cboSubTitle.Visible = !IsGallery;
			chkDescription.Visible = cboDescription.Visible = !IsGallery;
			chkHeader.Visible = lblStyle.Visible = numStyle.Visible = !IsGallery;
			_loading = false;

			if (defaults)
				SaveSettings();
			RefreshPreview();
		}

		private void Settings_Changed(object sender, EventArgs e)
		{
			if (_loading || _tbl == null)
				return;
			SaveSettings();
			RefreshPreview();
		}

		/// <summary>Writes the choices into the table, the list fields as exactly four entries.</summary>
		private void SaveSettings()
		{
			ComboBox[] combos = new ComboBox[] { cboImage, cboTitle, cboSubTitle, cboDescription };
			_tbl.ListFields.Clear();
			for (int i = 0; i < combos.Length; i++)
			{
				clsField fld = new clsField();
				fld.TableName = _tbl.TableName;
				fld.FieldName = combos[i].Text;
				fld.FieldHeader = GetHeader(combos[i].Text);
				_tbl.ListFields.Add(fld);
				fld.Order = _tbl.ListFields.Count;
			}
			_tbl.ViewImage = chkImage.Checked;
			_tbl.ViewTitle = chkTitle.Checked;
			_tbl.ViewSubTitle = chkSubTitle.Checked;
			_tbl.ViewDescription = chkDescription.Checked;
			_tbl.ViewHeader = chkHeader.Checked;
			if (!IsGallery)
				_tbl.CardStyle = (int)numStyle.Value;
			_tbl.ItemWidth = (int)numCardWidth.Value;
			_tbl.ItemHeight = (int)numCardHeight.Value;
			_tbl.ImageMaxWidth = (int)numImageWidth.Value;
			_tbl.ImageMaxHeight = (int)numImageHeight.Value;
		}

		private string GetHeader(string fieldName)
		{
			BoundField bf = (BoundField)_tbl.GetBoundField(fieldName);
			if (bf == null)
				return "";
			return bf.HeaderText;
		}

		/// <summary>
		/// Three sample cards with the placeholder picture and the captions of the chosen fields.
		/// </summary>
		private void RefreshPreview()
		{
			DataTable dt = new DataTable();
			dt.Columns.Add("Image", typeof(byte[]));
			dt.Columns.Add("Title");
			dt.Columns.Add("SubTitle");
			dt.Columns.Add("Description");
			byte[] picture;
			using (MemoryStream ms = new MemoryStream())
			{
				teldeVik.Properties.Resources.paysage2.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
				picture = ms.ToArray();
			}
			for (int i = 1; i <= 3; i++)
				dt.Rows.Add(picture, SampleText(cboTitle, i), SampleText(cboSubTitle, i), SampleText(cboDescription, i));

			CardsViewer.ViewImage = _tbl.ViewImage;
			CardsViewer.ViewTitle = _tbl.ViewTitle;
			CardsViewer.ViewSubTitle = _tbl.ViewSubTitle;
			CardsViewer.ViewDescription = _tbl.ViewDescription;
			CardsViewer.ViewHeader = _tbl.ViewHeader;
			CardsViewer.CardType = _tbl.CardStyle;
			CardsViewer.ItemSize = new Size(_tbl.ItemWidth, _tbl.ItemHeight);
			CardsViewer.ItemMaxSize = new Size(_tbl.ImageMaxWidth, _tbl.ImageMaxHeight);
			CardsViewer.BindData(dt);
		}

		private string SampleText(ComboBox combo, int row)
		{
			string header = GetHeader(combo.Text);
			if (header == "")
				header = combo.Text;
			return header + " " + row;
		}
	}
}
