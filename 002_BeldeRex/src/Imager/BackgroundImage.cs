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
        private Image p_afb;
        private string p_bo; // The FileName of the bitmap
        /// <summary>
        /// The constructors overwrite this default with programFolder.
        /// </summary>
        private string i_map = AppDomain.CurrentDomain.BaseDirectory;	// The imagemap for saving the background
        private const int SPIF_SENDWININICHANGE = 2;
        private const int SPIF_UPDATEINIFILE = 1;
        private const int SPI_SETDESKWALLPAPER = 20;
       
        public BackgroundImage(string programFolder, string newFile)
        {
            i_map = programFolder;
            p_bo = newFile;
        }
        public BackgroundImage(string programFolder, string newFile, Image image) : this(programFolder,newFile)
        {
            // The image is cloned so the caller may dispose its own image.
            p_afb = (Image)image.Clone();                                             
        }
        /// <summary>
        /// The Background Image
        /// </summary>
        public Image Image{ get{return p_afb;} set{p_afb = (Image)value.Clone();}}
        /// <summary>
        /// The location of the background image.
        /// </summary>
        public string ImageFolder{ get{return i_map;} set{i_map = value;}}
        /// <summary>
        /// The filename of the background image.
        /// </summary>
        public string NewFile {get{return p_bo;} set{p_bo = value;}}
        /// <summary>
        /// Set the Background of Windows using a file.
        /// </summary>
        public int WindowsBackground(string file)
        {
            try{
                // The file is read into a copy, so it is not kept locked; the previous image is
                // released.
                if (p_afb != null) p_afb.Dispose();
                using (Image bron = Image.FromFile(file))
                    p_afb = new Bitmap(bron);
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
                p_afb.Save(this.ImageFolder + this.NewFile, ImageFormat.Bmp);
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
