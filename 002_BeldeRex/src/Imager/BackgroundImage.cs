using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.Runtime.InteropServices;

namespace BeldeRex.Imager
{
    public class BackgroundImage
    {
        /// <summary>
        /// The ANSI entry point receives the path marshalled as an ANSI string.
        /// </summary>
        [DllImport("user32", EntryPoint = "SystemParametersInfoA", CharSet = CharSet.Ansi, ExactSpelling = true, SetLastError = true)]
        private static extern int SystemParametersInfo(int uAction, int uParam, string lpvParam, int fuWinIni);
        private Image _image;
        private string _newFile; // The FileName of the bitmap
        /// <summary>
        /// The constructors overwrite this default with programFolder.
        /// </summary>
        private string _imageFolder = AppDomain.CurrentDomain.BaseDirectory;	// The imagemap for saving the background
        private const int SPIF_SENDWININICHANGE = 2;
        private const int SPIF_UPDATEINIFILE = 1;
        private const int SPI_SETDESKWALLPAPER = 20;
       
        public BackgroundImage(string programFolder, string newFile)
        {
            _imageFolder = programFolder;
            _newFile = newFile;
        }
        public BackgroundImage(string programFolder, string newFile, Image image) : this(programFolder,newFile)
        {
            // The image is cloned so the caller may dispose its own image.
            _image = (Image)image.Clone();                                             
        }
        /// <summary>
        /// The Background Image
        /// </summary>
        public Image Image{ get{return _image;} set{_image = (Image)value.Clone();}}
        /// <summary>
        /// The location of the background image.
        /// </summary>
        public string ImageFolder{ get{return _imageFolder;} set{_imageFolder = value;}}
        /// <summary>
        /// The filename of the background image.
        /// </summary>
        public string NewFile {get{return _newFile;} set{_newFile = value;}}
        /// <summary>
        /// Set the Background of Windows using a file.
        /// </summary>
        public int WindowsBackground(string file)
        {
            try{
                // The file is read into a copy, so it is not kept locked; the previous image is
                // released.
                if (_image != null) _image.Dispose();
                using (Image bron = Image.FromFile(file))
                    _image = new Bitmap(bron);
                return WindowsBackground();
            }catch(Exception ex){throw ex;}
        }
        /// <summary>
        /// Set the Background of Windows.
        /// </summary>
        public int WindowsBackground()
        {
            try
            {
                Application.DoEvents();
                // The folder and name are joined without a separator, so ImageFolder must end with
                // one, as in "C:\pics\" + "bg.bmp". The file is written as BMP whatever its
                // extension.
                _image.Save(this.ImageFolder + this.NewFile, ImageFormat.Bmp);
                // The flags store the wallpaper in the user profile and broadcast the change. A
                // nonzero result means success.
                return SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, this.ImageFolder + this.NewFile, (SPIF_UPDATEINIFILE | SPIF_SENDWININICHANGE));
            }
            catch(Exception ex){ throw ex; }
        }

        /// <summary>
        /// Clear the Windows Background
        /// </summary>
        public static int ClearBackground()
        {
            // An empty path removes the wallpaper.
            return SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, "", (SPIF_UPDATEINIFILE | SPIF_SENDWININICHANGE));
        }

        public static string CurrentBackground()
        {
            Settings.RegistryEditor RegKey = new BeldeRex.Settings.RegistryEditor(Settings.RegistryType.CurrentUser);
            try
            {
                // Reads the wallpaper path for the current user. Any failure yields "".
                return (string)RegKey.GetSetting("Control Panel\\Desktop", "Wallpaper", "");
            }
            catch { return ""; }
        }
    }
}
