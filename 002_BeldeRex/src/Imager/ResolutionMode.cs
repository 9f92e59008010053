using System.Drawing;

namespace BeldeRex.Imager
{
	/// <summary>
	/// No explicit values, so Screen is zero and the default.
	/// </summary>
	public enum ResolutionMode
	{
		/// <summary>
		/// Resolution based on the screen resolution
		/// </summary>
		Screen,
		/// <summary>
		/// Resolution based on the image size
		/// </summary>
		Image,
	}
}
