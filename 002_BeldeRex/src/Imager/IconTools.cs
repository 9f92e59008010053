using System;
using System.Runtime.InteropServices;
using System.Drawing;

namespace BeldeRex.Imager
{
    public class IconTools
    {
        /// <summary>
        /// The field order and fixed string sizes must match the native SHFILEINFO for
        /// SHGetFileInfo to fill it.
        /// </summary>
        [StructLayout(LayoutKind.Sequential)]
        public struct SHFILEINFO
        {
            public IntPtr hIcon;
            public IntPtr iIcon;

            [CLSCompliant(false)]
            public uint dwAttributes;

            [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
            public string szDisplayName;

            [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 80)]
            public string szTypeName;
        };
        private class Win32
        {
            public const uint SHGFI_ICON = 0x100;
            public const uint SHGFI_LARGEICON = 0x0; // 'Large icon
            public const uint SHGFI_SMALLICON = 0x1;

            [DllImport("shell32.dll")]
            public static extern IntPtr SHGetFileInfo(string pszPath, uint dwFileAttributes, ref SHFILEINFO psfi, uint cbSizeFileInfo, uint uFlags);

            [DllImport("user32.dll")]
            public static extern bool DestroyIcon(IntPtr hIcon);
        }

        /// <summary>
        /// The values equal the SHGFI size flags they select.
        /// </summary>
        public enum IconSize { SmallIcon = 0x1, LargeIcon = 0x0 }

        public static Icon GetDefaultIcon(string path, IconSize iconSize)
        {
            SHFILEINFO shinfo = new SHFILEINFO();
            if (iconSize == IconSize.SmallIcon)
            {
                // The structure size tells the shell how much it may write into shinfo.
                Win32.SHGetFileInfo(path, 0, ref shinfo, (uint)Marshal.SizeOf(shinfo), Win32.SHGFI_ICON | Win32.SHGFI_SMALLICON);
            }
            else
            {
                Win32.SHGetFileInfo(path, 0, ref shinfo, (uint)Marshal.SizeOf(shinfo), Win32.SHGFI_ICON | Win32.SHGFI_LARGEICON);
            }
            // The returned icon is a copy that owns its handle, so the shell's handle is destroyed.
            Icon icoon = (Icon)Icon.FromHandle(shinfo.hIcon).Clone();
            Win32.DestroyIcon(shinfo.hIcon);
            return icoon;
        }

        public static Icon ImageToIcon(Image sourceImage)
        {
            Icon t = null;
            Bitmap icon = new Bitmap(sourceImage);
            // GetHicon creates a separate icon handle, so the bitmap can be disposed right after.
            // The returned icon is a copy that owns its handle, so that handle is destroyed.
            IntPtr hIcon = icon.GetHicon();
            t = (Icon)System.Drawing.Icon.FromHandle(hIcon).Clone();
            Win32.DestroyIcon(hIcon);
            icon.Dispose();

            return t;
        }
    }
}
