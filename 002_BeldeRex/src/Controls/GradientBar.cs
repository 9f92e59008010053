/*
 * Paints a bar filled with a two-colour linear gradient and a caption. The bar is laid out either
 * vertically, with text reading bottom to top, or horizontally, with text from the left. One
 * gradient-mode field drives both the gradient direction and where the text goes. Orientation
 * exposes that field, and docking to a side or to the top or bottom swaps the size and flips it.
 * Each appearance property, and any text or font change, repaints the bar at once.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace BeldeRex.Controls
{
    [ToolboxItem(true)]
    public class GradientBar : Control
    {
        public GradientBar()
        {
            Font = new Font("verdana", 10, FontStyle.Bold);
            // ResizeRedraw repaints the whole bar on resize, so the gradient stretches to the new
            // size. The next two styles paint everything in WM_PAINT through a buffer to avoid
            // flicker.
            SetStyle(ControlStyles.ResizeRedraw, true);
            SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            SetStyle(ControlStyles.OptimizedDoubleBuffer, true);
        }

        private bool _hideText = false;
        private Color _textColor = Color.White;
        private Color _barColor1 = Color.Green;
        private Color _barColor2 = Color.Yellow;
        /// <summary>
        /// Only Vertical and Horizontal are ever assigned to this field, and OnPaint draws just
        /// these two cases.
        /// </summary>
        private LinearGradientMode _gradientMode = LinearGradientMode.Vertical;

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);

            Graphics g = e.Graphics;
            // LinearGradientBrush rejects an empty rectangle, so a bar without width or height
            // paints nothing.
            if (ClientRectangle.Width == 0 || ClientRectangle.Height == 0)
                return;
            LinearGradientBrush backbrush = new LinearGradientBrush(ClientRectangle, _barColor1, _barColor2, _gradientMode);
            Rectangle barRect = new Rectangle(0, 0, ClientSize.Width, ClientSize.Height);

            if (_gradientMode == LinearGradientMode.Vertical)
            {
                g.FillRectangle(backbrush, barRect);
                // Width / 2 is integer division done before the conversion, so a 41-pixel-wide bar
                // gives 20 - 10 = 10. The origin sits 10 pixels above the bottom, and the
                // 270-degree rotation makes the text run upward from there.
                g.TranslateTransform(Convert.ToSingle(Width / 2 - 10), Height - 10);
                g.RotateTransform(270);
                SolidBrush fontbrush = new SolidBrush(_textColor);
                if (_hideText == false)
                    g.DrawString(Text, Font, fontbrush, 0, 0);
                fontbrush.Dispose();
            }
            else if (_gradientMode == LinearGradientMode.Horizontal)
            {
                g.FillRectangle(backbrush, barRect);
                // Text starts 5 pixels from the left, with its top 10 pixels above the middle; a
                // 30-pixel-high bar gives y = 15 - 10 = 5.
                g.TranslateTransform(5, Convert.ToSingle(Height / 2 - 10));
                SolidBrush fontbrush = new SolidBrush(_textColor);
                if (_hideText == false)
                    g.DrawString(Text, Font, fontbrush, 0, 0);
                fontbrush.Dispose();
            }
            backbrush.Dispose();
        }

        public override DockStyle Dock
        {
            get
            {
                return base.Dock;
            }
            set
            {
                // The current dock and size are read before any change, because setting Width
                // first would lose the old value needed for Height.
                DockStyle currentDockStyle = base.Dock;
                int savedWidth = Width;
                int savedHeight = Height;
                switch (value)
                {
                    case DockStyle.Left:
                    case DockStyle.Right:
                        // Moving from top or bottom to a side swaps width and height and turns the
                        // bar vertical: a 300x30 bar docked Top becomes 30x300 when docked Left.
                        // Coming from None or from another side, no swap happens.
                        if (currentDockStyle == DockStyle.Top || currentDockStyle == DockStyle.Bottom)
                        {
                            Width = savedHeight;
                            Height = savedWidth;
                            _gradientMode = LinearGradientMode.Vertical;
                        }
                        base.Dock = value;
                        break;
                    case DockStyle.Top:
                    case DockStyle.Bottom:
                        if (currentDockStyle == DockStyle.Left || currentDockStyle == DockStyle.Right)
                        {
                            Width = savedHeight;
                            Height = savedWidth;
                            _gradientMode = LinearGradientMode.Horizontal;
                        }
                        base.Dock = value;
                        break;
                    case DockStyle.None:
                        base.Dock = value;
                        break;
                    // Fill and any other value leave the dock as it was, though the bar still
                    // repaints.
                    case DockStyle.Fill:
                        break;
                    default:
                        break;
                }
                Refresh();
            }
        }


        [Description("The color of the text"), Category("Appearance"), DefaultValue(typeof(Color), "White")]
        public Color TextColor { get { return _textColor; } set { _textColor = value; Refresh(); } }

        [Category("Appearance"), DefaultValue(typeof(Color), "Green"), Description("The first color of the bar")]
        public Color BarColor1 { get { return _barColor1; } set { _barColor1 = value; Refresh(); } }

        [Description("The second color of the bar"), DefaultValue(typeof(Color), "Yellow"), Category("Appearance")]
        public Color BarColor2 { get { return _barColor2; } set { _barColor2 = value; Refresh(); } }

        [Description("The Orientation of the bar"), Category("Appearance"), DefaultValue(typeof(Orientation), "Vertical")]
        public Orientation Orientation
        {
            get
            { 
                // Any mode other than Horizontal reads as Vertical.
                switch (_gradientMode)
                {
                    case LinearGradientMode.Horizontal: return Orientation.Horizontal;
                    case LinearGradientMode.Vertical: return Orientation.Vertical;
                    default: return Orientation.Vertical;
                }
            }
            set
            {
                switch (value)
                {
                    case Orientation.Horizontal: _gradientMode = LinearGradientMode.Horizontal; break;
                    case Orientation.Vertical: _gradientMode = LinearGradientMode.Vertical; break;
                }
                Refresh();
            }
        }


        [Category("Appearance"), Description("Hide the text on the bar"), DefaultValue(false)]
        public bool HideText
        {
            get
            {
                return _hideText;
            }
            set
            {
                _hideText = value;
                Refresh();
            }
        }


        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            // The caption is drawn in OnPaint, so a new text needs a repaint.
            Refresh();
        }

        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);
            Refresh();
        }

    }
}
