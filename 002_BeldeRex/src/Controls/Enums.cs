/*
 * Enumerations for visual style, display mode, orientation, image placement and button state;
 * MouseState has no access modifier, so it is internal to the assembly.
 */
using System.Windows.Forms;

//This file contains the needed enumerations for the services to operate

namespace BeldeRex.Controls
{
	public enum XPStyle
	{
		Never,
		Automatic,
		Always
	}
	public enum DisplayMode
	{
		Automatic,
		TextOnly,
		ImageOnly,
		Both
	}
	/// <summary>
	/// Inside this namespace, this Orientation takes precedence over the Windows Forms one brought
	/// in by the using directive.
	/// </summary>
	public enum Orientation
	{
		Horizontal,
		Vertical
	}
	public enum ButtonState
	{
		Disabled,
		Normal,
		MouseHover,
		MouseDefaultDown,
		MouseOtherDown
	}
	public enum ImagePosition
	{
		LeftFromText,
		RightFromText,
		AboveText,
		BeneathText,
		LeftControlBorder,
		RightControlBorder
	}
	enum MouseState
	{
		None,
		Hover,
		ClickLeft,
		ClickOther
	}
}
