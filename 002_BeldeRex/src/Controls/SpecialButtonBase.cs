/*
 * Base for owner-drawn buttons that keeps the mouse in a private state, turns it into a
 * ButtonState in the sealed OnPaint, and hands painting to the subclass through the abstract
 * OnButtonPaint. Mouse enter, leave, down and up, and focus changes, update that state and call
 * Refresh. The class raises its own Click and OtherClick events. Click comes through PerformClick,
 * on a primary-button release inside the control or a Space key release. OtherClick comes on a
 * release of another button when OtherMouseButton is on. As an IButtonControl it can serve as a
 * form's accept or cancel button.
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
	public abstract class SpecialButtonBase : Control, IButtonControl
	{
		public event EventHandler OtherClick;
		public event EventHandler Click;
		
		public SpecialButtonBase()
		{
			// Control's built-in click handling is turned off; clicks are worked out in OnMouseUp
			// instead.
			base.SetStyle(ControlStyles.StandardClick, false);
			base.SetStyle(ControlStyles.ResizeRedraw, true);
			base.SetStyle(ControlStyles.SupportsTransparentBackColor, true);
			base.SetStyle(ControlStyles.OptimizedDoubleBuffer, true);
			base.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
		}
		
		protected bool IsDefault
		{
			get {
				return _isDefault;
			}
		}
		
		[Category("Behavior"), DefaultValue(false), Description("Indicates wheter if the control should respond to non default mouse buttons")]
		public bool OtherMouseButton
		{
			get {
				return _otherMouseButton;
			}
			set {
				_otherMouseButton = value;
			}
		}
		
		protected virtual void FocusChanged(bool f)
		{
			Refresh();
		}
		
		/// <summary>
		/// Sealed so that subclasses draw only in OnButtonPaint. A disabled control is painted as
		/// Disabled whatever the mouse state.
		/// </summary>
		protected sealed override void OnPaint(PaintEventArgs e)
		{
			ButtonState s = ButtonState.Normal;
			if (!this.Enabled) {
				s = ButtonState.Disabled;
			} else {
				switch (_mouse) {
					case (MouseState.None):
						s = ButtonState.Normal;
						break;
					case (MouseState.Hover):
						s = ButtonState.MouseHover;
						break;
					case (MouseState.ClickLeft):
						s = ButtonState.MouseDefaultDown;
						break;
					case (MouseState.ClickOther):
						s = ButtonState.MouseOtherDown;
						break;
				}
			}
			
			// Runs before base.OnPaint, so Paint event handlers draw on top of the button.
			this.OnButtonPaint(s, e);
			
			base.OnPaint(e);
		}

		[Description("The Dialog-result created by pressing the FlatButton on a modal form."), DefaultValue(typeof(DialogResult), "none"), Category("Behavior")]
		public DialogResult DialogResult
		{
			get {
				return _dialogResult;
			}
			set {
				_dialogResult = value;
			}
		}
		
		/// <summary>
		/// Called through IButtonControl when the form makes this its default button; FlatButton
		/// reads the stored flag to draw its extra border lines.
		/// </summary>
		public void NotifyDefault(bool value)
		{
			_isDefault = value;
			Refresh();
		}
		
		/// <summary>
		/// Does nothing when disabled. After the Click handlers run, a modal top-level form gets
		/// this button's DialogResult, which in Windows Forms closes the dialog unless the value is
		/// None.
		/// </summary>
		public void PerformClick()
		{
			if (Enabled) {
				OnClick();
				
				if (this.TopLevelControl is Form) {
					Form frm = (Form)this.TopLevelControl;
                    if (frm.Modal) {
                        frm.DialogResult = DialogResult;
                    }
				}
			}
		}
		
		protected abstract void OnButtonPaint(ButtonState state, PaintEventArgs e);
		
		protected override void OnGotFocus(EventArgs e)
		{
			FocusChanged(true);
			base.OnGotFocus(e);
		}
		
		protected override void OnLostFocus(EventArgs e)
		{
			base.OnLostFocus(e);
			FocusChanged(false);
		}
		
		protected override void OnKeyUp(KeyEventArgs e)
		{
			base.OnKeyUp(e);
			
			if (e.KeyCode == Keys.Space) {
				PerformClick();
			}
		}
		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			
			// With swapped buttons the right button is primary, so a right press counts as
			// ClickLeft. Other buttons become ClickOther only when OtherMouseButton is set, and
			// otherwise just Hover.
			bool swapped = SystemInformation.MouseButtonsSwapped;
			
			if (e.Button == MouseButtons.Left && swapped == false) {
				_mouse = MouseState.ClickLeft;
			} else if (e.Button == MouseButtons.Right && swapped == true) {
				_mouse = MouseState.ClickLeft;
			} else if (_otherMouseButton) {
				_mouse = MouseState.ClickOther;
			} else {
				_mouse = MouseState.Hover;
			}
			
			Refresh();
		}
		
		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			
			Point mouseLocation = e.Location;
			
			// A release outside the control cancels the press without a click. The bounds test is
			// inclusive, so an X equal to Width still counts as inside.
			if (mouseLocation.X < 0 | mouseLocation.X > Width | mouseLocation.Y < 0 | mouseLocation.Y > Height) {
				_mouse = MouseState.None;
			} else if (_mouse == MouseState.ClickLeft) {
				_mouse = MouseState.Hover;
				PerformClick();
			} else if (_mouse == MouseState.ClickOther) {
				_mouse = MouseState.Hover;
				OnOtherClick();
			}
			
			Refresh();
		}
		
		protected virtual void OnClick()
		{
			if (Click != null) {
				Click(this, EventArgs.Empty);
			}
		}
		
		protected virtual void OnOtherClick()
		{
			if (OtherClick != null) {
				OtherClick(this, EventArgs.Empty);
			}
		}
		
		protected override void OnMouseEnter(EventArgs e)
		{
			base.OnMouseEnter(e);
			_mouse = MouseState.Hover;
			Refresh();
		}
		
		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			_mouse = MouseState.None;
			Refresh();
		}
		
		protected override void OnTextChanged(EventArgs e)
		{
			base.OnTextChanged(e);
			Refresh();
		}
		
		/// <summary>
		/// Measures the current Text in the current Font with TextRenderer; FlatButton uses the
		/// result to center its text and image.
		/// </summary>
		protected SizeF GetTextSize()
		{
			Font font = this.Font;
			string myText = this.Text;
			
			return TextRenderer.MeasureText(myText, font);
		}
		
		private MouseState _mouse;
        private bool _otherMouseButton;
		private DialogResult _dialogResult;
		private bool _isDefault;
	}
}
