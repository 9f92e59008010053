using System;
using System.Collections.ObjectModel;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

using BeldeRex.Events;

namespace BeldeRex.Controls
{
	public class TabControl : System.Windows.Forms.TabControl
	{
		/// <summary>
		/// Index of the tab last hit by a mouse press or last selected. It starts at 0 and keeps
		/// its value when a press misses every tab.
		/// </summary>
		private int _focusedTabIndex;
		private Collection<TabPage> _lockedTabs = new Collection<TabPage>();
		private Point dragStartPos = Point.Empty;
		private ContextMenuStrip _contextMenuStrip;
	
		
		
		//Constructors
		public TabControl()
		{
			this.InitializeComponent();
		}
		
		
		
		//Events
		/// <summary>
		/// Occurs when the tab is clicked
		/// </summary>
		public event EventHandler<TabClickEventArgs> TabClick;
		/// <summary>
		/// Occurs when a tab is added or removed
		/// </summary>
		public event EventHandler<CountEventArgs> TabAmountChanged;
		/// <summary>
		/// Occurs when tabs are moved about on the control
		/// </summary>
		public event EventHandler<TabMovedEventArgs> TabMoved;
		
				
		//Properties
		[Browsable(false)]
		public TabPage FocusedTab
		{
			get
			{
				// Precondition: the control holds more than _focusedTabIndex tabs.
				return base.TabPages[_focusedTabIndex];
			}
		}
		[Browsable(false)]
		public int FocusedTabIndex
		{
			get
			{
				return _focusedTabIndex;
			}
		}
		/// <summary>
		/// Gets a read-only collection of locked TabPages
		/// </summary>
		public ReadOnlyCollection<TabPage> GetLockedTabs()
		{
			// The wrapper shows later lock changes, but callers cannot use it to change them.
			return new ReadOnlyCollection<TabPage>(_lockedTabs);
		}
		/// <summary>
		/// Locks the specified tab page
		/// </summary>
		/// <param name="tab">The tab page to lock</param>
		public void LockTab(TabPage tab)
		{
			// Locking an already locked page is ignored, so each page appears at most once.
			if(!_lockedTabs.Contains(tab))
			{
				_lockedTabs.Add(tab);
			}
			else
			{
				return;
			}
		}
		
		[Browsable(false)]
		/// <summary>
		/// Gets/Sets whether the act most foward tab is locked from closing
		/// </summary>
		public bool LockFocusedTab
		{
			get
			{
				try
				{
					// _focusedTabIndex can be out of range, for example -1 after SelectedIndex becomes -1. The
					// catch then reports the tab as unlocked.
					if(_lockedTabs.IndexOf(this.TabPages[_focusedTabIndex]) != -1)
					{
						return true;
					}
					else
					{
						return false;
					}
				}
				catch(Exception)
				{
					return false;
				}
			}
			set
			{
				// Skipped in the designer and when there are no tabs, so TabPages[_focusedTabIndex] is only
				// read when a page exists.
				if(!this.DesignMode && (this.TabPages.Count > 0))
				{
					// Checking the current state keeps the page from being added twice.
					if(value && !LockFocusedTab)
					{
						_lockedTabs.Add(TabPages[_focusedTabIndex]);
					}
					else if(!value)
					{
						_lockedTabs.Remove(TabPages[_focusedTabIndex]);
					}
				}
			}
		}
		[Browsable(false)]
		/// <summary>
		/// Gets/Sets whether the current selected tab is locked from closing
		/// </summary>
		public bool LockSelectedTab
		{
			get
			{
				if(_lockedTabs.IndexOf(this.SelectedTab) != -1)
				{
					return true;
				}
				else
				{
					return false;
				}
			}
			set
			{
				if(value && !LockSelectedTab)
				{
					_lockedTabs.Add(this.SelectedTab);
				}
				else if(!value)
				{
					try
					{
						_lockedTabs.Remove(this.SelectedTab);
					}
					catch(Exception) {return;}
				}
			}
		}
		
