/*
 * Draws a card control with an image, title, subtitle, description and an optional header band,
 * arranged by one of nine layouts chosen through CardType. A layout row in cardParams gives each
 * of the four content items a sort order, a column (left or right), a span and two alignment
 * values, and firstColsSize gives the left column's share of the width. Property setters only
 * store values, mark the layout dirty and invalidate; the next OnPaint rebuilds the layout with
 * the paint Graphics, walking the items by order and stacking each below the running height of its
 * column. Painting then picks a skin from the parent view by hover and selection state. The parent
 * also supplies the title font and title colour.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel;


namespace TeldeVik
{
    #region Main classes
    public class ucCard : Control
    {
        #region Members
        bool _selected = false;
        int _cardType = 1;
        int _horizontalPadding = 6;
        bool _hover = false;

        CardItemSkin _curSkin;

        Item _image = new Item();
        Item _title = new Item();
        Item _subtitle = new Item();
        Item _description = new Item();
        Item _header = new Item();

        /// <summary>
        /// Set by every content or layout change and cleared by ResizeChildControls, so text is
        /// re-measured only on the paint after a change.
        /// </summary>
        bool _resizeChildsRequired = true;
        /// <summary>
        /// Compared with Size in OnPaint; it is cleared by OnRegionsChanged and set by
        /// UpdateRegions, so UpdateRegions runs once per size change.
        /// </summary>
        Size _lastSizeMeasured;
        bool _updatingSuspended;

        int _col1Width;
        int _col2Width;
        /// <summary>
        /// Running bottom edges of the left and right columns in pixels while a layout is built;
        /// each placed item starts at the current value and pushes it down.
        /// </summary>
        int _curCol1Height;
        int _curCol2Height;

        /// <summary>
        /// Indexed as [CardType - 1, item, field], with items 0 to 3 being image, title, subtitle
        /// and description. LoadParams copies the fields into _order, _position (1 left column, 2
        /// right), _span (2 covers both columns), _hAlign and _vAlign. For example, row 2 gives the
        /// image order 3 and the title order 0, so the text is stacked first and the image goes
        /// last, spanning both columns.
        /// </summary>
        int[,,] cardParams = new int[,,]{
        {
                {0, 1, 2 ,1 ,1} // image: order, position, span, haling, vaving
            ,{1, 1, 2, 1, 0} // title: order, position, span, haling, vaving
            ,{2, 1, 2 ,1 ,0} // subtitle: order, position, span, haling, vaving
            ,{3, 1, 2, 1 ,0} // descr: order, position, span, haling, vaving
        },
        {
                {0, 1, 2, 1, 0} // image: order, position, span, haling, vaving
            ,{1, 1, 2, 1, 0} // title: order, position, span, haling, vaving
            ,{2, 1, 2, 1, 0} // subtitle: order, position, span, haling, vaving
            ,{3, 1, 2, 1, 0} // descr: order, position, span, haling, vaving
        },
        {
                {3, 1, 2, 1, 0} // image: order, position, span, haling, vaving
            ,{0, 1, 2, 1, 0} // title: order, position, span, haling, vaving
            ,{1, 1, 2, 1, 0} // subtitle: order, position, span, haling, vaving
            ,{2, 1, 2, 1, 0} // descr: order, position, span, haling, vaving
        },
        {
                {0, 1, 1, 0, 0} // image: order, position, span, haling, vaving
            ,{1, 2, 1, 0, 0} // title: order, position, span, haling, vaving
            ,{2, 2, 1, 0, 0} // subtitle: order, position, span, haling, vaving
            ,{3, 2, 1, 0, 0} // descr: order, position, span, haling, vaving
        },
        {
                {0, 2, 1, 0, 0} // image: order, position, span, haling, vaving
            ,{1, 1, 1, 0, 0} // title: order, position, span, haling, vaving
            ,{2, 1, 1, 0, 0} // subtitle: order, position, span, haling, vaving
            ,{3, 1, 1, 0, 0} // descr: order, position, span, haling, vaving
        },
        {
                {0, 1, 1, 0, 0} // image: order, position, span, haling, vaving
            ,{1, 2, 1, 0, 0} // title: order, position, span, haling, vaving
            ,{2, 2, 1, 0, 0} // subtitle: order, position, span, haling, vaving
            ,{3, 1, 2, 0, 0} // descr: order, position, span, haling, vaving
        },
        {
                {0, 2, 1, 0, 0} // image: order, position, span, haling, vaving
            ,{1, 1, 1, 0, 0} // title: order, position, span, haling, vaving
            ,{2, 1, 1, 0, 0} // subtitle: order, position, span, haling, vaving
            ,{3, 1, 2, 0, 0} // descr: order, position, span, haling, vaving
        },
        {
                {1, 1, 1, 0, 0} // image: order, position, span, haling, vaving
            ,{0, 1, 2, 0, 0} // title: order, position, span, haling, vaving
            ,{2, 2, 1, 0, 0} // subtitle: order, position, span, haling, vaving
            ,{3, 2, 1, 0, 0} // descr: order, position, span, haling, vaving
        },
        {
                {1, 2, 1, 0, 0} // image: order, position, span, haling, vaving
            ,{0, 1, 2, 0, 0} // title: order, position, span, haling, vaving
            ,{2, 1, 1, 0, 0} // subtitle: order, position, span, haling, vaving
            ,{3, 1, 1, 0, 0} // descr: order, position, span, haling, vaving
        }
        };

        /// <summary>
        /// Left column share of the card width in percent, one entry per CardType. A value of 100
        /// leaves _col2Width at 0, which InitItem treats as a single full-width column whatever the
        /// item's position says.
        /// </summary>
        int[] firstColsSize = new int[]{100, 100, 100, 40, 60, 40, 60, 40, 60};

        #endregion

        #region Properties
        /// <summary>
        /// Each setter in this region stores the value, flags the layout as stale and invalidates,
        /// so the new content is measured and placed during the next paint rather than here.
        /// </summary>
        public bool ViewImage
        {
            get
            {
                return _image._view;
            }
            set
            {
                _image._view = value;
                _resizeChildsRequired = true;
                Invalidate();
            }
        }

        public bool ViewTitle
        {
            get
            {
                return _title._view;
            }
            set
            {
                _title._view = value;
                _resizeChildsRequired = true;
                Invalidate();
            }
        }

        public bool ViewSubTitle
        {
            get
            {
                return _subtitle._view;
            }
            set
            {
                _subtitle._view = value;
                _resizeChildsRequired = true;
                Invalidate();
            }
        }
        public bool ViewDescription
        {
            get
            {
                return _description._view;
            }
            set
            {
                _description._view = value;
                _resizeChildsRequired = true;
                Invalidate();
            }
        }

        public bool ViewHeader
        {
            get
            {
                return _header._view;
            }
            set
            {
                _header._view = value;
                _resizeChildsRequired = true;
                Invalidate();
            }
        }


        public Image Image
        {
            get
            {
                return _image._image;
            }
            set
            {
                _image._image = value;
                _resizeChildsRequired = true;
                Invalidate();
            }
        }
        public string Title
        {
            get
            {
                return _title._text;
            }
            set
            {
                _title._text = value;
                _resizeChildsRequired = true;
                Invalidate();
            }
        }
        public string SubTitle
        {
            get
            {
                return _subtitle._text;
            }
            set
            {
                _subtitle._text = value;
                _resizeChildsRequired = true;
                Invalidate();
            }
        }
        public string Description
        {
            get
            {
                return _description._text;
            }
            set
            {
                _description._text = value;
                _resizeChildsRequired = true;
                Invalidate();
            }
        }
        public string Header
        {
            get
            {
                return _header._text;
            }
            set
            {
                _header._text = value;
                _resizeChildsRequired = true;
                Invalidate();
            }
        }

        /// <summary>
        /// Sets the image's box. GetMaxSize returns it unchanged for the image, so it is the area
        /// the picture is scaled down into and the frame drawn around it for card type 1.
        /// </summary>
        public Size MaxSize
        {
            get
            {
                return _image._maxSize;
            }
            set
            {
                _image._maxSize = value;
                _resizeChildsRequired = true;
                Invalidate();
            }
        }
        public bool Selected
        {
            get
            {
                return _selected;
            }
        }
        /// <summary>
        /// Values are 1 to 9; the setter indexes both layout tables with value - 1, so anything
        /// outside that range throws IndexOutOfRangeException. It reloads the item layout and
        /// column split before invalidating.
        /// </summary>
        public int CardType
        {
            get
            {
                return _cardType;
            }
            set
            {
                _cardType = value;
                LoadParams(value - 1);
                SetColumnsWidth(value -1);
                _resizeChildsRequired = true;
                Invalidate();
            }
        }
        #endregion Properties

        #region public methods

        public int Index;
        ucCardsViewBase parent;

        public ucCard(ucCardsViewBase _parent)
        {
            parent = _parent;

            SetStyle(ControlStyles.ResizeRedraw, true);
            SetStyle(ControlStyles.Selectable, false);
            SetStyle(ControlStyles.UserPaint, true);
            SetStyle(ControlStyles.OptimizedDoubleBuffer, true);


            this.Font = SystemFonts.DefaultFont;
            // The size is set before SetColumnsWidth at the end of the constructor, which splits
            // this 100 pixel width.
            this.Size = new Size(100, 100);

            _image._font = this.Font;
            _image._size = new Size(32, 32);
            _image._maxSize = new Size(32, 32);
            _image._view = false;

            _title._maxSize = new Size(100, 100);
            _title._text = "Title";
            _title._font = new Font(this.Font, FontStyle.Regular);
            _title._view = true;

            _subtitle._maxSize = new Size(100, 100);
            _subtitle._text = "SubTitle";
            _subtitle._font = new Font(this.Font, FontStyle.Italic);
            _subtitle._view = true;

            _description._maxSize = new Size(100, 100);
            _description._text = "Description";
            _description._font = new Font(this.Font, FontStyle.Regular);
            _description._view = true;

            _header._maxSize = new Size(100, 100);
            _header._text = "Header";
            _header._font = new Font(this.Font, FontStyle.Regular);
            _header._view = true;

            // Loads layout row 1 and its column split; firstColsSize is 100 in that row, so the
            // card starts as one full-width column while _cardType still reads 1.
            LoadParams(1);
            SetColumnsWidth(1);
        }

        ~ucCard()
        {
        }
        #endregion public methods

        #region private methods
        /// <summary>
        /// Copies one layout row into the four content items; the header has no row and is always
        /// drawn as a fixed band by DrawHeader.
        /// </summary>
        private void LoadParams(int indx)
        {
            _image._order = cardParams[indx, 0, 0];
            _image._position = cardParams[indx, 0, 1];
            _image._span = cardParams[indx, 0, 2];
            _image._hAlign = cardParams[indx, 0, 3];
            _image._vAlign = cardParams[indx, 0, 4];
            _title._order = cardParams[indx, 1, 0];
            _title._position = cardParams[indx, 1, 1];
            _title._span = cardParams[indx, 1, 2];
            _title._hAlign = cardParams[indx, 1, 3];
            _title._vAlign = cardParams[indx, 1, 4];
            _subtitle._order = cardParams[indx, 2, 0];
            _subtitle._position = cardParams[indx, 2, 1];
            _subtitle._span = cardParams[indx, 2, 2];
            _subtitle._hAlign = cardParams[indx, 2, 3];
            _subtitle._vAlign = cardParams[indx, 2, 4];
            _description._order = cardParams[indx, 3, 0];
            _description._position = cardParams[indx, 3, 1];
            _description._span = cardParams[indx, 3, 2];
            _description._hAlign = cardParams[indx, 3, 3];
            _description._vAlign = cardParams[indx, 3, 4];
        }

        /// <summary>
        /// Example: width 200 with row 3 (40) gives _col1Width 80 and _col2Width 120; the
        /// multiplication comes first so integer division truncates only once.
        /// </summary>
        private void SetColumnsWidth(int indx)
        {
            _col1Width = (this.Width * firstColsSize[indx] / 100);
            _col2Width = this.Width - _col1Width;
        }

        /// <summary>
        /// Rebuilds the whole layout; it needs the paint Graphics because text heights come from
        /// MeasureString.
        /// </summary>
        private void ResizeChildControls(Graphics g)
        {
            // Without an image a blank 16 by 16 bitmap is created, so the drawing code has a
            // non-null image to size and draw.
            if (_image._image == null)
                _image._image = CreateImage(16);

            // InitItem clears _isLast, so it must run on every item before SetLastItem marks the
            // final one.
            InitItem(_image, false);
            _title._font = parent.TitleFont;
            InitItem(_title, true);
            InitItem(_subtitle, true);
            InitItem(_description, true);
            SetLastItem();
            // Items start below the header band, which DrawHeader paints down to y 24, or 10
            // pixels from the top without a header.
            if (_header._view)
                _curCol2Height = _curCol1Height = 32;
            else
                _curCol2Height = _curCol1Height = 10;

            SetItemsSizeAndLocation(g);
            _resizeChildsRequired = false;

        }
        /// <summary>
        /// Walks the items in ascending _order and remembers the last one that is both visible and
        /// text; only that item gets _isLast, which lets GetMaxSize cut its height to the room left
        /// on the card. The image is never chosen because InitItem marks it as not text. With
        /// layout row 2 (title 0, subtitle 1, description 2, image 3) the description is marked, or
        /// the subtitle when the description is hidden.
        /// </summary>
        private void SetLastItem()
        {
            int indx = -1;
            Item _curitem = null;

            while (true)
            {
                Item _item = GetNextItem(indx);

                if (_item == null)
                {
                    if (_curitem != null)
                        _curitem._isLast = true;
                    return;
                }

                if (_item._view)
                    if (_item._isText)
                        _curitem = _item;

                indx = _item._order;
            }
        }
        private Image CreateImage(int size)
        {
            Bitmap img = new Bitmap(size, size);
            return img;
        }
        /// <summary>
        /// Scales down while keeping the aspect ratio and never scales up. Example: a 64 by 32
        /// image in a 32 by 32 box becomes 32 by 16 in the width step and passes the height step
        /// unchanged; integer division truncates each step.
        /// </summary>
        private Size GetNearestImageSize(Image img, Size maxsize)
        {
            if (img == null)
                return new Size(0, 0);

            int width = img.Size.Width;
            int height = img.Size.Height;

            if (width > maxsize.Width)
            {
                height = height * maxsize.Width / width;
                width = maxsize.Width;
            }

            if (height > maxsize.Height)
            {
                width = width * maxsize.Height / height;
                height = maxsize.Height;
            }

            return new Size(width, height);
        }
        /// <summary>
        /// Places visible items one at a time in _order. The order matters: GetLocation reads the
        /// current column heights and SetCurentColumnsHeight then raises them for the items that
        /// follow.
        /// </summary>
        private void SetItemsSizeAndLocation(Graphics g)
        {

            Item item;
            int indx = -1;
            while (true)
            {
                item = GetNextItem(indx);

                if (item == null)
                    return;

                indx = item._order;

                if (item._view)
                {
                    item._maxSize = GetMaxSize(item, g);
                    item._size = GetSize(item, g);
                    item._location = GetLocation(item);
                    SetCurentColumnsHeight(item);
                }
            }

        }

        /// <summary>
        /// For text, the width is forced to the item's column width and the height is the wrapped
        /// height measured at that width; the result becomes the item's size too, through GetSize.
        /// </summary>
        private Size GetMaxSize(Item _item, Graphics g)
        {
            if (!_item._isText)
                return _item._maxSize;
            else
            {
                SizeF sizeF;
                int area = 0;
                
                sizeF = g.MeasureString(_item._text, _item._font, _item._columnWidth);
                Size size = sizeF.ToSize();
                size = new Size(_item._columnWidth, size.Height);
                // The last text item is cut to the space left below its column. Example: card
                // height 100, left column at 70, a left-column item measured 40 tall gets area 100
                // - 70 - 4 = 26, so its height becomes 26.
                if (_item._isLast)
                {
                    if (_item._span == 2)
                        area = Max(_curCol1Height, _curCol2Height);
                    else
                        if (_item._position == 1)
                            area = _curCol1Height;
                        else
                            area = _curCol2Height;

                    area = Height -area - 4;

                    if (size.Height > area)
                        return new Size(size.Width, area);
                }

                return size;
            }
        }

        private Size GetSize(Item _item, Graphics g)
        {
            if (!_item._isText)
                return GetNearestImageSize(_item._image, _item._maxSize);
            else
                return _item._maxSize;
        }

        /// <summary>
        /// Horizontal value 1 centres the item in its column, 2 right-aligns it and anything else
        /// left-aligns it; vertical value 1 centres it within its box, 2 puts it at the bottom of
        /// the box and anything else at the top. The margins record where the item sits inside its
        /// box, so the image frame can be drawn around the box. For text, size equals the box, so
        /// both margins are 0.
        /// </summary>
        private Point GetLocation(Item _item)
        {
            int x;
            int y;

            switch (_item._hAlign)
            {
                case 1:
                    x = _item._leftPadding + (_item._columnWidth - _item._size.Width) / 2;
                    _item._leftMarging = (_item._maxSize.Width - _item._size.Width) / 2;
                    break;
                case 2:
                    x = _item._leftPadding + (_item._columnWidth - _item._size.Width);
                    _item._leftMarging = 0;
                    break;
                default:
                    x = _item._leftPadding;
                    _item._leftMarging = 0;
                    break;
            }
            switch (_item._vAlign)
            {
                case 1:
                    // Example: a 32 by 16 image in a 32 by 32 box with the column at 10 gets y =
                    // 10 + 8 = 18 and a top margin of 8.
                    y = GetMaxColumnsHeight(_item) + (_item._maxSize.Height - _item._size.Height) / 2;
                    _item._topMarging = (_item._maxSize.Height - _item._size.Height) / 2;
                    break;
                case 2:
                    y = GetMaxColumnsHeight(_item) + _item._maxSize.Height - _item._size.Height;
                    _item._topMarging = 0;
                    break;
                default:
                    y = GetMaxColumnsHeight(_item);
                    _item._topMarging = 0;
                    break;
            }
            return new Point(x, y);
        }

        /// <summary>
        /// An item spanning both columns starts below the taller column, so it cannot overlap
        /// either one.
        /// </summary>
        private int GetMaxColumnsHeight(Item _item)
        {
            if (_item._span == 2)
                return Max(_curCol1Height, _curCol2Height);
            else
                if (_item._position == 1)
                    return _curCol1Height;
                else
                    return _curCol2Height;
        }

        /// <summary>
        /// With a vertical alignment the full box height from the item's top counts, otherwise only
        /// the item's own height; a 4 pixel gap follows. Continuing the centred image at y 18: 32 -
        /// 8 = 24, so the column becomes 18 + 24 + 4 = 46, the box bottom plus the gap. A spanning
        /// item sets both columns to the same value.
        /// </summary>
        private void SetCurentColumnsHeight(Item _item)
        {
            int height;
            if (_item._vAlign != 0)
                height = _item._maxSize.Height - _item._topMarging;
            else
                height = _item._size.Height;

            if (_item._span == 2)
                _curCol1Height = _curCol2Height = _item._location.Y + height + 4;
            else
                if (_item._position == 1)
                    _curCol1Height = _item._location.Y + height + 4;
                else
                    _curCol2Height = _item._location.Y + height + 4;
        }
        private int Max(int val1, int val2)
        {
            if (val1 > val2)
                return val1;
            else
                return val2;

        }

        /// <summary>
        /// Resets the per-layout results and sets the padding and column width from the item's
        /// column. Example with width 200 and a 40 percent split (80 and 120): a left item gets
        /// padding 6 and 3 and width 80 - 9 = 71; a right item starts at 80 + 3 = 83 with width 120
        /// - 9 = 111, ending at 194, which is 6 pixels inside the edge. Spanning or single-column
        /// items get 6 on each side and width 188.
        /// </summary>
        private void InitItem(Item item, bool istext)
        {
            item._location = new Point(0, 0);
            item._size = new Size(0, 0);
            item._isText = istext;
            item._isLast = false;

            if (_col2Width == 0)
            {
                item._rightPadding = item._leftPadding = _horizontalPadding;
                item._columnWidth = this.Width - 2 * _horizontalPadding;
            }
            else
                if (item._span == 2)
                {
                    item._rightPadding = item._leftPadding = _horizontalPadding;
                    item._columnWidth = this.Width - 2 * _horizontalPadding;
                }
                else
                    if (item._position == 1)
                    {
                        item._leftPadding = _horizontalPadding;
                        item._rightPadding = _horizontalPadding / 2;
                        item._columnWidth = _col1Width - item._leftPadding - item._rightPadding;
                    }
                    else
                    {
                        item._leftPadding = _col1Width + _horizontalPadding / 2;
                        item._columnWidth = _col2Width - (_horizontalPadding + _horizontalPadding / 2);
                    }
        }

        /// <summary>
        /// Returns the item with the smallest _order strictly greater than indx, or null when none
        /// is left, which is how callers walk the items starting from -1. When two items share an
        /// order, the one checked first wins and the other is skipped, because the next call needs
        /// a larger order. Orders of 99 or more are never returned.
        /// </summary>
        private Item GetNextItem(int indx)
        {
            Item _item = null;

            int min = 99;
            if ((_image._order > indx) && (_image._order < min))
            {
                _item = _image;
                min = _image._order;
            }
            if ((_title._order > indx) && (_title._order < min))
            {
                _item = _title;
                min = _title._order;
            }
            if ((_subtitle._order > indx) && (_subtitle._order < min))
            {
                _item = _subtitle;
                min = _subtitle._order;
            }
            if ((_description._order > indx) && (_description._order < min))
            {
                _item = _description;
                min = _description._order;
            }
            if (_item == null)
                return null;
            else
                return _item;
        }

        //Painting
        private void DrawBackGround(Graphics g, Rectangle r)
        {
            Rectangle rect = new Rectangle(0, 0, this.Width, this.Height);
            Rectangle rect1 = new Rectangle(1, 1, this.Width - 3, this.Height - 3);
            Rectangle rect2 = new Rectangle(2, 2, this.Width - 4, this.Height - 4);

            // With the inner rectangle excluded from the clip, the border gradient fill below
            // paints only the outer one-pixel ring.
            g.ExcludeClip(rect1);

            Pen pen1 = new Pen(_curSkin.ShadowColor);
            using (LinearGradientBrush brush = new LinearGradientBrush(rect, _curSkin.BorderColor1, _curSkin.BorderColor2, 90.0f))
            {
                // The frame, shadow and background gradient are drawn only when the card is
                // hovered or selected or the card type is above 1; an idle type 1 card shows just
                // its content.
                if ((_hover) || (_selected) || _cardType > 1)
                    g.FillRectangle(brush, rect);
            }
            g.ResetClip();
            if ((_hover) || (_selected) || _cardType > 1)
                g.DrawRectangle(pen1, rect1);

            using (LinearGradientBrush brush = new LinearGradientBrush(rect2, _curSkin.BackgroundColor1, _curSkin.BackgroundColor2, 90.0f))
            {
                if ((_hover) || (_selected) || _cardType > 1)
                    g.FillRectangle(brush, rect2);
            }

            // These single-pixel strokes repaint each corner in three skin colours, to soften the
            // frame's corners.
            if ((_hover) || (_selected) || _cardType > 1)
            {
                pen1 = new Pen(_curSkin.LeftTopCorner);
                g.DrawLine(pen1, 0, 0, 1, 0);
                g.DrawLine(pen1, 0, this.Height - 1, 1, this.Height - 1);
                g.DrawLine(pen1, this.Width - 2, this.Height - 1, this.Width - 1, this.Height - 1);
                g.DrawLine(pen1, this.Width - 2, 0, this.Width - 1, 0);

                pen1 = new Pen(_curSkin.LeftBottomAndRightTopCorner);
                g.DrawLine(pen1, 1, 1, 1, 0);
                g.DrawLine(pen1, 1, this.Height - 2, 1, this.Height - 1);
                g.DrawLine(pen1, this.Width - 2, this.Height - 2, this.Width - 1, this.Height - 2);
                g.DrawLine(pen1, this.Width - 2, 1, this.Width - 1, 1);

                pen1 = new Pen(_curSkin.RightBottomCorner);
                g.DrawLine(pen1, 1, 0, 0, 1);
                g.DrawLine(pen1, 0, this.Height - 2, 1, this.Height - 1);
                g.DrawLine(pen1, this.Width - 2, this.Height - 1, this.Width - 1, this.Height - 2);
                g.DrawLine(pen1, this.Width - 2, 0, this.Width - 1, 1);
            }

            Brush tbrush = new SolidBrush(parent.TitleColor);
            StringFormat sf = new StringFormat();
            // The horizontal alignment value maps straight onto StringAlignment, where 0 is Near,
            // 1 is Center and 2 is Far, so the text alignment inside its rectangle matches the
            // layout row.
            sf.Alignment = (StringAlignment)_title._hAlign;
            if (_title._view)
            {
                g.DrawString(_title._text, _title._font, tbrush, new Rectangle(_title._location, _title._size), sf);
            }
            tbrush.Dispose();
            tbrush = new SolidBrush(Color.Black);

            sf.Alignment = (StringAlignment)_subtitle._hAlign;
            if (_subtitle._view)
                g.DrawString(_subtitle._text, _subtitle._font, tbrush, new Rectangle(_subtitle._location, _subtitle._size), sf);

            sf.Alignment = (StringAlignment)_description._hAlign;
            if (_description._view)
                g.DrawString(_description._text, _description._font, tbrush, new Rectangle(_description._location, _description._size), sf);

            if (_image != null)
                if (_image._view)
                {
                    // For card type 1 the image gets a frame and a white fill around its whole
                    // box; the margins step back from the image's position to the box's corner,
                    // and the frame sits 2 pixels outside the box.
                    if (_cardType == 1)
                    {
                        pen1 = new Pen(_curSkin.BorderColor1);
                        g.DrawRectangle(pen1,
                                        _image._location.X - _image._leftMarging - 2,
                                        _image._location.Y - _image._topMarging - 2,
                                        _image._maxSize.Width + 3,
                                        _image._maxSize.Height + 3
                                        );

                        tbrush = new SolidBrush(Color.White);
                        g.FillRectangle(tbrush,
                                        _image._location.X - _image._leftMarging - 1,
                                        _image._location.Y - _image._topMarging - 1,
                                        _image._maxSize.Width + 2,
                                        _image._maxSize.Height + 2
                                        );
                    }
                    // A failing DrawImage is written to the console and the rest of the card still
                    // paints.
                    try
                    {
                        g.DrawImage(_image._image, _image._location.X, _image._location.Y, _image._size.Width, _image._size.Height);
                    }
                    catch (Exception x)
                    {
                        System.Console.WriteLine("{0} Exception caught.", x);
                    }
                }
        }

        /// <summary>
        /// The header is a 22 pixel gradient band with a border line at y 23 and a shadow line at y
        /// 24; the text is drawn at (4, 4) in the control's font and border colour.
        /// </summary>
        private void DrawHeader(Graphics g, Rectangle r)
        {
            Rectangle rect = new Rectangle(2, 2, this.Width-4, 22);

            using (LinearGradientBrush brush = new LinearGradientBrush(rect, _curSkin.HeaderColor1, _curSkin.HeaderColor2, 90.0f))
            {
                g.FillRectangle(brush, rect);
            }

            Pen pen = new Pen(_curSkin.BorderColor1);
            Brush tbrush = new SolidBrush(_curSkin.BorderColor1);
            g.DrawLine(pen, 0, 23, Width - 1, 23);  
            
            pen = new Pen(_curSkin.ShadowColor);
            g.DrawLine(pen, 1, 24, Width - 2, 24);

            g.DrawString(_header._text, Font, tbrush, 4, 4);
        }

        /// <summary>
        /// _curSkin must be chosen here, before DrawBackGround and DrawHeader read it; the header
        /// is drawn second so it lies over the background.
        /// </summary>
        private void PaintOn(System.Drawing.Graphics g, Rectangle clip)
        {
            if (_hover)
            {
                if (_selected)
                {
                    _curSkin = parent.Skin.HoverSelected;
                }
                else
                {
                    _curSkin = parent.Skin.HoverNormal;
                }
            }
            else
            {
                if (_selected)
                {
                    _curSkin = parent.Skin.Selected;
                }
                else
                {
                    _curSkin = parent.Skin.Normal;
                }
            }

            DrawBackGround(g, clip);
            if (_header._view)
                DrawHeader(g, clip);
        }
        #endregion private methods

        #region Public methods
        /// <summary>
        /// The new state shows only at the next paint, because this method does not invalidate.
        /// </summary>
        public void SetSelected(bool _value)
        {
            _selected = _value;
        }
        /// <summary>
        /// While suspended, OnPaint draws nothing and OnRegionsChanged and UpdateRegions return at
        /// once.
        /// </summary>
        public void SuspendUpdating()
        {
            _updatingSuspended = true;
        }

        public void ResumeUpdating()
        {
            ResumeUpdating(true);
        }

        public void ResumeUpdating(bool update)
        {
            _updatingSuspended = false;
            Invalidate();
        }

        /// <summary>
        /// Clearing _lastSizeMeasured makes the next OnPaint call UpdateRegions again, and Refresh
        /// forces that paint to happen now rather than later.
        /// </summary>
        internal void OnRegionsChanged()
        {
            if (_updatingSuspended)
            {
                return;
            }

            _lastSizeMeasured = Size.Empty;
            Refresh();  //Update the controls          
        }

        /// <summary>
        /// Records the current size as measured, so OnPaint skips this step until the size changes
        /// or OnRegionsChanged clears it.
        /// </summary>
        internal void UpdateRegions(Graphics g)
        {
            bool disposeIt = false;

            if (IsDisposed || _updatingSuspended)
            {
                return;
            }

            if (g == null)
            {
                g = CreateGraphics();
                disposeIt = true;
            }

            if (disposeIt)
            {
                g.Dispose();
            }

            _lastSizeMeasured = Size;
        }
        #endregion  Public methods

        #region Events
        /// <summary>
        /// Nothing is drawn while updating is suspended. The layout is rebuilt here, not in the
        /// setters, because text measurement needs the paint Graphics.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            if (_updatingSuspended)
            {
                return;
            }
            if (_resizeChildsRequired)
                ResizeChildControls(e.Graphics);


            if (Size != _lastSizeMeasured)
            {
                UpdateRegions(e.Graphics);
            }

            PaintOn(e.Graphics, e.ClipRectangle);
        }

        /// <summary>
        /// Hover changes the skin choice and, for type 1 cards, whether the frame and background
        /// are drawn.
        /// </summary>
        protected override void OnMouseEnter(EventArgs e)
        {
            _hover = true;
            Invalidate();
        }
        protected override void OnMouseLeave(EventArgs e)
        {
            _hover = false;
            Invalidate();
        }

        /// <summary>
        /// The column split depends on the current width, so it is recomputed here and the layout
        /// is marked stale for the next paint.
        /// </summary>
        protected override void OnSizeChanged(EventArgs e)
        {
            base.OnSizeChanged(e);
            SetColumnsWidth(this.CardType-1);
            _resizeChildsRequired = true;
            Invalidate();
        }

        #endregion Events
    }
    #endregion Main classes

    /// <summary>
    /// Holds the inputs and the computed layout for one card element; ucCard fills and reads every
    /// field directly.
    /// </summary>
    public class Item
    {
        public string _text;
        public Image _image;
        public Point _location;
        public Size _size;
        public bool _view;
        public Font _font;
        public int _order;
        public int _position;
        public int _span;
        public int _hAlign;
        public int _vAlign;

        /// <summary>
        /// For the image this is the box it is scaled into; for text, GetMaxSize replaces it on
        /// each layout with the measured size.
        /// </summary>
        public Size _maxSize;

        public bool _isLast;
        public bool _isText;
        public int _leftPadding;
        public int _rightPadding;
        /// <summary>
        /// Offsets of the item inside its box, set by GetLocation and used to draw the image frame
        /// around the box.
        /// </summary>
        public int _leftMarging;
        public int _topMarging;
        public int _columnWidth;

        public Item()
        {    
        }
    }

}
