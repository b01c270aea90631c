/*
 * Maps string keys to ResetEvent objects in a DictionaryBase table. Get, Add, Empty and Remove
 * lock on the key collection's SyncRoot, while the indexer, Contains and Delete do not. Add reuses
 * an event already stored under the key and resets it, so adding a key twice yields the same
 * unsignalled event.
 */
using System;
using System.Collections;

namespace DorbeNor
{
	internal class SelvatorWaitEvents : DictionaryBase
	{
		// Member Functions

		public ResetEvent this[string key]
		{
			get
			{
				return (ResetEvent) Dictionary[key];
			}
			set
			{
				Dictionary[key] = value;
			}
		}

		public ICollection  Keys
		{
			get
			{
				return(Dictionary.Keys);
			}
		}

		public ICollection  Values
		{
			get
			{
				return(Dictionary.Values);
			}
		}

		public ResetEvent Get(string key)
		{
			ResetEvent ev;

			lock (Keys.SyncRoot)
			{
				ev = (ResetEvent) Dictionary[key];
			}

			return ev;
		}
        
		public ResetEvent Add(string key)
		{
			ResetEvent ev;

			lock (Keys.SyncRoot)
			{
				// See if it already exists
				ev = (ResetEvent) Dictionary[key];

				// If NOT found, create an event and add it
				if (ev == null)
				{
					ev = new ResetEvent(false);
					Dictionary.Add(key, ev);
				}

				// Be sure the event is NOT signalled
				ev.Reset();

				return(ev);
			}
		}
        
		/// <summary>
		/// Closes every event while holding the lock, then clears the table after the lock is
		/// released.
		/// </summary>
		public void Empty()
		{
			lock (Keys.SyncRoot)
			{
				// Kill all the events
				IEnumerator Enum = Dictionary.Keys.GetEnumerator();
                
				while (Enum.MoveNext())
				{
					string key = (string) Enum.Current;
					ResetEvent ev = (ResetEvent) Dictionary[key];
                    
					if (ev != null)
						ev.Close();
				}
			}
            
			// Clear the list
			Clear();
		}
        
		public bool Contains(string key)
		{
			return Dictionary.Contains(key);
		}
        
		public void Delete(string key)
		{
			Dictionary.Remove(key);
		}

		/// <summary>
		/// Finds the first key whose value is this exact event object, removes that entry and
		/// closes the event. Delete, by contrast, drops a key without closing its event.
		/// </summary>
		public void Remove(ResetEvent ev)
		{
			lock (Keys.SyncRoot)
			{
				IEnumerator Enum = Dictionary.Keys.GetEnumerator();
                
				while (Enum.MoveNext())
				{
					string key = (string) Enum.Current;
					ResetEvent evKey = (ResetEvent) Dictionary[key];
                    
					if (ev == evKey)
					{
						Dictionary.Remove(key);

						// Close the event
						if (ev != null)
							ev.Close();

						break;
					}
				}
			}
		}
		          
	}
}
