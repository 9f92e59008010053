/*
 * A WinForms panel that fills itself with a ListView showing the folders and files of one
 * directory, and lets the user move through the folder tree. OpenFolder does all the filling: it
 * resets the shared ImageList with the folder icon at index 0, adds an optional '..' entry, then
 * the subfolders, then the files for each filter pattern with one icon each. Only after that does
 * it store the new folder in _path, and every full path is built from _path by plain string
 * concatenation. ListView events become the control's own events: activation opens a folder or
 * raises FileActivated, and a selection change raises ItemSelected or MultipleItemsSelected.
 * OpenFolder and activation report their failures through ErrorMessage.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using BeldeRex.Events;
using BeldeRex.Controls.Exceptions;

namespace BeldeRex.Controls
{
    public class BrowseBox : Panel
    {
        /// <summary>
        /// File patterns, passed one at a time to Directory.GetFiles; the default lists every file.
        /// </summary>
        private string[] _filter = new string[] { "*.*" };
        private Image _smallFolderIcon;
        private Image _largeFolderIcon;
        /// <summary>
        /// Set to SmallIcons by the constructor. It also picks 16 or 32 pixel icons when OpenFolder
        /// and Files fill the list.
        /// </summary>
        private BrowseBox.DisplayType _displayType;
        private bool _multiselect;
        private BrowseBox.DragType _dragType;

        [Category("Files"),
        Description("The small icon for folders (16x16 pixel)")]
        public Image SmallFolderIcon
        {
            get
            {
                return _smallFolderIcon;
            }
            set
            {
                _smallFolderIcon = value;
            }
        }
        [Category("Files"),
        Description("The icon for folders (32x32 pixel)")]
        public Image LargeFolderIcon
        {
            get
            {
                return _largeFolderIcon;
            }
            set
            {
                _largeFolderIcon = value;
            }
        }
        /// <summary>
        /// The folder last opened successfully, stored exactly as it was passed to OpenFolder. File
        /// and the event handlers append item names to it directly, so it must end with a
        /// backslash. It is empty until a folder opens.
        /// </summary>
        [Browsable(false)]
        public string Path
        {
            get { return _path; }
        }
        [CLSCompliant(false)]
        [Category("Files"),
        Description("Chose the filter for the files which will be shown"),
        DefaultValue(new string[] { "*.*" })]
        public string[] Filter
        {
            get
            {
                return _filter;
            }
            set
            {
                // Reload runs at once, even before any folder is open; OpenFolder then fails with
                // an empty path inside its own catch and reports this through ErrorMessage.
                _filter = value;
                this.Reload();
            }
        }
        [Category("Files"),
        Description("Hide the selection when the Control isn't focused."),
        DefaultValue(false)]
        public bool HideSelection
        {
            get
            {
                return lv.HideSelection;
            }
            set
            {
                lv.HideSelection = value;
            }
        }
        [Category("Files"),
        Description("Chose the activation method for the files"),
        DefaultValue(typeof(BrowseBox.ActivationMethod), "SystemDefault")]
        public BrowseBox.ActivationMethod Activation
        {
            get
            {
                // Maps the ListView setting back to this control's enum; any other value reads as
                // SystemDefault.
                switch (lv.Activation)
                {
                    case ItemActivation.OneClick:
                        return BrowseBox.ActivationMethod.SingleClick;

                    case ItemActivation.Standard:
                        return BrowseBox.ActivationMethod.SystemDefault;

                    case ItemActivation.TwoClick:
                        return BrowseBox.ActivationMethod.DoubleClick;
                }
                return BrowseBox.ActivationMethod.SystemDefault;
            }
            set
            {
                switch (value)
                {
                    case ActivationMethod.SingleClick:
                        lv.Activation = ItemActivation.OneClick;
                        break;

                    case ActivationMethod.DoubleClick:
                        lv.Activation = ItemActivation.TwoClick;
                        break;

                    case ActivationMethod.SystemDefault:
                        lv.Activation = ItemActivation.Standard;
                        break;
                }
            }
        }
        [Category("Files"),
        Description("Select the file with mouse focus."),
        DefaultValue(false)]
        public bool HoverSelection
        {
            get
            {
                return lv.HoverSelection;
            }
            set
            {
                lv.HoverSelection = value;
            }
        }
        [EditorBrowsable(EditorBrowsableState.Advanced), Browsable(false)]
        public bool TopLevelFolder
        {
            get
            {
                // A three-character path such as C:\ counts as a drive root. The same length test
                // decides the '..' entry in OpenFolder and Reload and the stop in Up.
                if (_path.Length == 3)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
        }
        [Category("Files"),
        Description("Display the up button (..)."),
        DefaultValue(true)]
        public bool UpButton
        {
            get
            {
                return _upButton;
            }
            set
            {
                _upButton = value;
            }
        }
        [Browsable(false)]
        public int SelectedIndex
        {
            get
            {
                // Gives the position in the whole list of the first selected item. With nothing
                // selected, SelectedItems[0] throws, so check selected() first.
                return lv.SelectedItems[0].Index;
            }
        }
        [Browsable(false)]
        public int[] SelectedIndexes
        {
            get
            {
                int i;
                // Holds each selected item's position in the full list, in SelectedItems order;
                // the array is empty when nothing is selected.
                int[] indxs = new int[lv.SelectedItems.Count];

                for (i = 0; i <= lv.SelectedItems.Count - 1; i++)
                {
                    indxs[i] = lv.SelectedItems[i].Index;
                }
                return indxs;
            }
        }
        [Category("Files"),
        Description("The displaytype of the BrowseBox"),
        DefaultValue(typeof(BrowseBox.DisplayType), "SmallIcons")]
        public BrowseBox.DisplayType Display
        {
            get
            {
                return _displayType;
            }
            set
            {
                // An unchanged value returns early, which skips the reload below.
                if (_displayType == value)
                {
                    return;
                }
                else
                {
                    _displayType = value;
                }
                switch (value)
                {
                    // SmallIcons uses the Details view: with the constructor's single header-less
                    // column, this shows one column of small icons. List uses the List view.
                    case BrowseBox.DisplayType.SmallIcons:
                    case BrowseBox.DisplayType.List:
                        if (value == BrowseBox.DisplayType.List)
                        {
                            lv.View = View.List;
                        }
                        else
                        {
                            lv.View = View.Details;
                        }
                        _icons.ImageSize = new Size(16, 16);
                        break;

                    case BrowseBox.DisplayType.LargeIcons:
                        lv.View = View.LargeIcon;
                        _icons.ImageSize = new Size(32, 32);
                        break;
                }
                // Refills the list so that OpenFolder and Files add icons at the new size. This is
                // skipped in the designer and before any folder has been opened.
                if (!this.DesignMode)
                {
                    if (_path != "")
                    {
                        this.Reload();
                        lv.Sort();
                        lv.ArrangeIcons(ListViewAlignment.Left);
                    }
                }
            }
        }
        [Category("Files"),
        Description("Select multiple files"),
        DefaultValue(false)]
        public bool Multiselect
        {
            get
            {
                return _multiselect;
            }
            set
            {
                _multiselect = value;
                lv.MultiSelect = value;
            }
        }
        [Category("Files"),
        Description("Automaticly scroll to the selected file"),
        DefaultValue(true)]
        public bool ScrollAutomatic
        {
            get
            { return _scrollAutomatic; }
            set
            { _scrollAutomatic = value; }
        }
        [Category("File"),
        Description("Set the drag and drop settings."),
        DefaultValue(typeof(BrowseBox.DragType), "None")]
        public BrowseBox.DragType DragDropType
        {
            get
            {
                return _dragType;
            }
            set
            {
                _dragType = value;
                lv.AllowDrop = (value == BrowseBox.DragType.None) ? false : true;
            }
        }
        public enum DisplayType
        {
            SmallIcons,
            List,
            LargeIcons
        }
        public enum ActivationMethod
        {
            SystemDefault,
            SingleClick,
            DoubleClick
        }
        public enum DragType   
        {
            None,
            Files,
            Folders,
            FilesAndFolders
        }
        public delegate void ItemSelectedEventHandler(string item);
        public delegate void MultipleItemsSelectedEventHandler();
        public delegate void FileActivatedEventHandler(string file);
        public delegate void ErrorMessageEventHandler(string message);
        public delegate void PathChangedEventHandler(string path);
        /// <summary>
        /// Raises the event if one item is selected.
        /// </summary>
        public event ItemSelectedEventHandler ItemSelected;
        public event MultipleItemsSelectedEventHandler MultipleItemsSelected;
        public event FileActivatedEventHandler FileActivated;
        public event ErrorMessageEventHandler ErrorMessage;
        public event PathChangedEventHandler PathChanged;
        public bool selected()
        {
            // True when at least one item is selected; SelectedIndex, File and ScrollToSelection
            // need this to hold.
            return (lv.SelectedItems.Count == 0) ? false : true;
        }
        public string File(int index)
        {
            return this.File(index, true);
        }
        public string File(int index, bool fullPath)
        {
            // index counts among the selected items only, so File(0) is the first selected one.
            // With fullPath the name is appended to _path: C:\a\ plus x.txt gives C:\a\x.txt.
            ListViewItem item = lv.SelectedItems[index];
            if (fullPath)
            {
                return _path + item.Text;
            }
            return item.Text;
        }
        public void ScrollToSelection()
        {
            // Needs a selected item, as SelectedItems[0] throws otherwise.
            lv.SelectedItems[0].EnsureVisible();
        }
        public void ActivateSelected()
        {
            // Runs the same handler as a user activation; that handler does not read its sender or
            // arguments.
            lv_ItemActivate(new object(), new EventArgs());
        }
        public void Reload()
        {
            try
            {
                OpenFolder(_path);
                // Removes the ".." entry at a drive root, if the list has any item.
                if ((this.Path.Length == 3 && lv.Items.Count > 0 && lv.Items[0].Text == ".."))
                {
                    lv.Items[0].Remove();
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        public void Up()
        {
            try
            {
                // The same three-character test as TopLevelFolder.
                if (_path.Length == 3)
                {
                    throw new Exception("toplevel");
                }
                // Searching back from Length - 2 skips the trailing backslash. For C:\a\b\ it
                // finds the backslash after a, giving C:\a\; for C:\a\ it gives C:\.
                string parentPath = _path.Substring(0, _path.LastIndexOf(@"\", _path.Length - 2)) + @"\";
                OpenFolder(parentPath);
            }
            catch (Exception ex)
            {
                // Only the top-level case is rethrown, with a readable message. Other failures end
                // silently here, since OpenFolder reports its own errors through ErrorMessage.
                if (ex.Message == "toplevel")
                {
                    throw new Exception("You are in the top level folder");
                }
            }
        }
        public void OpenFolder(string path)
        {
            try
            {
                try
                {
                    // Index 0 of the shared ImageList holds the folder icon at the size of the
                    // display type. Folders and '..' point at it, and file icons follow it.
                    _icons.Images.Clear();
                    if (_displayType == BrowseBox.DisplayType.SmallIcons | _displayType == BrowseBox.DisplayType.List)
                    {
                        _icons.Images.Add(_smallFolderIcon);
                    }
                    else
                    {
                        _icons.Images.Add(_largeFolderIcon);
                    }
                    lv.Items.Clear();
                    // No '..' entry is added at a drive root or when UpButton is off.
                    if ((!(path.Length == 3) & _upButton == true))
                    {
                        lv.Items.Add("..", 0);
                    }
                    Folders(path);
                    // Each pattern gets its own GetFiles call, so a file that matches two patterns
                    // is listed twice.
                    for (int i = 0; i <= Filter.Length - 1; i++)
                    {
                        Files(path, i);
                    }
                    // _path changes only after the listing succeeds. On failure the list keeps
                    // whatever was added so far, and _path keeps the old folder.
                    if (path.EndsWith("\\"))
                    {
                        _path = path.Substring(0, path.Length);
                    }
                    else
                    {
                        _path = path;
                    }
                }
                catch (Exception ex)
                {
                    // A failure for the path \ itself is not reported.
                    if (path != "\\")
                    {
                        if (this.ErrorMessage != null)
                        {
                            this.ErrorMessage(ex.Message);
                        }
                    }
                }
            }
            finally
            {
                // Runs even on failure: the width of -1 sizes the column to its longest item, and
                // PathChanged is raised with the current path, which stays the old one when the
                // requested path did not open.
                lv.Columns[0].Width = -1;
                if (this.PathChanged != null)
                {
                    PathChanged(_path);
                }
            }
        }
        private void Folders(string path)
        {
            // Adds each subfolder name with the folder icon at index 0. A missing folder throws,
            // and OpenFolder's catch reports it.
            try
            {
                if (!(System.IO.Directory.Exists(path)))
                {
                    throw new Exception("The specified folder doesn't exist");
                }
                string[] folders = System.IO.Directory.GetDirectories(path);
                foreach (string folder in folders)
                {
                    // Keeps the name only; under Mono the returned path joins it with '/' even
                    // when path ends in a backslash.
                    lv.Items.Add(System.IO.Path.GetFileName(folder), 0);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        private void Files(string path, int findex)
        {
            try
            {
                // Lists the files that match one pattern, each with its own icon. Count - 1 is the
                // index of the icon just added, which ties each item to its icon.
                string[] files = System.IO.Directory.GetFiles(path, Filter[findex]);
                foreach (string file in files)
                {
                    if (_displayType == BrowseBox.DisplayType.LargeIcons)
                    {
                        _icons.Images.Add(Imager.IconTools.GetDefaultIcon(file, Imager.IconTools.IconSize.LargeIcon));
                    }
                    else
                    {
                        _icons.Images.Add(Imager.IconTools.GetDefaultIcon(file, Imager.IconTools.IconSize.SmallIcon));
                    }
                    lv.Items.Add(System.IO.Path.GetFileName(file), _icons.Images.Count - 1);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        private string _path = "";
        private ImageList _icons = new ImageList();
        private bool _upButton = true;
        private bool _scrollAutomatic = true;
        private ListView lv = new ListView();
        public BrowseBox()
        {
            // Builds the inner ListView once: docked to fill, with one auto-sized column and no
            // header. A single ImageList serves as both the small and the large list, so ImageSize
            // alone switches the icon size.
            this.Controls.Add(lv);
            lv.Dock = DockStyle.Fill;
            lv.HeaderStyle = ColumnHeaderStyle.None;
            lv.Columns.Add("Filename", -1, HorizontalAlignment.Left);
            _icons.ColorDepth = ColorDepth.Depth32Bit;
            _icons.ImageSize = new Size(16, 16);
            lv.SmallImageList = _icons;
            lv.LargeImageList = _icons;
            _displayType = BrowseBox.DisplayType.SmallIcons;
            lv.View = View.Details;
            lv.MultiSelect = false;
            // Both handlers read _path, so they rely on a folder having been opened.
            lv.ItemActivate += new EventHandler(lv_ItemActivate);
            lv.SelectedIndexChanged += new EventHandler(lv_SelectedIndexChanged);
        }
        private void lv_ItemActivate(object sender, EventArgs e)
        {
            if (lv.SelectedItems.Count == 0 || lv.SelectedItems[0].Index == -1)
            {
                return;
            }
            // '..' moves up to the parent folder through Up.
            if (lv.SelectedItems[0].Text == "..")
            {
                this.Up();
                return;
            }
            string fullPath = _path + lv.SelectedItems[0].Text;
            try
            {
                // Any name that is not an existing file is opened as a folder, with the backslash
                // that later paths need.
                if (!(System.IO.File.Exists(fullPath)))
                {
                    this.OpenFolder(fullPath + @"\");
                }
                else
                {
                    if (this.FileActivated != null)
                    {
                        this.FileActivated(fullPath);
                    }
                }
            }
            catch (Exception ex)
            {
                if (this.ErrorMessage != null)
                {
                    this.ErrorMessage(ex.Message);
                }
            }
        }
        private void lv_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                // In single-select mode, clearing the selection leaves SelectedItems empty.
                // SelectedItems[0] then throws, and the catch raises ItemSelected with an empty
                // string to mean no selection.
                if (this.Multiselect == false)
                {
                    string fullPath = _path + lv.SelectedItems[0].Text;
                    if (this.ItemSelected != null)
                    {
                        this.ItemSelected(fullPath);
                    }
                }
                else
                {
                    // Multiselect handlers get no arguments and read SelectedIndexes or File
                    // themselves.
                    if (this.MultipleItemsSelected != null)
                    {
                        this.MultipleItemsSelected();
                    }
                }
                if (_scrollAutomatic)
                {
                    if (lv.SelectedItems.Count > 0)
                    {
                        this.ScrollToSelection();
                    }
                }
            }
            catch
            {
                if (this.ItemSelected != null)
                {
                    this.ItemSelected("");
                }
            }
        }
    }
}
