/*
 * Uses reflection to reach ItemsControlAutomationPeer's WeakRefElementProxyStorage property and
 * that storage's Remove(object) method. The lookup runs once, in the static constructor.
 * OnItemRemoved then drops a removed item's entry from an items control's peer storage and
 * invalidates that peer's children. If either member is missing, the flag stays false and
 * OnItemRemoved does nothing.
 */
using System;
using System.Windows.Automation.Peers;
using System.Reflection;
using System.Windows.Controls;

namespace Infragistics.AutomationPeers
{
	internal static class ItemsControlPeerHelper
	{
		#region Static Members
		private static PropertyInfo _weakRefStorageProp = null;
		private static bool _canAccessWeakRefStorage = false;
		private static MethodInfo _removeMethod = null;
		static ItemsControlPeerHelper()
		{
			Type itemsCotnrolPeerType = typeof(ItemsControlAutomationPeer);
			try
			{
				_weakRefStorageProp = itemsCotnrolPeerType.GetProperty("WeakRefElementProxyStorage", BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Public);
				if (_weakRefStorageProp != null)
				{					
					_removeMethod = _weakRefStorageProp.PropertyType.GetMethod("Remove", new Type[] { typeof(object) });
				}
				else
					_removeMethod = null;
				_canAccessWeakRefStorage = _weakRefStorageProp != null && _removeMethod != null;
			}
			catch { }
		}
		#endregion //Static Members
		#region Methods
		#region Internal

		internal static void OnItemRemoved(ItemsControl itemsControl, object item)
		{
			// This process-wide flag is turned off by the first reflective call that throws, so
			// every later call skips the work. A missing peer or null storage leaves the flag
			// unchanged.
			if (_canAccessWeakRefStorage)
			{
				var peer = UIElementAutomationPeer.FromElement(itemsControl) as ItemsControlAutomationPeer;
				if (peer != null)
				{
					try
					{
						object storage = _weakRefStorageProp.GetValue(peer, null);
						if (storage != null)
						{
							_removeMethod.Invoke(storage, new object[] { item });							
							AutomationPeerHelper.InvalidateChildren(peer);
						}
						else
							return;
					}
					catch
					{ _canAccessWeakRefStorage = false; }
				}
			}
		}
		#endregion //Internal
		#endregion //Methods
	}
}
