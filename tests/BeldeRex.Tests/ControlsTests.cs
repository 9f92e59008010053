/*
 * Exercises the BeldeRex.Controls widgets through their public members: captions on FlatButton and
 * LineControl that follow a language switch, a Combobox history kept in a file, moving and locking
 * tabs in the TabControl, docking of the GradientBar, and a shown ListView. The Language helper
 * writes two .msel files into a TestFolder and loads language A, so each caption test can switch
 * to B and check that the text follows. The tests that show forms or use the clipboard need a
 * desktop session.
 */
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using BeldeRex.Controls;
using BeldeRex.MLI;
using Xunit;

namespace BeldeRex.Tests
{
    public class ControlsTests
    {
        static Languages Language(TestFolder dir)
        {
            // Each line is key;text, so the key ok reads Okay in A and Goed in B.
            dir.Make("Languages/A.msel", "ok;Okay\nline;Line A\n");
            dir.Make("Languages/B.msel", "ok;Goed\nline;Lijn B\n");
            var tl = new Languages(dir.Path);
            tl.FromLanguageName("A");
            return tl;
        }

        [Fact]
        public void FlatButtonClicksAndFollowsLanguage()
        {
            using (var dir = new TestFolder())
            using (var frm = new Form())
            {
                var tl = Language(dir);
                var btn = new FlatButton { LanguageValue = "ok", DialogResult = DialogResult.Yes };
                // Here Language is set after LanguageValue, while the LineControl test sets them
                // the other way round, so both orders are expected to fill the text.
                btn.Language = tl;
                Assert.Equal("Okay", btn.Text);
                tl.FromLanguageName("B");
                Assert.Equal("Goed", btn.Text);

                int clicks = 0;
                btn.Click += (s, e) => clicks++;
                btn.PerformClick();
                Assert.Equal(1, clicks);
                btn.Enabled = false;
                // A disabled button is expected to raise no Click, so the count stays at 1.
                btn.PerformClick();
                Assert.Equal(1, clicks);
                btn.Enabled = true;

                frm.Controls.Add(btn);
                // Once the dialog is shown, the click is expected to set the form's DialogResult
                // from the button's Yes, which ends ShowDialog and brings the count to 2.
                frm.Shown += (s, e) => btn.PerformClick();
                Assert.Equal(DialogResult.Yes, frm.ShowDialog());
                Assert.Equal(2, clicks);
            }
        }

        [Fact]
        public void LineControlFollowsLanguage()
        {
            using (var dir = new TestFolder())
            {
                var tl = Language(dir);
                var line = new LineControl();
                line.Language = tl;
                line.LanguageValue = "line";
                Assert.Equal("Line A", line.Text);
                tl.FromLanguageName("B");
                Assert.Equal("Lijn B", line.Text);
            }
        }

        [Fact]
        public void ComboboxKeepsItsHistoryInAFile()
        {
            using (var dir = new TestFolder())
            {
                string file = Path.Combine(dir.Path, "history.txt");
                var cb = new Combobox();
                cb.File = file;
                // Setting File alone is expected to create the file.
                Assert.True(File.Exists(file));
                cb.Text = "http://a";
                Assert.Equal(0, cb.AddCurrent());
                cb.Text = "HTTP://A";
                Assert.Equal(-1, cb.AddCurrent());
                Assert.True(cb.Check("http://a"));
                cb.Text = "http://b";
                cb.SaveFile();
                Assert.Equal(new[] { "http://a", "http://b" }, File.ReadAllLines(file));

                var back = new Combobox { File = file };
                Assert.Equal(2, back.Items.Count);
                Assert.Equal(-1, back.SelectedIndex);

                // An image on the clipboard pastes nothing.
                back.Text = "keep";
                Clipboard.SetImage(new Bitmap(2, 2));
                back.Paste();
                Assert.Equal("keep", back.Text);
            }
        }

