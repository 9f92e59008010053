/*
 * Event data holding two read-only indices, OldIndex and NewIndex, which are fixed by the
 * constructor.
 */
using System;

namespace BeldeRex.Events
{
	public class TabMovedEventArgs : EventArgs
	{
		private int _oldIndex;
		private int _newIndex;
		
		public TabMovedEventArgs(int oldIndex, int newIndex)
		{
			_oldIndex = oldIndex;
			_newIndex = newIndex;
		}
		
		public int OldIndex
		{
			get {
				return _oldIndex;
			}
		}
		
		public int NewIndex
		{
			get {
				return _newIndex;
			}
		}
	}
}
