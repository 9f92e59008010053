/*
 * Captures images into new Bitmaps that belong to the caller. The Rectangle overload copies pixels
 * straight from the screen's device context with GDI BitBlt. The Control overloads render the
 * control with DrawToBitmap and crop the result with CopyImage, using CalculateFormBorder to leave
 * out a form's border and title bar unless asked to keep them.
 */
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace BeldeRex.Imager
{
	public class Screenshot
	{
		[DllImport("gdi32.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
		private static extern int BitBlt(int hDestDC, int x, int y, int nWidth, int nHeight, int hSrcDC, int xSrc, int ySrc, int dwRop);

		[DllImport("user32.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
		private static extern int GetDC(int hwnd);

		[DllImport("user32.dll", ExactSpelling = true, SetLastError = true)]
		private static extern int ReleaseDC(int hwnd, int hdc);
		
		public static Bitmap TakeScreenshot(Rectangle Area)
		{
			Bitmap TempImage = new Bitmap(Area.Width, Area.Height);
			Graphics g = Graphics.FromImage(TempImage);
			IntPtr hdc = g.GetHdc();
			// Copies from the screen device context (GetDC(0)) at the area's top-left into the
			// bitmap at 0,0; the raster-op constant is passed through unchanged. The screen's
			// device context is released again after the copy.
			int schermDC = GetDC(0);
			BitBlt(hdc.ToInt32(), 0, 0, Area.Width, Area.Height, schermDC, Area.Left, Area.Top, 13369376);
			ReleaseDC(0, schermDC);
			g.ReleaseHdc(hdc);
			g.Dispose();
			return TempImage;
		}
		
		/// <summary>
		/// Renders the whole control and then crops it. For a form without its border, the crop
		/// starts at the side border width plus additionalOffset.X and the title bar height plus
		/// additionalOffset.Y, and takes the client size minus that offset. Otherwise the crop
		/// starts at additionalOffset and takes the control size minus it.
		/// </summary>
		public static Bitmap TakeScreenshot(Control ctl, Point additionalOffset, bool IncludeFormBorder)
		{
			Bitmap returnImg, tmpImg;
			
			Size defaultSize = new Size(ctl.Width, ctl.Height);
			tmpImg = new Bitmap(ctl.Width, ctl.Height);
			ctl.DrawToBitmap(tmpImg, new Rectangle(new Point(0, 0), defaultSize));
			
			if (ctl is Form && !IncludeFormBorder) {
				Form frm = (Form)ctl;
				Point offset = new Point(CalculateFormBorder(frm).Other + additionalOffset.X, CalculateFormBorder(frm).TitleBar + additionalOffset.Y);
								
				returnImg = CopyImage(tmpImg, offset, new Size(frm.ClientSize.Width - additionalOffset.X, frm.ClientSize.Height - additionalOffset.Y));
			} else {
				returnImg = CopyImage(tmpImg, additionalOffset, new Size(ctl.Width - additionalOffset.X, ctl.Height - additionalOffset.Y));
			}
			tmpImg.Dispose();
			
			return returnImg;
		}
		
		/// <summary>
		/// Copies the part of source at offset with the given size into the top-left corner of a
		/// new bitmap of that size.
		/// </summary>
		public static Bitmap CopyImage(Image source, Point offset, Size size)
		{
			Bitmap returnImg;
			returnImg = new Bitmap(size.Width, size.Height);
			Graphics g = System.Drawing.Graphics.FromImage(returnImg);
			g.DrawImage(source, 0, 0, new Rectangle(offset, size), GraphicsUnit.Pixel);
			g.Dispose();
			return returnImg;
		}
		
		public static Bitmap TakeScreenshot(Control ctl)
		{
			return TakeScreenshot(ctl, new Point(0, 0), false);
		}
		
		public static Bitmap TakeScreenshot(Control ctl, bool IncludeFormBorder)
		{
			 return TakeScreenshot(ctl, new Point(0, 0), IncludeFormBorder);
		}
		
		/// <summary>
		/// Splits the width difference into two equal side borders and counts the rest of the
		/// height difference as the title bar. An 816 by 639 form with an 800 by 600 client area
		/// gives Other = (816 − 800) / 2 = 8 and TitleBar = 639 − (600 + 8) = 31.
		/// </summary>
		public static FormBorderSize CalculateFormBorder(System.Windows.Forms.Form form)
		{
			FormBorderSize returnValue;
			returnValue.Other = (form.Width - form.ClientSize.Width) / 2;
			returnValue.TitleBar = form.Height - (form.ClientSize.Height + returnValue.Other);
			return returnValue;
		}
		
		public struct FormBorderSize
		{
			public int TitleBar;
			public int Other;
		}
	}	
}