		//Methods
		/// <summary>
		/// Returns a bool value indicating whether the tab is locked
		/// </summary>
		/// <param name="tab">The tab to check</param>
		public bool IsTabLocked(TabPage tab)
		{
			try
			{
				if(_lockedTabs.Contains(tab))
				{
					return true;
				}
				else
				{
					return false;
				}
			}
			catch(Exception)
			{
				return false;
			}
		}
		/// <summary>
		/// Whether or not all tabs on the control are currently locked
		/// </summary>
		public bool AreAllTabsLocked(bool exFocused)
		{
			// Stale entries for removed pages would otherwise inflate the count.
			this.CleanTabPages();
			
			if(!this.LockSelectedTab & exFocused)
			{
				// When the selected tab is excluded and unlocked, every other tab is locked once
				// the count is one short, e.g. 3 locked of 4.
				return ((this._lockedTabs.Count == this.TabPages.Count - 1));
			}
			else
			{
				return (this._lockedTabs.Count == this.TabPages.Count);
			}
		}
		/// <summary>
		/// Cleans the collection of locked tabs - Removes locked tabs not appearing on the control.
		/// This is called internally, and needs no manual entry
		/// </summary>
		public void CleanTabPages()
		{
			//Loop through each tab page that is locked
			for(int i = _lockedTabs.Count - 1; i >= 0; i--)
			{
				// Walking backwards keeps RemoveAt from shifting entries not yet visited.
				TabPage tp = _lockedTabs[i];
				//If the tabpage is not on the control, then remove it from the locked collection
				if(!this.TabPages.Contains(tp))
				{
					_lockedTabs.RemoveAt(i);
				}
			}
		}
		
		
		//Event overriden methods
		public override ContextMenuStrip ContextMenuStrip
		{
			// The menu is kept here and never passed to the base control, so it appears only
			// through the right-click handling in MouseDown.
			get
			{
				return _contextMenuStrip;
			}
			
			set
			{
				_contextMenuStrip = value;
			}
		}

		//Event handler methods 
		private void TabControl_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			//Get the tab that is being clicked
			this.dragStartPos = new Point(e.X, e.Y);
			for(int i = 0; i <= this.TabCount - 1; i++)
			{
				if(this.GetTabRect(i).Contains(e.X, e.Y))
				{
					this._focusedTabIndex = i;
					break;
				}
			}
			
			//Fire stuff
			if(e.Button == MouseButtons.Right && _contextMenuStrip != null)
			{
				_contextMenuStrip.Show(this, e.Location);
			}
			
			if(TabClick != null)
			{
				// If the press missed every tab, the reported index is the previous _focusedTabIndex.
				TabClick(sender, new TabClickEventArgs(e.Button, e.Clicks, e.X, e.Y, _focusedTabIndex));
			}
		}
		
		private void TabControl_ControlAdded(object sender, System.Windows.Forms.ControlEventArgs e)
		{
			if(TabAmountChanged != null)
			{
				TabAmountChanged(sender, new CountEventArgs(base.TabPages.Count));
			}
		}
		
		private void TabControl_ControlRemoved(object sender, System.Windows.Forms.ControlEventArgs e)
		{
			if(TabAmountChanged != null)
			{
				TabAmountChanged(sender, new CountEventArgs(base.TabPages.Count - 1));
			}
			
			// Keeps the locked collection limited to pages still on the control.
			this.CleanTabPages();
		}
		
