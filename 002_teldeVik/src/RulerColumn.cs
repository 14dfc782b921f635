/*
 * Models one column of a position ruler: its pixel width, and the rectangle where its grip mark is
 * drawn. The owning ruler lays columns out by calling AdjustColumn with a left offset and a pixel
 * width. During painting it calls DrawMark, which reads the mark rectangle that the last
 * AdjustColumn computed, so a column must be adjusted before it is drawn. New columns start with a
 * mark and sub mark enabled and a 9 by 24 mark.
 */
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace TeldeVik
{
    public class RulerColumn
    {
        public bool HaveMark
        {
            get { return _haveMark; }
            set { _haveMark = value; }
        }
        public bool HaveSubMark
        {
            get { return _haveSubMark; }
            set { _haveSubMark = value; }
        }
        public int Width
        {
            get { return _width; }
        }

        /// <summary>
        /// Centres a mark on the column's left edge by shifting it left by half the mark width;
        /// integer division gives 4 for width 9, so offset 100 puts the mark at x 96. A column
        /// without a mark starts exactly at the offset. The column area starts at the same shifted
        /// x.
        /// </summary>
        public void AdjustColumn(int _offsetX, int _colWidth)
        {
            _width = _colWidth;
            int px;
            if (_haveMark)
                px = _offsetX- _markWidth / 2;
            else
                px = _offsetX;
            _mark = new Rectangle(
                                    px,
                                    0,
                                    _markWidth,
                                    _markHeight);

            _columnArea = new Rectangle(
                                        px,
                                        0,
                                        _colWidth,
                                        _markHeight);
        }
        internal void SetOwner(ucPositionRuler owner)
        {
            _owner = owner;
        }
        public void DrawMark(PaintEventArgs e)
        {
            // The grip is a fixed 9 by 21 box starting 2 pixels down, filled with a vertical
            // gradient (angle 90), so its size does not follow _markWidth or _markHeight.
            Rectangle rect = new Rectangle(_mark.Left, 2, 9, 21);


            using (LinearGradientBrush brush = new LinearGradientBrush(rect, this.BackgroundColor1, this.BackgroundColor2, 90.0f))
            {
                e.Graphics.FillRectangle(brush, rect);
            }

            Pen gray;
            
            gray = new Pen(Color.FromArgb(91, 111, 187));
            e.Graphics.DrawLine(gray, _mark.Left + 2, 7, _mark.Left +2, 16);
            e.Graphics.DrawLine(gray, _mark.Left + 4, 7, _mark.Left +4, 16);
            e.Graphics.DrawLine(gray, _mark.Left + 6, 7, _mark.Left +6, 16);
        }
        private ucPositionRuler _owner;
        private bool _haveMark;
        private bool _haveSubMark;
        private Rectangle _mark;
        private Rectangle _subMark;
        private Rectangle _columnArea;
        private int _markWidth;
        private int _markHeight;
        private int _width;

        private Color BorderColor = Color.FromArgb(136, 176, 228);
        private Color ShadowColor = Color.FromArgb(238, 247, 255);
        private Color BackgroundColor1 = Color.FromArgb(152, 191, 235);
        private Color BackgroundColor2 = Color.FromArgb(184, 212, 242);

        public RulerColumn()
        {
            _haveMark = true;
            _haveSubMark = true;
            _markWidth = 9;
            _markHeight = 24;
        }
    }
}
