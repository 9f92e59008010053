/*
 * A combo box whose list is loaded from and saved to a text file with one item per line, plus
 * clipboard helpers for the edit text. Setting File at run time reads the file. A failed read
 * writes the current list back instead, so a missing file gets created. Saving first adds the
 * typed text as a new item when AutoAddCurrent is on. AddCurrent skips empty text and text already
 * in the list, so saving never duplicates an item.
 */
using System.Windows.Forms;
using System.IO;
using System.ComponentModel;

namespace BeldeRex.Controls
{
    /// <summary>
    /// The BeldeRex Combobox has an built in editmenu.
    /// </summary>
    public class Combobox : ComboBox
    {
        public Combobox() : base()
        {
            // While typing, suggestions are drawn from the items loaded into the list.
            this.AutoCompleteSource = AutoCompleteSource.ListItems;
            this.AutoCompleteMode = AutoCompleteMode.Suggest;
        }

        #region Declarations
        private string _file = "";
        private bool _autoAddCurrent = true;
        #endregion

        /// <summary>
        /// Set the file which is used in the collection
        /// </summary>
        [DefaultValue(""), Category("Files"), Description("Set the file which is used in the collection")]
        public string File 
        { 
            get 
            { 
                return _file; 
            } 
            set 
            { 
                _file = value;
                // In the designer only the path is stored and no file is read; an empty path also
                // skips reading.
                if (value != "" && !this.DesignMode)
                    OpenFile(value);
            } 
        }

        /// <summary>
        /// Hidden from the property grid; true only while the clipboard holds text.
        /// </summary>
        [Browsable(false)]
        public bool CanPaste { get { return Clipboard.ContainsText(); } }

        [Category("Behavior"), DefaultValue(true), Description("Automaticly add the current item to the list.")]
        public bool AutoAddCurrent { get { return _autoAddCurrent; } set { _autoAddCurrent = value; } }

        public void OpenFile(string file)
        {
            _file = file; OpenFile(); 
        }

        public void OpenFile()
        {
            try
            {
                // Clearing first makes the list mirror the file; if reading fails midway, the
                // lines read so far stay in the list.
                this.Items.Clear();
                using (StreamReader sr = new StreamReader(_file))
                {
                    while (!sr.EndOfStream)
                    {
                        Items.Add(sr.ReadLine());
                    }
                    sr.Close();
                }
            }
            catch { SaveFile(); }
            finally
            {
                // Runs after success and after the fallback save alike, so no item is selected
                // after a load.
                SelectedIndex = -1;
            }
        }

        public void SaveFile(string file)
        {
            _file = file; SaveFile();
        }

        public void SaveFile()
        {
            try
            {
                // The typed text joins the list before writing, so it is saved with the other
                // items.
                if(_autoAddCurrent)
                    AddCurrent();

                var enume = Items.GetEnumerator();
                using (StreamWriter sr = new StreamWriter(_file))
                {
                    while (enume.MoveNext())
                    {
                        // Each item is written through ToString on its own line, which OpenFile
                        // reads back as a string item.
                        sr.WriteLine(enume.Current.ToString());
                    }
                    sr.Close();
                }
            }
            catch
            { 
            
            }
        }

        public void Cut()
        {
            Clipboard.SetDataObject(this.SelectedText);
            // The text is copied before it is removed, so a cut keeps what it took.
            SelectedText = "";
        }

        public void Paste()
        {
            // Clipboard data without text, such as an image, pastes nothing.
            object cbt = Clipboard.GetDataObject().GetData(DataFormats.Text, false);
            if (cbt != null)
                SelectedText = cbt.ToString();
        }

        public void Copy()
        {
            Clipboard.SetDataObject(this.SelectedText);
        }

        public int AddCurrent()
        {
            // Returns -1 when there is nothing to add or the text is already an item; otherwise it
            // returns the index Items.Add gives.
            if (Text == "")
                return -1;
            
            if (this.Check(Text))
                return -1;
            
            return Items.Add(Text);
        }

        public bool Check(string item)
        {
            // FindStringExact gives -1 when no item matches the whole string.
            if (this.FindStringExact(item) == -1) { return false; }
            return true;
        }
    }
}