        [Fact]
        public void TabControlMovesAndLocksTabs()
        {
            var tc = new BeldeRex.Controls.TabControl();
            int count = -1;
            tc.TabAmountChanged += (s, e) => count = e.NewCount;
            var pages = new[] { new TabPage("1"), new TabPage("2"), new TabPage("3"), new TabPage("4") };
            tc.TabPages.AddRange(pages);
            Assert.Equal(4, count);

            int oldI = -1, newI = -1;
            tc.TabMoved += (s, e) => { oldI = e.OldIndex; newI = e.NewIndex; };
            tc.moveTabs(pages[1], pages[3]);
            Assert.Equal(1, oldI);
            Assert.Equal(3, newI);
            // Moving page 1 onto page 3 shifts pages 2 and 3 left, giving the order 0, 2, 3, 1.
            Assert.Equal(new[] { pages[0], pages[2], pages[3], pages[1] }, new[] { tc.TabPages[0], tc.TabPages[1], tc.TabPages[2], tc.TabPages[3] });

            tc.LockTab(pages[0]);
            tc.LockTab(pages[0]);
            tc.LockTab(pages[2]);
            tc.LockTab(pages[3]);
            Assert.True(tc.IsTabLocked(pages[0]));
            Assert.False(tc.IsTabLocked(pages[1]));
            // Page 0 is locked twice but counts once: three locked tabs.
            Assert.Equal(3, tc.GetLockedTabs().Count);
            Assert.False(tc.AreAllTabsLocked(false));
            tc.SelectedTab = pages[1];
            // With page 1 selected and every other page locked, the true argument is expected to
            // leave the selected tab out of the check.
            Assert.True(tc.AreAllTabsLocked(true));
            tc.LockSelectedTab = true;
            tc.LockSelectedTab = true;
            Assert.True(tc.IsTabLocked(pages[1]));
            tc.LockSelectedTab = false;

            tc.TabPages.Remove(pages[0]);
            // Setting LockSelectedTab twice and then false leaves three locked tabs; removing page
            // 0 drops it from the lock list, leaving 2.
            Assert.Equal(2, tc.GetLockedTabs().Count);
        }

        [Fact]
        public void GradientBarDockSwapsSizeAndOrientation()
        {
            var bar = new GradientBar { Width = 200, Height = 30 };
            bar.Dock = DockStyle.Top;
            bar.Orientation = BeldeRex.Controls.Orientation.Horizontal;
            bar.Dock = DockStyle.Left;
            // Docking left swaps the 200x30 size to 30x200 and turns the bar vertical.
            Assert.Equal(new Size(30, 200), bar.Size);
            Assert.Equal(BeldeRex.Controls.Orientation.Vertical, bar.Orientation);
            bar.Dock = DockStyle.Fill;
            // Fill is not taken; the bar stays docked left.
            Assert.Equal(DockStyle.Left, bar.Dock);
            bar.Dock = DockStyle.Bottom;
            Assert.Equal(new Size(200, 30), bar.Size);
            Assert.Equal(BeldeRex.Controls.Orientation.Horizontal, bar.Orientation);

            // A bar without width paints nothing instead of failing.
            var empty = new PaintedBar { Width = 0, Height = 30 };
            using (var bmp = new Bitmap(10, 30))
            using (var g = Graphics.FromImage(bmp))
                empty.Paint(g);
        }

        class PaintedBar : GradientBar
        {
            /// <summary>
            /// Exposes the protected OnPaint so that the test can paint with its own Graphics.
            /// </summary>
            public void Paint(Graphics g) { OnPaint(new PaintEventArgs(g, ClientRectangle)); }
        }

        [Fact]
        public void ListViewShowsItsItems()
        {
            using (var frm = new Form())
            {
                var lv = new BeldeRex.Controls.ListView { View = View.Details, Dock = DockStyle.Fill };
                lv.Columns.Add("Titel");
                lv.Items.Add("een");
                frm.Controls.Add(lv);
                frm.Show();
                Application.DoEvents();
                Assert.Equal("een", lv.Items[0].Text);
                // DoEvents lets the shown form process its pending messages before the screenshot
                // is taken.
                Assert.NotNull(BeldeRex.Imager.Screenshot.TakeScreenshot(lv));
            }
        }
    }
}
