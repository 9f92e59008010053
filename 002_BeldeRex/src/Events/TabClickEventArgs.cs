/*
 * Event data for a mouse click on a tab: the button, the click count, the click position and the
 * index of the tab.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace BeldeRex.Events
{
    public class TabClickEventArgs : EventArgs
    {
        #region "Fields"
        private MouseButtons _button;
        private int _clicks;
        private int _x;
        private int _y;
        private int _tabIndex;
        #endregion
        #region "Constructors"
        /// <summary>
        /// Takes the position as separate coordinates; the next constructor takes a Point and
        /// stores the same five read-only fields.
        /// </summary>
        public TabClickEventArgs(MouseButtons button, int clicks, int x, int y, int tabIndex)
        {
            _button = button;
            _clicks = clicks;
            _x = x;
            _y = y;
            _tabIndex = tabIndex;
        }
        public TabClickEventArgs(MouseButtons button, int clicks, Point point, int tabIndex)
        {
            _button = button;
            _clicks = clicks;
            _x = point.X;
            _y = point.Y;
            _tabIndex = tabIndex;
        }
        #endregion
        #region "Properties"
        public MouseButtons Button
        {
            get
            {
                return _button;
            }
        }
        public int Clicks
        {
            get
            {
                return _clicks;
            }
        }
        public int X
        {
            get
            {
                return _x;
            }
        }
        public int Y
        {
            get
            {
                return _y;
            }

        }
        /// <summary>
        /// Builds a new Point from the stored coordinates on each read, so changing the returned
        /// value leaves these arguments unchanged.
        /// </summary>
        public Point Point
        {
            get
            {
                return new Point(_x, _y);
            }
        }
        public int TabIndex 
        { 
            get 
            { 
                return _tabIndex; 
            }
        }
        #endregion
    }
}
