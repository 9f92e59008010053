/*
 * Event data carrying one file path string, set by the constructor and exposed read-only.
 */
using System;

namespace BeldeRex.Events
{
    public class NewLanguageEventArgs : EventArgs
    {
        string _file;
        public NewLanguageEventArgs(string file)
        {
            _file = file;
        }
        public string File
        {
            get
            {
                return _file;
            }
        }
    }
}
