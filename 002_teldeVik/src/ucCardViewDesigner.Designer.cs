namespace TeldeVik
{
	partial class ucCardViewDesigner
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Component Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.lblTitle = new System.Windows.Forms.Label();
			this.pnlSettings = new System.Windows.Forms.Panel();
			this.lblDataSource = new System.Windows.Forms.Label();
			this.chkImage = new System.Windows.Forms.CheckBox();
			this.cboImage = new System.Windows.Forms.ComboBox();
			this.chkTitle = new System.Windows.Forms.CheckBox();
			this.cboTitle = new System.Windows.Forms.ComboBox();
			this.chkSubTitle = new System.Windows.Forms.CheckBox();
			this.cboSubTitle = new System.Windows.Forms.ComboBox();
			this.chkDescription = new System.Windows.Forms.CheckBox();
			this.cboDescription = new System.Windows.Forms.ComboBox();
			this.chkHeader = new System.Windows.Forms.CheckBox();
			this.lblStyle = new System.Windows.Forms.Label();
			this.numStyle = new System.Windows.Forms.NumericUpDown();
			this.lblCardSize = new System.Windows.Forms.Label();
			this.numCardWidth = new System.Windows.Forms.NumericUpDown();
			this.numCardHeight = new System.Windows.Forms.NumericUpDown();
			this.lblImageSize = new System.Windows.Forms.Label();
			this.numImageWidth = new System.Windows.Forms.NumericUpDown();
			this.numImageHeight = new System.Windows.Forms.NumericUpDown();
			this.CardsViewer = new TeldeVik.ucCardsViewBase();
			this.pnlSettings.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.numStyle)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.numCardWidth)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.numCardHeight)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.numImageWidth)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.numImageHeight)).BeginInit();
			this.SuspendLayout();
			// 
			// lblTitle
			// 
			this.lblTitle.Dock = System.Windows.Forms.DockStyle.Top;
			this.lblTitle.Font = new System.Drawing.Font(this.Font.FontFamily, 12F, System.Drawing.FontStyle.Bold);
			this.lblTitle.Name = "lblTitle";
			this.lblTitle.Size = new System.Drawing.Size(728, 30);
			this.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// pnlSettings
			// 
			this.pnlSettings.AutoScroll = true;
			this.pnlSettings.Controls.Add(this.lblDataSource);
			this.pnlSettings.Controls.Add(this.chkImage);
			this.pnlSettings.Controls.Add(this.cboImage);
			this.pnlSettings.Controls.Add(this.chkTitle);
			this.pnlSettings.Controls.Add(this.cboTitle);
			this.pnlSettings.Controls.Add(this.chkSubTitle);
			this.pnlSettings.Controls.Add(this.cboSubTitle);
			this.pnlSettings.Controls.Add(this.chkDescription);
			this.pnlSettings.Controls.Add(this.cboDescription);
			this.pnlSettings.Controls.Add(this.chkHeader);
			this.pnlSettings.Controls.Add(this.lblStyle);
			this.pnlSettings.Controls.Add(this.numStyle);
			this.pnlSettings.Controls.Add(this.lblCardSize);
			this.pnlSettings.Controls.Add(this.numCardWidth);
			this.pnlSettings.Controls.Add(this.numCardHeight);
			this.pnlSettings.Controls.Add(this.lblImageSize);
			this.pnlSettings.Controls.Add(this.numImageWidth);
			this.pnlSettings.Controls.Add(this.numImageHeight);
			this.pnlSettings.Dock = System.Windows.Forms.DockStyle.Left;
			this.pnlSettings.Name = "pnlSettings";
			this.pnlSettings.Size = new System.Drawing.Size(260, 437);
			// 
			// lblDataSource
			// 
			this.lblDataSource.AutoSize = true;
			this.lblDataSource.Location = new System.Drawing.Point(8, 9);
			this.lblDataSource.Name = "lblDataSource";
			// 
			// chkImage
			// 
			this.chkImage.Location = new System.Drawing.Point(8, 28);
			this.chkImage.Name = "chkImage";
			this.chkImage.Size = new System.Drawing.Size(100, 22);
			this.chkImage.CheckedChanged += new System.EventHandler(this.Settings_Changed);
			// 
			// cboImage
			// 
			this.cboImage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboImage.Location = new System.Drawing.Point(110, 28);
			this.cboImage.Name = "cboImage";
			this.cboImage.Size = new System.Drawing.Size(140, 21);
			this.cboImage.SelectedIndexChanged += new System.EventHandler(this.Settings_Changed);
			// 
			// chkTitle
			// 
			this.chkTitle.Location = new System.Drawing.Point(8, 56);
			this.chkTitle.Name = "chkTitle";
			this.chkTitle.Size = new System.Drawing.Size(100, 22);
			this.chkTitle.CheckedChanged += new System.EventHandler(this.Settings_Changed);
			// 
			// cboTitle
			// 
			this.cboTitle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboTitle.Location = new System.Drawing.Point(110, 56);
			this.cboTitle.Name = "cboTitle";
			this.cboTitle.Size = new System.Drawing.Size(140, 21);
			this.cboTitle.SelectedIndexChanged += new System.EventHandler(this.Settings_Changed);
			// 
			// chkSubTitle
			// 
			this.chkSubTitle.Location = new System.Drawing.Point(8, 84);
			this.chkSubTitle.Name = "chkSubTitle";
			this.chkSubTitle.Size = new System.Drawing.Size(100, 22);
			this.chkSubTitle.CheckedChanged += new System.EventHandler(this.Settings_Changed);
			// 
			// cboSubTitle
			// 
			this.cboSubTitle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboSubTitle.Location = new System.Drawing.Point(110, 84);
			this.cboSubTitle.Name = "cboSubTitle";
			this.cboSubTitle.Size = new System.Drawing.Size(140, 21);
			this.cboSubTitle.SelectedIndexChanged += new System.EventHandler(this.Settings_Changed);
			// 
			// chkDescription
			// 
			this.chkDescription.Location = new System.Drawing.Point(8, 112);
			this.chkDescription.Name = "chkDescription";
			this.chkDescription.Size = new System.Drawing.Size(100, 22);
			this.chkDescription.CheckedChanged += new System.EventHandler(this.Settings_Changed);
			// 
			// cboDescription
			// 
			this.cboDescription.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboDescription.Location = new System.Drawing.Point(110, 112);
			this.cboDescription.Name = "cboDescription";
			this.cboDescription.Size = new System.Drawing.Size(140, 21);
			this.cboDescription.SelectedIndexChanged += new System.EventHandler(this.Settings_Changed);
			// 
			// chkHeader
			// 
			this.chkHeader.Location = new System.Drawing.Point(8, 140);
			this.chkHeader.Name = "chkHeader";
			this.chkHeader.Size = new System.Drawing.Size(100, 22);
			this.chkHeader.CheckedChanged += new System.EventHandler(this.Settings_Changed);
			// 
			// lblStyle
			// 
			this.lblStyle.AutoSize = true;
			this.lblStyle.Location = new System.Drawing.Point(8, 177);
			this.lblStyle.Name = "lblStyle";
			// 
			// numStyle
			// 
			this.numStyle.Location = new System.Drawing.Point(120, 174);
			this.numStyle.Maximum = new decimal(new int[] {
			9,
			0,
			0,
			0});
			this.numStyle.Minimum = new decimal(new int[] {
			1,
			0,
			0,
			0});
			this.numStyle.Name = "numStyle";
			this.numStyle.Size = new System.Drawing.Size(80, 21);
			this.numStyle.ValueChanged += new System.EventHandler(this.Settings_Changed);
			// 
			// lblCardSize
			// 
			this.lblCardSize.AutoSize = true;
			this.lblCardSize.Location = new System.Drawing.Point(8, 207);
			this.lblCardSize.Name = "lblCardSize";
			// 
			// numCardWidth
			// 
			this.numCardWidth.Location = new System.Drawing.Point(10, 226);
			this.numCardWidth.Maximum = new decimal(new int[] {
			1000,
			0,
			0,
			0});
			this.numCardWidth.Minimum = new decimal(new int[] {
			50,
			0,
			0,
			0});
			this.numCardWidth.Name = "numCardWidth";
			this.numCardWidth.Size = new System.Drawing.Size(80, 21);
			this.numCardWidth.ValueChanged += new System.EventHandler(this.Settings_Changed);
			// 
			// numCardHeight
			// 
			this.numCardHeight.Location = new System.Drawing.Point(120, 226);
			this.numCardHeight.Maximum = new decimal(new int[] {
			1000,
			0,
			0,
			0});
			this.numCardHeight.Minimum = new decimal(new int[] {
			50,
			0,
			0,
			0});
			this.numCardHeight.Name = "numCardHeight";
			this.numCardHeight.Size = new System.Drawing.Size(80, 21);
			this.numCardHeight.ValueChanged += new System.EventHandler(this.Settings_Changed);
			// 
			// lblImageSize
			// 
			this.lblImageSize.AutoSize = true;
			this.lblImageSize.Location = new System.Drawing.Point(8, 259);
			this.lblImageSize.Name = "lblImageSize";
			// 
			// numImageWidth
			// 
			this.numImageWidth.Location = new System.Drawing.Point(10, 278);
			this.numImageWidth.Maximum = new decimal(new int[] {
			1000,
			0,
			0,
			0});
			this.numImageWidth.Minimum = new decimal(new int[] {
			16,
			0,
			0,
			0});
			this.numImageWidth.Name = "numImageWidth";
			this.numImageWidth.Size = new System.Drawing.Size(80, 21);
			this.numImageWidth.ValueChanged += new System.EventHandler(this.Settings_Changed);
			// 
			// numImageHeight
			// 
			this.numImageHeight.Location = new System.Drawing.Point(120, 278);
			this.numImageHeight.Maximum = new decimal(new int[] {
			1000,
			0,
			0,
			0});
			this.numImageHeight.Minimum = new decimal(new int[] {
			16,
			0,
			0,
			0});
			this.numImageHeight.Name = "numImageHeight";
			this.numImageHeight.Size = new System.Drawing.Size(80, 21);
			this.numImageHeight.ValueChanged += new System.EventHandler(this.Settings_Changed);
			// 
			// CardsViewer
			// 
			this.CardsViewer.CardsViewBGColor = System.Drawing.Color.White;
			this.CardsViewer.DescriptionFieldName = "Description";
			this.CardsViewer.Dock = System.Windows.Forms.DockStyle.Fill;
			this.CardsViewer.ImageFieldName = "Image";
			this.CardsViewer.Name = "CardsViewer";
			this.CardsViewer.SkinName = "Black";
			this.CardsViewer.SubTitleFieldName = "SubTitle";
			this.CardsViewer.TitleFieldName = "Title";
			this.CardsViewer.TitleFont = new System.Drawing.Font(this.Font, System.Drawing.FontStyle.Bold);
			// 
			// ucCardViewDesigner
			// 
			this.Controls.Add(this.CardsViewer);
			this.Controls.Add(this.pnlSettings);
			this.Controls.Add(this.lblTitle);
			this.Name = "ucCardViewDesigner";
			this.Size = new System.Drawing.Size(728, 467);
			((System.ComponentModel.ISupportInitialize)(this.numStyle)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.numCardWidth)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.numCardHeight)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.numImageWidth)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.numImageHeight)).EndInit();
			this.pnlSettings.ResumeLayout(false);
			this.pnlSettings.PerformLayout();
			this.ResumeLayout(false);

		}

		#endregion

		private System.Windows.Forms.Label lblTitle;
		private System.Windows.Forms.Panel pnlSettings;
		private System.Windows.Forms.Label lblDataSource;
		private System.Windows.Forms.CheckBox chkImage;
		private System.Windows.Forms.ComboBox cboImage;
		private System.Windows.Forms.CheckBox chkTitle;
		private System.Windows.Forms.ComboBox cboTitle;
		private System.Windows.Forms.CheckBox chkSubTitle;
		private System.Windows.Forms.ComboBox cboSubTitle;
		private System.Windows.Forms.CheckBox chkDescription;
		private System.Windows.Forms.ComboBox cboDescription;
		private System.Windows.Forms.CheckBox chkHeader;
		private System.Windows.Forms.Label lblStyle;
		private System.Windows.Forms.NumericUpDown numStyle;
		private System.Windows.Forms.Label lblCardSize;
		private System.Windows.Forms.NumericUpDown numCardWidth;
		private System.Windows.Forms.NumericUpDown numCardHeight;
		private System.Windows.Forms.Label lblImageSize;
		private System.Windows.Forms.NumericUpDown numImageWidth;
		private System.Windows.Forms.NumericUpDown numImageHeight;
		public TeldeVik.ucCardsViewBase CardsViewer;
	}
}
