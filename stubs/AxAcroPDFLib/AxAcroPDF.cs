// Stands in for Adobe's PDF reader ActiveX control (AxAcroPDFLib.AxAcroPDF). It renders no PDF: it keeps
// the loaded file, the current page and the zoom, and draws them as text. Pages are counted by scanning
// the file for page objects ("/Type /Page").
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace AxAcroPDFLib
{
    public class AxAcroPDF : Control, ISupportInitialize
    {
        private string _src = string.Empty;
        private int _pageCount;
        private int _page = 1;
        private float _zoom = 100f;

        public AxAcroPDF()
        {
            BackColor = Color.White;
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
        }

        // The control's saved state; accepted and kept, never read.
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxHost.State OcxState { get; set; }

        public void BeginInit() { }
        public void EndInit() { }

        public bool LoadFile(string fileName)
        {
            _src = fileName ?? string.Empty;
            _page = 1;
            _pageCount = 0;
            if (!File.Exists(_src))
            {
                Invalidate();
                return false;
            }
            // Latin-1 keeps every byte as one character, so the PDF keywords can be matched as text.
            string text = Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(_src));
            _pageCount = Regex.Matches(text, @"/Type\s*/Page(?![A-Za-z])").Count;
            Invalidate();
            return true;
        }

        public void setShowToolbar(bool On) { }
        public void setPageMode(string pageMode) { }
        public void setLayoutMode(string layoutMode) { }
        public void setView(string viewMode) { }
        public void setShowScrollbars(bool On) { }

        public void setCurrentPage(int n)
        {
            GoTo(n);
        }

        public void setZoom(float percent)
        {
            _zoom = percent;
            Invalidate();
        }

        public void gotoFirstPage() { GoTo(1); }
        public void gotoPreviousPage() { GoTo(_page - 1); }
        public void gotoNextPage() { GoTo(_page + 1); }
        public void gotoLastPage() { GoTo(_pageCount > 0 ? _pageCount : _page); }

        // Pages stay within 1 and the page count (when the file had countable pages).
        private void GoTo(int n)
        {
            if (_pageCount > 0 && n > _pageCount) n = _pageCount;
            if (n < 1) n = 1;
            _page = n;
            Invalidate();
        }

        // Shows the print dialog; the printed page carries the same description as the control.
        public void printWithDialog()
        {
            using (PrintDocument doc = new PrintDocument())
            using (PrintDialog dlg = new PrintDialog())
            {
                doc.DocumentName = Path.GetFileName(_src);
                doc.PrintPage += (s, e) => e.Graphics.DrawString(Describe(), Font, Brushes.Black, e.MarginBounds);
                dlg.Document = doc;
                if (dlg.ShowDialog(this) == DialogResult.OK)
                    doc.Print();
            }
        }

        private string Describe()
        {
            string pages = _pageCount > 0 ? _pageCount.ToString() : "?";
            return "PDF: " + _src + Environment.NewLine +
                   "Page " + _page + " / " + pages + Environment.NewLine +
                   "Zoom " + _zoom + " %";
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Rectangle r = ClientRectangle;
            r.Inflate(-10, -10);
            TextRenderer.DrawText(e.Graphics, Describe(), Font, r, Color.Black,
                TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.WordBreak);
        }
    }
}
