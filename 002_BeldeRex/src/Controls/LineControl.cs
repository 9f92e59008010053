/*
 * Draws a separator line, either horizontally with an optional caption at its left or vertically
 * without text. The caption can come from a BeldeRex.MLI Languages object. LanguageValue is the
 * key, and the handler on the object's NewFile event re-reads the caption each time it fires.
 * OnPaint picks the orientation, draws the caption, and hands a start point and length, or two end
 * points, to the matching DrawLine overload. That overload insets the line by WhiteSpace and
 * chooses an etched two-tone or a single-colour line.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using BeldeRex.MLI;
using BeldeRex.Events;
using System.Drawing;
using BeldeRex.Controls.Exceptions;

namespace BeldeRex.Controls
{
    /// <summary>
    /// BeldeRex LineControl draws a line on your Form.
    /// </summary>
    [Description("BeldeRex LineControl draws a line on your Form."), ToolboxItem(true)]
    [Serializable, DefaultProperty("Text")]
    public class LineControl : Control
    {
        public LineControl()
        {
            SetStyle(ControlStyles.ResizeRedraw, true);
            SetStyle(ControlStyles.OptimizedDoubleBuffer, true);
            SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            // Lets BackColor be transparent, so the parent shows around the line.
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
        }

        #region Declaration
        private Orientation _orientation;
        private XPStyle _windowsXPMode = XPStyle.Automatic;
        private int _whitespace = 5;
        private Languages _language;
        private string _languageValue = "";
        #endregion

        #region Properties

        [Category("Appearance"), DefaultValue(typeof(Orientation), "Horizontal")]
        public Orientation LineOrientation { get { return _orientation; } set { _orientation = value; Refresh(); } }

        [Category("Appearance"), DefaultValue(5), Description("The whitespace of the line")]
        public int WhiteSpace { get { return _whitespace; } set { _whitespace = value; Refresh(); } }

        [Category("Appearance"), DefaultValue(typeof(XPStyle), "Automatic"), Description("Use the XP Style on the line")]
        public XPStyle WindowsXPMode { get { return _windowsXPMode; } set { _windowsXPMode = value; Refresh(); } }

        [DefaultValue(null), Browsable(false)]
        public Languages Language
        {
            get
            {
                return _language;
            }
            set
            {
                try
                {
                    // A language set before stops updating this caption.
                    if (_language != null)
                        _language.NewFile -= new EventHandler<NewLanguageEventArgs>(_language_NewFile);
                    _language = value;
                    // The handler keeps the caption in step with new language files; setLanguage
                    // then applies the current key at once.
                    _language.NewFile += new EventHandler<NewLanguageEventArgs>(_language_NewFile);
                    setLanguage();
                }
                catch { }
            }
        }

        [Category("Data"), Description("The value to be used in combination with a BeldeRex.MLI.Languages object."), DefaultValue("")]
        public string LanguageValue
        {
            get
            {
                return _languageValue;
            }
            set
            {
                _languageValue = value;

                if (_languageValue != null && _languageValue != "")
                {
                    if (DesignMode)
                    {
                        // In the designer the key itself shows with a leading %; the key Title
                        // gives the caption %Title.
                        Text = "%" + _languageValue;

                    }
                    else 
                    {
                        // At run time nothing changes until a Languages object is set; the
                        // Language setter then applies the key.
                        if (Language != null)
                            setLanguage();
                    }
                }
            }
        }

        #endregion

        private void _language_NewFile(object sender, NewLanguageEventArgs e)
        {
            setLanguage();
        }

        private void setLanguage()
        {
            // A null or empty key leaves the caption as it is.
            if (_languageValue != null && _languageValue != "")
                Text = _language.Value(_languageValue);
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);

            // The line's start depends on the caption width, so a new text repaints both.
            Refresh();
        }

        private SizeF GetTextSize(Graphics g)
        {
            return g.MeasureString(Text, Font);
        }

        private void DrawLine(Graphics g, PointF startpoint, float length)
        {
            Pen linePen = new Pen(SystemColors.ControlDark, 1);
            Pen linePenWhite = new Pen(SystemColors.ControlLightLight,1);
            Pen XPLine = new Pen(SystemColors.ActiveBorder, 1);

            SizeF textSize = GetTextSize(g);
            // The line starts right after the caption, which OnPaint draws at x = WhiteSpace, and
            // ends WhiteSpace before the far end. With startpoint.X 0, WhiteSpace 5, caption width
            // 50 and length 200, it runs from 55 to 55 + 200 - 10 - 50 = 195.
            startpoint.X += WhiteSpace + textSize.Width;

            PointF endpoint = new PointF(startpoint.X + length - (WhiteSpace*2) - textSize.Width,startpoint.Y);
            // These points lie one pixel below the line and carry the light line that gives the
            // etched look.
            PointF _v = new PointF(startpoint.X, startpoint.Y + 1);
            PointF _v_r = new PointF(endpoint.X, endpoint.Y + 1);
 
            switch (_windowsXPMode)
            {
                case XPStyle.Never:
                    g.DrawLine(linePen, startpoint, endpoint);
                    g.DrawLine(linePenWhite, _v, _v_r);
                    break;
                case XPStyle.Always:
                    g.DrawLine(XPLine, startpoint, endpoint);
                    break;
                case XPStyle.Automatic:
                    // Automatic draws the single-colour line only when the application renders
                    // with visual styles, and the etched pair otherwise.
                    if (Application.RenderWithVisualStyles)
                    {
                        g.DrawLine(XPLine, startpoint, endpoint);
                    }
                    else
                    {
                        g.DrawLine(linePen, startpoint, endpoint);
                        g.DrawLine(linePenWhite, _v, _v_r);
                    }
                    break;
                // A value outside the three known styles throws.
                default: throw new IncorrectDisplayTypeException();
            }
            linePen.Dispose();
            linePenWhite.Dispose();
            XPLine.Dispose();
        }

        private void DrawLine(Graphics g, PointF beginPunt, PointF eindPunt)
        {
            Pen linePen = new Pen(SystemColors.ControlDark, 1);
            Pen linePenWhite = new Pen(SystemColors.ControlLightLight, 1);
            // With WhiteSpace 5 and a height of 100, the line runs from y = 5 to y = 100 - 10 =
            // 90.
            beginPunt.Y += WhiteSpace;
            eindPunt.Y -= (WhiteSpace * 2);

            // The light line runs one pixel to the right of the dark one.
            PointF _vwStart = new PointF(beginPunt.X + 1, beginPunt.Y);
            PointF _vwEind = new PointF(eindPunt.X + 1, eindPunt.Y);

            g.DrawLine(linePen, beginPunt, eindPunt);
            g.DrawLine(linePenWhite, _vwStart, _vwEind);
            linePen.Dispose();
            linePenWhite.Dispose();
        }
       
        protected override void OnPaint(PaintEventArgs pe) 
        {
            base.OnPaint(pe);
            Graphics drawsurface = pe.Graphics;

            if (LineOrientation == Orientation.Horizontal)
            {
                if (Text != "")
                {
                    SizeF textSize = GetTextSize(drawsurface);
                    // The caption is centred vertically, with Height / 2 in integer division:
                    // Height 21 and a text height of 13 give y = 10 - 6.5 = 3.5.
                    using (SolidBrush tekstBrush = new SolidBrush(ForeColor))
                        drawsurface.DrawString(Text, Font, tekstBrush, WhiteSpace, Height / 2 - textSize.Height / 2);
                }
                // The line sits one pixel below the middle and gets the full Width; DrawLine moves
                // its start past the caption.
                DrawLine(drawsurface, new PointF(0, Convert.ToSingle(Height / 2) + 1), Width);
            }
            else
            {
                // A vertical line runs down the horizontal middle, and no caption is drawn.
                DrawLine(drawsurface, new PointF(Convert.ToSingle(Width / 2), 0), new PointF(Convert.ToSingle(Width / 2), Height));
            }
        }

        protected override void OnForeColorChanged(EventArgs e)
        {
           base.OnForeColorChanged(e);
           // The caption brush uses ForeColor, so a new colour needs a repaint.
           Refresh();
        }

    }
}
