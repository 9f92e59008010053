/*
 * Draws a flat, owner-painted button whose background color follows the mouse state that
 * SpecialButtonBase passes to OnButtonPaint. OnButtonPaint picks a brush, and DrawButton fills the
 * control and then calls DrawImage and DrawText. Each of those measures the text with GetTextSize
 * and centers its item; when image and text share the button, each is shifted by half of the
 * other's size. Most layout and appearance setters call Refresh, so a change repaints at once. The
 * caption can come from a Languages object: the button subscribes to its NewFile event and
 * re-reads its text by LanguageValue whenever a new file loads.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using BeldeRex.Events;
using BeldeRex.MLI;

namespace BeldeRex.Controls
{
	[Serializable()]
	public sealed class FlatButton : SpecialButtonBase
	{
		public FlatButton() : base()
		{
			
		}
		
		#region "     Properties     "
			
		#region "     Appearance     "
		
		[Category("Appearance"), DefaultValue(typeof(Color), "Black"), Description("The color of the border of the FlatButton.")]
		public Color BorderColor
		{
			get {
				return _borderColor;
			}
			set {
				_borderColor = value;
				Refresh();
			}
		}
		
		[Category("Appearance"), DefaultValue(typeof(Color), "Yellow"), Description("The color of the FlatButton when the mouse hovers it.")]
		public Color MouseHoverColor
		{
			get {
				return _mouseHoverColor;
			}
			// Unlike BorderColor, the three mouse colors do not call Refresh, so a new value shows
			// only on the next paint.
			set {
				_mouseHoverColor = value;
			}
		}
		
		[Category("Appearance"), DefaultValue(typeof(Color), "LightGreen"), Description("The color of the FlatButton when the default Mouse button presses it.")]
		public Color MouseDownColor
		{
			get {
				return _mouseDownColor;
			}
			set {
				_mouseDownColor = value;
			}
		}
		
		[Category("Appearance"), DefaultValue(typeof(Color), "Red"), Description("The color of the FlatButton when a non-default Mouse Button presses it.")]
		public Color OtherMouseDownColor
		{
			get {
				return _otherMouseDownColor;
			}
			set {
				_otherMouseDownColor = value;
			}
		}
		
		[Category("Appearance"), DefaultValue(true), Description("Indicates wheter if the Border is shown.")]
		public bool BorderVisible
		{
			get {
				return _borderVisible;
			}
			set {
				_borderVisible = value;
				Refresh();
			}
		}
		
		[Category("Appearance"), DefaultValue(typeof(Image), ""), Description("The Image that is shown on the control.")]
		public Image Image
		{
			get {
				return _image;
			}
			set {
				_image = value;
				Refresh();
			}
		}
		#endregion
		
		#region "     Layout     "
		
		[Category("Layout"), DefaultValue(typeof(DisplayMode), "Automatic"), Description("The DisplayMode of the FlatButton.")]
		public DisplayMode DisplayMode
		{
			get {
				return _displayMode;
			}
			set {
				// Once the control is created, a mode that would draw nothing falls back to
				// Automatic: TextOnly with empty Text, or ImageOnly with no Image. Before creation
				// the value is stored as given, whatever Text and Image hold at that moment.
				if (this.Created) {
					if (Text == "" & value == DisplayMode.TextOnly) {
						value = DisplayMode.Automatic;
					}
					if (Image == null & value == DisplayMode.ImageOnly) {
						value = DisplayMode.Automatic;
					}
				}
				
				_displayMode = value;
				Refresh();
			}
		}
		
		[Category("Layout"), DefaultValue(typeof(ImagePosition), "LeftFromText"), Description("The ImagePosition of the Image on the FlatButton")]
		public ImagePosition ImagePosition
		{
			get {
				return _imagePosition;
			}
			set {
				_imagePosition = value;
				Refresh();
			}
		}
		
		[Category("Layout"), DefaultValue(3), Description("The distance between the image and the border.")]
		public int ImageBorderPad
		{
			get {
				return _imageBorderPad;
			}
			set {
				// Values of 1 or less are ignored, so any stored pad is at least 2.
				if (value > 1) {
					_imageBorderPad = value;
					Refresh();
				}
			}
		}
		#endregion

		#region "     Language     "
		[Browsable(false), DefaultValue(null)]
		public Languages Language
		{
			get {
				return _language;
			}
			set {
				try {
					// A language set before stops updating this button.
					if (_language != null) {
						_language.NewFile -= new EventHandler<BeldeRex.Events.NewLanguageEventArgs>(_language_NewFile);
					}
					_language = value;
					// The caption is applied at once if a key is already set.
					_language.NewFile += new EventHandler<BeldeRex.Events.NewLanguageEventArgs>(_language_NewFile);
					if (_languageValue != null && _languageValue != "") {
						Text = _language.Value(_languageValue);
					}
				} catch {
				}
			}
		}			

		[Category("Data"), DefaultValue(""), Description("The value to be used in combination with a BeldeRex.MLI.Languages object.")]
		public string LanguageValue
		{
			get {
				return _languageValue;
			}
			set {
				_languageValue = value;
				
				if (_languageValue != null && _languageValue != "") {
					// In the designer the key is shown with a % prefix, the same form that
					// Languages.Value returns for a key it cannot find.
					if (this.DesignMode) {
						Text = "%" + _languageValue;
						return;
					} 
					
					// Without a Languages object the key is only stored; the Language setter
					// applies it later.
					if (this.Language != null) {
						Text = this.Language.Value(_languageValue);
					}
				}
			}
		}
		#endregion
		
		#endregion
		
		/// <summary>
		/// Paints in layers: the background fill, then the image, then the text, then the border,
		/// so text lies over the image where they overlap. The border rectangle is one pixel short
		/// of the size because DrawRectangle draws the right and bottom edges on the given bounds;
		/// for example, a 75 by 23 button gets a rectangle from 0,0 to 74,22.
		/// </summary>
		private void DrawButton(Graphics g, Brush b)
		{
			int w = this.Width;
			int h = this.Height;
			
			g.FillRectangle(b, new Rectangle(0, 0, w, h));
			
			if (_image != null & this.DisplayMode != DisplayMode.TextOnly) {
				DrawImage(g);
			}
			
			if (Text != "" & this.DisplayMode != DisplayMode.ImageOnly) {
				DrawText(g);
			}
			
			if (_borderVisible) {
				Pen p = new Pen(_borderColor);
				g.DrawRectangle(p, new Rectangle(0, 0, w - 1, h - 1));
				
				// Focus and default marks are drawn only when the control is enabled and the
				// border is on. The default button gets a second line just inside the bottom and
				// right edges, making those edges two pixels wide.
				if (this.Enabled) {
					if (this.Focused) {
						ControlPaint.DrawFocusRectangle(g, new Rectangle(1, 1, w - 3, h - 3));
					}
					if (this.IsDefault) {
						g.DrawLine(p, 0, h - 2, w - 2, h - 2);
						g.DrawLine(p, w - 2, 0, w - 2, h - 2);
					}
				}
				p.Dispose();
			}
		}
		
		/// <summary>
		/// Starts from the centered position: for example, width 100 and text 40 wide give x = 50 −
		/// 20 = 30. It then clamps x to at least 2. In Automatic or Both mode with an image, it
		/// moves the text by half the image size, away from where DrawImage places the image.
		/// Disabled text is drawn in SystemColors.Control.
		/// </summary>
		private void DrawText(Graphics g)
		{
			int w = this.Width;
			int h = this.Height;
			Color fColor = this.ForeColor;
			Font font = this.Font;
			string myText = this.Text;
			
			SizeF tSize = GetTextSize();
			
			int xTxt = Convert.ToInt32((w / 2) - (tSize.Width / 2));
			int yTxt = Convert.ToInt32((h / 2) - (tSize.Height / 2));
			
			if (xTxt < 2) {
				xTxt = 2;
			}
			
			if (!this.Enabled) {
				fColor = SystemColors.Control;
			}

			
			if (this.DisplayMode == DisplayMode.Automatic | this.DisplayMode == DisplayMode.Both) {
				if (Image != null) {
					int iW;
					(iW) = _image.Width;
					switch (_imagePosition) {
						case ImagePosition.AboveText:
							yTxt = Convert.ToInt32((h / 2) - (tSize.Height / 2) + (Image.Height / 2));
							break;
						case ImagePosition.LeftFromText:
							xTxt = xTxt + Convert.ToInt32((Image.Width / 2));
							break;
						case ImagePosition.BeneathText:
							yTxt = Convert.ToInt32(((h / 2) - (Image.Height / 2)) - (tSize.Height / 2));
							break;
						case ImagePosition.RightFromText:
							xTxt = xTxt - Convert.ToInt32((Image.Width / 2));
							break;
						// The image sits at the pad from the left edge, and the text moves right
						// only when its centered position would reach the image.
						case ImagePosition.LeftControlBorder:
							if (iW + _imageBorderPad > xTxt) {
								xTxt = iW + _imageBorderPad;
							}
							break;
						// The text moves left only if its right edge would pass the image's left
						// edge, which is at Width − image width − pad.
						case ImagePosition.RightControlBorder:
							int cW = this.Width - iW - _imageBorderPad;
							float tW = xTxt + tSize.Width;
							if (cW < tW) {
								xTxt = cW - (int)tSize.Width;
							}
							break;
					}
				}
			}
			
			TextRenderer.DrawText(g, myText, font, new Point(xTxt, yTxt), fColor, Color.Transparent, TextFormatFlags.HidePrefix);
		}
		
		/// <summary>
		/// Mirrors DrawText: the image is centered and then moved by half the text size. With width
		/// 100, text 40 wide and a 16-pixel image in LeftFromText, the image lands at 50 − 8 − 20 =
		/// 22 and ends at 38, exactly where DrawText starts the text (30 + 8). Placement changes
		/// only in Automatic or Both mode with non-empty Text.
		/// </summary>
		private void DrawImage(Graphics g)
		{
			int w = this.Width;
			int h = this.Height;
			
			int iHeight = _image.Height;
			int iWidth = _image.Width;
			
			int xImg = w / 2 - iWidth / 2;
			int yImg = h / 2 - iHeight / 2;
			
			SizeF tSize = GetTextSize();

			if (this.DisplayMode == DisplayMode.Automatic | this.DisplayMode == DisplayMode.Both) {
				if (Text != "") {
					switch (_imagePosition) {
						case ImagePosition.AboveText:
							yImg = Convert.ToInt32(h / 2 - iHeight / 2 - tSize.Height / 2);
							break;
						case ImagePosition.LeftFromText:
							xImg = xImg - Convert.ToInt32(tSize.Width / 2);
							break;
						case ImagePosition.BeneathText:
							yImg = Convert.ToInt32(h / 2 - Image.Height / 2 + tSize.Height / 2);
							break;
						case ImagePosition.RightFromText:
							xImg = xImg + Convert.ToInt32(tSize.Width / 2);
							break;
						case ImagePosition.LeftControlBorder:
							xImg = _imageBorderPad;
							break;
						case ImagePosition.RightControlBorder:
							xImg = w - iWidth - _imageBorderPad;
							break;
					}
				}
			}
			
			if (this.Enabled) {
				g.DrawImage(_image, xImg, yImg, _image.Width, _image.Height);
			} else {
				ControlPaint.DrawImageDisabled(g, _image, xImg, yImg, Color.Transparent);
			}
		}
		
		/// <summary>
		/// Maps each ButtonState to a background brush: the gray-text system brush when disabled, a
		/// transparent brush that fills nothing when normal, and the configured colors for hover
		/// and the two pressed states.
		/// </summary>
		protected override void OnButtonPaint(ButtonState state, PaintEventArgs e)
		{
			Brush b = Brushes.Transparent;
			// Only the brushes made here are disposed after drawing, not the shared ones.
			bool eigen = false;
			switch (state) {
				case ButtonState.Disabled:
					b = SystemBrushes.GrayText;
					break;
				case ButtonState.Normal:
					b = Brushes.Transparent;
					break;
				case ButtonState.MouseHover:
					b = new SolidBrush(_mouseHoverColor);
					eigen = true;
					break;
				case ButtonState.MouseDefaultDown:
					b = new SolidBrush(_mouseDownColor);
					eigen = true;
					break;
				case ButtonState.MouseOtherDown:
					b = new SolidBrush(_otherMouseDownColor);
					eigen = true;
					break;
			}
			
			DrawButton(e.Graphics, b);
			if (eigen) {
				b.Dispose();
			}
		}
		
		/// <summary>
		/// Raised by Languages after it loads a new file; re-reads the caption by LanguageValue so
		/// the button shows it in the new language.
		/// </summary>
		private void _language_NewFile(object sender, BeldeRex.Events.NewLanguageEventArgs e)
		{
			if (_languageValue != null && _languageValue != "") {
				Text = _language.Value(_languageValue);
			}
		}
		
		protected override void OnGotFocus(EventArgs e)
		{
			base.OnGotFocus(e);
			Refresh();
		}
		
		/// <summary>
		/// These defaults match the DefaultValue attributes on the properties, so the designer
		/// writes out only values that were changed.
		/// </summary>
		private bool _borderVisible = true;
		private Color _borderColor = Color.Black;
		private Color _mouseHoverColor = Color.Yellow;
		private Color _mouseDownColor = Color.LightGreen;
		private Color _otherMouseDownColor = Color.Red;

		private Image _image;
		private string _languageValue = "";
		
		private DisplayMode _displayMode;
		private ImagePosition _imagePosition;

		private int _imageBorderPad = 3;
		private Languages _language;
	}
}
