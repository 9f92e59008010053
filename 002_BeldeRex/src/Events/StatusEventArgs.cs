/*
 * Event data holding one read-only flag, fixed at construction, that tells whether work is busy.
 */
using System;

namespace BeldeRex.Events
{
    public class StatusEventArgs : EventArgs
    {
        private bool _busy;

        public bool Busy { get { return _busy; } }

        public StatusEventArgs(bool busy)
        {
            _busy = busy;
        }
    }
}
