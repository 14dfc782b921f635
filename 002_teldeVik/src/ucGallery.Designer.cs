using System.ComponentModel;
using TeldeVik;

namespace teldeVik
{
	public partial class ucGallery : DevExpress.XtraEditors.XtraUserControl
	{
		public delegate void ItemGalleryClickedHandler(int indx);
		public event ItemGalleryClickedHandler ItemGalleryClicked;
	
	    /// <summary>
	    /// Required designer variable.
	    /// </summary>
	    private IContainer components = null;
	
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
			this.ucCardsViewBase1 = new ucCardsViewBase();
			this.SuspendLayout();
			// 
			// ucCardsViewBase1
			// 
			this.ucCardsViewBase1.AutoScroll = true;
            this.ucCardsViewBase1.CardsViewBGColor = System.Drawing.Color.White;
	        this.ucCardsViewBase1.CardType = 1;
			this.ucCardsViewBase1.DescriptionFieldName = "";
			this.ucCardsViewBase1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ucCardsViewBase1.HeaderText = "";
			this.ucCardsViewBase1.ImageFieldName = "";
			this.ucCardsViewBase1.ItemMaxSize = new System.Drawing.Size(110, 400);
			this.ucCardsViewBase1.ItemSize = new System.Drawing.Size(300, 300);
			this.ucCardsViewBase1.Location = new System.Drawing.Point(0, 0);
            this.ucCardsViewBase1.LookAndFeel.SkinName = "Black";
            this.ucCardsViewBase1.LookAndFeel.UseDefaultLookAndFeel = false;
			this.ucCardsViewBase1.Name = "ucCardsViewBase1";
			this.ucCardsViewBase1.Size = new System.Drawing.Size(382, 312);
            this.ucCardsViewBase1.SkinName = "Black";
			this.ucCardsViewBase1.SubTitleFieldName = "";
			this.ucCardsViewBase1.TabIndex = 1;
            this.ucCardsViewBase1.TitleColor = System.Drawing.Color.Black;
			this.ucCardsViewBase1.TitleFieldName = "";
			this.ucCardsViewBase1.TitleFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.ucCardsViewBase1.ViewDescription = true;
			this.ucCardsViewBase1.ViewHeader = true;
			this.ucCardsViewBase1.ViewImage = true;
			this.ucCardsViewBase1.ViewSubTitle = true;
			this.ucCardsViewBase1.ViewTitle = true;
            this.ucCardsViewBase1.ItemClicked += new ucCardsViewBase.ItemClickedHandler(this.ucCardsViewBase1_ItemClicked);

			this.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.Appearance.Options.UseBackColor = true;
			// 
			// ucGallery
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.ucCardsViewBase1);
			this.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat;
			this.LookAndFeel.UseDefaultLookAndFeel = false;
			this.Name = "ucGallery";
			this.Size = new System.Drawing.Size(382, 312);
			this.ResumeLayout(false);
	
	    }
	
	    #endregion
	
		private ucCardsViewBase ucCardsViewBase1;
		private System.Data.DataTable _dt;
	}
}
