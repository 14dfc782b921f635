/*
 * Shows the rows of a DataTable as a scrolling grid of card controls, keeps at most one card
 * selected and raises events when a card is clicked or double clicked. BindData disposes the old
 * cards and builds one new card per row, copying the view's current display settings into each
 * card. The display setters also push later changes to cards that already exist, so those settings
 * take effect whether they are set before or after binding. ArrangeCards positions the cards from
 * ItemSize and the client width, and it runs on binding, on an ItemSize change and on a resize.
 * CreateSkin turns a skin name into the colour set that the cards paint with.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace TeldeVik
{
    /// <summary>
    /// Scrolling view that shows one ucCard per row of the bound DataTable. The cards read the
    /// skin, title colour and title font from this view when they paint.
    /// </summary>
    public class ucCardsViewBase : DevExpress.XtraEditors.XtraUserControl
    {
        public delegate void ItemClickedHandler(int indx);
        /// <summary>Raised on a double click on a card, with the card's row index.</summary>
        public event ItemClickedHandler ItemClicked;
        /// <summary>Raised on a single click on a card, once the card is selected.</summary>
        public event ItemClickedHandler ItemHalfClicked;

        /// <summary>
        /// Gap in pixels, used both as the outer margin and as the space between cards in
        /// ArrangeCards.
        /// </summary>
        const int _spacing = 10;

        /// <summary>
        /// Kept in row order, so _cards[i].Index equals i and SetSelectedCard can index this list
        /// directly with a row index.
        /// </summary>
        List<ucCard> _cards = new List<ucCard>();
        DataTable _dt;
        CardSkin _skin;
        string _skinName = "Black";

        string _imageFieldName = "";
        string _titleFieldName = "";
        string _subTitleFieldName = "";
        string _descriptionFieldName = "";
        string _headerText = "";
        bool _viewImage = true;
        bool _viewTitle = true;
        bool _viewSubTitle = true;
        bool _viewDescription = true;
        bool _viewHeader = true;
        int _cardType = 1;
        Color _titleColor = Color.Black;
        Font _titleFont = SystemFonts.DefaultFont;
        Size _itemSize = new Size(300, 300);
        Size _itemMaxSize = new Size(110, 110);

        /// <summary>Height taken by all the cards, from the top of the first row to below the last.</summary>
        public int _realHight;
        /// <summary>
        /// Set back to null by BindData and whenever SetSelectedCard gets an index without a card;
        /// the models dialog reads it to find the chosen row.
        /// </summary>
        public ucCard _lastSelectedCard;

        public ucCardsViewBase()
        {
            AutoScroll = true;
            // The field default and this call give the view a skin from construction, before any
            // SkinName is set.
            _skin = CreateSkin(_skinName);
        }

        #region Properties
        public CardSkin Skin
        {
            get { return _skin; }
        }

        public string SkinName
        {
            get { return _skinName; }
            set
            {
                _skinName = value;
                // Only the colours change, so the existing cards are repainted rather than
                // rebuilt.
                _skin = CreateSkin(value);
                foreach (ucCard c in _cards)
                    c.Invalidate();
            }
        }

        /// <summary>
        /// The four field-name setters only store the name; it is read when BindData fills the
        /// cards, so a change shows only after the next bind.
        /// </summary>
        public string ImageFieldName
        {
            get { return _imageFieldName; }
            set { _imageFieldName = value; }
        }
        public string TitleFieldName
        {
            get { return _titleFieldName; }
            set { _titleFieldName = value; }
        }
        public string SubTitleFieldName
        {
            get { return _subTitleFieldName; }
            set { _subTitleFieldName = value; }
        }
        public string DescriptionFieldName
        {
            get { return _descriptionFieldName; }
            set { _descriptionFieldName = value; }
        }
        public string HeaderText
        {
            get { return _headerText; }
            set
            {
                _headerText = value;
                foreach (ucCard c in _cards)
                    c.Header = value;
            }
        }

        public bool ViewImage
        {
            get { return _viewImage; }
            set { _viewImage = value; foreach (ucCard c in _cards) c.ViewImage = value; }
        }
        public bool ViewTitle
        {
            get { return _viewTitle; }
            set { _viewTitle = value; foreach (ucCard c in _cards) c.ViewTitle = value; }
        }
        public bool ViewSubTitle
        {
            get { return _viewSubTitle; }
            set { _viewSubTitle = value; foreach (ucCard c in _cards) c.ViewSubTitle = value; }
        }
        public bool ViewDescription
        {
            get { return _viewDescription; }
            set { _viewDescription = value; foreach (ucCard c in _cards) c.ViewDescription = value; }
        }
        public bool ViewHeader
        {
            get { return _viewHeader; }
            set { _viewHeader = value; foreach (ucCard c in _cards) c.ViewHeader = value; }
        }

        /// <summary>
        /// Layout 1 to 9 of the cards; 0, the image gallery style, is drawn with layout 1 (image
        /// over title).
        /// </summary>
        public int CardType
        {
            get { return _cardType; }
            // The raw value is stored, but the cards receive CardLayout, so a stored 0 reaches
            // them as 1.
            set { _cardType = value; foreach (ucCard c in _cards) c.CardType = CardLayout; }
        }

        public Color CardsViewBGColor
        {
            get { return BackColor; }
            set { BackColor = value; }
        }
        public Color TitleColor
        {
            get { return _titleColor; }
            set { _titleColor = value; foreach (ucCard c in _cards) c.Invalidate(); }
        }
        public Font TitleFont
        {
            get { return _titleFont; }
            set { _titleFont = value; foreach (ucCard c in _cards) c.Invalidate(); }
        }

        /// <summary>Size of one card.</summary>
        public Size ItemSize
        {
            get { return _itemSize; }
            set
            {
                _itemSize = value;
                foreach (ucCard c in _cards)
                    c.Size = value;
                // Positions depend on the card width and height, so the cards are laid out again.
                ArrangeCards();
            }
        }
        /// <summary>Largest size an image may take inside a card.</summary>
        public Size ItemMaxSize
        {
            get { return _itemMaxSize; }
            // Only the image limit inside each card changes; the card size, and so the layout,
            // stays the same.
            set { _itemMaxSize = value; foreach (ucCard c in _cards) c.MaxSize = value; }
        }

        int CardLayout
        {
            // Values below 1 become 1; values above 9 pass through unchanged.
            get { return _cardType < 1 ? 1 : _cardType; }
        }
        #endregion Properties

        #region Public methods
        /// <summary>
        /// Makes one card per row, in row order; a card's Index is its row index. Field names that
        /// are empty or not columns of the table leave that part of the card empty.
        /// </summary>
        public void BindData(DataTable dt)
        {
            _dt = dt;
            SuspendLayout();
            // The selection is cleared before the old cards are disposed, so _lastSelectedCard
            // never refers to a disposed card.
            _lastSelectedCard = null;
            foreach (ucCard c in _cards)
            {
                Controls.Remove(c);
                c.Dispose();
            }
            _cards.Clear();

            // A null table leaves the view empty, and ArrangeCards then sets _realHight to just
            // the spacing, 10.
            if (_dt != null)
            {
                for (int i = 0; i < _dt.Rows.Count; i++)
                {
                    DataRow row = _dt.Rows[i];
                    ucCard card = new ucCard(this);
                    card.Index = i;
                    card.Size = _itemSize;
                    card.CardType = CardLayout;
                    card.MaxSize = _itemMaxSize;
                    card.ViewImage = _viewImage;
                    card.ViewTitle = _viewTitle;
                    card.ViewSubTitle = _viewSubTitle;
                    card.ViewDescription = _viewDescription;
                    card.ViewHeader = _viewHeader;
                    card.Header = _headerText;
                    card.Title = GetText(row, _titleFieldName);
                    card.SubTitle = GetText(row, _subTitleFieldName);
                    card.Description = GetText(row, _descriptionFieldName);
                    card.Image = GetImage(row, _imageFieldName);
                    // The handlers are attached to each new card; old cards leave Controls and are
                    // disposed above.
                    card.Click += new EventHandler(card_Click);
                    card.DoubleClick += new EventHandler(card_DoubleClick);
                    _cards.Add(card);
                    Controls.Add(card);
                }
            }
            // Cards are placed once, after every card has been added, while layout is still
            // suspended.
            ArrangeCards();
            ResumeLayout();
        }

        /// <summary>
        /// Selects the card of row indx and clears the previous selection; an index without a card
        /// only clears it.
        /// </summary>
        public void SetSelectedCard(int indx)
        {
            if (_lastSelectedCard != null)
            {
                // The previous card is deselected first, so at most one card is ever shown as
                // selected.
                _lastSelectedCard.SetSelected(false);
                _lastSelectedCard.Invalidate();
                _lastSelectedCard = null;
            }
            // For example, SetSelectedCard(0) on an empty table leaves no selection, and the
            // models dialog's Select button then does nothing.
            if (indx < 0 || indx >= _cards.Count)
                return;
            _lastSelectedCard = _cards[indx];
            _lastSelectedCard.SetSelected(true);
            _lastSelectedCard.Invalidate();
            ScrollControlIntoView(_lastSelectedCard);
        }
        #endregion Public methods

        #region Private methods
        static string GetText(DataRow row, string field)
        {
            // A missing field, a missing column or DBNull gives "", so card text is never null.
            if (String.IsNullOrEmpty(field) || !row.Table.Columns.Contains(field) || row[field] == DBNull.Value)
                return "";
            return row[field].ToString();
        }

        static Image GetImage(DataRow row, string field)
        {
            if (String.IsNullOrEmpty(field) || !row.Table.Columns.Contains(field))
                return null;
            // A cell that is not a byte array yields null here and gives the card no image.
            byte[] bytes = row[field] as byte[];
            if (bytes == null || bytes.Length == 0)
                return null;
            try
            {
                // GDI+ needs the source stream to stay open for the life of an image read from it,
                // so the image is copied into a new Bitmap that does not depend on the stream, and
                // both the stream and the first image can then be disposed.
                using (MemoryStream ms = new MemoryStream(bytes))
                using (Image img = Image.FromStream(ms))
                    return new Bitmap(img);
            }
            catch (ArgumentException)
            {
                // Image.FromStream throws ArgumentException for bytes that are not a readable
                // image; the card then has no image.
                return null;
            }
        }

        /// <summary>
        /// Places the cards left to right in rows as wide as the view allows, at least one card per
        /// row, and records the height they take in _realHight.
        /// </summary>
        void ArrangeCards()
        {
            // Example: a 624-pixel width with 290-pixel cards gives (624 - 10) / (290 + 10) = 2
            // cards per row; a view narrower than one card still gets 1.
            int perRow = Math.Max(1, (ClientSize.Width - _spacing) / (_itemSize.Width + _spacing));
            // AutoScrollPosition is negative once the view has been scrolled, so adding it keeps
            // the cards aligned with the scrolled content when they are re-arranged.
            Point origin = AutoScrollPosition;
            for (int i = 0; i < _cards.Count; i++)
            {
                // Example with 2 per row and 290x130 cards: card 3 goes to x = 10 + 1 * 300 = 310
                // and y = 10 + 1 * 140 = 150.
                int x = _spacing + (i % perRow) * (_itemSize.Width + _spacing);
                int y = _spacing + (i / perRow) * (_itemSize.Height + _spacing);
                _cards[i].Location = new Point(x + origin.X, y + origin.Y);
            }
            // Integer ceiling: 3 cards at 2 per row make 2 rows, so _realHight = 10 + 2 * 140 =
            // 290; no cards give 10.
            int rows = (_cards.Count + perRow - 1) / perRow;
            _realHight = _spacing + rows * (_itemSize.Height + _spacing);
        }

        /// <summary>
        /// Card colours for a skin name: a dark set for black skins, otherwise a light set tinted
        /// after the name (blue when the name is not known).
        /// </summary>
        static CardSkin CreateSkin(string name)
        {
            // A null name becomes "", which matches nothing and falls to the blue default.
            string n = (name ?? "").ToLower();
            Color accent;
            // The checks run in order and the first match wins, so a name that contains both
            // "black" and "silver" gets the grey accent.
            if (n.Contains("black") || n.Contains("dark"))
                accent = Color.FromArgb(64, 64, 64);
            else if (n.Contains("caramel"))
                accent = Color.FromArgb(196, 140, 80);
            else if (n.Contains("lavender") || n.Contains("lilian"))
                accent = Color.FromArgb(150, 130, 200);
            else if (n.Contains("silver"))
                accent = Color.FromArgb(150, 155, 165);
            else
                accent = Color.FromArgb(100, 150, 220);

            CardSkin skin = new CardSkin();
            // Each of the four card states comes from the one accent colour; the selected states
            // use a darker border and backgrounds tinted from the accent.
            FillSkin(skin.Normal, accent, Color.White, Color.FromArgb(245, 245, 245));
            FillSkin(skin.HoverNormal, accent, Color.White, ControlPaint.LightLight(accent));
            FillSkin(skin.Selected, ControlPaint.Dark(accent), ControlPaint.LightLight(accent), ControlPaint.Light(accent));
            // HoverSelected differs from Selected only in its second background colour, which is
            // lightened by 0.5.
            FillSkin(skin.HoverSelected, ControlPaint.Dark(accent), ControlPaint.LightLight(accent), ControlPaint.Light(accent, 0.5f));
            return skin;
        }

        static void FillSkin(CardItemSkin s, Color border, Color back1, Color back2)
        {
            // The other border, shadow, corner and header colours are all lightened from the
            // border colour, so one colour sets the whole look of a state.
            s.BorderColor1 = border;
            s.BorderColor2 = ControlPaint.Light(border);
            s.ShadowColor = ControlPaint.LightLight(border);
            s.BackgroundColor1 = back1;
            s.BackgroundColor2 = back2;
            s.LeftTopCorner = ControlPaint.LightLight(border);
            s.RightBottomCorner = ControlPaint.Light(border);
            s.LeftBottomAndRightTopCorner = ControlPaint.Light(border);
            s.HeaderColor1 = ControlPaint.LightLight(border);
            s.HeaderColor2 = ControlPaint.Light(border);
        }
        #endregion Private methods

        #region Events
        void card_Click(object sender, EventArgs e)
        {
            ucCard card = (ucCard)sender;
            // The card is selected before the event is raised, so handlers already see it in
            // _lastSelectedCard.
            SetSelectedCard(card.Index);
            if (ItemHalfClicked != null)
                ItemHalfClicked(card.Index);
        }

        void card_DoubleClick(object sender, EventArgs e)
        {
            ucCard card = (ucCard)sender;
            // The models dialog's ItemClicked handler reads _lastSelectedCard, so the selection
            // must come first.
            SetSelectedCard(card.Index);
            if (ItemClicked != null)
                ItemClicked(card.Index);
        }

        protected override void OnSizeChanged(EventArgs e)
        {
            base.OnSizeChanged(e);
            // Re-arranging on every resize keeps the number of cards per row in step with the
            // width.
            ArrangeCards();
        }
        #endregion Events
    }
}
