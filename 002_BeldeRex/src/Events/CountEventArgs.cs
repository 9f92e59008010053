/*
 * Event data carrying one count value, fixed when the arguments are constructed.
 */
using System;

namespace BeldeRex.Events
{
    public class CountEventArgs : EventArgs
    {
        private int _newCount;

        public CountEventArgs(int newCount)
        {
            _newCount = newCount;
        }
        public int NewCount
        {
            get { return _newCount; }
        }

    }
}
