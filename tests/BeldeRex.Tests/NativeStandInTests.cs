/*
 * Runs the library parts that call into Windows: default file icons, the BrowseBox file list,
 * writing a desktop background and taking a screenshot. One BrowseBox is driven through opening a
 * folder, selecting and activating a file, activating a subfolder, going up and opening a missing
 * folder, with its list items, Path and raised events checked after each step. A second box
 * without a filter then checks the unfiltered list.
 */
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using BeldeRex.Controls;
using BeldeRex.Imager;
using Xunit;

namespace BeldeRex.Tests
{
    /// <summary>The jobs that reach the Windows DLLs, here their stand-ins in stubs/native.</summary>
    public class NativeStandInTests
    {
        [Fact]
        public void DefaultIconHasTheAskedSize()
        {
            // Only the returned icon size is checked: 16 pixels for small and 32 for large.
            Assert.Equal(new Size(16, 16), IconTools.GetDefaultIcon("/etc/hostname", IconTools.IconSize.SmallIcon).Size);
            Assert.Equal(new Size(32, 32), IconTools.GetDefaultIcon("/etc/hostname", IconTools.IconSize.LargeIcon).Size);
        }

        [Fact]
        public void BrowseBoxListsFoldersAndFilteredFiles()
        {
            using (var dir = new TestFolder())
            {
                dir.Make(@"music/sub/deep.mp3");
                dir.Make(@"music/a.mp3");
                dir.Make(@"music/b.wav");
                dir.Make(@"music/c.txt");
                string root = dir.Path + @"\music\";
                var box = new BrowseBox { Filter = new[] { "*.mp3", "*.wav" }, SmallFolderIcon = new Bitmap(16, 16) };
                var paths = new List<string>();
                var errors = new List<string>();
                string selected = null, activated = null;
                box.PathChanged += p => paths.Add(p);
                box.ItemSelected += p => selected = p;
                box.FileActivated += p => activated = p;
                box.ErrorMessage += m => errors.Add(m);
                // The list is taken to be the box's first child control.
                var lv = (System.Windows.Forms.ListView)box.Controls[0];
                using (var frm = new Form())
                {
                    frm.Controls.Add(box);
                    frm.Show();

                    // Expected list: the parent entry first, then folders, then files matching the
                    // filter, so c.txt is left out.
                    box.OpenFolder(root);
                    Assert.Equal(root, box.Path);
                    Assert.Equal(new[] { "..", "sub", "a.mp3", "b.wav" }, Texts(lv));
                    Assert.Equal(root, paths[paths.Count - 1]);

                    lv.Items[2].Selected = true;
                    Assert.Equal(root + "a.mp3", selected);
                    box.ActivateSelected();
                    Assert.Equal(root + "a.mp3", activated);

                    // Item 1 is the sub folder, so activating it opens that folder and the new
                    // Path ends in a backslash.
                    lv.Items[1].Selected = true;
                    box.ActivateSelected();
                    Assert.Equal(root + @"sub\", box.Path);
                    Assert.Equal(new[] { "..", "deep.mp3" }, Texts(lv));

                    box.Up();
                    Assert.Equal(root, box.Path);

                    // A folder that does not exist is expected to be reported once through
                    // ErrorMessage.
                    box.OpenFolder(dir.Path + @"\missing\");
                    Assert.Single(errors);

                    // Without a filter of its own the box lists every file.
                    var plain = new BrowseBox { SmallFolderIcon = new Bitmap(16, 16) };
                    frm.Controls.Add(plain);
                    plain.OpenFolder(root);
                    Assert.Equal(root, plain.Path);
                    var all = Texts((System.Windows.Forms.ListView)plain.Controls[0]);
                    // Five entries: .., sub, a.mp3, b.wav and c.txt.
                    Assert.Equal(5, all.Length);
                    Assert.Contains("c.txt", all);
                }
            }
        }

        static string[] Texts(System.Windows.Forms.ListView lv)
        {
            var t = new string[lv.Items.Count];
            for (int i = 0; i < t.Length; i++) t[i] = lv.Items[i].Text;
            return t;
        }

        [Fact]
        public void WindowsBackgroundWritesABitmap()
        {
            using (var dir = new TestFolder())
            {
                // The folder is passed with a trailing slash and the file name separately; the
                // bitmap is expected at their join.
                var bg = new BackgroundImage(dir.Path + "/", "wall.bmp", new Bitmap(5, 4));
                Assert.NotEqual(0, bg.WindowsBackground());
                // The bitmap is disposed inside the using block so the file is closed before
                // TestFolder deletes the folder.
                using (var back = new Bitmap(Path.Combine(dir.Path, "wall.bmp")))
                {
                    Assert.Equal(new Size(5, 4), back.Size);
                    Assert.Equal(System.Drawing.Imaging.ImageFormat.Bmp, back.RawFormat);
                }
            }
        }

        [Fact]
        public void ScreenshotOfAnAreaHasItsSize()
        {
            // Only the width and height of the rectangle set the size; its 10,20 offset does not.
            Assert.Equal(new Size(40, 30), Screenshot.TakeScreenshot(new Rectangle(10, 20, 40, 30)).Size);
        }
    }
}
