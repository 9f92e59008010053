/*
 * Covers BeldeRex.Imager: copying and pixel-format conversion in ImageTools, the size text of
 * ResolutionInformation for an image and for the screen, cropping and capture of forms and
 * controls with Screenshot, and IconTools. Pixels are compared through ToArgb because Color
 * equality also compares names, so Color.Red never equals a colour read back from a bitmap.
 */
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using BeldeRex.Imager;
using Xunit;

namespace BeldeRex.Tests
{
    public class ImagerTests
    {
        [Fact]
        public void ImageToolsCopyAndConvert()
        {
            var src = new Bitmap(4, 3);
            src.SetResolution(96, 96);
            src.SetPixel(1, 1, Color.Red);
            var copy = ImageTools.ImageToBitmap(src);
            Assert.NotSame(src, copy);
            Assert.Equal(Color.Red.ToArgb(), copy.GetPixel(1, 1).ToArgb());
            var conv = ImageTools.ConvertBitmap(src, PixelFormat.Format24bppRgb);
            Assert.Equal(PixelFormat.Format24bppRgb, conv.PixelFormat);
            Assert.Equal(Color.Red.ToArgb(), conv.GetPixel(1, 1).ToArgb());
        }

        [Fact]
        public void ResolutionOfImageAndScreen()
        {
            var screen = Screen.PrimaryScreen.Bounds;
            // An image the size of the primary screen makes both modes give the same "WxH" text,
            // so CompareResolution is true until a 3x2 image replaces it.
            var ri = new ResolutionInformation(new Bitmap(screen.Width, screen.Height));
            Assert.Equal(screen.Width + "x" + screen.Height, ri.Resolution(ResolutionMode.Screen));
            Assert.Equal(ri.Resolution(ResolutionMode.Screen), ri.Resolution(ResolutionMode.Image));
            Assert.True(ri.CompareResolution());
            ri.Afbeelding = new Bitmap(3, 2);
            Assert.Equal("3x2", ri.Resolution(ResolutionMode.Image));
            Assert.False(ri.CompareResolution());
            Assert.False(new ResolutionInformation().CompareResolution());
            // Without an image, the comparison is false and the image text is empty.
            Assert.Equal("", new ResolutionInformation().Resolution(ResolutionMode.Image));
        }

        [Fact]
        public void CopyImageTakesTheArea()
        {
            var src = new Bitmap(10, 10);
            src.SetPixel(5, 6, Color.Blue);
            var part = Screenshot.CopyImage(src, new Point(4, 4), new Size(3, 3));
            Assert.Equal(new Size(3, 3), part.Size);
            // The crop starts at (4,4), so the blue pixel at (5,6) lands at (1,2) in the 3x3
            // result.
            Assert.Equal(Color.Blue.ToArgb(), part.GetPixel(1, 2).ToArgb());
        }

        [Fact]
        public void ScreenshotOfFormKeepsTheClientArea()
        {
            using (var frm = new Form { Width = 300, Height = 200 })
            {
                frm.Show();
                var border = Screenshot.CalculateFormBorder(frm);
                Assert.Equal((frm.Width - frm.ClientSize.Width) / 2, border.Other);
                // Other is half of the width lost to the frame, for example 8 for a width of 300
                // with a 284 client width; TitleBar is what remains of the lost height after one
                // Other.
                Assert.Equal(frm.Height - frm.ClientSize.Height - border.Other, border.TitleBar);
                Assert.Equal(frm.ClientSize, Screenshot.TakeScreenshot(frm).Size);
                Assert.Equal(frm.Size, Screenshot.TakeScreenshot(frm, true).Size);
                var panel = new Panel { Width = 40, Height = 30, BackColor = Color.Lime };
                frm.Controls.Add(panel);
                var shot = Screenshot.TakeScreenshot(panel, new Point(10, 5), false);
                // From (10,5), a 40x30 panel gives 30x25: the part to the right of and below the
                // point, starting with the panel colour.
                Assert.Equal(new Size(30, 25), shot.Size);
                Assert.Equal(Color.Lime.ToArgb(), shot.GetPixel(0, 0).ToArgb());
            }
        }

        [Fact]
        public void ImageToIconKeepsTheSize()
        {
            var icon = IconTools.ImageToIcon(new Bitmap(16, 16));
            Assert.Equal(new Size(16, 16), icon.Size);
        }
    }
}
