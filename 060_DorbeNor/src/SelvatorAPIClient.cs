/*
 * Wraps a connection to a telephony server. Public request methods pack arguments into a
 * SelvatorAPIMsg and hand it to a SelvatorConnectionMngr; replies and unsolicited events come back
 * through NotifyConnected, NotifyDispatch, NotifySent and NotifyReceived, which complete pending
 * waits and raise the matching events. Open must run first, since it creates the manager and two
 * dormant timers. Connect or ConnectAsync then links up, and NotifyConnected starts a ping timer
 * that sends no-op requests and an alive timer that disconnects when nothing arrives. A request
 * with a positive nWait registers a keyed wait in SelvatorWaitEvents and blocks until
 * NotifyDispatch signals it or the timeout passes.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Threading;

namespace DorbeNor
{
	#region SelvatorAPIClient class
	
	/// <summary>
	/// SelvatorAPIClient class
	/// </summary>
	public class SelvatorAPIClient
	{
		/*
		 * classes internal variables
		 */
		private static int m_InvokeID = 0;
		/// <summary>
		/// When true and no ISynchronizeInvoke target is available, every Notify method drops its
		/// handlers instead of running them through delegate BeginInvoke. Exposed as
		/// CallbackAlwaysSynchronized.
		/// </summary>
		private bool m_onlySynchronized = false;
		/// <summary>
		/// When true, NotifyDispatch calls the sync target's Invoke and blocks until each handler
		/// returns; when false it posts with BeginInvoke. The connect, disconnect, send and receive
		/// notifications ignore this flag and always post. Exposed as ExecuteSyncEvents.
		/// </summary>
		private bool m_bSyncEvents = false;
		private string m_strClientName;
		private string m_strClientVersion;
		/// <summary>
		/// Stored and returned by ClientApiVersion only; no request method here reads it.
		/// </summary>
		private string m_strClientApiVersion;
		/// <summary>
		/// Internal field behind a read-only property, so only code inside the assembly can set the
		/// minimum client version.
		/// </summary>
		internal string m_strClientVersionMinimum;
		/// <summary>
		/// Version strings from the server side. m_strApiVer decides which VoiceMail fields are
		/// packed and whether the Interface methods send at all, always by string comparison.
		/// </summary>
		private string m_strApiVer, m_strServerVer;
		/// <summary>
		/// Port handed to the connection manager when Open creates it; changing Port afterwards
		/// does not reach a manager that already exists.
		/// </summary>
		private int m_nPort;
		/// <summary>
		/// Set true only by NotifyConnected when no error is recorded, cleared by Disconnect. While
		/// false, _sendSelvatorAPIMsg and SendCustom refuse to send, NotifyDispatch stops raising
		/// events, and the ping and alive timers are not restarted by traffic.
		/// </summary>
		private bool m_bConnected;
		/// <summary>
		/// Created by Open and released by Close; null means the client is not open, so Connect
		/// returns false, Disconnect returns early and sends fail.
		/// </summary>
		private SelvatorConnectionMngr m_ConnMngr;
		/// <summary>
		/// Callbacks are built once in the constructor and reused each time Open creates the
		/// timers.
		/// </summary>
		private TimerCallback m_tcPing;
		private TimerCallback m_tcAlive;
		/// <summary>
		/// Ping timer: fires OnSendPing every m_nPingInterval ms. NotifySent restarts it for every
		/// real request, so a no-op goes out only after that long without other outgoing traffic.
		/// </summary>
		private System.Threading.Timer m_tmPing;
		private int m_nPingInterval = 30000; // milliseconds
		/// <summary>
		/// Alive timer: fires OnAliveTimeout after m_nAliveInterval ms in which no non-no-op
		/// message was received, and that drops the session without a disconnect request.
		/// </summary>
		private System.Threading.Timer m_tmAlive;
		private int m_nAliveInterval = 35000; // milliseconds
		/// <summary>
		/// Position in m_lstServers of the server in use, or -1 for none; read and written only
		/// under m_SyncServer.
		/// </summary>
		private int m_nServer;
		/// <summary>
		/// Guards m_nServer alone; the server list itself is guarded by its own SyncRoot, so the
		/// two locks are never held together.
		/// </summary>
		private System.Threading.ReaderWriterLock m_SyncServer;
		/// <summary>
		/// Server addresses in registration order; ActiveServer turns m_nServer into an entry by
		/// walking to that position.
		/// </summary>
		private System.Collections.ArrayList m_lstServers;
		/// <summary>
		/// Error code of the latest dispatched event, or 41 written by _ConnectWorker after a
		/// failed connect. NotifyConnected treats any nonzero value as a failed connection and
		/// leaves m_bConnected false.
		/// </summary>
		private uint m_dwLastError;
		/// <summary>
		/// Handed to the connection manager in Open; Connect resets it and then waits on it for up
		/// to 6 seconds.
		/// </summary>
		private ResetEvent m_evWaitConnect;
		/// <summary>
		/// Handed to the connection manager in Open; Disconnect resets it, queues the disconnect
		/// request and waits on it for up to 10 seconds.
		/// </summary>
		private ResetEvent m_evWaitSend;
		/// <summary>
		/// Pending request waits keyed "responseCode.key"; _sendSelvatorAPIMsg adds and removes
		/// them, NotifyDispatch looks them up and signals them, Close empties the set.
		/// </summary>
		private SelvatorWaitEvents m_WaitEvents;
		/// <summary>
		/// Cached trace flag, so a value set before Open is passed to the manager as soon as Open
		/// creates it.
		/// </summary>
		private bool m_bTraceSendReceiveEnable;
		/// <summary>
		/// Installs a callback that supplies the ISynchronizeInvoke target each time one is needed.
		/// While it is set it overrides anything stored through SynchronizingObject; passing null
		/// falls back to the stored object.
		/// </summary>
		public void SetISynchronizeInvokeProvider( QuerryISynchronizeInvokeDelegate deleg )
		{
			m_querryISynchronizeObjDelegate = deleg;
		}

		/// <summary>
		/// Resolved on every read: the provider callback wins when installed, otherwise the stored
		/// object. The dispatch loops read it once per handler, so the provider is called again for
		/// each handler.
		/// </summary>
		private ISynchronizeInvoke m_SyncObj
		{
			get
			{
				if ( m_querryISynchronizeObjDelegate == null )
				{
					return __syncObj__;
				}
				return m_querryISynchronizeObjDelegate();
			}
			set
			{
				// Always stores the value, even while a provider callback is installed; the stored
				// object is used only once the provider is cleared.
				__syncObj__ = value;
			}
		}

		/// <summary>
		/// When true and no sync target is found, connection, send, receive and dispatch handlers
		/// are skipped instead of running on thread-pool threads through delegate BeginInvoke.
		/// </summary>
		public bool CallbackAlwaysSynchronized
		{
			get
			{
				return m_onlySynchronized;
			}
			set
			{
				m_onlySynchronized = value;
			}
		}

		/// <summary>
		/// Signature of the provider callback that SetISynchronizeInvokeProvider installs.
		/// </summary>
		public delegate ISynchronizeInvoke QuerryISynchronizeInvokeDelegate();
		private ISynchronizeInvoke __syncObj__ = null;
		private QuerryISynchronizeInvokeDelegate m_querryISynchronizeObjDelegate = null;

		/*
		 * constructor
		 */
		public SelvatorAPIClient()
		{
			// m_InvokeID is static, so all instances share it and each new instance sets it back
			// to 0; the next generated invoke ID is then 1.
			m_InvokeID = 0;
			m_SyncObj = null;
			m_bSyncEvents = false;
			m_strClientName = "";
			m_strClientVersion = "";
			// Default client API version, readable and writable through ClientApiVersion.
			m_strClientApiVersion = "3.0";
			m_strApiVer = "";
			m_strServerVer = "";
			m_ConnMngr = null;
			m_nPort = 0;
			m_bConnected = false;
			// -1 means no active server, so ActiveServer returns an empty string until an index is
			// assigned.
			m_nServer = -1;
			m_SyncServer = new System.Threading.ReaderWriterLock();
			// 10 is only the initial capacity; the list grows as RegisterServer adds entries.
			m_lstServers = new System.Collections.ArrayList(10);
			m_tcPing = new TimerCallback(OnSendPing);
			m_tcAlive = new TimerCallback(OnAliveTimeout);
			m_tmPing = null;
			m_nPingInterval = 30000; // milliseconds
			m_tmAlive = null;
			// Same rule as the KeepAlivetimeout setter: with the 30000 ms ping interval the alive
			// interval is 35000 ms.
			m_nAliveInterval = m_nPingInterval + 5000; // milliseconds
			m_dwLastError = 0;
			// Both reset events start non-signalled; each wait resets its event again before the
			// operation it waits for.
			m_evWaitConnect = new ResetEvent( false );
			m_evWaitSend = new ResetEvent( false );
			m_WaitEvents = new SelvatorWaitEvents();
			// Event fields start empty; each Notify method checks for null and raises nothing when
			// no handler is attached.
			OnConnect = null;
			OnDisconnect = null;
			OnSend = null;
			OnReceive = null;
			OnLogin = null;
			OnQuerySecondaryPhones = null;
			OnLoginSecure = null;
			OnLogout = null;
			OnGetForwarding = null;
			OnSetForwarding = null;
			OnDoNotDisturb = null;
			OnRedirectCall = null;
			OnQuerySecondaryPhones = null;
			OnVoiceMail = null;
			OnVoiceMailList = null;
			OnMakeCall = null;
			OnPickupCall = null;
			OnAnswerCall = null;
			OnParkCall = null;
			OnHoldCall = null;
			OnRetrieveCall = null;
			OnAlternateCall = null;
			OnReconnectCall = null;
			OnDropCall = null;
			OnDialDigits = null;
			OnSingleTransfer = null;
			OnSetupTransfer = null;
			OnCompleteTransfer = null;
			OnSingleConference = null;
			OnSetupConference = null;
			OnCompleteConference = null;
			OnDropConference = null;
			OnConferenceCall = null;
			OnAgentStateEvent = null;
			OnPhoneStateEvent = null;
			OnCallConnectionEvent = null;
			OnClientMonitorEvent = null;
			OnCallMediaEvent = null;
			OnInterfaceDataEvent = null;
			OnApplicationGetData = null;
			OnApplicationSetData = null;
			OnCallGetData = null;
			OnCallSetData = null;
			OnQueueStatsEvent = null;
			OnQueryPhoneConfig = null;
			OnFailure = null;
			OnQueryAgentState = null;
			OnQueryPhoneState = null;
			OnQueryQueueStats = null;
			OnQueryRTPStatistics = null;
			OnSetAgentState = null;
			OnSetCallerName = null;
			OnSetPassword = null;
			OnGetRemoteMode = null;
			OnSetRemoteMode = null;
			OnGetEventFilter = null;
			OnSetEventFilter = null;
			OnMeetmeQuery = null;
			OnSetRTPStatsMode = null;
			OnSetMessageWaiting = null;
			OnQueryAgentList = null;
			OnRouteCall = null;
			OnRoutePlayPrompt = null;
			OnRouteCollectDigits = null;
			OnRouteMakeAutodialCall = null;
			OnCustom = null;
			OnMeetmeLogin = null;
			OnMeetmeLogout = null;
			OnMeetmeDialout = null;
			OnMeetmeEnableJoinLeaveTones = null;
			OnMeetmeMute = null;
			OnMeetmeLock = null;
			OnMeetmeHandRaiseAck = null;
			OnMeetmeDropCall = null;
			OnMeetmeRollCall = null;
			OnMeetmeModify = null;
			OnMeetmeSetCallInfo = null;
			OnMeetmeOperator = null;
			OnMeetmeChangedEvent = null;
			OnMeetmeCallConnectionEvent = null;
			OnMeetmeMute = null;
			return;
		}

		/*
		 * destructor
		 */
		~SelvatorAPIClient()
		{
			// Finalizer path: Close(true) skips stopping and disposing the timers, the disconnect
			// request and OnDisconnect, but still finishes and disposes the connection manager and
			// empties the wait set.
			Close( true );
			return;
		}

		/// <summary>
		/// Getter refreshes the cached flag from the manager when one exists; the setter caches the
		/// value and forwards it, so the flag stays in step whether set before or after Open.
		/// </summary>
		public bool TraceSendReceiveEnable
		{
			get
			{
				if ( m_ConnMngr != null )
				{
					m_bTraceSendReceiveEnable = m_ConnMngr.TraceSendReceiveEnable;
				}
				return m_bTraceSendReceiveEnable;
			}
			set
			{
				m_bTraceSendReceiveEnable = value;
				if ( m_ConnMngr != null )
				{
					m_ConnMngr.TraceSendReceiveEnable = m_bTraceSendReceiveEnable;
				}
			}
		}

		/*
		 * Open() method
		 */
		public bool Open()
		{
			// Starts true, so calling Open while a manager already exists reports success without
			// creating anything.
			bool retVal = true;
			
			// The same monitor guards Close, Connect, Disconnect, SetEventFilter and
			// _sendSelvatorAPIMsg, so opening cannot interleave with them.
			lock(this)
			{
				if (this.m_ConnMngr == null)
				{
					/*
					 * spawn connection manager
					 */
					this.m_ConnMngr = new SelvatorConnectionMngr( this, m_nPort );
					// The manager receives the reset events that Connect and Disconnect block on.
					this.m_ConnMngr.WaitConnect = m_evWaitConnect;
					this.m_ConnMngr.WaitSend = m_evWaitSend;
					this.m_ConnMngr.TraceSendReceiveEnable = m_bTraceSendReceiveEnable;
					// Clears any phone filter left from a previous session, so IsMatchingStrPhone
					// matches every phone until SetEventFilter stores a new one.
					this.m_strPhoneFilter = "";

					/*
					 * set success or failure
					 */
					retVal = this.m_ConnMngr.Valid;
					// An invalid manager stays assigned but gets no timers; Close still finishes
					// and disposes it.
					if (retVal)
					{
						// Timers are created dormant, with infinite due time and period;
						// NotifyConnected starts them once a connection succeeds.
						m_tmPing = new Timer( m_tcPing, this, Timeout.Infinite, Timeout.Infinite );
						m_tmAlive = new Timer( m_tcAlive, this, Timeout.Infinite, Timeout.Infinite );
					}
				}
			}
			return retVal;
		}
		
		/*
		 * Close() method
		 */
		public void Close()
		{
			// Normal shutdown: sends the disconnect request and raises OnDisconnect if connected,
			// and disposes the timers.
			Close( false );
		}
		/// <summary>
		/// bDestroy is true only on the finalizer path; the normal path also disposes the timers.
		/// </summary>
		private void Close( bool bDestroy )
		{
			lock(this)
			{
				// Disconnect runs before the manager is finished, so a live session can still
				// queue its disconnect request through it.
				Disconnect( true, bDestroy );
				if ( !bDestroy )
				{
					if ( m_tmAlive != null )
					{
						// Disposed and nulled, so a later Open creates fresh timers and nothing
						// else can restart these.
						m_tmAlive.Dispose();
						m_tmAlive = null;
					}
					if ( m_tmPing != null )
					{
						m_tmPing.Dispose();
						m_tmPing = null;
					}
				}

				if (this.m_ConnMngr != null)
				{
					// Finish runs before Dispose; nulling the field makes Connect return false,
					// Disconnect return early and sends fail afterwards.
					this.m_ConnMngr.Finish();
					this.m_ConnMngr.Dispose();
					this.m_ConnMngr = null;
				}
				// Drops every pending request wait registered by _sendSelvatorAPIMsg.
				m_WaitEvents.Empty();
			}
			return;
		}


		/*
		 * Connect() method
		 */
		public bool Connect()
		{
			lock(this)
			{
				// Without Open there is no manager to connect through.
				if (this.m_ConnMngr == null)
					return false;
				// An existing session is reported as success without a new attempt.
				if (this.IsConnected)
					return true;
				// Reset before connecting so a signal left over from an earlier attempt cannot end
				// this wait early.
				m_evWaitConnect.Reset();
				if ( m_ConnMngr.Connect() == false )
				{
					return false;
				}
				// Waits up to 6000 ms. A signal alone is not success: the result is the flag
				// NotifyConnected sets only when no error was recorded, so a signalled but failed
				// connect still returns false.
				if ( m_evWaitConnect.WaitOne( 6000, true ) )
				{
					return m_bConnected;
				}
				// No signal within 6 seconds counts as failure, with m_bConnected left untouched.
				return false;
			}
		}

		/*
		 * private worker method of the ConnectAsync() method
		 */
		private void _ConnectWorker()
		{
			// Runs on a thread-pool thread started by ConnectAsync. The monitor is re-entrant, so
			// the lock that Connect takes inside this one does not block.
			lock(this)
			{
				bool bSuccess = Connect();
				if ( bSuccess == false )
				{
					// Only a failure with no code recorded yet gets 41, so a code already set from
					// a dispatched event is kept.
					if ( m_dwLastError == 0 )
					{
						m_dwLastError = 41; // connection timeout
					}
					// With a nonzero error, NotifyConnected leaves m_bConnected false and raises
					// OnConnect reporting a failed connection, which is how an asynchronous caller
					// learns the result.
					NotifyConnected();
				}
			}
		}

        /// <summary>
        /// Completion callback for the asynchronous connect: EndInvoke runs only when the async
        /// state is the worker delegate, and any exception it raises is swallowed.
        /// </summary>
        public static void _ConnectWorker_CallbackHandler(IAsyncResult result)
        {
            try
            {
                _ConnectWorkerDelegate componentDelegate = result.AsyncState as _ConnectWorkerDelegate;
                if (componentDelegate != null)
                    componentDelegate.EndInvoke(result);
            }
            catch { }
        }

        /// <summary>
        /// Forwards to the connection manager, so Open must have created one first.
        /// </summary>
        public void SwapServerIp(string newMasterServerIP)
        {
            m_ConnMngr.SwapServerIp(newMasterServerIP);
        }

		/*
		 * ConnectAync() method
		 */
		private delegate void _ConnectWorkerDelegate();
		/// <summary>
		/// Starts _ConnectWorker on a thread-pool thread and returns at once; the outcome is
		/// observed through OnConnect and IsConnected.
		/// </summary>
		public void ConnectAsync()
		{
			lock(this)
			{
				if (this.m_ConnMngr == null)
					throw new Exception("ConnectAsync() cannot be called because: m_ConnMngr == null");
                _ConnectWorkerDelegate del = new _ConnectWorkerDelegate(_ConnectWorker);
				del.BeginInvoke(new AsyncCallback(_ConnectWorker_CallbackHandler), null);
			}
		}


		/*
		 * Disconnect() method
		 */
		public void Disconnect( bool bNotify )
		{
			// Public form never takes the destroy path, so timers are stopped and OnDisconnect is
			// raised.
			Disconnect( bNotify, false );
		}
		/// <summary>
		/// bNotify decides whether a disconnect request is sent; bDestroy, used only by the
		/// finalizer, suppresses timer changes, the request and the event.
		/// </summary>
		private void Disconnect( bool bNotify, bool bDestroy )
		{
			lock(this)
			{
				DorbeNor.SelvatorAPIMsg msg;
				// Not open: nothing to stop or notify.
				if (this.m_ConnMngr == null)
					return;
				if ( bDestroy == false
					&&
					m_tmPing != null )
				{
					// Stopping both timers first keeps a ping or an alive timeout from firing
					// while the session is torn down.
					m_tmPing.Change( Timeout.Infinite, Timeout.Infinite );
				}
				if ( bDestroy == false
					&&
					m_tmAlive != null )
				{
					m_tmAlive.Change( Timeout.Infinite, Timeout.Infinite );
				}

				// Everything below runs only for a live session, so a repeated Disconnect only
				// stops the timers again.
				if (m_bConnected)
				{
					// Cleared first: from here IsConnected is false, so NotifySent will not
					// restart the ping timer for the disconnect request and NotifyDispatch raises
					// no more events.
					m_bConnected = false;
					// The manager is reset before the disconnect request is queued through it.
					m_ConnMngr.Reset();
					if ( bDestroy == false )
					{
						if ( bNotify != false )
						{
							// Reset right before sending so only the signal for this disconnect
							// request can end the wait.
							m_evWaitSend.Reset();
							// UInt32.MaxValue is the invoke ID this class also uses for its ping,
							// marking requests the client issues on its own.
							msg = new DorbeNor.SelvatorAPIMsg( (uint)eSelvatorRequestType.REQTYPE_DISCONNECT, 0, UInt32.MaxValue );
							m_ConnMngr.Send( msg );
							// Waits at most 10000 ms and carries on whether or not the send was
							// confirmed.
							m_evWaitSend.WaitOne( 10000, false );
						}
					}

					// Captured before the index is cleared, because ActiveServer returns an empty
					// string once the index is -1; the event thus names the server just left.
					string strCurServer = this.ActiveServer;
					this.ActiveServerIndex = -1;
					
					if ( bDestroy == false
						&&
						OnDisconnect != null)
					{
						System.Delegate[] invokeList = OnDisconnect.GetInvocationList();
						if ( invokeList != null 
							&& 
							invokeList.Length > 0 )
						{
							// m_bConnected is already false here, so every handler is told the
							// connection is down.
							DorbeNor.SelvatorConnectionEvent evConn =
								new SelvatorConnectionEvent( strCurServer, m_bConnected, DateTime.Now );
							foreach( ConnectionEventHandler eh in invokeList )
							{
								// With a sync target, each handler is posted to it and runs later
								// on the target's thread; this loop does not wait for it.
								if ( m_SyncObj != null )
								{
									m_SyncObj.BeginInvoke(
										eh,
										new object[]{ this, evConn } );
								}
								else
								{
									if ( m_onlySynchronized == true )
									{
										// No target and CallbackAlwaysSynchronized: the loop stops
										// at the first handler, so none of them runs.
										break;
									}
									eh.BeginInvoke( this, evConn, null, null ); // Note: If this line throws an exception, make sure that you have called the method SetISynchronizeInvokeProvider()
								}
							}
						}
					}
				}
			}
		}

		/*
		 * ClearServerList() method
		 */
		public void ClearServerList()
		{
			// The synchronized wrapper shares the same list, so Clear runs under its SyncRoot, the
			// lock ActiveServer holds while walking the list.
			ArrayList list=ArrayList.Synchronized(m_lstServers);
			list.Clear();

			// The index goes back to -1 under the writer lock; AcquireWriterLock throws
			// ApplicationException if the lock is not obtained within 5000 ms.
			m_SyncServer.AcquireWriterLock( 5000 );
				m_nServer = -1;
			m_SyncServer.ReleaseWriterLock();
		}

		/*
		 * RegisterServer() method
		 */
		public void RegisterServer( string strIP )
		{
			// Appends under the list's SyncRoot. Duplicates are kept, and an entry's position is
			// the value ActiveServerIndex refers to.
			ArrayList list=ArrayList.Synchronized(m_lstServers);
			list.Add( strIP );
		}

		/*
		 * SendCustom() method
		 */
		public bool SendCustom( SelvatorAPIMsg msg )
		{
			// Checks the connection but, unlike _sendSelvatorAPIMsg, takes no lock and never
			// waits; the message goes out exactly as the caller built it, and true only means it
			// was handed to the manager.
			if (IsConnected == false || m_ConnMngr == null)
			{
				return false;
			}
			m_ConnMngr.Send( msg );
			return true;
		}

		/*
		 * MeetmeLogin() method
		 */
		public bool MeetmeLogin( 
			uint dwInvokeID,
			uint dwConfID
			)
		{
			// Overloads taking dwInvokeID use the caller's ID as given and send with nWait 0: no
			// wait is registered, the result only tells whether the message was handed over, and
			// replies arrive only through events.
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_LOGIN, 0, dwInvokeID );
			apiMsg.AddDword( dwConfID );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_LOGIN, 0, null );
		}
		public bool MeetmeLogin( 
			uint dwConfID,
			SelvatorMeetmeLoginEvent monitor,
			int nWait )
		{
            if (monitor != null)
            {
                // Waiting overloads clear Error on the caller's object first; the object is filled
                // only when a reply arrives, so after a timeout it shows 0 instead of a stale
                // code.
                monitor.Error = 0;
            }
            // A fresh invoke ID from the shared counter; it keys the wait because meetme login
            // replies are not device-keyed.
            SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_LOGIN, 0, _getNextInvokeID());
			apiMsg.AddDword( dwConfID );
			// The reply is copied into monitor when it arrives, even with an error status.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_LOGIN, nWait, monitor );
		}

		/*
		 * MeetmeLogout() method
		 */
		public bool MeetmeLogout( 
			uint dwInvokeID,
			uint dwConfID
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_LOGOUT, 0, dwInvokeID );
			apiMsg.AddDword( dwConfID );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_LOGOUT, 0, null );
		}
		public bool MeetmeLogout( 
			uint dwConfID,
			SelvatorMeetmeEvent monitor,
			int nWait )
		{
            if (monitor != null)
            {
                monitor.Error = 0;
            }
            // The caller's SelvatorMeetmeEvent receives the logout reply's data.
            SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_LOGOUT, 0, _getNextInvokeID());
			apiMsg.AddDword( dwConfID );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_LOGOUT, nWait, monitor );
		}

		/*
		 * MeetmeDialout() method
		 */
		public bool MeetmeDialout( 
			uint dwInvokeID,
			uint dwConfID,
			SelvatorMeetmeDialoutEntry[] parties
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_DIALOUT, 0, dwInvokeID );
			apiMsg.AddDword( dwConfID );
			// The party count precedes the entries, each packed as number, name, no-answer timer
			// and menu timer. parties must not be null; an empty array sends a count of 0 and no
			// entries.
			apiMsg.AddDword( (uint)parties.Length );
			for ( int i=0; i<parties.Length; i++ )
			{
				apiMsg.AddString( parties[i].strNumber );
				apiMsg.AddString( parties[i].strName );
				apiMsg.AddDword( parties[i].dwNoAnswerTimer );
				apiMsg.AddDword( parties[i].dwMenuTimer );
			}
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_DIALOUT, 0, null );
		}
		public bool MeetmeDialout( 
			uint dwConfID,
			SelvatorMeetmeDialoutEntry[] parties,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_DIALOUT, 0, _getNextInvokeID() );
			apiMsg.AddDword( dwConfID );
			apiMsg.AddDword( (uint)parties.Length );
			for ( int i=0; i<parties.Length; i++ )
			{
				apiMsg.AddString( parties[i].strNumber );
				apiMsg.AddString( parties[i].strName );
				apiMsg.AddDword( parties[i].dwNoAnswerTimer );
				apiMsg.AddDword( parties[i].dwMenuTimer );
			}
			// Waits for the reply but passes no result object, so only success or failure is
			// reported.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_DIALOUT, nWait, null );
		}

		/*
		 * MeetmeEnableJoinLeaveTones() method
		 */
		public bool MeetmeEnableJoinLeaveTones( 
			uint dwInvokeID,
			uint dwConfID,
			bool bEnable )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_ENABLE_JOIN_LEAVE_TONES, 0, dwInvokeID );
			apiMsg.AddDword( dwConfID );
			if (bEnable)
			{

				// The flag is sent as a dword built from eSelvatorBoolType after the conference
				// ID.
				apiMsg.AddDword( (uint)eSelvatorBoolType.BOOL_TRUE );
			}
			else
			{
				apiMsg.AddDword( (uint)eSelvatorBoolType.BOOL_FALSE );
			}
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_ENABLE_JOIN_LEAVE_TONES, 0, null );
		}
		public bool MeetmeEnableJoinLeaveTones( 
			uint dwConfID,
			bool bEnable,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_ENABLE_JOIN_LEAVE_TONES, 0, _getNextInvokeID() );
			apiMsg.AddDword( dwConfID );
			if (bEnable)
			{
				apiMsg.AddDword( (uint)eSelvatorBoolType.BOOL_TRUE );
			}
			else
			{
				apiMsg.AddDword( (uint)eSelvatorBoolType.BOOL_FALSE );
			}
			// Reply data is not kept; only the status decides the result.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_ENABLE_JOIN_LEAVE_TONES, nWait, null );
		}

		/*
		 * MeetmeMute() method
		 */
		public bool MeetmeMute( 
			uint dwInvokeID,
			uint dwConfID,
			string oidCall,
			bool bMute )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_MUTE, 0, dwInvokeID );
			apiMsg.AddDword( dwConfID );
			apiMsg.AddOid( oidCall );
			if (bMute)
			{
				// Muting sends 1 and unmuting 0, after the conference ID and the call OID.
				apiMsg.AddDword( 1 );
			}
			else
			{
				apiMsg.AddDword( 0 );
			}
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_MUTE, 0, null );
		}
		public bool MeetmeMute( 
			uint dwConfID,
			string oidCall,
			bool bMute,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_MUTE, 0, _getNextInvokeID() );
			apiMsg.AddDword( dwConfID );
			apiMsg.AddOid( oidCall );
			if (bMute)
			{
				apiMsg.AddDword( 1 );
			}
			else
			{
				apiMsg.AddDword( 0 );
			}
			// Waits for the mute reply but keeps none of its data.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_MUTE, nWait, null );
		}

		/*
		 * MeetmeLock() method
		 */
		public bool MeetmeLock( 
			uint dwInvokeID,
			uint dwConfID,
			bool bLock )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_LOCK, 0, dwInvokeID );
			apiMsg.AddDword( dwConfID );
			if (bLock)
			{
				// Locking sends 1 and unlocking 0, after the conference ID.
				apiMsg.AddDword( 1 );
			}
			else
			{
				apiMsg.AddDword( 0 );
			}
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_LOCK, 0, null );
		}
		public bool MeetmeLock( 
			uint dwConfID,
			bool bLock,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_LOCK, 0, _getNextInvokeID() );
			apiMsg.AddDword( dwConfID );
			if (bLock)
			{
				apiMsg.AddDword( 1 );
			}
			else
			{
				apiMsg.AddDword( 0 );
			}
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_LOCK, nWait, null );
		}

		/*
		 * MeetmeHandRaiseAck() method
		 */
		public bool MeetmeHandRaiseAck( 
			uint dwInvokeID,
			uint dwConfID,
			string oidCall )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_HAND_RAISE_ACK, 0, dwInvokeID );
			apiMsg.AddDword( dwConfID );
			apiMsg.AddOid( oidCall );
			// Packed as conference ID then call OID; explicit-ID overloads never wait.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_HAND_RAISE_ACK, 0, null );
		}
		public bool MeetmeHandRaiseAck( 
			uint dwConfID,
			string oidCall,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_HAND_RAISE_ACK, 0, _getNextInvokeID() );
			apiMsg.AddDword( dwConfID );
			apiMsg.AddOid( oidCall );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_HAND_RAISE_ACK, nWait, null );
		}

		/*
		 * MeetmeDropCall() method
		 */
		public bool MeetmeDropCall( 
			uint dwInvokeID,
			uint dwConfID,
			string oidCall )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_DROP, 0, dwInvokeID );
			apiMsg.AddDword( dwConfID );
			apiMsg.AddOid( oidCall );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_DROP, 0, null );
		}
		public bool MeetmeDropCall( 
			uint dwConfID,
			string oidCall,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_DROP, 0, _getNextInvokeID() );
			apiMsg.AddDword( dwConfID );
			apiMsg.AddOid( oidCall );
			// Waits for the drop reply with no result object.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_DROP, nWait, null );
		}

		/*
		 * MeetmeRollCall() method
		 */
		public bool MeetmeRollCall( 
			uint dwInvokeID,
			uint dwConfID,
			string oidCall )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_ROLLCALL, 0, dwInvokeID );
			apiMsg.AddDword( dwConfID );
			apiMsg.AddOid( oidCall );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_ROLLCALL, 0, null );
		}
		public bool MeetmeRollCall( 
			uint dwConfID,
			string oidCall,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_ROLLCALL, 0, _getNextInvokeID() );
			apiMsg.AddDword( dwConfID );
			apiMsg.AddOid( oidCall );
			// Same packing as the explicit-ID form, with a generated invoke ID and a wait.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_ROLLCALL, nWait, null );
		}

		/*
		 * MeetmeModify() method
		 */
		public bool MeetmeModify( 
			uint dwInvokeID,
			uint dwConfID,
			string strTopic,
			uint dwDuration,
			uint dwPorts
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_MODIFY, 0, dwInvokeID );
			apiMsg.AddDword( dwConfID );
			apiMsg.AddString( strTopic );
			apiMsg.AddDword( dwDuration );
			apiMsg.AddDword( dwPorts );
			// Packed in the order conference ID, topic, duration, ports.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_MODIFY, 0, null );
		}
		public bool MeetmeModify( 
			uint dwConfID,
			string strTopic,
			uint dwDuration,
			uint dwPorts,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_MODIFY, 0, _getNextInvokeID() );
			apiMsg.AddDword( dwConfID );
			apiMsg.AddString( strTopic );
			apiMsg.AddDword( dwDuration );
			apiMsg.AddDword( dwPorts );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_MODIFY, nWait, null );
		}

		/*
		 * MeetmeOperator() method
		 */
		public bool MeetmeOperator( 
			uint dwInvokeID,
			uint dwConfID
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_OPERATOR, 0, dwInvokeID );
			apiMsg.AddDword( dwConfID );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_OPERATOR, 0, null );
		}
		public bool MeetmeOperatorEx( 
			uint dwConfID,
			int nWait )
		{
			// The waiting variant is named MeetmeOperatorEx and passes no result object.
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_OPERATOR, 0, _getNextInvokeID() );
			apiMsg.AddDword( dwConfID );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_OPERATOR, nWait, null );
		}

		/*
		 * MeetmeSetCallInfo() method
		 */
		public bool MeetmeSetCallInfo( 
			uint dwInvokeID,
			uint dwConfID,
			string oidCall,
			string strInfo )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_SET_CALL_INFO, 0, dwInvokeID );
			apiMsg.AddDword( dwConfID );
			apiMsg.AddOid( oidCall );
			// Packed as conference ID, call OID, then the info string.
			apiMsg.AddString( strInfo );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_SET_CALL_INFO, 0, null );
		}
		public bool MeetmeSetCallInfo( 
			uint dwConfID,
			string oidCall,
			string strInfo,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_SET_CALL_INFO, 0, _getNextInvokeID() );
			apiMsg.AddDword( dwConfID );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strInfo );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_SET_CALL_INFO, nWait, null );
		}

		/*
		 * MeetmeQuery() method
		 */
		public bool MeetmeQuery( 
			uint dwInvokeID,
			uint dwConfID
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_GETINFO, 0, dwInvokeID );
			apiMsg.AddDword( dwConfID );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_GETINFO, 0, null );
		}
		public bool MeetmeQuery( 
			uint dwConfID,
			SelvatorMeetmeQueryEvent query,
			int nWait )
		{
            if (query != null)
            {
                query.Error = 0;
            }
            SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MEETME_GETINFO, 0, _getNextInvokeID());
			apiMsg.AddDword( dwConfID );
			// The reply fills query when it arrives; with nWait 0 nothing is filled and true only
			// means the request was sent.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_GETINFO, nWait, query );
		}

		/*
		 * Login() method
		 */
		public bool Login( 
			uint dwInvokeID,
			string strDevice,
			string strPassword,
			string strNewPassword )
		{
			// Starts device monitoring: device, current password and new password go out as three
			// strings in that order.
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_START_MONITOR, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddString( strPassword );
			apiMsg.AddString( strNewPassword );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MONITOR_START, 0, null );
		}
		public bool Login( 
			string strDevice,
			string strPassword,
			string strNewPassword,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_START_MONITOR, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddString( strPassword );
			apiMsg.AddString( strNewPassword );

			// Waits for the monitor-start reply with no result object.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MONITOR_START, nWait, null );
		}
		public bool Login( 
			string strDevice,
			string strPassword,
			string strNewPassword,
			SelvatorMonitorStartEvent monitor,
			int nWait )
		{
			if ( monitor != null )
			{
				// Cleared first, so a timeout leaves 0 instead of a code from an earlier login.
				monitor.Error = 0;
			}
			
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_START_MONITOR, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddString( strPassword );
			apiMsg.AddString( strNewPassword );

			// The reply is copied into monitor when it arrives, whatever its error code.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MONITOR_START, nWait, monitor );
		}

		/*
		 * LoginSecure() method
		 */
		public static string MD5EncryptPassword( string strPassword, string strNonce )
		{
			// Builds the digest for LoginSecure: lowercase hex MD5 of the ASCII password, then
			// lowercase hex MD5 of that hex string followed by a colon and the nonce. The result
			// is always 32 hex characters.
			System.Security.Cryptography.MD5 md5Computer = new System.Security.Cryptography.MD5CryptoServiceProvider();

            // ASCII encoding turns each non-ASCII character into '?', so such passwords hash as if
            // they held question marks; a null password makes GetBytes throw.
            byte[] bytHashValue1 = md5Computer.ComputeHash( System.Text.Encoding.ASCII.GetBytes( strPassword ) );
            string strHashValue1 = "";
            if ( bytHashValue1 != null )
            {
                int nArrayLen = bytHashValue1.Length;
                // MD5 output is 16 bytes, so the cap never shortens it; each byte adds two hex
                // digits, giving 32 characters.
                if ( nArrayLen > 16 )
                {
                    nArrayLen = 16;
                }
                for ( int i=0; i<nArrayLen; i++ )
                {
                    // "x2" keeps leading zeros, so byte 10 becomes "0a" and the length stays
                    // fixed.
                    strHashValue1 += bytHashValue1[ i ].ToString( "x2" );
                }
            }
            // Second round hashes the 32-character hex string, a colon and the nonce, so the same
            // nonce must be given to get the same digest.
            byte[] bytHashValue2 = md5Computer.ComputeHash( System.Text.Encoding.ASCII.GetBytes( strHashValue1 + ":" + strNonce ) );
            string strHashValue2 = "";
            if ( bytHashValue2 != null )
            {
                int nArrayLen = bytHashValue2.Length;
                if ( nArrayLen > 16 )
                {
                    nArrayLen = 16;
                }
                for ( int i=0; i<nArrayLen; i++ )
                {
                    strHashValue2 += bytHashValue2[ i ].ToString( "x2" );
                }
            }
            return strHashValue2;
		}

		public bool LoginSecure( 
			uint dwInvokeID,
			string strDevice,
			string strNonce,
			string strDigest )
		{
			// Explicit-ID secure login: device, nonce and digest go out as three strings and no
			// reply is awaited.
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_START_MONITOR_SECURE, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddString( strNonce );
			apiMsg.AddString( strDigest );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MONITOR_START_SECURE, 0, null );
		}
		public bool LoginSecure( 
			string strDevice,
			ref string strNonce,
			string strDigest,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_START_MONITOR_SECURE, 0, _getNextInvokeID() );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddString( strNonce );
			apiMsg.AddString( strDigest );

			// A private event object collects the reply so its Error and Nonce can be examined
			// below.
			SelvatorSecureMonitorStartEvent evMonitor = new SelvatorSecureMonitorStartEvent();
			// This is true only for a success status; the error cases below are reached because
			// NotifyDispatch also reports success for two secure-login error codes, and the copied
			// reply still carries the error.
			if ( _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MONITOR_START_SECURE, nWait, evMonitor ) )
			{
				switch( evMonitor.Error )
				{
					case (uint)SelvatorResponseError.ERR_OK:						// success
						strNonce = evMonitor.Nonce;
						return true;
					// strNonce keeps its input value in this case.
					case (uint)SelvatorResponseError.ERR_SECURE_LOGIN_NO_NONCE:	// tell caller she must wait for a nonce
						return false;
					case (uint)SelvatorResponseError.ERR_SECURE_LOGIN_BAD_DIGEST:	// tell caller she must wait for a nonce and retry
					case (uint)SelvatorResponseError.ERR_SECURE_LOGIN_DENY:		// vdn is not allowed
						// On a bad digest or a denial the nonce from the reply still replaces
						// strNonce, so the caller can compute a fresh digest and retry.
						strNonce = evMonitor.Nonce;
						return false;
				}
			}
			// Also reached on timeout, when not connected, or for any other error code; strNonce
			// then keeps its input value.
			return false;
		}
		public bool LoginSecure( 
			string strDevice,
			ref string strNonce,
			string strDigest,
			SelvatorSecureMonitorStartEvent monitor,
			int nWait )
		{
			if ( monitor != null )
			{
				monitor.Error = 0;
			}
			
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_START_MONITOR_SECURE, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddString( strNonce );
			apiMsg.AddString( strDigest );

			// Unlike the overload above, strNonce is never updated here; the nonce is read from
			// monitor.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MONITOR_START_SECURE, nWait, monitor );
		}

		/*
		 * Logout() method
		 */
		public bool Logout( 
			uint dwInvokeID,
			string strDevice )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_STOP_MONITOR, 0, dwInvokeID );
			
			// Stops monitoring for the device; only the device string is sent.
			apiMsg.AddString( strDevice );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MONITOR_STOP, 0, null );
		}
		public bool Logout( 
			string strDevice,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_STOP_MONITOR, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MONITOR_STOP, nWait, null );
		}

		/*
		 * SetCallerName() method
		 */
		public bool SetCallerName( 
			uint dwInvokeID,
			string strDevice,
			string oidCall,
			string strName )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SET_CALLER_NAME, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			// Packed as device, call OID, then the new caller name.
			apiMsg.AddString( strName );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_CALLER_NAME, 0, null );
		}
		public bool SetCallerName( 
			string strDevice,
			string oidCall,
			string strName,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SET_CALLER_NAME, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strName );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_CALLER_NAME, nWait, null );
		}

		/*
		 * SetPassword() method
		 */
		public bool SetPassword( 
			uint dwInvokeID,
			string strDevice,
			string strOldPwd,
			string strNewPwd )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SET_PASSWORD, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddString( strOldPwd );
			// Packed as device, old password, new password.
			apiMsg.AddString( strNewPwd );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_PASSWORD, 0, null );
		}
		public bool SetPassword( 
			string strDevice,
			string strOldPwd,
			string strNewPwd,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SET_PASSWORD, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddString( strOldPwd );
			apiMsg.AddString( strNewPwd );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_PASSWORD, nWait, null );
		}

		/*
		 * GetRemoteMode() method
		 */
		public bool GetRemoteMode( 
			uint dwInvokeID,
			string strDevice )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_GET_REMOTE_MODE, 0, dwInvokeID );
			apiMsg.AddString( strDevice );

			// With nWait 0 the response code is unused, since it only keys a wait.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_GET_REMOTE_MODE, 0, null );
		}
		public bool GetRemoteMode( 
			string strDevice,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_GET_REMOTE_MODE, 0, _getNextInvokeID() );
			apiMsg.AddString( strDevice );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_GET_REMOTE_MODE, nWait, null );
		}
		public bool GetRemoteMode( 
			string strDevice,
			SelvatorRemoteMode mode,
			int nWait )
		{
			if ( mode != null )
			{
				// Cleared first so a timeout does not leave a stale code in mode.
				mode.Error = 0;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_GET_REMOTE_MODE, 0, _getNextInvokeID() );
			apiMsg.AddString( strDevice );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_GET_REMOTE_MODE, nWait, mode );
		}

		/*
		 * SetRemoteMode() method
		 */
		public bool SetRemoteMode( 
			uint dwInvokeID,
			string strDevice,
			string strNumber,
			bool bEnabled )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SET_REMOTE_MODE, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddString( strNumber );
			// The enabled flag comes last, after the device and the number.
			if ( bEnabled )
			{
				apiMsg.AddDword( (uint)eSelvatorBoolType.BOOL_TRUE );
			}
			else
			{
				apiMsg.AddDword( (uint)eSelvatorBoolType.BOOL_FALSE );
			}

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_REMOTE_MODE, 0, null );
		}
		public bool SetRemoteMode( 
			string strDevice,
			string strNumber,
			bool bEnabled,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SET_REMOTE_MODE, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddString( strNumber );
			if ( bEnabled )
			{
				apiMsg.AddDword( (uint)eSelvatorBoolType.BOOL_TRUE );
			}
			else
			{
				apiMsg.AddDword( (uint)eSelvatorBoolType.BOOL_FALSE );
			}

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_REMOTE_MODE, nWait, null );
		}

		/*
		 * GetEventFilter() method
		 */
		public bool GetEventFilter( 
			uint dwInvokeID,
			string strDevice )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_GET_EVENT_FILTER, 0, dwInvokeID );
			apiMsg.AddString( strDevice );

			// Explicit-ID form; the filter arrives only through OnGetEventFilter.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_GET_EVENT_FILTER, 0, null );
		}
		public bool GetEventFilter( 
			string strDevice,
			SelvatorEventFilter filter,
			int nWait )
		{
			if ( filter != null )
			{
				// Cleared first; the reply is copied into filter when it arrives.
				filter.Error = 0;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_GET_EVENT_FILTER, 0, _getNextInvokeID() );
			apiMsg.AddString( strDevice );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_GET_EVENT_FILTER, nWait, filter );
		}

		/*
		 * SetEventFilter() method
		 */
		public bool SetEventFilter( 
			uint dwInvokeID,
			string strDevice,
			string strPhone,
			uint [] Events )
		{
			// Stored before the request goes out and kept whether or not it succeeds;
			// IsMatchingStrPhone reads it from now on.
			m_strPhoneFilter = strPhone;
			
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SET_EVENT_FILTER, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			// Count first, then each event code as a dword; Events must not be null, and an empty
			// array sends 0 with no codes.
			apiMsg.AddDword( (uint)Events.Length );
			for ( int i=0; i<Events.Length; i++ )
			{
				apiMsg.AddDword( Events[ i ] );
			}

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_EVENT_FILTER, 0, null );
		}
		public bool SetEventFilter( 
			string strDevice,
			string strPhone,
			uint [] Events,
			int nWait )
		{
			// Unlike the explicit-ID overload this one takes the lock, so the stored filter and
			// the send are not interleaved with other locked calls; the nested lock in
			// _sendSelvatorAPIMsg is re-entrant.
			lock(this)
			{
				m_strPhoneFilter = strPhone;
				
				SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SET_EVENT_FILTER, 0, _getNextInvokeID() );

				apiMsg.AddString( strDevice );
				apiMsg.AddDword( (uint)Events.Length );
				for ( int i=0; i<Events.Length; i++ )
				{
					apiMsg.AddDword( Events[ i ] );
				}

				return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_EVENT_FILTER, nWait, null );
			}
		}
		/// <summary>
		/// Phone from the latest SetEventFilter call, or an empty string after Open.
		/// </summary>
		public string PhoneFilter
		{
			get
			{
				return m_strPhoneFilter;
			}
		}
		/// <summary>
		/// Matches when no filter is set, when no phone is given, or on exact ordinal equality:
		/// with filter "201", "201" and "" match but "202" does not.
		/// </summary>
		internal bool IsMatchingStrPhone( string strPhone )
		{
			if ( m_strPhoneFilter == null
					||
					m_strPhoneFilter.Length == 0 )
			{
				return true;
			}
			if ( strPhone == null
				||
				strPhone.Length == 0 )
			{
				return true;
			}
			if ( m_strPhoneFilter == strPhone )
			{
				return true;
			}
			return false;
		}

		/*
		 * MakeCall() method
		 */
		public bool MakeCall( 
			uint dwInvokeID,
			string strDevice,
			string strNumber )
		{
			// Shorthand that uses call options 0.
			return this.MakeCall( dwInvokeID, strDevice, strNumber, 0 );
		}
		public bool MakeCall( 
			uint dwInvokeID,
			string strDevice,
			string strNumber,
			uint dwCallOptions )
		{
			// The requesting phone defaults to the device itself.
			return this.MakeCall( dwInvokeID, strDevice, strNumber, dwCallOptions, strDevice );
		}
		public bool MakeCall( 
			uint dwInvokeID,
			string strDevice,
			string strNumber,
			uint dwCallOptions,
			string strReqPhone )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MAKE_CALL, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddString( strNumber );
			apiMsg.AddDword( dwCallOptions );
			// Packed as device, number, options, then requesting phone.
			apiMsg.AddString( strReqPhone );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MAKE_CALL, 0, null );
		}
		public bool MakeCall(
			string strDevice,
			string strNumber,
			uint dwCallOptions,
			int nWait )
		{
			// Waiting chain: requesting phone defaults to the device, and no result object is
			// passed.
			return this.MakeCall( strDevice, strNumber, dwCallOptions, strDevice, nWait );
		}
		public bool MakeCall(
			string strDevice,
			string strNumber,
			uint dwCallOptions,
			string strReqPhone,
			int nWait )
		{
			return this.MakeCall( strDevice, strNumber, dwCallOptions, strReqPhone, nWait, null );
		}
		public bool MakeCall(
			string strDevice,
			string strNumber,
			uint dwCallOptions,
			string strReqPhone,
			int nWait,
			SelvatorNewCallEvent result )
		{
			if ( result != null )
			{
				// Cleared first; the new-call reply is copied into result when it arrives.
				result.Error = 0;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MAKE_CALL, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddString( strNumber );
			apiMsg.AddDword( dwCallOptions );
			apiMsg.AddString( strReqPhone );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MAKE_CALL, nWait, result );
		}

		/*
		 * PickupCall() method
		 */
		public bool PickupCall( 
			uint dwInvokeID,
			string strDevice,
			string strFromDevice )
		{
			// Requesting phone defaults to the device.
			return this.PickupCall( dwInvokeID, strDevice, strFromDevice, strDevice );
		}
		public bool PickupCall( 
			uint dwInvokeID,
			string strDevice,
			string strFromDevice,
			string strReqPhone )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_PICKUP_CALL, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddString( strFromDevice );
			// Packed as device, the device to pick up from, then requesting phone.
			apiMsg.AddString( strReqPhone );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_PICKUP_CALL, 0, null );
		}
		public bool PickupCall(
			string strDevice,
			string strFromDevice,
			int nWait )
		{
			// Waiting shorthand with the device as requesting phone.
			return this.PickupCall( strDevice, strFromDevice, strDevice, nWait );
		}
		public bool PickupCall(
			string strDevice,
			string strFromDevice,
			string strReqPhone,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_PICKUP_CALL, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddString( strFromDevice );
			apiMsg.AddString( strReqPhone );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_PICKUP_CALL, nWait, null );
		}

		/*
		 * AnswerCall() method
		 */
		public bool AnswerCall( 
			uint dwInvokeID,
			string strDevice,
			string oidCall )
		{
			// Requesting phone defaults to the device.
			return this.AnswerCall( dwInvokeID, strDevice, oidCall, strDevice );
		}
		public bool AnswerCall( 
			uint dwInvokeID,
			string strDevice,
			string oidCall,
			string strReqPhone )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_ANSWER_CALL, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			// Packed as device, call OID, then requesting phone.
			apiMsg.AddString( strReqPhone );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_ANSWER_CALL, 0, null );
		}
		public bool AnswerCall(
			string strDevice,
			string oidCall,
			int nWait )
		{
			// Waiting shorthand with the device as requesting phone.
			return this.AnswerCall( strDevice, oidCall, strDevice, nWait );
		}
		public bool AnswerCall(
			string strDevice,
			string oidCall,
			string strReqPhone,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_ANSWER_CALL, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strReqPhone );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_ANSWER_CALL, nWait, null );
		}

		/*
		 * ReconnectCall() method
		 */
		public bool ReconnectCall( 
			uint dwInvokeID,
			string strDevice,
			string oidActiveCall,
			string oidHeldCall )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_RECONNECT_CALL, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidActiveCall );
			// Active call OID first, held call OID second.
			apiMsg.AddOid( oidHeldCall );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_RECONNECT_CALL, 0, null );
		}
		public bool ReconnectCall(
			string strDevice,
			string oidActiveCall,
			string oidHeldCall,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_RECONNECT_CALL, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidActiveCall );
			apiMsg.AddOid( oidHeldCall );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_RECONNECT_CALL, nWait, null );
		}

		/*
		 * ParkCall() method
		 */
		public bool ParkCall( 
			uint dwInvokeID,
			string strDevice,
			string oidCall )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_PARK_CALL, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			// Packed as device then call OID.
			apiMsg.AddOid( oidCall );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_PARK_CALL, 0, null );
		}
		public bool ParkCall(
			string strDevice,
			string oidCall,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_PARK_CALL, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_PARK_CALL, nWait, null );
		}

		/*
		 * RedirectCall() method
		 */
		public bool RedirectCall( 
			uint dwInvokeID,
			string strDevice,
			string oidCall,
			string strNumber )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_REDIRECT_CALL, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			// This short form always asks to release the connection and uses call options 0.
			apiMsg.AddDword( 1 );				// 1=release the connection in addition to redirecting it
			apiMsg.AddString( strNumber );
			apiMsg.AddDword( 0 );				// calling options

			// With nWait 0 the response code here is never read, since _sendSelvatorAPIMsg uses it
			// only to key a wait.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_PARK_CALL, 0, null );
		}
		public bool RedirectCall( 
			uint dwInvokeID,
			string strDevice,
			string oidCall,
			string strNumber,
			uint dwRedirectOptions,
			uint dwCallOptions )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_REDIRECT_CALL, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			// The redirect options sit between the call OID and the number, and the call options
			// come last.
			apiMsg.AddDword( dwRedirectOptions );
			apiMsg.AddString( strNumber );
			apiMsg.AddDword( dwCallOptions );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_REDIRECT_CALL, 0, null );
		}
		public bool RedirectCall(
			string strDevice,
			string oidCall,
			string strNumber,
			uint dwRedirectOptions,
			uint dwCallOptions,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_REDIRECT_CALL, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddDword( dwRedirectOptions );
			apiMsg.AddString( strNumber );
			apiMsg.AddDword( dwCallOptions );

			// Waits for the redirect reply with no result object.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_REDIRECT_CALL, nWait, null );
		}

		/*
		 * HoldCall() method
		 */
		public bool HoldCall( 
			uint dwInvokeID,
			string strDevice,
			string strPhone,
			string oidCall )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_HOLD_CALL, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			// Packed as device, call OID, then phone.
			apiMsg.AddString( strPhone );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_HOLD_CALL, 0, null );
		}
		public bool HoldCall( 
			uint dwInvokeID,
			string strDevice,	
			string oidCall )
		{
			// The phone defaults to the device.
			string strPhone = strDevice;
			return this.HoldCall( dwInvokeID, strDevice, strPhone, oidCall );
		}
		public bool HoldCall(
			string strDevice,
			string strPhone,
			string oidCall,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_HOLD_CALL, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strPhone );
			
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_HOLD_CALL, nWait, null );
		}
		public bool HoldCall(
			string strDevice,
			string oidCall,
			int nWait )
		{
			// Waiting shorthand: the phone defaults to the device.
			string strPhone = strDevice;
			return this.HoldCall( strDevice, strPhone, oidCall, nWait );
		}


		/*
		 * RetrieveCall() method
		 */
		public bool RetrieveCall( 
			uint dwInvokeID,
			string strDevice,
			string oidCall )
		{
			// Requesting phone defaults to the device.
			return this.RetrieveCall( dwInvokeID, strDevice, oidCall, strDevice );
		}
		public bool RetrieveCall( 
			uint dwInvokeID,
			string strDevice,
			string oidCall,
			string strReqPhone )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_RETRIEVE_CALL, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strReqPhone );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_RETRIEVE_CALL, 0, null );
		}
		public bool RetrieveCall(
			string strDevice,
			string oidCall,
			int nWait )
		{
			// Waiting shorthand with the device as requesting phone.
			return this.RetrieveCall( strDevice, oidCall, strDevice, nWait );
		}
		public bool RetrieveCall(
			string strDevice,
			string oidCall,
			string strReqPhone,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_RETRIEVE_CALL, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strReqPhone );
			
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_RETRIEVE_CALL, nWait, null );
		}


		/*
		 * AlternateCall() method
		 */
		public bool AlternateCall( 
			uint dwInvokeID,
			string strDevice,
			string oidActiveCall,
			string oidOtherCall )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_ALTERNATE_CALL, 0, dwInvokeID );
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidActiveCall );
			// Active call first, then the other call to switch to.
			apiMsg.AddOid( oidOtherCall );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_ALTERNATE_CALL, 0, null );
		}
		public bool AlternateCall(
			string strDevice,
			string oidActiveCall,
			string oidOtherCall,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_ALTERNATE_CALL, 0, _getNextInvokeID() );
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidActiveCall );
			apiMsg.AddOid( oidOtherCall );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_ALTERNATE_CALL, nWait, null );
		}


		/*
		 * DropCall() method
		 */
		public bool DropCall( 
			uint dwInvokeID,
			string strDevice,
			string oidCall )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_DROP_CALL, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			// Packed as device then call OID.
			apiMsg.AddOid( oidCall );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_DROP_CALL, 0, null );
		}
		public bool DropCall(
			string strDevice,
			string oidCall,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_DROP_CALL, 0, _getNextInvokeID() );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_DROP_CALL, nWait, null );
		}


		/*
		 * DialDigits() method
		 */
		public bool DialDigits( 
			uint dwInvokeID,
			string strDevice,
			string oidCall,
			string strDigits )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_DIAL_DIGITS, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			// Digits go out as a string after the call OID.
			apiMsg.AddString( strDigits );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_DIAL_DIGITS, 0, null );
		}
		public bool DialDigits(
			string strDevice,
			string oidCall,
			string strDigits,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_DIAL_DIGITS, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strDigits );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_DIAL_DIGITS, nWait, null );
		}


		/*
		 * SetupTransfer() method
		 */
		public bool SetupTransfer( 
			uint dwInvokeID,
			string strDevice,
			string oidCall,
			string strNumber,
			uint dwCallOptions,
			bool bSingle )
		{
			SelvatorAPIMsg apiMsg;
			// bSingle selects the single-transfer request type; otherwise a setup-transfer request
			// is sent.
			if ( bSingle == true )
			{
				apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SINGLE_TRANSFER, 0, dwInvokeID );
			}
			else
			{
				apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SETUP_TRANSFER, 0, dwInvokeID );
			}
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strNumber );
			apiMsg.AddDword( dwCallOptions );

			// The response code has no effect here because nWait 0 registers no wait.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MESSAGE_NONE, 0, null );
		}
		public bool SetupTransfer(
			string strDevice,
			string oidCall,
			string strNumber,
			uint dwCallOptions,
			bool bSingle,
			int nWait )
		{
			// No result object is passed, so only success or failure is reported.
			return this.SetupTransfer( strDevice, oidCall, strNumber, dwCallOptions, bSingle, nWait, null );
		}
		public bool SetupTransfer(
			string strDevice,
			string oidCall,
			string strNumber,
			uint dwCallOptions,
			bool bSingle,
			int nWait,
			SelvatorNewCallEvent result )
		{
			if ( result != null )
			{
				// Cleared first; it is filled only on the setup path below.
				result.Error = 0;
			}
			SelvatorAPIMsg apiMsg;
			if ( bSingle == true )
			{
				apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SINGLE_TRANSFER, 0, _getNextInvokeID() );
			}
			else
			{
				apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SETUP_TRANSFER, 0, _getNextInvokeID() );
			}

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strNumber );
			apiMsg.AddDword( dwCallOptions );

			if ( bSingle == true )
			{
				// The single-transfer path waits on its own reply type and fills no result object;
				// only the setup path copies the reply into result.
				return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SINGLE_TRANSFER, nWait, null );
			}
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SETUP_TRANSFER, nWait, result );
		}


		/*
		 * CompleteTransfer() method
		 */
		public bool CompleteTransfer( 
			uint dwInvokeID,
			string strDevice,
			string oidActiveCall,
			string oidHeldCall )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_COMPLETE_TRANSFER, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidActiveCall );
			apiMsg.AddOid( oidHeldCall );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_COMPLETE_TRANSFER, 0, null );
		}
		public bool CompleteTransfer(
			string strDevice,
			string oidActiveCall,
			string oidHeldCall,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_COMPLETE_TRANSFER, 0, _getNextInvokeID() );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidActiveCall );
			apiMsg.AddOid( oidHeldCall );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_COMPLETE_TRANSFER, nWait, null );
		}


		/*
		 * SetupConference() method
		 */
		public bool SetupConference( 
			uint dwInvokeID,
			string strDevice,
			string oidCall,
			string strNumber,
			uint dwCallOptions,
			bool bSingle )
		{
			SelvatorAPIMsg apiMsg;
			// bSingle selects a single-conference request; otherwise a setup-conference request is
			// sent.
			if ( bSingle == true )
			{
				apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SINGLE_CONFERENCE, 0, dwInvokeID );
			}
			else
			{
				apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SETUP_CONFERENCE, 0, dwInvokeID );
			}

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strNumber );
			apiMsg.AddDword( dwCallOptions );
			// Each path names its own response code, though with nWait 0 neither keys a wait.
			if ( bSingle == true )
			{
				return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SINGLE_CONFERENCE, 0, null );
			}

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SETUP_CONFERENCE, 0, null );
		}
		public bool SetupConference(
			string strDevice,
			string oidCall,
			string strNumber,
			uint dwCallOptions,
			bool bSingle,
			int nWait )
		{
			// No result object is passed, so only success or failure is reported.
			return this.SetupConference( strDevice, oidCall, strNumber, dwCallOptions, bSingle, nWait, null );
		}
		public bool SetupConference(
			string strDevice,
			string oidCall,
			string strNumber,
			uint dwCallOptions,
			bool bSingle,
			int nWait,
			SelvatorNewCallEvent result )
		{
			if ( result != null )
			{
				result.Error = 0;
			}
			SelvatorAPIMsg apiMsg;
			if ( bSingle == true )
			{
				apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SINGLE_CONFERENCE, 0, _getNextInvokeID() );
			}
			else
			{
				apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SETUP_CONFERENCE, 0, _getNextInvokeID() );
			}

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strNumber );
			apiMsg.AddDword( dwCallOptions );
			if ( bSingle == true )
			{
				// Like SetupTransfer, only the setup path copies the reply into result.
				return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SINGLE_CONFERENCE, nWait, null );
			}

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SETUP_CONFERENCE, nWait, result );
		}


		/*
		 * CompleteConference() method
		 */
		public bool CompleteConference( 
			uint dwInvokeID,
			string strDevice,
			string oidActiveCall,
			string oidHeldCall )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_COMPLETE_CONFERENCE, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidActiveCall );
			// Active call OID first, held call OID second.
			apiMsg.AddOid( oidHeldCall );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_COMPLETE_CONFERENCE, 0, null );
		}
		public bool CompleteConference(
			string strDevice,
			string oidActiveCall,
			string oidHeldCall,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_COMPLETE_CONFERENCE, 0, _getNextInvokeID() );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidActiveCall );
			apiMsg.AddOid( oidHeldCall );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_COMPLETE_CONFERENCE, nWait, null );
		}


		/*
		 * DropConference() method
		 */
		public bool DropConference( 
			uint dwInvokeID,
			string strDevice,
			string oidCall,
			string strDropDevice )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_DROP_CONFERENCE, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			// The device to remove from the conference goes last.
			apiMsg.AddString( strDropDevice );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_DROP_CONFERENCE, 0, null );
		}
		public bool DropConference(
			string strDevice,
			string oidCall,
			string strDropDevice,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_DROP_CONFERENCE, 0, _getNextInvokeID() );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strDropDevice );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_DROP_CONFERENCE, nWait, null );
		}


		/*
		 * ConferenceCall() method
		 */
		public bool ConferenceCall( 
			uint dwInvokeID,
			string strDevice,
			string oidActiveCall,
			string oidHeldCall )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_CONFERENCE_CALL, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidActiveCall );
			// Active call OID first, held call OID second.
			apiMsg.AddOid( oidHeldCall );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_CONFERENCE_CALL, 0, null );
		}
		public bool ConferenceCall(
			string strDevice,
			string oidActiveCall,
			string oidHeldCall,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_CONFERENCE_CALL, 0, _getNextInvokeID() );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidActiveCall );
			apiMsg.AddOid( oidHeldCall );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_CONFERENCE_CALL, nWait, null );
		}


		/*
		 * SetCallData() method
		 */
		public bool SetCallData( 
			uint dwInvokeID,
			string strDevice,
			string oidCall,
			string strKey,
			string strValue,
			bool bReadonly )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SET_CALLDATA, 0, dwInvokeID );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strKey );
			apiMsg.AddString( strValue );
			// The read-only flag is sent as 1 or 0 after the key and value.
			if ( bReadonly == true )
			{
				apiMsg.AddDword( 1 );
			}
			else
			{
				apiMsg.AddDword( 0 );
			}

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_CALLDATA, 0, null );
		}
		public bool SetCallData(
			string strDevice,
			string oidCall,
			string strKey,
			string strValue,
			bool bReadonly,
			SelvatorCallData data )
		{
			// Default wait of 10000 ms.
			return this.SetCallData( strDevice, oidCall, strKey, strValue, bReadonly, data, 10000 );
		}
		public bool SetCallData(
			string strDevice,
			string oidCall,
			string strKey,
			string strValue,
			bool bReadonly,
			SelvatorCallData data,
			int nWait )
		{
			if ( data != null )
			{
				// Cleared first so a timeout does not keep an old code.
				data.Error = 0;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SET_CALLDATA, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strKey );
			apiMsg.AddString( strValue );
			if ( bReadonly == true )
			{
				// Here the flag is built from eSelvatorBoolType.
				apiMsg.AddDword( (uint)eSelvatorBoolType.BOOL_TRUE );
			}
			else
			{
				apiMsg.AddDword( (uint)eSelvatorBoolType.BOOL_FALSE );
			}

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_CALLDATA, nWait, data );
		}


		/*
		 * GetCallData() method
		 */
		public bool GetCallData( 
			uint dwInvokeID,
			string strDevice,
			string oidCall,
			string strKey )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_GET_CALLDATA, 0, dwInvokeID );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strKey );

			// Explicit-ID form; the value arrives only through OnCallGetData.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_GET_CALLDATA, 0, null );
		}
		public bool GetCallData(
			string strDevice,
			string oidCall,
			string strKey,
			SelvatorCallData data )
		{
			// Default wait of 10000 ms.
			return this.GetCallData( strDevice, oidCall, strKey, data, 10000 );
		}
		public bool GetCallData(
			string strDevice,
			string oidCall,
			string strKey,
			SelvatorCallData data,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_GET_CALLDATA, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strKey );

			// The reply is copied into data when it arrives.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_GET_CALLDATA, nWait, data );
		}


		/*
		 * GetApplicationData() method
		 */
		public bool GetApplicationData( 
			uint dwInvokeID,
			string strDevice,
			string strApplication )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_GET_APPLICATIONDATA, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddString( strApplication );
			
			// Packed as device then application name.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_GET_APPLICATIONDATA, 0, null );
		}
		public bool GetApplicationData( 
			string strDevice,
			string strApplication,
			ref string strData )
		{
			// Default wait of 10000 ms.
			return this.GetApplicationData( strDevice, strApplication, ref strData, 10000 );
		}
		public bool GetApplicationData( 
			string strDevice,
			string strApplication,
			ref string strData,
			int nWait )
		{
			// Cleared first, so every false return leaves an empty string.
			strData = "";

			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_GET_APPLICATIONDATA, 0, _getNextInvokeID() );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddString( strApplication );
	
			// A private reply object receives the data so only the string is handed back.
			SelvatorApplicationData appData = new SelvatorApplicationData();
			if ( _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_GET_APPLICATIONDATA, nWait, appData ) )
			{
				// Clone on a string returns the same instance; the value is simply taken from the
				// reply object.
				strData = (string)appData.strData.Clone();
				return true;
			}
			return false;
		}


		/*
		 * SetApplicationData() method
		 */
		public bool SetApplicationData( 
			uint dwInvokeID,
			string strDevice,
			string strApplication,
			string strData )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SET_APPLICATIONDATA, 0, dwInvokeID );
			
			apiMsg.AddString( strDevice );
			apiMsg.AddString( strApplication );
			// Packed as device, application name, then data.
			apiMsg.AddString( strData );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_APPLICATIONDATA, 0, null );
		}
		public bool SetApplicationData( 
			string strDevice,
			string strApplication,
			string strData,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SET_APPLICATIONDATA, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddString( strApplication );
			apiMsg.AddString( strData );
			
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_APPLICATIONDATA, nWait, null );
		}


		/*
		 * InterfaceRegister() method
		 */
		public bool InterfaceRegister( 
			string strDevice,
			string strInterface,
			int nWait )
		{
			// Server API below "2.6" gets nothing: the comparison is by string, so "2.6" and "3.0"
			// pass while "2.5" and an empty version fail.
			if ( m_strApiVer.CompareTo( "2.6" ) < 0 )
			{
				return false;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_INTERFACE_REGISTER, 0, _getNextInvokeID() );
			apiMsg.AddString( strDevice );
			apiMsg.AddString( strInterface );
			// Waits for the register reply with no result object.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_INTERFACE_REGISTER_RSP, nWait, null );
		}


		/*
		 * InterfaceUnRegister() method
		 */
		public bool InterfaceUnRegister( 
			string strDevice,
			string strInterface,
			int nWait )
		{
			// Same "2.6" string gate as InterfaceRegister.
			if ( m_strApiVer.CompareTo( "2.6" ) < 0 )
			{
				return false;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_INTERFACE_UNREGISTER, 0, _getNextInvokeID() );
			apiMsg.AddString( strDevice );
			apiMsg.AddString( strInterface );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_INTERFACE_UNREGISTER_RSP, nWait, null );
		}


		/*
		 * InterfaceQuery() method
		 */
		public bool InterfaceQuery( 
			string strDevice,
			string strInterface,
			string strDstDevice,
			SelvatorInterfaceQuery result,
			int nWait )
		{
			// Same "2.6" string gate; the reply fills result when it arrives.
			if ( m_strApiVer.CompareTo( "2.6" ) < 0 )
			{
				return false;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_INTERFACE_QUERY, 0, _getNextInvokeID() );
			apiMsg.AddString( strDevice );
			apiMsg.AddString( strInterface );
			apiMsg.AddString( strDstDevice );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_INTERFACE_QUERY_RSP, nWait, result );
		}


		/*
		 * InterfaceSend() method
		 */
		public bool InterfaceSend( 
			string strDevice,
			string strInterface,
			string strDstDevice,
			string strDstEndpoint,
			uint DataType,
			string strData,
			int nWait )
		{
			// Same "2.6" string gate as the other Interface requests.
			if ( m_strApiVer.CompareTo( "2.6" ) < 0 )
			{
				return false;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_INTERFACE_SEND, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddString( strInterface );
			apiMsg.AddString( strDstDevice );
			apiMsg.AddString( strDstEndpoint );
			// The data type code precedes the data string.
			apiMsg.AddDword( DataType );
			apiMsg.AddString( strData );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_INTERFACE_SEND_RSP, nWait, null );
		}


		/*
		 * get new InvokeID
		 */
		private uint _getNextInvokeID()
		{
			// Interlocked.Increment gives concurrent callers distinct values. Past int.MaxValue
			// the counter wraps to int.MinValue, which the cast turns into 2147483648.
			return (uint)System.Threading.Interlocked.Increment( ref m_InvokeID );
		}


		/*
		 * _sendSelvatorAPIMsg() method
		 */
		private bool _sendSelvatorAPIMsg( SelvatorAPIMsg msg, uint RSPcode, int nWait, SelvatorEvent evResponse )
		{
			// Forwards with an empty device. NotifyDispatch skips empty keys, so device-keyed
			// response codes need the device overload for their waits to be found.
			return _sendSelvatorAPIMsg( "", msg, RSPcode, nWait, evResponse );
		}
		/// <summary>
		/// Central send path: refuses when not connected, optionally registers a keyed wait, sends,
		/// then waits and copies the reply into evResponse.
		/// </summary>
		private bool _sendSelvatorAPIMsg( string strDevice, SelvatorAPIMsg msg, uint RSPcode, int nWait, SelvatorEvent evResponse )
		{
			// The lock is held through the whole wait, so other locked calls on this client block
			// until this request ends; NotifyDispatch takes no lock and can signal the wait
			// meanwhile.
			lock(this)
			{
				if ( IsConnected == false || this.m_ConnMngr == null )
				{
					return false;
				}
				// create wait event
				ResetEvent evWait = null;
				// nWait is a timeout in milliseconds; only a positive value registers a wait.
				if ( nWait > 0 )
				{
					switch ( RSPcode )
					{
						// request responses with possibly multiple events
						case (uint)eSelvatorProviderType.PROVIDER_MSG_AGENT_EVENT:
						case (uint)eSelvatorProviderType.PROVIDER_MSG_CALLCONNEVENT:
						case (uint)eSelvatorProviderType.PROVIDER_MSG_QUEUEEVENT:
						case (uint)eSelvatorProviderType.PROVIDER_MSG_PHONEEVENT:
						case (uint)eSelvatorProviderType.PROVIDER_MSG_CALLMEDIA:
						case (uint)eSelvatorProviderType.PROVIDER_MSG_MONITORED:
						case (uint)eSelvatorProviderType.PROVIDER_MSG_INTERFACE_DATA:
							// Types that may also arrive unsolicited are keyed by device: with
							// response code 40 and agent "A" the key is "40.A", and any such event
							// for that device completes the wait.
							evWait = m_WaitEvents.Add( RSPcode.ToString() + "." + strDevice );
							break;
						default: // key on INVOKEID
							// Other replies are keyed by invoke ID: code 40 and ID 7 give "40.7".
							// RSPcode must equal the MsgType of the reply, or NotifyDispatch never
							// finds the wait.
							evWait = m_WaitEvents.Add( RSPcode.ToString() + "." + msg.InvokeID.ToString() );
							break;
					}
					if ( evWait == null )
					{
						// Add returned no event, so the request is not sent at all.
						return false;
					}
				}

				// send the request
				this.m_ConnMngr.Send( msg );

				// if we were not asked to wait, we have nothing to do
				if ( nWait == 0 )
				{
					// Without a wait, true only means the message was handed to the manager.
					return true;
				}
			
				// wait for an event
				try
				{
					// False when no signal came within nWait ms. The finally block removes the
					// wait on every path, so a reply arriving later finds no entry.
					if ( evWait.WaitOne( nWait, true ) == false )
					{
						return false;
					}
					// Reply data is copied even for a failed status, so the caller's object
					// carries the error code.
					if ( evWait.Status != SelvatorWaitStatus.STATUS_TIMEOUT )
					{
						if ( evResponse != null && evWait.ResponseData != null )
						{
							// copy response event
							evResponse.Assign( evWait.ResponseData );
						}
					}
					// Only a success status from NotifyDispatch counts as true.
					if ( evWait.Status == SelvatorWaitStatus.STATUS_SUCCESS )
					{
						return true;
					}
					return false;
				}
				finally
				{
					// remove wait event
					m_WaitEvents.Remove( evWait );
				}
			}
		}


		/*
		 * QueryQueueStats() method
		 */
		public bool QueryQueueStats( 
			uint dwInvokeID,
			string strQueue,
			string strAgent )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_QUERY_QUEUESTATS, 0, dwInvokeID );
			apiMsg.AddString( strQueue );
			apiMsg.AddString( strAgent );
			// strQueue is passed as the device, which affects the key only if this response code
			// is device-keyed.
			return _sendSelvatorAPIMsg( strQueue, apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_QUERY_QUEUESTATS, 0, null );
		}
		public bool QueryQueueStats( 
			string strQueue,
			string strAgent,
			SelvatorQueueStats stats )
		{
			// Default wait of 10000 ms.
			return QueryQueueStats( strQueue, strAgent, stats, 10000 );
		}
		public bool QueryQueueStats( 
			string strQueue,
			string strAgent,
			SelvatorQueueStats stats,
			int nWait )
		{
			if ( stats != null )
			{
				stats.Error = 0;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_QUERY_QUEUESTATS, 0, _getNextInvokeID() );
			apiMsg.AddString( strQueue );
			apiMsg.AddString( strAgent );
			return _sendSelvatorAPIMsg( strQueue, apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_QUERY_QUEUESTATS, nWait, stats );
		}


		/*
		 * QueryAgentState() method
		 */
		public bool QueryAgentState( 
			uint dwInvokeID,
			string strAgent,
			string strQueue )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_QUERY_AGENT_STATE, 0, dwInvokeID );
			apiMsg.AddString( strAgent );
			apiMsg.AddString( strQueue );
			// With nWait 0 the response code is unused.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorResponseType.RSPTYPE_QUERY_STATE, 0, null );
		}
		public bool QueryAgentState( 
			string strAgent,
			string strQueue,
			SelvatorAgentState state )
		{
			// Default wait of 10000 ms.
			return QueryAgentState( strAgent, strQueue, state, 10000 );
		}
		public bool QueryAgentState( 
			string strAgent,
			string strQueue,
			SelvatorAgentState state,
			int nWait )
		{
			if ( state != null )
			{
				state.Error = 0;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_QUERY_AGENT_STATE, 0, _getNextInvokeID() );
			apiMsg.AddString( strAgent );
			apiMsg.AddString( strQueue );
			// Waits on agent events keyed by strAgent: NotifyDispatch keys those on
			// SelvatorAgentState.strAgent, so the first agent event for this agent ends the wait,
			// solicited or not.
			return _sendSelvatorAPIMsg( strAgent, apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_AGENT_EVENT, nWait, state );
		}


		/*
		 * SetAgentState() method
		 */
		public bool SetAgentState( 
			uint dwInvokeID,
			string strAgent,
			string strQueue,
			uint dwAgentState )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SET_AGENT_STATE, 0, dwInvokeID );
			
			apiMsg.AddString( strAgent );
			apiMsg.AddString( strQueue );
			// Packed as agent, queue, then the state code.
			apiMsg.AddDword( dwAgentState );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_AGENT_STATE, 0, null );
		}
		public bool SetAgentState( 
			string strAgent,
			string strQueue,
			uint dwAgentState,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_SET_AGENT_STATE, 0, _getNextInvokeID() );

			apiMsg.AddString( strAgent );
			apiMsg.AddString( strQueue );
			apiMsg.AddDword( dwAgentState );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_AGENT_STATE, nWait, null );
		}


		/*
		 * QueryPhoneState() method
		 */
		public bool QueryPhoneState( 
			uint dwInvokeID,
			string strDevice,
			string strPhone)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_QUERY_PHONE_STATE, 0, dwInvokeID );
			apiMsg.AddString( strDevice );
			apiMsg.AddString( strPhone );
			// The device is passed for keying, which matters only if this response code is
			// device-keyed.
			return _sendSelvatorAPIMsg( strDevice, apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_QUERY_PHONE_STATE, 0, null );
		}
		public bool QueryPhoneState( 
			uint dwInvokeID,
			string strDevice )
		{
			 // Empty phone by default.
			 return this.QueryPhoneState( dwInvokeID, strDevice, "" );
		}
		public bool QueryPhoneState( 
			string strDevice,
			string strPhone,
			SelvatorPhoneState state )
		{
			// Default wait of 10000 ms.
			return QueryPhoneState( strDevice, strPhone, state, 10000 );
		}
		public bool QueryPhoneState( 
			string strDevice,
			string strPhone,
			SelvatorPhoneState state,
			int nWait )
		{
			if ( state != null )
			{
				state.Error = 0;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_QUERY_PHONE_STATE, 0, _getNextInvokeID() );
			apiMsg.AddString( strDevice );
			apiMsg.AddString( strPhone );
			// The reply is copied into state when it arrives.
			return _sendSelvatorAPIMsg( strDevice, apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_QUERY_PHONE_STATE, nWait, state );
		}
		public bool QueryPhoneState( 
			string strDevice,
			SelvatorPhoneState state,
			int nWait )
		{
			 // Waiting shorthand with an empty phone.
			 return this.QueryPhoneState( strDevice, "", state, nWait );
		}


		/*
		 * QueryPhoneConfig() method
		 */
		public bool QueryPhoneConfig( 
			uint dwInvokeID,
			string strDevice,
			string strPhone
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_QUERY_PHONE_CONFIG, 0, dwInvokeID );

			apiMsg.AddString( strDevice );
			apiMsg.AddString( strPhone );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_QUERY_PHONE_CONFIG, 0, null );
		}
		public bool QueryPhoneConfig( 
			uint dwInvokeID,
			string strDevice
			)
		{
			// Empty phone by default.
			return this.QueryPhoneConfig( dwInvokeID, strDevice, "" );
		}
		public bool QueryPhoneConfig( 
			string strDevice,
			string strPhone,
			SelvatorPhoneConfig config )
		{
			// Default wait of 10000 ms.
			return QueryPhoneConfig( strDevice, strPhone, config, 10000 );
		}
		public bool QueryPhoneConfig( 
			string strDevice,
			string strPhone,
			SelvatorPhoneConfig config,
			int nWait
			)
		{
			if ( config != null )
			{
				config.Error = 0;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_QUERY_PHONE_CONFIG, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddString( strPhone );

			// The reply is copied into config when it arrives.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_QUERY_PHONE_CONFIG, nWait, config );
		}
		public bool QueryPhoneConfig( 
			string strDevice,
			SelvatorPhoneConfig config,
			int nWait
			)
		{
			return this.QueryPhoneConfig( strDevice, "", config, nWait );
		}


		/*
		 * QueryRTPStatistics() method
		 */
		public bool QueryRTPStatistics( 
			uint dwInvokeID,
			string strDevice,
			string strPhone,
			string oidCall )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_QUERY_RTP_STATS, 0, dwInvokeID );
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			// The phone comes after the call OID.
			apiMsg.AddString( strPhone );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_QUERY_RTP_STATS, 0, null );
		}
		public bool QueryRTPStatistics(
			string strDevice,
			string oidCall,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_QUERY_RTP_STATS, 0, _getNextInvokeID() );
			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			// This waiting form sends no phone and passes no result object.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_QUERY_RTP_STATS, nWait, null );
		}


		/*
		 * SetRTPStatisticsMode() method
		 */
		public bool SetRTPStatisticsMode( 
			uint dwInvokeID,
			string strDevice,
			string strPhone,
			bool bEnabled )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg( (uint)eSelvatorRequestType.REQTYPE_SET_RTP_STATS_MODE, 0, dwInvokeID );
			apiMsg.AddString( strDevice );
			// The enabled flag sits between the device and the phone.
			if ( bEnabled )
			{
				apiMsg.AddDword( (uint)eSelvatorBoolType.BOOL_TRUE );
			}
			else
			{
				apiMsg.AddDword( (uint)eSelvatorBoolType.BOOL_FALSE );
			}
			apiMsg.AddString( strPhone );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_RTP_STATS_MODE, 0, null );
		}
		public bool SetRTPStatisticsMode( 
			string strDevice,
			string strPhone,
			bool bEnabled,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg( (uint)eSelvatorRequestType.REQTYPE_SET_RTP_STATS_MODE, 0, _getNextInvokeID() );
			apiMsg.AddString( strDevice );
			if ( bEnabled )
			{
				apiMsg.AddDword( (uint)eSelvatorBoolType.BOOL_TRUE );
			}
			else
			{
				apiMsg.AddDword( (uint)eSelvatorBoolType.BOOL_FALSE );
			}
			apiMsg.AddString( strPhone );
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_SET_RTP_STATS_MODE, nWait, null );
		}


		/*
		 * GetCallForwarding() method
		 */
		public bool GetCallForwarding( 
			uint dwInvokeID,
			string strDevice
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_GET_CALL_FWD, 0, dwInvokeID );

			apiMsg.AddString( strDevice );

			// Explicit-ID form; forwarding data arrives only through events.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_GET_CALL_FWD_RSP, 0, null );
		}
		public bool GetCallForwarding(
			string strDevice,
			SelvatorCallForwarding fwd
			)
		{
			// Default wait of 10000 ms.
			return GetCallForwarding( strDevice, fwd, 10000 );
		}
		public bool GetCallForwarding(
			string strDevice,
			SelvatorCallForwarding fwd,
			int nWait
			)
		{
			if ( fwd != null )
			{
				fwd.Error = 0;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_GET_CALL_FWD, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );

			// The reply is copied into fwd when it arrives.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_GET_CALL_FWD_RSP, nWait, fwd );
		}
	
	
		/*
		 * ForwardTo() method
		 */
		public bool ForwardTo( 
			uint dwInvokeID,
			string strDevice,
			string strForwardTo
			)
		{
			// Forward mode defaults to 0.
			return this.ForwardTo( dwInvokeID, strDevice, strForwardTo, 0 );
		}
		public bool ForwardTo( 
			uint dwInvokeID,
			string strDevice,
			string strForwardTo,
			uint dwForwardMode
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_FORWARD_TO, 0, dwInvokeID );

			apiMsg.AddString( strDevice );
			// Packed as device, mode, then the forwarding target.
			apiMsg.AddDword( dwForwardMode );
			apiMsg.AddString( strForwardTo );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_FORWARD_TO_RSP, 0, null );
		}
		public bool ForwardTo(
			string strDevice,
			string strForwardTo,
			uint dwForwardMode,
			int nWait
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_FORWARD_TO, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddDword( dwForwardMode );
			apiMsg.AddString( strForwardTo );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_FORWARD_TO_RSP, nWait, null );
		}
	
	
		/*
		 * DoNotDisturb() method
		 */
		public bool DoNotDisturb( 
			uint dwInvokeID,
			string strDevice,
			string strPhone )
		{
			  // This shorthand always switches do-not-disturb on.
			  return this.DoNotDisturb( dwInvokeID, strDevice, strPhone, true );
		}
		public bool DoNotDisturb( 
			uint dwInvokeID,
			string strDevice,
			string strPhone,
			bool bOn
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_DONOTDIST, 0, dwInvokeID );

			apiMsg.AddString( strDevice );
			// On sends 1, off sends 0, between device and phone.
			apiMsg.AddDword( bOn == true ? 1u : 0 );
			apiMsg.AddString( strPhone);

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_DONOTDIST_RSP, 0, null );
		}
		public bool DoNotDisturb( 
			uint dwInvokeID,
			string strDevice,
			bool bOn )
		{
			// Shorthand with an empty phone.
			return this.DoNotDisturb( dwInvokeID, strDevice, "", bOn );
		}
		public bool DoNotDisturb(
			string strDevice,
			string strPhone,
			bool bOn,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_DONOTDIST, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddDword( bOn == true ? 1u : 0 );
			apiMsg.AddString( strPhone );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_DONOTDIST_RSP, nWait, null );
		}
	
	
		/*
		 * VoiceMail() method
		 */

		/*
		 * start Voice Mail access, authenticate password and return main menu
		 */
		public bool VoiceMail_MainMenu( 
			uint dwInvokeID,
			string strDevice,
			string strPhone,
			string strPassword )
		{
			// Main menu request carrying the password; folder, message and index are 0.
			return this.VoiceMail( dwInvokeID, strDevice, strPhone, (uint)eSelvatorVMMessaging.VMM_MAIN_MENU, strPassword, 0, 0, 0 );
		}

		/*
		 * get list of messages
		 */
		public bool VoiceMail_MsgList( 
			uint dwInvokeID,
			string strDevice,
			uint dwFolderID,
			uint dwIndex )
		{
			// Message list for a folder starting at dwIndex; phone and password go out empty.
			return this.VoiceMail( dwInvokeID, strDevice, "", (uint)eSelvatorVMMessaging.VMM_MSG_LIST, "", dwFolderID, 0, dwIndex );
		}

		/*
		 * request to play message
		 */
		public bool VoiceMail_MsgPlay( 
			uint dwInvokeID,
			string strDevice,
			string strPhone,
			string strPassword,
			uint dwFolderID,
			uint dwMsgID )
		{
			// Play request for one message in a folder; the index is 0.
			return this.VoiceMail( dwInvokeID, strDevice, strPhone, (uint)eSelvatorVMMessaging.VMM_MSG_PLAY, strPassword, dwFolderID, dwMsgID, 0  );
		}

		/*
		 * request to save message
		 */
		public bool VoiceMail_MsgSave( 
			uint dwInvokeID,
			string strDevice,
			string strPassword,
			uint dwMsgID )
		{
			// Save request; folder and index are 0 and the phone is empty.
			return this.VoiceMail( dwInvokeID, strDevice, "", (uint)eSelvatorVMMessaging.VMM_MSG_SAVE, strPassword, 0, dwMsgID, 0 );
		}

		/*
		 * request to delete message
		 */
		public bool VoiceMail_MsgDelete( 
			uint dwInvokeID,
			string strDevice,
			string strPassword,
			uint dwFolderID,
			uint dwMsgID )
		{
			// Delete request for one message in a folder; the phone is empty.
			return this.VoiceMail( dwInvokeID, strDevice, "", (uint)eSelvatorVMMessaging.VMM_MSG_DELETE, strPassword, dwFolderID, dwMsgID, 0 );
		}

		public bool VoiceMail( 
			uint dwInvokeID,
			string strDevice,
			string strPhone,
			uint dwCommand,
			string strPassword,
			uint dwFolderID,
			uint dwMsgID,
			uint dwIndex
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_VM, 0, dwInvokeID );

			apiMsg.AddString( strDevice );
			// Fields depend on the server API version, compared as strings: below "2.3" only the
			// device is sent; "2.5" adds command, password, folder, message and index; "3.0" or
			// higher adds the phone as well.
			if ( ApiVersion.CompareTo( "2.3" ) >= 0 )
			{
				apiMsg.AddDword( dwCommand );
				apiMsg.AddString( strPassword );
				apiMsg.AddDword( dwFolderID );
				apiMsg.AddDword( dwMsgID );
				apiMsg.AddDword( dwIndex );
			}
			if ( ApiVersion.CompareTo( "3.0" ) >= 0 )
			{
				apiMsg.AddString( strPhone );
			}
			
			// No wait: replies arrive through OnVoiceMail or OnVoiceMailList.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_VM_RSP, 0, null );
		}

		/*
		 * get voice mail messages
		 */
		public bool VoiceMail( 
			string strDevice,
			string strPhone,
			uint dwCommand,
			string strPassword,
			uint dwFolderID,
			uint dwMsgID,
			uint dwIndex,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_VM, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			// Same version-dependent packing as the explicit-ID form.
			if ( ApiVersion.CompareTo( "2.3" ) >= 0 )
			{
				apiMsg.AddDword( dwCommand );
				apiMsg.AddString( strPassword );
				apiMsg.AddDword( dwFolderID );
				apiMsg.AddDword( dwMsgID );
				apiMsg.AddDword( dwIndex );
			}
			if ( ApiVersion.CompareTo( "3.0" ) >= 0 )
			{
				apiMsg.AddString( strPhone );
			}

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_VM_RSP, nWait, null );
		}
	
	
		/*
		 * SetMessageWaiting() method
		 */
		public bool SetMessageWaiting( 
			uint dwInvokeID,
			string strDevice,
			string strPhone,
			uint dwNewMessages,
			uint dwOldMessages )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MSG_WAITING, 0, dwInvokeID );

			apiMsg.AddString( strDevice );
			// New count then old count, with the phone last.
			apiMsg.AddDword( dwNewMessages );
			apiMsg.AddDword( dwOldMessages );
			apiMsg.AddString( strPhone );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MSG_WAITING_RSP, 0, null );
		}
		public bool SetMessageWaiting(
			string strDevice,
			string strPhone,
			uint dwNewMessages,
			uint dwOldMessages,
			int nWait )
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MSG_WAITING, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddDword( dwNewMessages );
			apiMsg.AddDword( dwOldMessages );
			apiMsg.AddString( strPhone );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MSG_WAITING_RSP, nWait, null );
		}


		/*
		 * QuerySecondaryPhones() method
		 */
		public bool QuerySecondaryPhones( 
			uint dwInvokeID,
			string strDevice
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_GET_SECOND_PHONES, 0, dwInvokeID );

			apiMsg.AddString( strDevice );

			// Explicit-ID form; the list arrives only through OnQuerySecondaryPhones.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_GET_SECOND_PHONES_RSP, 0, null );
		}
		public bool QuerySecondaryPhones( 
			string strDevice,
			SelvatorSecondaryPhonesQuery secondaryPhones
			)
		{
			// Default wait of 10000 ms.
			return QuerySecondaryPhones( strDevice, secondaryPhones, 10000 );
		}
		public bool QuerySecondaryPhones( 
			string strDevice,
			SelvatorSecondaryPhonesQuery secondaryPhones,
			int nWait
			)
		{
			if ( secondaryPhones != null )
			{
				secondaryPhones.Error = 0;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_GET_SECOND_PHONES, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );

			// The reply is copied into secondaryPhones when it arrives.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_GET_SECOND_PHONES_RSP, nWait, secondaryPhones );
		}
	
	
		/*
		 * QueryAgentList() method
		 */
		public bool QueryAgentList( 
			uint dwInvokeID,
			string strQueue,
			uint dwIndex
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_GET_AGENT_LIST, 0, dwInvokeID );

			apiMsg.AddString( strQueue );
			// Queue name then the index dword.
			apiMsg.AddDword( dwIndex );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_GET_AGENT_LIST_RSP, 0, null );
		}
		public bool QueryAgentList( 
			string strQueue,
			uint dwIndex,
			SelvatorAgentList agents,
			int nWait
			)
		{
			if ( agents != null )
			{
				agents.Error = 0;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_GET_AGENT_LIST, 0, _getNextInvokeID() );

			apiMsg.AddString( strQueue );
			apiMsg.AddDword( dwIndex );

			// The reply is copied into agents when it arrives.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_GET_AGENT_LIST_RSP, nWait, agents );
		}
	
	
		/*
		 * RouteCall() method
		 */
		public bool RouteCall( 
			uint dwInvokeID,
			string strDevice,
			string oidCall,
			string strNumber,
			uint dwTimeout
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_ROUTE_CALL, 0, dwInvokeID );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strNumber );
			// The timeout dword comes after the number.
			apiMsg.AddDword( dwTimeout );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_ROUTE_CALL_RSP, 0, null );
		}
		public bool RouteCall( 
			string strDevice,
			string oidCall,
			string strNumber,
			uint dwTimeout,
			int nWait
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_ROUTE_CALL, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strNumber );
			apiMsg.AddDword( dwTimeout );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_ROUTE_CALL_RSP, nWait, null );
		}
	
	
		/*
		 * RoutePlayPrompt() method
		 */
		public bool RoutePlayPrompt( 
			uint dwInvokeID,
			string strDevice,
			string oidCall,
			string strFiles,
			uint dwOptions
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_PLAYPROMPT, 0, dwInvokeID );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strFiles );
			// The options dword follows the file string.
			apiMsg.AddDword( dwOptions );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_PLAYPROMPT_RSP, 0, null );
		}
		public bool RoutePlayPrompt( 
			string strDevice,
			string oidCall,
			string strFiles,
			uint dwOptions,
			int nWait
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_PLAYPROMPT, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddString( strFiles );
			apiMsg.AddDword( dwOptions );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_PLAYPROMPT_RSP, nWait, null );
		}
	
	
		/*
		 * RouteCollectDigits() method
		 */
		public bool RouteCollectDigits( 
			uint dwInvokeID,
			string strDevice,
			string oidCall,
			uint dwMaxDigits,
			string strTerminationDigits,
			uint dwFirstDigitTimeout,
			uint dwInterDigitTimeout,
			uint dwOptions
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_COLLECTIGITS, 0, dwInvokeID );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddDword( dwMaxDigits );
			apiMsg.AddString( strTerminationDigits );
			apiMsg.AddDword( dwFirstDigitTimeout );
			apiMsg.AddDword( dwInterDigitTimeout );
			// Packed as device, call OID, max digits, termination digits, first-digit timeout,
			// inter-digit timeout, options.
			apiMsg.AddDword( dwOptions );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_COLLECTIDIGITS_RSP, 0, null );
		}
		public bool RouteCollectDigits( 
			string strDevice,
			string oidCall,
			uint dwMaxDigits,
			string strTerminationDigits,
			uint dwFirstDigitTimeout,
			uint dwInterDigitTimeout,
			uint dwOptions,
			SelvatorCollectDigits digits,
			int nWait
			)
		{
			if ( digits != null )
			{
				digits.Error = 0;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_COLLECTIGITS, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddOid( oidCall );
			apiMsg.AddDword( dwMaxDigits );
			apiMsg.AddString( strTerminationDigits );
			apiMsg.AddDword( dwFirstDigitTimeout );
			apiMsg.AddDword( dwInterDigitTimeout );
			apiMsg.AddDword( dwOptions );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_COLLECTIDIGITS_RSP, nWait, digits );
		}
	
	
		/*
		 * RouteMakeAutodialCall
		 */
		public bool RouteMakeAutodialCall( 
			uint dwInvokeID,
			string strDevice,
			string strNumber,
			uint dwCallOptions,
			string strDestRoute,
			uint dwTimeout
			)
		{
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MAKEAUTODIALCALL, 0, dwInvokeID );

			apiMsg.AddString( strDevice );
			apiMsg.AddString( strNumber );
			apiMsg.AddDword( dwCallOptions );
			apiMsg.AddString( strDestRoute );
			// The timeout dword comes after the destination route.
			apiMsg.AddDword( dwTimeout );

			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MAKEAUTODIALCALL_RSP, 0, null );
		}
		public bool RouteMakeAutodialCall( 
			string strDevice,
			string strNumber,
			uint dwCallOptions,
			string strDestRoute,
			uint dwTimeout,
			SelvatorNewCallEvent result,
			int nWait
			)
		{
			if ( result != null )
			{
				result.Error = 0;
			}
			SelvatorAPIMsg apiMsg = new SelvatorAPIMsg((uint)eSelvatorRequestType.REQTYPE_MAKEAUTODIALCALL, 0, _getNextInvokeID() );

			apiMsg.AddString( strDevice );
			apiMsg.AddString( strNumber );
			apiMsg.AddDword( dwCallOptions );
			apiMsg.AddString( strDestRoute );
			apiMsg.AddDword( dwTimeout );

			// The reply is copied into result when it arrives.
			return _sendSelvatorAPIMsg( apiMsg, (uint)eSelvatorProviderType.PROVIDER_MSG_MAKEAUTODIALCALL_RSP, nWait, result );
		}


		/*
		 * convert UNIX time to DateTime
		 */
		static private DateTime UnixToDateTime( uint dwTime )
		{
			// Adds the seconds to the Unix epoch; the result has unspecified kind, so 86400 gives
			// midnight one day after the epoch.
			DateTime t0 = new DateTime( 1970, 1, 1, 0, 0, 0, 0 );
			return t0.AddSeconds( dwTime );
		}
		static public DateTime GMTUnixToDateTime( uint dwTime )
		{
			// ToLocalTime treats an unspecified value as UTC, so this converts the epoch-based
			// time to the machine's local zone.
			return UnixToDateTime( dwTime ).ToLocalTime();
		}


		/*
		 * OnSendPing() method
		 */
		private void OnSendPing( object state )
		{
			// Ping request; UInt32.MaxValue is the invoke ID used for the client's own requests.
			SelvatorAPIMsg msg = new SelvatorAPIMsg( (uint)eSelvatorRequestType.REQTYPE_NOOP, 0, UInt32.MaxValue );
			// Runs on a timer thread without the lock; the null check skips the send once Close
			// has cleared the manager.
			if ( m_ConnMngr != null )
			{
			    m_ConnMngr.Send( msg );
			}
		}
		private void OnAliveTimeout( object state )
		{
			// No non-no-op message within the alive interval: drop the session locally, raising
			// OnDisconnect but sending no disconnect request.
			Disconnect( false );
		}


		/*
		 * NotifyConnected() method
		 */
		public void NotifyConnected()
		{
			// Only a clean state counts as connected; a recorded error leaves m_bConnected false
			// and the timers idle while OnConnect still fires.
			if ( m_dwLastError == 0 )
			{
				m_bConnected = true;
				// The interval is used as both due time and period: with defaults, the first ping
				// after 30000 ms and then every 30000 ms, and the alive timer after 35000 ms.
				m_tmPing.Change( m_nPingInterval, m_nPingInterval );
				m_tmAlive.Change( m_nAliveInterval, m_nAliveInterval );
			}

			if ( this.OnConnect != null)
			{
				System.Delegate[] invokeList = this.OnConnect.GetInvocationList();

				if ( invokeList != null 
					&& 
					invokeList.Length > 0 )
				{
					// The event carries the current server name and whether the connection
					// succeeded.
					DorbeNor.SelvatorConnectionEvent ev = new SelvatorConnectionEvent( this.ActiveServer, m_bConnected, DateTime.Now );

					foreach( ConnectionEventHandler eh in invokeList )
					{
						if ( m_SyncObj != null )
						{
							m_SyncObj.BeginInvoke( eh, new object[]{ this, ev } );
						}
						else
						{
							if ( m_onlySynchronized == true )
							{
								// No sync target and CallbackAlwaysSynchronized: no OnConnect
								// handler runs.
								break;
							}
							eh.BeginInvoke( this, ev, null, null ); // Note: If this line throws an exception, make sure that you have called the method SetISynchronizeInvokeProvider()
						}
					}
				}
			}
			return;
		}


		/*
		 * NotifyDispatch() method
		 */
		public void NotifyDispatch( SelvatorEvent e )
		{
			// Every dispatched event overwrites LastError, including unsolicited ones, so
			// LastError reflects the latest event of any kind.
			m_dwLastError = e.Error;

			// notify wait event
			string strKey = "";
			// Must mirror the key choice in _sendSelvatorAPIMsg, or a waiting request never finds
			// its reply.
			switch ( e.MsgType )
			{
				// request responses with possibly multiple events
				case (uint)eSelvatorProviderType.PROVIDER_MSG_AGENT_EVENT:
					strKey = ((SelvatorAgentState)e).strAgent;
					break;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_CALLCONNEVENT:
					strKey = ((SelvatorCallConnectionEvent)e).Device;
					break;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_QUEUEEVENT:
					strKey = ((SelvatorQueueStats)e).strQueue;
					break;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_PHONEEVENT:
					strKey = ((SelvatorPhoneState)e).strDevice;
					break;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_CALLMEDIA:
					strKey = ((SelvatorCallMediaEvent)e).strDevice;
					break;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_MONITORED:
					strKey = ((SelvatorClientMonitor)e).strDevice;
					break;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_INTERFACE_DATA:
					strKey = ((SelvatorInterfaceData)e).strDevice;
					break;
				default: // key on INVOKEID
					strKey = e.InvokeID.ToString();
					break;
			}
			ResetEvent evWait;
			// A null or empty key means no lookup, so such an event never completes a wait.
			if ( strKey != null && strKey.Length > 0 )
			{
				evWait = m_WaitEvents.Get( e.MsgType.ToString() + "." + strKey );
			}
			else
			{
				evWait = null;
			}
			if ( evWait != null )
			{
				// determine response's success or failure
				bool bSuccess;
				// No error means success for every message type.
				if ( e.Error == (uint)eSelvatorErrors.VERR_NONE )
				{
					bSuccess = true;
				}
				else if ( e.MsgType == (uint)eSelvatorProviderType.PROVIDER_MSG_MONITOR_START_SECURE )
				{
					if ( e.Error == (uint)eSelvatorResponseErrors.RES_BAD_DIGEST_RETRY
						||
						e.Error == (uint)eSelvatorResponseErrors.RES_ACCOUNT_DENY )
					{
						// Two secure-login error codes still complete the wait as success, so
						// LoginSecure receives the reply and can hand back the nonce.
						bSuccess = true; // Note: success here issues a "completed" operation and still returns the nonce for a repeat attempt
					}
					else
					{
						bSuccess = false;
					}
				}
				else
				{
					bSuccess = false;
				}
				// ResponseData is set before Set so the woken waiter always sees the reply.
				evWait.ResponseData = e;
				evWait.Set( bSuccess );
			}

			// if we are not connected, we won't notify
			if ( m_bConnected == false )
			{
				// Waits were completed above, but handlers are not raised once disconnected.
				return;
			}

			// get the event
			System.Delegate [] invokeList = null;
			switch ( e.MsgType )
			{
				// Meetme events carry two event classes under one message type, told apart by
				// runtime type.
				case (uint)eSelvatorProviderType.PROVIDER_MSG_MEETMEEVENT:
					if ( e is SelvatorMeetmeChangedEvent )
					{
						if ( OnMeetmeChangedEvent != null )
						{
							invokeList = OnMeetmeChangedEvent.GetInvocationList();
						}
					}
					else if ( e is SelvatorMeetmeCallConnectionEvent )
					{
						if ( OnMeetmeCallConnectionEvent != null )
						{
							invokeList = OnMeetmeCallConnectionEvent.GetInvocationList();
						}
					}
					break;
				// Voice mail replies go to OnVoiceMailList for list objects and to OnVoiceMail
				// otherwise.
				case (uint)eSelvatorProviderType.PROVIDER_MSG_VM_RSP:
					if ( e is SelvatorVoiceMailList )
					{
						if ( OnVoiceMailList != null )
						{
							invokeList = OnVoiceMailList.GetInvocationList();
						}
					}
					else
					{
						if ( OnVoiceMail != null )
						{
							invokeList = OnVoiceMail.GetInvocationList();
						}
					}
					break;
				default:
					// Every other type is resolved by GetEventDelegates, which falls back to
					// OnCustom for unknown types.
					invokeList = GetEventDelegates( e.MsgType );
					break;
			}
			if ( invokeList != null 
				&& 
				invokeList.Length > 0 )
			{
				foreach( System.Delegate eh in invokeList )
				{
					if ( m_SyncObj != null )
					{
						if ( m_bSyncEvents )
						{
							// Invoke blocks this thread until the handler finishes on the target's
							// thread.
							m_SyncObj.Invoke( eh, new object[]{ this, e } );
						}
						else
						{
							// BeginInvoke posts the handler and returns at once.
							m_SyncObj.BeginInvoke(
								eh,
								new object[]{ this, e } );
						}
					}
					else
					{
						if ( m_onlySynchronized == true )
						{
							// No sync target and CallbackAlwaysSynchronized: none of the handlers
							// runs.
							break;
						}
						// Each handler is cast to the delegate type for its message type, so this
						// cast must agree with the event type GetEventDelegates returns for that
						// message type.
						switch ( e.MsgType )
						{
							case (uint)eSelvatorProviderType.PROVIDER_MSG_AGENT_EVENT:
								((AgentStateEventHandler)eh).BeginInvoke( this, (SelvatorAgentState)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_QUEUEEVENT:
								((QueueStatsEventHandler)eh).BeginInvoke( this, (SelvatorQueueStats)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_PHONEEVENT:
								((PhoneStateEventHandler)eh).BeginInvoke( this, (SelvatorPhoneState)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_CALLCONNEVENT:
								((CallConnectionsEventHandler)eh).BeginInvoke( this, (SelvatorCallConnectionEvent)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MEETMEEVENT:
								if ( e is SelvatorMeetmeChangedEvent )
								{
									((MeetmeChangedEventHandler)eh).BeginInvoke( this, (SelvatorMeetmeChangedEvent)e, null, null );
								}
								else if ( e is SelvatorMeetmeCallConnectionEvent )
								{
									((MeetmeCallConnectionEventHandler)eh).BeginInvoke( this, (SelvatorMeetmeCallConnectionEvent)e, null, null );
								}
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_CALLMEDIA:
								((CallMediaEventHandler)eh).BeginInvoke( this, (SelvatorCallMediaEvent)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MONITORED:
								((ClientMonitorEventHandler)eh).BeginInvoke( this, (SelvatorClientMonitor)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_INTERFACE_DATA:
								((InterfaceDataEventHandler)eh).BeginInvoke( this, (SelvatorInterfaceData)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MONITOR_START:
								((MonitorStartEventHandler)eh).BeginInvoke( this, (SelvatorMonitorStartEvent)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MONITOR_START_SECURE:
								((SecureMonitorStartEventHandler)eh).BeginInvoke( this, (SelvatorSecureMonitorStartEvent)e, null, null );
								break;
							case (uint)eSelvatorResponseType.RSP_TYPE_GET_CALL_FWD:
								((CallForwardingEventHandler)eh).BeginInvoke( this, (SelvatorCallForwarding)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_GET_AGENT_LIST_RSP:
								((QueryAgentListEventHandler)eh).BeginInvoke( this, (SelvatorAgentList)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_COLLECTIDIGITS_RSP:
								((CollectDigitsEventHandler)eh).BeginInvoke( this, (SelvatorCollectDigits)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MAKE_CALL:
							// Transfer and conference setup replies use the new-call handler type,
							// like MakeCall.
							case (uint)eSelvatorResponseType.RES_TYPE_TRANSFER_REQ:
							case (uint)eSelvatorResponseType.RES_TYPE_CONF_REQ:
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MAKEAUTODIALCALL_RSP:
								((NewCallEventHandler)eh).BeginInvoke( this, (SelvatorNewCallEvent)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_CALL_DATA:
								((CallDataEventHandler)eh).BeginInvoke( this, (SelvatorCallData)e, null, null );
								break;
							case (uint)eSelvatorResponseType.RES_TYPE_CALLDATA:
								((CallDataEventHandler)eh).BeginInvoke( this, (SelvatorCallData)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_GET_EVENT_FILTER:
								((EventFilterEventHandler)eh).BeginInvoke( this, (SelvatorEventFilter)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_QUERY_PHONE_CONFIG:
								((QueryPhoneConfigEventHandler)eh).BeginInvoke( this, (SelvatorPhoneConfig)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_GET_REMOTE_MODE:
								((RemoteModeEventHandler)eh).BeginInvoke( this, (SelvatorRemoteMode)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_QUERY_RTP_STATS:
								((RTPStatisticsHandler)eh).BeginInvoke( this, (SelvatorRTPStatistics)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_VM_RSP:
								if ( e is SelvatorVoiceMailList )
								{
									((VoiceMailListEventHandler)eh).BeginInvoke( this, (SelvatorVoiceMailList)e, null, null );
								}
								else
								{
									((SelvatorEventHandler)eh).BeginInvoke( this, e, null, null );
								}
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_GET_APPLICATIONDATA:
								((AppDataEventHandler)eh).BeginInvoke( this, (SelvatorApplicationData)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_LOGIN:
								((MeetmeLoginEventHandler)eh).BeginInvoke( this, (SelvatorMeetmeLoginEvent)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_GETINFO:
								((MeetmeQueryEventHandler)eh).BeginInvoke( this, (SelvatorMeetmeQueryEvent)e, null, null );
								break;
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_DROP:
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_LOCK:
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_MODIFY:
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_LOGOUT:
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_MUTE:
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_ROLLCALL:
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_SET_CALL_INFO:
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_HAND_RAISE_ACK:
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_DIALOUT:
							case (uint)eSelvatorProviderType.PROVIDER_MSG_MEETME_ENABLE_JOIN_LEAVE_TONES:
								((MeetmeEventHandler)eh).BeginInvoke( this, (SelvatorMeetmeEvent)e, null, null );
								break;
							default:
								((SelvatorEventHandler)eh).BeginInvoke( this, (SelvatorEvent)e, null, null );
								break;
						}
					}
				}
			}
			return;
		}
		/// <summary>
		/// Known types with no subscribers return null and are not passed to OnCustom; only types
		/// without a case fall through to OnCustom.
		/// </summary>
		private System.Delegate[] GetEventDelegates( uint uEventType )
		{
			switch ( uEventType )
			{
				case (uint)eSelvatorProviderType.PROVIDER_MSG_AGENT_EVENT: // agent event
					if ( OnAgentStateEvent != null )
					{
						return OnAgentStateEvent.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_QUEUEEVENT: // queue stats event
					if ( OnQueueStatsEvent != null )
					{
						return OnQueueStatsEvent.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_PHONEEVENT: // phone event
					if ( OnPhoneStateEvent != null )
					{
						return OnPhoneStateEvent.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_CALLCONNEVENT: // call connection event
					if ( OnCallConnectionEvent != null )
					{
						return OnCallConnectionEvent.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_CALLMEDIA: // call media event
					if ( OnCallMediaEvent != null )
					{
						return OnCallMediaEvent.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_MONITORED: // client monitor event
					if ( OnClientMonitorEvent != null )
					{
						return OnClientMonitorEvent.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_INTERFACE_DATA: // interface data event
					if ( OnInterfaceDataEvent != null )
					{
						return OnInterfaceDataEvent.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_START_MONITOR: // monitor start response
					if ( OnLogin != null )
					{
						return OnLogin.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_MONITOR_STOP: // monitor stop response
					if ( OnLogout != null )
					{
						return OnLogout.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_GET_SECOND_PHONES: // secondary phone numbers
					if ( OnQuerySecondaryPhones != null )
					{
						return OnQuerySecondaryPhones.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_START_MONITOR_SECURE: // secure monitor start response
					if ( OnLoginSecure != null )
					{
						return OnLoginSecure.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_VM_RSP: // voice mail response
					if ( OnVoiceMail != null )
					{
						return OnVoiceMail.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_GETFORWARDING: // response to GetCallForwarding()
					if ( OnGetForwarding != null )
					{
						return OnGetForwarding.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_MAKE_CALL: // response to MakeCall
					if ( OnMakeCall != null )
					{
						return OnMakeCall.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_SETFORWARDING: // response to SetCallForwarding(), ForwardTo()
					if ( OnSetForwarding != null )
					{
						return OnSetForwarding.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_REDIRECT_CALL:
					if ( OnRedirectCall != null )
					{
						return OnRedirectCall.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_DONOTDIST_RSP:
					if ( OnDoNotDisturb != null )
					{
						return OnDoNotDisturb.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_PICKUP_CALL:
					if ( OnPickupCall != null )
					{
						return OnPickupCall.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_ANSWER_CALL:
					if ( OnAnswerCall != null )
					{
						return OnAnswerCall.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_PARK_CALL:
					if ( OnParkCall != null )
					{
						return OnParkCall.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_HOLD_CALL:
					if ( OnHoldCall != null )
					{
						return OnHoldCall.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_RETRIEVE_CALL:
					if ( OnRetrieveCall != null )
					{
						return OnRetrieveCall.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_ALTERNATE_CALL:
					if ( OnAlternateCall != null )
					{
						return OnAlternateCall.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_RECONNECT_CALL:
					if ( OnReconnectCall != null )
					{
						return OnReconnectCall.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_DROP_CALL:
					if ( OnDropCall != null )
					{
						return OnDropCall.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_DIAL_DIGITS:
					if ( OnDialDigits != null )
					{
						return OnDialDigits.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_SINGLE_TRANSFER:
					if ( OnSingleTransfer != null )
					{
						return OnSingleTransfer.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_COMPLETE_TRANSFER:
					if ( OnCompleteTransfer != null )
					{
						return OnCompleteTransfer.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_SINGLE_CONFERENCE:
					if ( OnSingleConference != null )
					{
						return OnSingleConference.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_SETUP_CONFERENCE:
					if ( OnSetupConference != null )
					{
						return OnSetupConference.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_COMPLETE_CONFERENCE:
					if ( OnCompleteConference != null )
					{
						return OnCompleteConference.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_DROP_CONFERENCE:
					if ( OnDropConference != null )
					{
						return OnDropConference.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_CONFERENCE_CALL:
					if ( OnConferenceCall != null )
					{
						return OnConferenceCall.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_GET_APPLICATIONDATA:
					if ( OnApplicationGetData != null )
					{
						return OnApplicationGetData.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_SET_APPLICATIONDATA:
					if ( OnApplicationSetData != null )
					{
						return OnApplicationSetData.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_GET_AGENT_LIST_RSP: // agent list response to RouteSysSendAgentListReq()
					if ( OnQueryAgentList != null )
					{
						return OnQueryAgentList.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_COLLECTIDIGITS_RSP: // collected digits response to RouteSysSendCollectDigitsReq()
					if ( OnRouteCollectDigits != null )
					{
						return OnRouteCollectDigits.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RES_TYPE_TRANSFER_REQ:
					if ( OnSetupTransfer != null )
					{
						return OnSetupTransfer.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_CALL_DATA:
					if ( OnCallGetData != null )
					{
						return OnCallGetData.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RES_TYPE_CALLDATA:
					if ( OnCallSetData != null )
					{
						return OnCallSetData.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RES_TYPE_FAILURE:
					if ( OnFailure != null )
					{
						return OnFailure.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_QUERY_PHONE_CONFIG:
					if ( OnQueryPhoneConfig != null )
					{
						return OnQueryPhoneConfig.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_QUERY_STATS:
					if ( OnQueryQueueStats != null )
					{
						return OnQueryQueueStats.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_QUERY_STATE:
					if ( OnQueryAgentState != null )
					{
						return OnQueryAgentState.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_QUERY_PSTATE:
					if ( OnQueryPhoneState != null )
					{
						return OnQueryPhoneState.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_QUERY_RTP_STATS:
					if ( OnQueryRTPStatistics != null )
					{
						return OnQueryRTPStatistics.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_AGENTSET:
					if ( OnSetAgentState != null )
					{
						return OnSetAgentState.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_SET_CALLER_NAME:
					if ( OnSetCallerName != null )
					{
						return OnSetCallerName.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_SET_PASSWORD:
					if ( OnSetPassword != null )
					{
						return OnSetPassword.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_GET_REMOTE_MODE:
					if ( OnGetRemoteMode != null )
					{
						return OnGetRemoteMode.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_SET_REMOTE_MODE:
					if ( OnSetRemoteMode != null )
					{
						return OnSetRemoteMode.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_GET_EVENT_FILTER:
					if ( OnGetEventFilter != null )
					{
						return OnGetEventFilter.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_SET_EVENT_FILTER:
					if ( OnSetEventFilter != null )
					{
						return OnSetEventFilter.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_MEETME_LOGOUT: // meetme logout
					if ( OnMeetmeLogout != null )
					{
						return OnMeetmeLogout.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_MEETME_LOGIN: // meetme login
					if ( OnMeetmeLogin != null )
					{
						return OnMeetmeLogin.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_MEETME_DIALOUT: // meetme dialout
					if ( OnMeetmeDialout != null )
					{
						return OnMeetmeDialout.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_MEETME_TONE: // meetme tone enable/disable
					if ( OnMeetmeEnableJoinLeaveTones != null )
					{
						return OnMeetmeEnableJoinLeaveTones.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_MEETME_CONFIRM_HAND_RAISE: // meetme confirm hand raise
					if ( OnMeetmeHandRaiseAck != null )
					{
						return OnMeetmeHandRaiseAck.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_MEETME_ROLLCALL: // meetme rollcall
					if ( OnMeetmeRollCall != null )
					{
						return OnMeetmeRollCall.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_MEETME_DROP_CALL: // meetme drop call
					if ( OnMeetmeDropCall != null )
					{
						return OnMeetmeDropCall.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_MEETME_MODIFY: // meetme modify
					if ( OnMeetmeModify != null )
					{
						return OnMeetmeModify.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_MEETME_MUTE: // meetme mute/unmute
					if ( OnMeetmeMute != null )
					{
						return OnMeetmeMute.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_MEETME_OPERATOR: // meetme operator login
					if ( OnMeetmeOperator != null )
					{
						return OnMeetmeOperator.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_MEETME_QUERY: // meetme query
					if ( OnMeetmeQuery != null )
					{
						return OnMeetmeQuery.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_MEETME_LOCK: // meetme lock
					if ( OnMeetmeLock != null )
					{
						return OnMeetmeLock.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorResponseType.RSPTYPE_MEETME_SETCALLINFO: // meetme set call info
					if ( OnMeetmeSetCallInfo != null )
					{
						return OnMeetmeSetCallInfo.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_SET_RTP_STATS_MODE:
					if ( OnSetRTPStatsMode != null )
					{
						return OnSetRTPStatsMode.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_MSG_WAITING_RSP:
					if ( OnSetMessageWaiting != null )
					{
						return OnSetMessageWaiting.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_ROUTE_CALL_RSP:
					if ( OnRouteCall != null )
					{
						return OnRouteCall.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_PLAYPROMPT_RSP:
					if ( OnRoutePlayPrompt != null )
					{
						return OnRoutePlayPrompt.GetInvocationList();
					}
					return null;
				case (uint)eSelvatorProviderType.PROVIDER_MSG_MAKEAUTODIALCALL_RSP:
					if ( OnRouteMakeAutodialCall != null )
					{
						return OnRouteMakeAutodialCall.GetInvocationList();
					}
					return null;
			}
			// Unknown message types go to OnCustom.
			if ( OnCustom != null )
			{
				return OnCustom.GetInvocationList();
			}
			return null;
		}


		/*
		 * NotifySent() method
		 */
		public void NotifySent( SelvatorAPIMsg msg )
		{
			// Every real outgoing request while connected restarts the ping timer, so pings fill
			// only idle periods; the client's own no-op and disconnect requests do not restart it.
			if ( IsConnected 
				&& 
				msg.MsgType != (uint)eSelvatorRequestType.REQTYPE_NOOP 
				&& 
				msg.MsgType != (uint)eSelvatorRequestType.REQTYPE_DISCONNECT )
			{
				m_tmPing.Change( m_nPingInterval, m_nPingInterval );
			}

			if ( this.OnSend != null)
			{
				// Handlers get a summary event copied from the message header with the current
				// time, not the message itself.
				DorbeNor.SelvatorEvent ev = new SelvatorEvent();
				ev.InvokeID = msg.InvokeID;
				ev.MsgType = msg.MsgType;
				ev.MsgSeq = msg.MsgSeq;
				ev.EventTime = DateTime.Now;

				System.Delegate[] invokeList = this.OnSend.GetInvocationList();
				if ( invokeList != null 
					&& 
					invokeList.Length > 0 )
				{
					foreach( SelvatorEventHandler eh in invokeList )
					{
						if ( m_SyncObj != null )
						{
							m_SyncObj.BeginInvoke(
								eh,
								new object[]{ this, ev } );
						}
						else
						{
							if ( m_onlySynchronized == true )
							{
								break;
							}
							eh.BeginInvoke( this, ev, null, null ); // Note: If this line throws an exception, make sure that you have called the method SetISynchronizeInvokeProvider()
						}
					}
				}
			}
			return;
		}


		/*
		 * NotifyReceived() method
		 */
		public void NotifyReceived( SelvatorAPIMsg msg )
		{
			// Any received message other than a no-op reply restarts the alive timer while
			// connected.
			if ( IsConnected 
				&& 
				msg.MsgType != (uint)eSelvatorResponseType.RSPTYPE_NOOP )
			{
				m_tmAlive.Change( m_nAliveInterval, m_nAliveInterval );
			}

			if ( this.OnReceive != null)
			{
				// Same header summary as NotifySent, built for the received message.
				DorbeNor.SelvatorEvent ev = new SelvatorEvent();
				ev.InvokeID = msg.InvokeID;
				ev.MsgType = msg.MsgType;
				ev.MsgSeq = msg.MsgSeq;
				ev.EventTime = DateTime.Now;

				System.Delegate[] invokeList2 = this.OnReceive.GetInvocationList();
				if ( invokeList2 != null 
					&& 
					invokeList2.Length > 0 )
				{
					foreach( SelvatorEventHandler eh in invokeList2 )
					{
						if ( m_SyncObj != null )
						{
							m_SyncObj.BeginInvoke(
								eh,
								new object[]{ this, ev } );
						}
						else
						{
							if ( m_onlySynchronized == true )
							{
								break;
							}
							eh.BeginInvoke( this, ev, null, null ); // Note: If this line throws an exception, make sure that you have called the method SetISynchronizeInvokeProvider()
						}
					}
				}
			}
			return;
		}


		// event handler
		public event DorbeNor.ConnectionEventHandler OnConnect;
		/// <summary>
		/// Raised by Disconnect, including the alive-timeout path, with the server that was active.
		/// </summary>
		public event DorbeNor.ConnectionEventHandler OnDisconnect;
		public event DorbeNor.SelvatorEventHandler OnReceive;
		public event DorbeNor.SelvatorEventHandler OnSend;
		public event DorbeNor.AgentStateEventHandler OnAgentStateEvent;
		public event DorbeNor.CallMediaEventHandler OnCallMediaEvent;
		public event DorbeNor.ClientMonitorEventHandler OnClientMonitorEvent;
		public event DorbeNor.InterfaceDataEventHandler OnInterfaceDataEvent;
		public event DorbeNor.QueueStatsEventHandler OnQueueStatsEvent;
		public event DorbeNor.PhoneStateEventHandler OnPhoneStateEvent;
		public event DorbeNor.CallConnectionsEventHandler OnCallConnectionEvent;
		public event DorbeNor.MonitorStartEventHandler OnLogin;
		public event DorbeNor.SecondaryPhonesQueryEventHandler OnQuerySecondaryPhones;
		public event DorbeNor.SecureMonitorStartEventHandler OnLoginSecure;
		public event DorbeNor.SelvatorEventHandler OnLogout;
		public event DorbeNor.CallForwardingEventHandler OnGetForwarding;
		public event DorbeNor.SelvatorEventHandler OnSetForwarding;
		public event DorbeNor.SelvatorEventHandler OnRedirectCall;
		public event DorbeNor.SelvatorEventHandler OnDoNotDisturb;
		public event DorbeNor.SelvatorEventHandler OnVoiceMail;
		public event DorbeNor.VoiceMailListEventHandler OnVoiceMailList;
		public event DorbeNor.NewCallEventHandler OnMakeCall;
		public event DorbeNor.SelvatorEventHandler OnPickupCall;
		public event DorbeNor.SelvatorEventHandler OnAnswerCall;
		public event DorbeNor.SelvatorEventHandler OnParkCall;
		public event DorbeNor.SelvatorEventHandler OnHoldCall;
		public event DorbeNor.SelvatorEventHandler OnRetrieveCall;
		public event DorbeNor.SelvatorEventHandler OnAlternateCall;
		public event DorbeNor.SelvatorEventHandler OnReconnectCall;
		public event DorbeNor.SelvatorEventHandler OnDropCall;
		public event DorbeNor.SelvatorEventHandler OnDialDigits;
		public event DorbeNor.SelvatorEventHandler OnSingleTransfer;
		public event DorbeNor.NewCallEventHandler OnSetupTransfer;
		public event DorbeNor.SelvatorEventHandler OnCompleteTransfer;
		public event DorbeNor.SelvatorEventHandler OnSingleConference;
		public event DorbeNor.NewCallEventHandler OnSetupConference;
		public event DorbeNor.SelvatorEventHandler OnCompleteConference;
		public event DorbeNor.SelvatorEventHandler OnDropConference;
		public event DorbeNor.SelvatorEventHandler OnConferenceCall;
		public event DorbeNor.AppDataEventHandler OnApplicationGetData;
		public event DorbeNor.SelvatorEventHandler OnApplicationSetData;
		public event DorbeNor.CallDataEventHandler OnCallGetData;
		public event DorbeNor.CallDataEventHandler OnCallSetData;
		public event DorbeNor.SelvatorEventHandler OnFailure;
		public event DorbeNor.QueryPhoneConfigEventHandler OnQueryPhoneConfig;
		public event DorbeNor.SelvatorEventHandler OnQueryAgentState;
		public event DorbeNor.SelvatorEventHandler OnQueryPhoneState;
		public event DorbeNor.SelvatorEventHandler OnQueryQueueStats;
		public event DorbeNor.RTPStatisticsHandler OnQueryRTPStatistics;
		public event DorbeNor.SelvatorEventHandler OnSetAgentState;
		public event DorbeNor.SelvatorEventHandler OnSetCallerName;
		public event DorbeNor.SelvatorEventHandler OnSetPassword;
		public event DorbeNor.RemoteModeEventHandler OnGetRemoteMode;
		public event DorbeNor.SelvatorEventHandler OnSetRemoteMode;
		public event DorbeNor.EventFilterEventHandler OnGetEventFilter;
		public event DorbeNor.SelvatorEventHandler OnSetEventFilter;
		public event DorbeNor.SelvatorEventHandler OnSetRTPStatsMode;
		public event DorbeNor.SelvatorEventHandler OnSetMessageWaiting;
		public event DorbeNor.QueryAgentListEventHandler OnQueryAgentList;
		public event DorbeNor.SelvatorEventHandler OnRouteCall;
		public event DorbeNor.SelvatorEventHandler OnRoutePlayPrompt;
		public event DorbeNor.CollectDigitsEventHandler OnRouteCollectDigits;
		public event DorbeNor.NewCallEventHandler OnRouteMakeAutodialCall;
		public event DorbeNor.SelvatorEventHandler OnCustom;
		public event DorbeNor.MeetmeLoginEventHandler OnMeetmeLogin;
		public event DorbeNor.MeetmeEventHandler OnMeetmeLogout;
		public event DorbeNor.MeetmeEventHandler OnMeetmeDialout;
		public event DorbeNor.MeetmeEventHandler OnMeetmeEnableJoinLeaveTones;
		public event DorbeNor.MeetmeEventHandler OnMeetmeMute;
		public event DorbeNor.MeetmeEventHandler OnMeetmeLock;
		public event DorbeNor.MeetmeEventHandler OnMeetmeHandRaiseAck;
		public event DorbeNor.MeetmeEventHandler OnMeetmeDropCall;
		public event DorbeNor.MeetmeEventHandler OnMeetmeRollCall;
		public event DorbeNor.MeetmeEventHandler OnMeetmeModify;
		public event DorbeNor.MeetmeEventHandler OnMeetmeSetCallInfo;
		public event DorbeNor.SelvatorEventHandler OnMeetmeOperator;
		public event DorbeNor.MeetmeQueryEventHandler OnMeetmeQuery;
		public event DorbeNor.MeetmeChangedEventHandler OnMeetmeChangedEvent;
		public event DorbeNor.MeetmeCallConnectionEventHandler OnMeetmeCallConnectionEvent;

		/*
		 * properties accessor methods
		 */
		public bool Active
		{
			// Reports the manager's Active state; without a manager the client is inactive.
			get
			{
				if (m_ConnMngr == null)
				{
					return false;
				}
				return m_ConnMngr.Active;
			}
			set
			{
				// Setting true opens and setting false closes, so Active works as a switch for
				// Open and Close.
				if ( value == true )
				{
					this.Open();
				}
				else
				{
					this.Close();
				}
				return;
			}
		}


		/*
		 * properties accessor methods
		 */
		public string ActiveServer
		{
			// Reads the index under the reader lock and then walks the list under its SyncRoot:
			// with entries "A" and "B", index 1 yields "B", while -1 or 2 yields an empty string.
			get
			{
				int nCurServerIndex = -1;
				m_SyncServer.AcquireReaderLock( 5000 );
					nCurServerIndex = m_nServer;
				m_SyncServer.ReleaseReaderLock();

				if ( nCurServerIndex >= 0 )
				{
					lock ( m_lstServers.SyncRoot )
					{
						System.Collections.IEnumerator enumerator = m_lstServers.GetEnumerator();
						int nIndex = 0;
						for ( ; enumerator.MoveNext(); )
						{
							if ( nIndex == nCurServerIndex )
							{
								return (string)enumerator.Current;
							}
							++nIndex;
						}
					}
				}
				return "";
			}
		}
		/// <summary>
		/// Both accessors use the reader/writer lock with a 5000 ms timeout and throw
		/// ApplicationException if it is not obtained.
		/// </summary>
		public int ActiveServerIndex
		{
			get
			{
				int nCurServerIndex = -1;
				m_SyncServer.AcquireReaderLock( 5000 );
					nCurServerIndex = m_nServer;
				m_SyncServer.ReleaseReaderLock();

				return nCurServerIndex;
			}
			set
			{
				m_SyncServer.AcquireWriterLock( 5000 );
					m_nServer = value;
				m_SyncServer.ReleaseWriterLock();
			}
		}
		/// <summary>
		/// Returns the list itself, not a synchronized wrapper; changes made through it bypass the
		/// SyncRoot locking that RegisterServer and ClearServerList use.
		/// </summary>
		public System.Collections.ArrayList Servers
		{
			get
			{
				return m_lstServers;
			}
		}
		/// <summary>
		/// Reflects m_bConnected, set by NotifyConnected and cleared by Disconnect.
		/// </summary>
		public bool IsConnected
		{
			get
			{
				return m_bConnected;
			}
		}
		public string ClientName
		{
			get
			{
				return m_strClientName;
			}
			set
			{
				m_strClientName = value;
			}
		}
		public string ClientVersion
		{
			get
			{
				return m_strClientVersion;
			}
			set
			{
				m_strClientVersion = value;
			}
		}
		public string ClientApiVersion
		{
			get
			{
				return m_strClientApiVersion;
			}
			set
			{
				m_strClientApiVersion = value;
			}
		}
		public string ClientVersionMinimum
		{
			get
			{
				return m_strClientVersionMinimum;
			}
		}
		/// <summary>
		/// Written by NotifyDispatch for every event and by _ConnectWorker; setting it to 0 lets a
		/// later NotifyConnected succeed.
		/// </summary>
		public uint LastError
		{
			get
			{
				return m_dwLastError;
			}
			set
			{
				m_dwLastError = value;
			}
		}
		/// <summary>
		/// Read by VoiceMail and the Interface methods, which compare it as a string against "2.3",
		/// "2.6" and "3.0".
		/// </summary>
		public string ApiVersion
		{
			get
			{
				return m_strApiVer;
			}
			set
			{
				m_strApiVer = value;
			}
		}
		public string ServerVersion
		{
			get
			{
				return m_strServerVer;
			}
			set
			{
				m_strServerVer = value;
			}
		}
		/// <summary>
		/// Returns the same value as ServerVersion.
		/// </summary>
		public string ServerBuildNumber
		{
			// obsolete
			get
			{
				return m_strServerVer;
			}
		}
		public string ClientBuildNumber
		{
			// Note: this version number is updated for every: sdk; sdk+added features (i.e. X.Y.Z + feature)
			get
			{
				return "8.0.1.444";
			}
		}
		/// <summary>
		/// Read only when Open creates the manager.
		/// </summary>
		public int Port {
			get {
				return this.m_nPort;
			}
			set {
				this.m_nPort = value;
			}
		}
		/// <summary>
		/// Sets the ping interval and keeps the alive interval 5000 ms above it: 20000 gives 25000.
		/// Running timers pick up the new values the next time they are restarted.
		/// </summary>
		public int KeepAlivetimeout
		{
			get
			{
				return this.m_nPingInterval;
			}
			set
			{
				this.m_nPingInterval = value;
				this.m_nAliveInterval = this.m_nPingInterval + 5000;
			}
		}
		/// <summary>
		/// The getter goes through the provider callback when one is installed; the setter stores
		/// an object that is used only while no provider is set.
		/// </summary>
		public ISynchronizeInvoke SynchronizingObject
		{
			get
			{
				return m_SyncObj;
			}
			set
			{
				m_SyncObj = value;
			}
		}
		/// <summary>
		/// Affects only NotifyDispatch; the connect, disconnect, send and receive notifications
		/// always post asynchronously.
		/// </summary>
		public bool ExecuteSyncEvents {
			get {
				return this.m_bSyncEvents;
			}
			set {
				this.m_bSyncEvents = value;
			}
		}

		/*
		 * non-public data
		 */
		private string		m_strPhoneFilter = "";
	}

	#endregion
}
