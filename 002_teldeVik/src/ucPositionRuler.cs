/*
 * Draws a horizontal ruler with a 0 to 100 scale on a white strip and lays columns across it, each
 * a RulerColumn that may carry a grip mark. Positions are worked in integer percent: AddColumn
 * gives the new column a share and rescales the existing ones into the rest, and OnSizeChanged
 * converts each column's percent of the old scale width into pixels of the new one. The scale
 * width is a whole number of pixels per percent, so it can be shorter than the space between the
 * paddings. A small grab rectangle can be dragged with the mouse, using the sel and pressed flags.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace TeldeVik
{
    public class ucPositionRuler:System.Windows.Forms.Control
    {
        #region header

        public ucPositionRuler()
        {
            _haveMark = true;
            _markWidth = 24;
            this.Width = 300;
            this.Height = _markWidth;
            this._leftPadding = 20;
            this._rightPadding = 20;
            // With width 300 and padding 20: (300 - 40) / 100 = 2 pixels per percent, so the scale
            // is 200 pixels long.
            _widthUnit = (this.Width - this._leftPadding - this._leftPadding) / 100;
            _realWidth = _widthUnit * 100;
            _font = new Font(FontFamily.GenericSansSerif, 7f);

            this.SetStyle(ControlStyles.ResizeRedraw, true);
            this.SetStyle(ControlStyles.Selectable, false);
            this.SetStyle(ControlStyles.UserPaint, true);
            this.SetStyle(ControlStyles.OptimizedDoubleBuffer, true);

            rect = new Rectangle(100, 0, 4, 13);

            // The collection is created last; the Width and Height assignments above already raise
            // OnSizeChanged, which is why that handler checks for a null collection.
            _rulerColumns = new RulerColumnCollection(this);
        }
        Rectangle rect;
        bool sel = false;
        bool pressed = false;

        /// <summary>
        /// Whole pixels per percent; _realWidth is 100 of these. For example, width 350 gives 3 and
        /// a 300 pixel scale, leaving 10 pixels unused.
        /// </summary>
        private int _widthUnit;
        private int _realWidth;
        private int _leftPadding;
        private int _rightPadding;
        private Font _font;
        private RulerColumnCollection _rulerColumns;

        private bool _haveMark;
        private int _markWidth;
        private int __markWidth;

        private Color BorderColor = Color.FromArgb(136, 176, 228);
        private Color ShadowColor = Color.FromArgb(238, 247, 255);
        private Color BackgroundColor1 = Color.FromArgb(152, 191, 235);
        private Color BackgroundColor2 = Color.FromArgb(184, 212, 242);

        #endregion header

        /// <summary>
        /// The new column's percent comes from SetLastColumnWidth; each existing column keeps its
        /// share of what remains. Example with a 200 pixel scale: one column at 100 percent plus a
        /// new one gives 50 and 50, so 100 pixels each. A third column gets 34 percent: the old
        /// ones become 66 * 50 / 100 = 33 percent, or 66 pixels, at 0 and 66, and the new one
        /// starts at 132 with 68 pixels.
        /// </summary>
        public void AddColumn(bool haveSubMark)
        {
            RulerColumn newColumn = new RulerColumn();
            newColumn.HaveSubMark = haveSubMark;

            // AddColumn gives the first column no mark, since it starts at the ruler's left edge.
            if (_rulerColumns.Count == 0)
                newColumn.HaveMark = false;
            else
                newColumn.HaveMark = _haveMark;

            int lastColWidth = SetLastColumnWidth();

            int right;
            int px;
            
            int left = 0;

            foreach (RulerColumn col in _rulerColumns)
            {
                right = 100 - lastColWidth;
                px = right * GetColumnWidth(col) / 100;
                px = px * _realWidth / 100;
                col.AdjustColumn(left, px);
                left += px;
            }

            newColumn.AdjustColumn(left, (lastColWidth * _realWidth / 100));
            _rulerColumns.Add(newColumn);
            
            this.Invalidate();
        }

        #region private methods
        private int GetColumnWidth(RulerColumn item)
        {
            // Converts a pixel width back to percent of _realWidth; zero when _realWidth is 0,
            // which a ruler narrower than the padding plus 100 pixels leaves it.
            return _realWidth == 0 ? 0 : (item.Width * 100) / _realWidth ;
        }
        private int SetLastColumnWidth()
        {
            if (_rulerColumns.Count == 0)
                return 100;
            else
                {
                    // Example: with two columns, (100 / 3) * 2 = 66, so the new column gets 34
                    // percent and takes the rounding remainder.
                    int last = (100 / (_rulerColumns.Count + 1)) * _rulerColumns.Count;
                    return 100 - last;
                }

        }
        private int MarksWidth()
        {
            // Total pixel width of all marks: the column count times 24, or 0 when there are no
            // columns or marks are off.
            if (_rulerColumns.Count == 0 || !_haveMark)
                return 0;
            else
                return _rulerColumns.Count * _markWidth;
        }

        //mouse 
        protected override void OnMouseDown(MouseEventArgs e)
        {
            // A press starts a drag only when the pointer is already over the grab rectangle.
            if (sel)
                pressed = true;
        }
        protected override void OnMouseMove(MouseEventArgs e)
        {
            // While dragging, each move places the rectangle at the pointer. Otherwise hovering
            // over it sets sel and shows the split cursor, and leaving it restores the default
            // cursor; sel is not updated during a drag.
            if (pressed)
            {
                RecalculatePosition(e);
                this.Invalidate();
            }
            else
                if (rect.Contains(e.X, e.Y))
                {
                    sel = true;
                    this.Cursor = Cursors.VSplit;
                }
                else
                    if (sel)
                    {
                        sel = false;
                        this.Cursor = Cursors.Default;
                    }

        }
        protected override void OnMouseUp(MouseEventArgs e)
        {
            pressed = false;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            // The background and scale are painted first, then the marks of the columns that have
            // one.
            DrawBackground(e);
            foreach (RulerColumn col in _rulerColumns)
            {
                if (col.HaveMark)
                col.DrawMark(e);
            }
        }

        //windows
        protected override void OnSizeChanged(EventArgs e)
        {
            // Each column's percent is taken from the old _realWidth, which is why _realWidth is
            // updated only after the loop. Example: a 100 pixel column on a 200 pixel scale is 50
            // percent, so on a 300 pixel scale it becomes 150 pixels.
            _widthUnit = (this.Width - _leftPadding - _leftPadding) / 100;
            int realWidth = _widthUnit * 100;
            int px;
            int left = 0;

            if (_rulerColumns == null)
            {
                _realWidth = realWidth;
                Invalidate();
            }
            else
                
            {
                foreach (RulerColumn col in _rulerColumns)
                {
                    px = GetColumnWidth(col);
                    px = px * realWidth / 100;
                    col.AdjustColumn(left, px);
                    left += px;
                }

                _realWidth = realWidth;
                Invalidate();
            }

        }

        void RecalculatePosition(MouseEventArgs e)
        {
            // The grab rectangle becomes a 9 by 24 box whose left edge is at the pointer's x.
            rect = new Rectangle(e.X, 0, 9, 24);
        }


        private void DrawBackground(PaintEventArgs e)
        {
            // external border 
            Rectangle rect = new Rectangle(0, 0, this.Width, this.Height - 1);
            Pen borderPen = new Pen(this.BorderColor);
            e.Graphics.DrawRectangle(borderPen, rect);

            rect = new Rectangle(0, 1, this.Width, this.Height - 3);
            Pen shadowPen = new Pen(this.ShadowColor);
            e.Graphics.DrawRectangle(shadowPen, rect);

            rect = new Rectangle(0, 2, this.Width, this.Height - 3);
            using (LinearGradientBrush brush = new LinearGradientBrush(rect, this.BackgroundColor1, this.BackgroundColor2, 90.0f))
            {
                e.Graphics.FillRectangle(brush, rect);
            }

            // The white strip is exactly the scale width plus one pixel, so the tick at 100
            // percent still falls inside it.
            rect = new Rectangle(_leftPadding, 4, _realWidth + 1, Height - 9);
            e.Graphics.FillRectangle(new SolidBrush(Color.White), rect);


            int px;
            int position = 0;
            // Positions run from 0 to 975 in steps of 25, in tenths of a percent. Multiples of 100
            // get a number, other multiples of 50 a bar, and the rest a dot. With 2 pixels per
            // percent, position 100 draws "10" at x 40 and position 250 draws a bar at x 70.
            while (position != 1000)
            {
                if (position > 1000)
                    return;

                px = position * _widthUnit / 10 + _leftPadding;

                if (IsMultiple(position, 100))
                {
                    DrawTexte((position / 10).ToString(), px, e);
                }
                else
                    if (IsMultiple(position, 50))
                    {
                        DrawTexte("|", px, e);
                    }
                    else
                        if (IsMultiple(position, 25))
                        {
                            DrawTexte(".", px, e);
                        }
                position += 25;
            }

        }

        private bool IsMultiple(int Number, int Multiple)
        {
            // Zero counts as no multiple, so nothing is drawn at the scale's origin.
            if (Number == 0)
                return false;

            int div = Number / Multiple;

            if (div * Multiple == Number)
                return true;
            else
                return false;
        }

        private void DrawTexte(string _value, int _position, PaintEventArgs e)
        {
            // The measured width centres the text on the tick's x; the top is fixed at 5 pixels.
            Size size = e.Graphics.MeasureString(_value, _font, 50).ToSize();
            e.Graphics.DrawString(_value, _font, new SolidBrush(Color.FromArgb(16, 37, 127)), _position - size.Width / 2, 5f);

        }
        #endregion private methods
    }

}
