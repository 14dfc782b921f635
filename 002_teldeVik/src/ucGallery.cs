/*
 * Shows a table's rows as a gallery of cards by wrapping the card-view control ucCardsViewBase1.
 * The constructor uses a clsTable to choose which card parts are shown and which columns feed
 * them. The Dt setter binds the rows to the card view. Card clicks arrive through the inner
 * ItemClicked event and are raised again as ItemGalleryClicked with the card's index.
 * SelectedIndex reads the inner control's last selected card, so Dt has to be assigned before it
 * is called.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using MelraRex;

namespace teldeVik {
    public partial class ucGallery : DevExpress.XtraEditors.XtraUserControl {
        private clsTable _tbl;
        private string _applicationLanguage;
        public ucGallery(clsTable tbl) {
            InitializeComponent();
            _tbl = tbl;
            // Card style 0 turns off the subtitle, description and header on the passed table
            // object itself, so the caller's clsTable changes as well as this gallery.
            if (_tbl.CardStyle == 0) {
                _tbl.ViewSubTitle = false;
                _tbl.ViewDescription = false;
                _tbl.ViewHeader = false;
            }

            ucCardsViewBase1.ViewImage = _tbl.ViewImage;
            ucCardsViewBase1.ViewTitle = _tbl.ViewTitle;
            ucCardsViewBase1.ViewSubTitle = _tbl.ViewSubTitle;
            ucCardsViewBase1.ViewDescription = _tbl.ViewDescription;
            ucCardsViewBase1.ViewHeader = _tbl.ViewHeader;

            // Column names come from fixed positions in ListFields: 1 for the image, 2 for the
            // title, 3 for the subtitle and 4 for the description. Each enabled part needs its
            // entry to exist and to be a clsField.
            if (_tbl.ViewImage) {
                clsField field = (clsField)_tbl.ListFields[1];
                ucCardsViewBase1.ImageFieldName = field.FieldName;
            }

            if (_tbl.ViewTitle) {
                clsField field = (clsField)_tbl.ListFields[2];
                ucCardsViewBase1.TitleFieldName = field.FieldName;
            }
            if (_tbl.ViewSubTitle) {
                clsField field = (clsField)_tbl.ListFields[3];
                ucCardsViewBase1.SubTitleFieldName = field.FieldName;
            }
            if (_tbl.ViewDescription) {
                clsField field = (clsField)_tbl.ListFields[4];
                ucCardsViewBase1.DescriptionFieldName = field.FieldName;
            }
            ucCardsViewBase1.SkinName = "Black";
            ucCardsViewBase1.CardType = _tbl.CardStyle;
            ucCardsViewBase1.TitleFont = new Font(Font, FontStyle.Bold);
            ucCardsViewBase1.CardsViewBGColor = System.Drawing.Color.White;
            ucCardsViewBase1.ItemSize = new Size(_tbl.ItemWidth, _tbl.ItemHeight);
            // The inner control's maximum item size comes from the table's image size limits.
            ucCardsViewBase1.ItemMaxSize = new Size(_tbl.ImageMaxWidth, _tbl.ImageMaxHeight);
        }

        public DataTable Dt {
            get {
                return _dt;
            }
            set {
                _dt = value;
                ucCardsViewBase1.BindData(_dt);
            }
        }

        public int RealHight {
            get {
                return ucCardsViewBase1._realHight;
            }
        }

        public string SkinName {
            get {
                return ucCardsViewBase1.SkinName;
            }
            set {
                ucCardsViewBase1.SkinName = value;
                // The skin is applied to both the inner card view and this control, so the two
                // stay the same.
                LookAndFeel.SkinName = value;
            }
        }

        public string ApplicationLanguage {
            get {
                return _applicationLanguage;
            }
            set {
                _applicationLanguage = value;
                SetTexts();
            }
        }

        private void ucCardViewDesigner_Load(object sender, EventArgs e) {
        }

        private void SetTexts() {
        }


        private bool _inprocess = false;

        public string DW_GetText(string sCte) {
            // The resource key is the constant, an underscore and the current language; for
            // example, sCte "Title" with language "EN" looks up "Title_EN". GetString returns null
            // when no resource has that name.
            string sText = teldeVik.Properties.Resources.ResourceManager.GetString(sCte + "_" + _applicationLanguage);
            return sText;
        }

        private void ucCardsViewBase1_ItemClicked(int indx) {
            if (ItemGalleryClicked != null)
                ItemGalleryClicked(indx);
        }

        /// <summary>
        /// Returns -1 when the bound table has no rows or no card has been selected yet. Otherwise
        /// it returns the index of the last selected card.
        /// </summary>
        public int SelectedIndex() {
            if (_dt.Rows.Count == 0)
                return -1;
            if (ucCardsViewBase1._lastSelectedCard == null)
                return -1;
            return ucCardsViewBase1._lastSelectedCard.Index;
        }
    }
}
