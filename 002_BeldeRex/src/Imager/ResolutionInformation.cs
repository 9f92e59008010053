/*
 * Reports the primary screen's size and a stored image's size as "widthxheight" text, and checks
 * whether the two match. The image is kept as a clone, so the caller may dispose of its own copy.
 */
using System;
using System.Windows.Forms;
using System.Drawing;

namespace BeldeRex.Imager
{
    public class ResolutionInformation
    {
        private Image _img;

        public ResolutionInformation (Image img){
            _img = (Image)img.Clone();
        }

        public ResolutionInformation()
        {
        }

        private string ScreenResolution()
        {
            int vertical;
            int horizontal;
            string resolution;

            vertical = Screen.PrimaryScreen.Bounds.Height;
            horizontal = Screen.PrimaryScreen.Bounds.Width;
            // A 1920 by 1080 screen gives "1920x1080".
            resolution = Convert.ToString(horizontal) + "x" + Convert.ToString(vertical);
            return resolution;
        }

        private string ImageResolution()
        {
            if (_img != null)
            {
                int vertical = _img.Height;
                int horizontal = _img.Width;
                string resolution;

                resolution = Convert.ToString(horizontal) + "x" + Convert.ToString(vertical);
                return resolution;
            }

            // With no image set the result is an empty string.
            return "";
        }

        public Image Afbeelding
        {
            get
            {
                return _img;
            }
            set
            {
                _img = (Image)value.Clone();
            }
        }

        public string Resolution(ResolutionMode rm)
        {
            switch (rm) 
            {
                case ResolutionMode.Image: return ImageResolution();
                case ResolutionMode.Screen: return ScreenResolution();
                // Any other mode value gives an empty string.
                default: return "";
            }
        }

        public bool CompareResolution()
        {
            bool equal;
            try
            {
                // Only the primary screen is compared. The | operator evaluates both tests, and
                // with no image set the NullReferenceException is caught as a mismatch.
                if (!(Screen.PrimaryScreen.Bounds.Height == _img.Height) | !(Screen.PrimaryScreen.Bounds.Width == _img.Width))
                {
                    equal = false;
                }
                else
                {
                    equal = true;
                }
            }
            catch { equal = false; }
            return equal;
        }
    }
}