		private void TabControl_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Keeps _focusedTabIndex in step with selection made by keyboard or code, not only by mouse.
			this._focusedTabIndex = this.SelectedIndex;
		}
		
		#region "Designer Code"
		//Designer code
		private void InitializeComponent()
		{
			this.SuspendLayout();
			this.MouseDown += new MouseEventHandler(this.TabControl_MouseDown);
			this.MouseMove += new System.Windows.Forms.MouseEventHandler(TabControl_MouseMove);
			this.ControlAdded += new ControlEventHandler(this.TabControl_ControlAdded);
			this.ControlRemoved += new ControlEventHandler(this.TabControl_ControlRemoved);
			this.SelectedIndexChanged += new EventHandler(this.TabControl_SelectedIndexChanged);
			this.DragDrop += new DragEventHandler(TabControl_DragDrop);
			this.DragOver += new DragEventHandler(TabControl_DragOver);
			this.ResumeLayout(false);
		}
		#endregion
		
		private void TabControl_DragDrop(object sender, System.Windows.Forms.DragEventArgs e)
		{
			// Uses the current cursor position rather than the event point. A drop off every tab
			// is refused.
			TabPage lTab = this.HoverTab();
			
			if(lTab == null)
			{
				e.Effect = DragDropEffects.None;
				return;
			}
			
			if(e.Data.GetDataPresent(typeof(TabPage)))
			{
				e.Effect = DragDropEffects.Move;
				TabPage draggedTab = (TabPage)e.Data.GetData(typeof(TabPage));
				if(lTab != draggedTab)
				{
					Rectangle lBounds = GetTabRect(this.TabPages.IndexOf(lTab));
					// Shrinks the tab by 3 pixels on each side, so a 100x20 tab accepts drops only
					// in its inner 94x14 area. e.X and e.Y are screen coordinates, hence
					// PointToClient.
					lBounds.Inflate(-3, -3);
					if(lBounds.Contains(this.PointToClient(new Point(e.X, e.Y))))
					{
						this.moveTabs(draggedTab, lTab);
						this.SelectedTab = draggedTab;
					}
				}
				
			}
		}
		
		private void TabControl_DragOver(object sender, System.Windows.Forms.DragEventArgs e)
		{
			// Every drag over the control shows a move cursor; DragDrop decides whether anything
			// happens.
			e.Effect = DragDropEffects.Move;
		}
		
		private void TabControl_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if(e.Button == MouseButtons.Left)
			{
				if(this.AllowDrop)
				{
					Rectangle dragRect = new Rectangle(dragStartPos, Size.Empty);
					// Inflate grows each side by DragSize. With a 4x4 size and a press at (10,10),
					// the drag starts once the pointer leaves (6,6) to (13,13).
					dragRect.Inflate(SystemInformation.DragSize);
					TabPage lHoveringTab = this.HoverTab();
					
					if(lHoveringTab != null && !dragRect.Contains(e.X, e.Y))
					{
						this.DoDragDrop(lHoveringTab, DragDropEffects.All);
						// Cleared once the drag has started, so smaller moves keep the press point.
						this.dragStartPos = Point.Empty;
					}
				}
			}
		}
		
		private TabPage HoverTab()
		{
			for(int i = 0; i <= this.TabCount - 1; i++)
			{
				if(GetTabRect(i).Contains(this.PointToClient(Cursor.Position)))
				{
					return this.TabPages[i];
				}
			}
			
			return null;
		}
		
		/// <summary>
		/// Swaps two tabpages from their respective index
		/// </summary>
		/// <param name="tp1">Tab being moved/switched with the hovering tab</param>
		/// <param name="tp2">Tab being moved/switched with the hovering tab</param>
		public void moveTabs(TabPage tp1, TabPage tp2)
		{
			// Both indices are read before removal, so tp1 takes tp2's old index rather than
			// swapping with it. Moving from 1 onto 3 leaves tp1 at 3 and tp2 at 2; moving from 3
			// onto 1 leaves tp1 at 1 and tp2 at 2. Both pages must be on the control.
			int oldIndex = this.TabPages.IndexOf(tp1);
			int newIndex = this.TabPages.IndexOf(tp2);
			
			this.TabPages.Remove(tp1);
			this.TabPages.Insert(newIndex, tp1);
			
			if(this.TabMoved != null)
			{
				// Reports tp1's index before the move and the index it now holds.
				this.TabMoved(this, new TabMovedEventArgs(oldIndex, newIndex));
			}
		}
	}
}
