/*
 * Static helpers for copying images: one clones an image as a Bitmap, the other redraws a bitmap
 * into a new one with the requested pixel format.
 */
using System.Drawing;
using System.Drawing.Imaging;

namespace BeldeRex.Imager
{
    public sealed class ImageTools
    {
        private ImageTools()
        {
        }

        public static Bitmap ImageToBitmap(Image source)
        {
            return (Bitmap)source.Clone();
        }

        public static Bitmap ConvertBitmap(Bitmap original, PixelFormat pixelFormat)
        {
            Bitmap clone = new Bitmap(original.Width, original.Height, pixelFormat);
            // Copying the resolution keeps DrawImage at a point from rescaling the source, since
            // it draws at the image's physical size.
            clone.SetResolution(original.HorizontalResolution, original.VerticalResolution);

            Graphics g = Graphics.FromImage(clone);
            g.DrawImage(original, 0, 0);
            g.Dispose();
            return clone;
        }
    }
}
