// Example for BeldeRex.Controls: one window that hosts each control once (FlatButton, LineControl,
// GradientBar, TabControl, BrowseBox, Combobox, ListView), with its captions from the Languages
// file Languages/English.msel beside the program. Start it with a folder for the BrowseBox:
//   MONO_IOMAP=all mono ControlsWindow.exe /some/folder
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using BeldeRex.Controls;
using BeldeRex.MLI;

/// <summary>
/// Runs the window on the folder given as the first argument, or on the current directory when none
/// is given.
/// </summary>
static class Program
{
    [STAThread]
    static void Main(string[] args)
    {
        Application.Run(new ControlsWindow(args.Length > 0 ? args[0] : Environment.CurrentDirectory));
    }
}

class ControlsWindow : Form
{
    /// <summary>
    /// The one Languages object for the window: the captions read in the constructor come from it,
    /// and the FlatButtons and the files line get it through their Language property.
    /// </summary>
    private readonly Languages tl = new Languages(AppDomain.CurrentDomain.BaseDirectory);
    private readonly BeldeRex.Controls.TabControl tabs = new BeldeRex.Controls.TabControl { Dock = DockStyle.Fill, AllowDrop = true };
    private readonly LineControl status = new LineControl { Dock = DockStyle.Bottom, Height = 24 };
    private readonly Combobox history = new Combobox { Dock = DockStyle.Top };

    public ControlsWindow(string folder)
    {
        // Loads the language before any Value call, because the title and the tab captions below
        // are read from it during construction.
        tl.FromLanguageName("English");
        Text = tl.Value("title");
        Size = new Size(520, 420);

        var bar = new GradientBar { Dock = DockStyle.Top, Height = 30, Text = tl.Value("title") };
        bar.Orientation = BeldeRex.Controls.Orientation.Horizontal;

        // The BrowseBox joins item names to its path, so the folder ends in a backslash.
        var browse = new BrowseBox { Dock = DockStyle.Fill, SmallFolderIcon = new Bitmap(16, 16), Filter = new[] { "*.*" } };
        browse.PathChanged += p => status.Text = p;
        browse.ErrorMessage += m => status.Text = m;
        // Any trailing slashes or backslashes are trimmed and exactly one backslash is added, so
        // "/some/folder/" and "/some/folder" both open as "/some/folder\".
        browse.OpenFolder(folder.TrimEnd('/', '\\') + "\\");

        // The history is kept in history.txt beside the program and is written back when the
        // window closes.
        history.File = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "history.txt");

        var list = new BeldeRex.Controls.ListView { Dock = DockStyle.Fill, View = View.Details };
        list.Columns.Add(tl.Value("name"), 250);
        list.Columns.Add(tl.Value("size"), 80);
        // Lists only the folder's files, not its subfolders, with each size in bytes; a folder
        // that does not exist throws here and the window is never shown.
        foreach (var file in new DirectoryInfo(folder).GetFiles())
            list.Items.Add(file.Name).SubItems.Add(file.Length.ToString());

        tabs.TabPages.Add(Page("browse", browse));
        tabs.TabPages.Add(Page("history", history));
        tabs.TabPages.Add(Page("list", list));
        // The "moved" caption carries %o and %n, which are replaced by the old and new index; a
        // drag from tab 0 to tab 2 shows its text with 0 and 2.
        tabs.TabMoved += (s, e) => status.Text = tl.Value("moved").Replace("%o", e.OldIndex.ToString()).Replace("%n", e.NewIndex.ToString());
        // Locking belongs to the selected tab, so the status line is refreshed whenever the
        // selection changes.
        tabs.SelectedIndexChanged += (s, e) => ShowLock();

        var lockButton = new FlatButton { Dock = DockStyle.Bottom, Height = 26, Language = tl, LanguageValue = "lock" };
        // Toggles the lock on the tab that is selected now, then shows the new state.
        lockButton.Click += (s, e) => { tabs.LockSelectedTab = !tabs.LockSelectedTab; ShowLock(); };
        var close = new FlatButton { Dock = DockStyle.Bottom, Height = 26, Language = tl, LanguageValue = "close" };
        close.Click += (s, e) => Close();
        var files = new LineControl { Dock = DockStyle.Top, Height = 24, Language = tl, LanguageValue = "files" };

        // Docking runs from the last added control to the first, so status, close and lockButton
        // take the bottom edge, bar and files take the top, and tabs, added first, fills the space
        // left.
        Controls.Add(tabs);
        Controls.Add(files);
        Controls.Add(bar);
        Controls.Add(lockButton);
        Controls.Add(close);
        Controls.Add(status);
        FormClosing += (s, e) => history.SaveFile();
    }

    /// <summary>
    /// Wraps one control in a new TabPage whose caption is the language value for key.
    /// </summary>
    private TabPage Page(string key, Control content)
    {
        var page = new TabPage(tl.Value(key));
        page.Controls.Add(content);
        return page;
    }

    private void ShowLock()
    {
        status.Text = tl.Value(tabs.LockSelectedTab ? "locked" : "unlocked");
    }
}
