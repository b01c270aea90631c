/*
 * Wraps a ManualResetEvent with a status code and a SelvatorEvent payload, so one thread can block
 * until another signals success or error. Set records the outcome in Status before it signals.
 * Reset puts Status back to esWaiting and clears the signal, but it leaves ResponseData as it was.
 */
using System.Threading;

namespace DorbeNor
{
	internal class ResetEvent
	{
		public ResetEvent( bool initialState)
		{
			m_evStatus = esWaiting;
			m_event = new ManualResetEvent ( initialState);
            m_evResponse = null;
		}

		public const int esWaiting = 0;
		public const int esReceived = 1;
		public const int esError = 2;

        public SelvatorEvent ResponseData
        {
            get { return m_evResponse;}
            set { m_evResponse = value;}
        }

		public bool Reset()
		{
			m_evStatus = esWaiting;
			return m_event.Reset();
		}

		public bool Set( bool bSuccess)
		{
			if ( bSuccess)
			{
				m_evStatus = esReceived;
			}
			else
			{
				m_evStatus = esError;
			}
			return m_event.Set();
		}

		public bool WaitOne( int millisecondsTimeout, bool exitContext)
		{
			// Timeout.Infinite (-1) takes the parameterless wait, which blocks until Set is called
			// and never uses exitContext.
			if ( millisecondsTimeout == Timeout.Infinite)
				return m_event.WaitOne ();
			return m_event.WaitOne ( millisecondsTimeout, exitContext);
		}

		public void Close()
		{
			m_event.Close();
		}

		public int Status
		{
			get { return m_evStatus; }
			set { m_evStatus = value; }
		}

		public ManualResetEvent ResetObj
		{
			get { return m_event;}
		}
	
		private SelvatorEvent m_evResponse;
		private int m_evStatus;
		private ManualResetEvent m_event;
	}
}
