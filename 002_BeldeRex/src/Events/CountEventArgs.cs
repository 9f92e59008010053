using System;

namespace BeldeRex.Events
{
    /// <summary>
    /// Carries a new count value.
    /// </summary>
    public class CountEventArgs : EventArgs
    {
        private int _nc;

        public CountEventArgs(int nc)
        {
            _nc = nc;
        }
        public int NewCount
        {
            get { return _nc; }
        }

    }
}
