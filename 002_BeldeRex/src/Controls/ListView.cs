/*
 * A Windows Forms ListView that paints double-buffered and entirely within WM_PAINT, and forwards
 * every notification message except WM_ERASEBKGND to the base handler.
 */
using System.Windows.Forms;

namespace BeldeRex.Controls
{
    public class ListView : System.Windows.Forms.ListView
    {
        public ListView()
        {
            this.SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.EnableNotifyMessage, true);
        }

        private const int WM_ERASEBKGND = 20;
        protected override void OnNotifyMessage(System.Windows.Forms.Message m)
        {
            if ((m.Msg != WM_ERASEBKGND)) {
                base.OnNotifyMessage(m);
            }
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
        }
    }
}
