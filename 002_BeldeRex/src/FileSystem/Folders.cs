/*
 * Collects the full paths of all folders beneath Path, at any depth, on either a background thread
 * (Start) or the caller's thread (StartWithoutThread). It raises SearchBegin before the search and
 * SearchFinished after it. Set Path before starting. Both starters first probe the path with
 * Directory.GetFiles, so a bad path throws from Start but is silently ignored by
 * StartWithoutThread. The sorted result is kept in _folders and read through the two result
 * properties.
 */
using System;
using System.Collections.Generic;

using System.IO;
using System.Collections;
using BeldeRex;
using BeldeRex.Events;
using System.Collections.ObjectModel;
using System.Threading;

namespace BeldeRex.FileSystem
{
    public class Folders:IDisposable
    {
        private string _path;

        /// <summary>
        /// Sorted full paths from the last search. It is null until a search has run, so the result
        /// properties need a finished search first.
        /// </summary>
        private ArrayList _folders;

        private Thread _thread;
        #region "Properties"

        /// <summary>
        /// Raised when the folder search started.
        /// </summary>
        public event EventHandler<StatusEventArgs> SearchBegin;
        /// <summary>
        /// Raised when the search for folders finished.
        /// </summary>
        public event EventHandler<StatusEventArgs> SearchFinished;

        /// <summary>
        /// Returns the array of found sub folders.
        /// </summary>
        public string[] FoldersStringArray
        {
            get
            {
                string[] s = new string[_folders.Count];
                // Copies the list into a new array, so later searches do not change an array
                // already returned.
                for (int i = 0; i <= _folders.Count - 1; i++)
                {
                    s[i] = _folders[i].ToString();
                }
                return s;
            }
        }
        /// <summary>
        /// Returns a collection of strings with the found sub folders.
        /// </summary>
        public Collection<string> FoldersStringCollection
        {
            get
            {
                Collection<string> c = new Collection<string>();
                IEnumerator enu = _folders.GetEnumerator();
                while (enu.MoveNext())
                {
                    c.Add((string)enu.Current);
                }
                return c;
            }
        }
        public System.Threading.ThreadState ThreadState
        {
            get
            {
                // _thread is only set by Start, so reading this before Start throws.
                return _thread.ThreadState;
            }
        }
        public string Path
        {
            get
            {
                return _path;
            }
            set
            {
                _path = value;
            }
        }
        #endregion
        #region "Child functions"

        /// <summary>
        /// Starts the thread
        /// </summary>
        public void Start()
        {
            try
            {
                //Test when the path is invalid.
                Directory.GetFiles(this.Path);
                //Start thread
                _thread = new Thread(new ThreadStart(Read));
                // The probe above runs on the caller's thread, so a bad path throws here rather
                // than inside the worker thread.
                _thread.Start();
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        public void StartWithoutThread()
        {
            try
            {
                //Test when the path is invalid.
                Directory.GetFiles(this.Path);
                // Any failure from the probe or from the search itself is swallowed.
                Read();
            }
            catch
            {
            }
        }
        private void Read()
        {
            //Clear old result when available
            if (_folders != null)
            {
                // Because the old list is cleared first, a reader during a threaded search sees an
                // empty list until the new one replaces it.
                _folders.Clear();
            }
            if (SearchBegin != null)
            {
                // Events are raised on whichever thread runs Read, which for Start is the worker
                // thread.
                this.SearchBegin(this, new StatusEventArgs(true));
            }
            try
            {
                //Search
                _folders = this.SubFolders(_path);
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                // Raised even when the search failed.
                if (SearchFinished != null)
                {
                    this.SearchFinished(this, new StatusEventArgs(false));
                }
            }
        }
        private ArrayList SubFolders(string Path)
        {
            try
            {
                ArrayList lstItems = new ArrayList();
                lstItems.AddRange(System.IO.Directory.GetDirectories(Path));
                // Enumerates a copy, since lstItems grows with every recursive result and an
                // ArrayList enumerator fails once its list changes.
                IEnumerator enu = new ArrayList(lstItems).GetEnumerator();
                while (enu.MoveNext())
                {
                    try
                    {
                        // A subfolder that cannot be read is skipped along with its subtree; only
                        // a failure on the starting path reaches the caller.
                        lstItems.AddRange(SubFolders((string)enu.Current));
                    }
                    catch
                    {
                    }
                }
                // Sorting the whole list puts each folder before its own subfolders: C:\a, C:\a\x,
                // C:\b.
                lstItems.Sort();
                return lstItems;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        #endregion
        public void Dispose()
        {
            if (_thread != null)
            {
                // Stops a search still running on the worker thread; StartWithoutThread leaves no
                // thread to stop.
                _thread.Abort();
            }
        }
    }
}
