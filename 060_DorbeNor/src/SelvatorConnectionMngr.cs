/*
 * Keeps a client session with one server out of a configured list, over a socket owned by this
 * class. Connect sends a HELLO to each listed server in turn and keeps the first server that
 * answers with an ACK of sequence 0. Once Run is started, it sleeps on m_evReadWrite and, when
 * woken, reads incoming messages, acknowledges them and queues them for the dispatch thread, and
 * sends queued outgoing messages one at a time, waiting for each ACK. Outgoing messages are
 * numbered from m_dwSentSeq and incoming ones are checked against m_dwRecvSeq. Any sequence
 * mismatch, BYE or exhausted retry calls the owner's Disconnect.
 */
using System;
using System.Collections;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace DorbeNor
{
	/// <summary>
	/// Connection Manager class 
	/// </summary>
	internal class SelvatorConnectionMngr : IDisposable
    {
        #region Constants

        /// <summary>
        /// Windows Sockets error codes: 10004 is an interrupted call and 10054 is a connection
        /// reset; the two read methods treat both, and error code 0, as harmless.
        /// </summary>
        const int WSABASEERR            = 10000;
		const int WSAEINTR              = WSABASEERR + 4;
		const int WSAECONNRESET         = WSABASEERR + 54;
        
        #endregion Constants

        #region Member Variables
        private bool disposed;

        SelvatorAPIClient				m_Owner;
		/// <summary>
		/// Endpoint of the active server. Connect fills it from the address that answered,
		/// SendMessage sends to it, ReadNextMsg drops datagrams from any other endpoint, and the
		/// same object is handed to the read-wait thread.
		/// </summary>
		IPEndPoint					m_epSelvator								= new IPEndPoint(IPAddress.Any, 29051);

		int							m_nPort;
		bool						m_bActive;
		SelvatorSocket					m_Socket;

        /// <summary>
        /// Filled by ProcessMessage and drained by the dispatch thread; both queues are touched
        /// only through Queue.Synchronized wrappers or under their SyncRoot.
        /// </summary>
        Queue						m_RecvQueue;
		/// <summary>
		/// Filled by Send and drained one message per pass by Run.
		/// </summary>
		Queue						m_SendQueue;

		/// <summary>
		/// Wakes the Run loop; set by Send and Connect, cleared by Run, and shared with the
		/// read-wait thread.
		/// </summary>
		ManualResetEvent			m_evReadWrite							= new ManualResetEvent(false);
		/// <summary>
		/// Signals the dispatch thread that m_RecvQueue has new entries.
		/// </summary>
		ManualResetEvent			m_evDispatch							= new ManualResetEvent(false);

		System.Threading.Thread     m_Thread;
		SelvatorReadWaitThread         m_thReadWait							= null;
		SelvatorDispatchMessageThread  m_thDispatch							= null;

		/// <summary>
		/// Next sequence number to stamp on an outgoing non-ACK message.
		/// </summary>
		uint                        m_dwSentSeq								= 0;
		/// <summary>
		/// Sequence number expected on the next new incoming message.
		/// </summary>
		uint                        m_dwRecvSeq								= 0;

		/// <summary>
		/// Backing ints for SendError and Sleep, changed with Interlocked. m_nSleep starts at 1, so
		/// Run does not read the socket until Connect has finished.
		/// </summary>
		int                         m_nSendError							= 0;
		int                         m_nSleep								= 1;
		/// <summary>
		/// Optional events supplied by the owner: Run sets WaitSend, ProcessMessage sets
		/// WaitConnect; null means nobody is waiting.
		/// </summary>
		ResetEvent                  m_evWaitSend							= null;
		ResetEvent                  m_evWaitConnect							= null;

		bool                        m_bTraceSendReceiveEnabled				= false;

		#endregion Member Variables
		/// <summary>
		/// If the socket cannot be created, m_Socket stays null, the error is written to the
		/// console, Run is never started and Valid returns false.
		/// </summary>
		public SelvatorConnectionMngr(SelvatorAPIClient AOwner, int nPort)
		{

			m_Owner					= AOwner;
			m_nPort					= nPort;
			m_bActive				= false;
			m_RecvQueue				= new Queue(10);
			m_SendQueue				= new Queue(10);

			// A background thread, so it does not keep the process alive on exit.
			m_Thread				= new System.Threading.Thread(new ThreadStart(this.Run));
			m_Thread.IsBackground	= true;           
            m_thReadWait			= null;
			m_thDispatch			= null;
			m_evWaitSend			= null;
			m_evWaitConnect			= null;

			m_dwSentSeq				= 0;
			m_dwRecvSeq				= 0;
           
			m_nSendError			= 0;
			m_nSleep				= 1;
            
            try
            {
                m_Socket = new SelvatorSocket(m_nPort);
            }
            catch (SocketException se)
            {
                System.Console.WriteLine("SelvatorConnectionMngr::SelvatorConnectionMngr()  SocketException " + se.ToString());
                
                try{
                    m_Socket.Close();
                    m_Socket=null;
                }
                catch (Exception){}
            }
            catch (Exception e)
            {
                System.Console.WriteLine("SelvatorConnectionMngr::SelvatorConnectionMngr()  Exception " + e.ToString());
                
                try{
                    m_Socket.Close();
                    m_Socket=null;
                }
                catch (Exception){}
            }
            
            if (m_Socket != null)
            {
                m_Thread.Start();
            }
		}
		
		~SelvatorConnectionMngr()
		{
            Dispose(false);
		}

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Closes the socket and both events, and the disposed flag makes a second call do nothing.
        /// The worker thread is stopped by Finish, not here.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!disposed) 
            {   
                if (m_Socket != null)
                {
                    m_Socket.Close();
                    m_Socket=null;
                }

                if (m_evReadWrite != null)
                {    
                    m_evReadWrite.Close();
                    m_evReadWrite=null;
                }

                if (m_evDispatch != null)
                {
                    m_evDispatch.Close();
                    m_evDispatch=null;
                }

                disposed = true;
            }
        }

        /// <summary>
        /// Clears the send-error flag, restarts both sequence counters at 0, and closes and empties
        /// both queues under their SyncRoot locks. Connect calls it before each handshake, and Run
        /// calls it after an abort.
        /// </summary>
        public void Reset()
		{
			SendError		= false;
            m_dwSentSeq		= 0;
			m_dwRecvSeq		= 0;
            
            lock (m_SendQueue.SyncRoot)
            {
                foreach (SelvatorAPIMsg msg in m_SendQueue)
                {
                    if (msg != null)
                    {
                        msg.Close();
                    }
                }
                m_SendQueue.Clear();
            }

            lock (m_RecvQueue.SyncRoot)
			{
				foreach (SelvatorAPIMsg msg in m_RecvQueue)
				{
					if (msg != null)
					{
						msg.Close();
					}
				}
				m_RecvQueue.Clear();
			} 
		}

		/// <summary>
		/// Sleep is set first so Run does not consume replies while this method reads the socket
		/// itself. Each server is tried VOISSAPI_TRIES times with a 2-second wait per try; with 2
		/// servers and 3 tries that is up to 12 seconds before it returns false.
		/// </summary>
		public bool Connect()
		{
			Sleep   = true;
            Reset();
            
			// The HELLO carries m_dwSentSeq, which is 0 after Reset. The increment below means the
			// first later Send is stamped 1.
			SelvatorAPIMsg		msg                                             = new SelvatorAPIMsg(SelvatorAPI.VOISSAPI_MSG_HELLO, m_dwSentSeq, 0);
            msg.AddString(m_Owner.ClientApiVersion);

            // Client name and version are added only when a name is set.
            if(m_Owner.ClientName.Length>0)
            {
                msg.AddString(m_Owner.ClientName);
                msg.AddString(m_Owner.ClientVersion);
            }
            byte[]			 buffer                                         = msg.ToArray();
			m_dwSentSeq++;
											
			// Clears the previous server's address, so ReadNextMsg matches no sender until a
			// server answers.
			m_epSelvator.Address = IPAddress.Any;
			lock (m_Owner.Servers.SyncRoot)
			{
				
				foreach (string ip in m_Owner.Servers)
				{
                    
					for (int i=1; i<=SelvatorAPI.VOISSAPI_TRIES;i++)
					{					
						m_Socket.Send(buffer, buffer.Length, ip, SelvatorAPI.VOISSAPI_INLETPORT);
						TraceSend(msg, ip + ":" + SelvatorAPI.VOISSAPI_INLETPORT);
						m_Owner.NotifySent(msg);
						DateTime	dtBegin                                     = System.DateTime.Now;
						DateTime	dtEnd                                       = dtBegin.AddSeconds(2);
						while (System.DateTime.Now.CompareTo(dtEnd) <= 0)
						{
							IPEndPoint ep									= new IPEndPoint(IPAddress.Any,0);
							// ReadMessage accepts datagrams from any sender; the loop below keeps
							// only replies whose address text equals an entry in Servers.
							SelvatorAPIMsg m									= ReadMessage(ref ep);
							if (m != null)
							{
								for (int j=0; j<m_Owner.Servers.Count; j++)
								{
									string sIP                              = (m_Owner.Servers[j] as string);
									if (sIP.Equals(ep.Address.ToString()))
									{
										// Only an ACK of sequence 0 completes the handshake. Any
										// other reply from a listed server is closed and waiting
										// goes on until the 2 seconds run out.
										if (m.MsgSeq == 0 && m.MsgType == SelvatorAPI.VOISSAPI_MSG_PKT_ACK)
										{
											m.Close();
											msg.Close();
											//set m selvatorEp to the valid return address
											m_epSelvator.Address				= ep.Address; 
											m_epSelvator.Port                  = ep.Port;
											m_Owner.ActiveServerIndex       = j;

											Sleep = false;
											m_evReadWrite.Set();
											return true;
										}
										else
										{
											break;
										}
									}
								}
								m.Close();
							} //if m
						}
                        
					}
				}
			}
			msg.Close();        

			Sleep = false;
			return false;
		} // Connect

        /// <summary>
        /// Replaces the server list with the single given address and makes it active; the port of
        /// m_epSelvator is kept. IPAddress.Parse throws on bad text before the list is changed, so
        /// the list stays as it was and the error goes to Trace.
        /// </summary>
        public void SwapServerIp(string newMasterServerIP)
        {
            try
            {
                lock (m_Owner.Servers.SyncRoot) 
                {
                    m_epSelvator.Address = IPAddress.Parse(newMasterServerIP);
                    m_Owner.Servers.Clear();
                    m_Owner.Servers.Add(newMasterServerIP);
                    m_Owner.ActiveServerIndex = 0;
                }
            }
            catch (Exception e)
            {
                Trace.WriteLine(String.Format("wrong IP={0} at SelvatorAPI.SwapServerIp, {1}", newMasterServerIP, e.ToString()));
            }
        }

        /// <summary>
        /// Messages are dropped until Run has set m_bActive. A non-ACK message gets the next
        /// sequence number, written as a dword at position 0, so with m_dwSentSeq at 5 it carries 5
        /// and the counter becomes 6. An ACK keeps the sequence number of the message it answers.
        /// </summary>
        public void Send(SelvatorAPIMsg msg)
		{
			if (!m_bActive)
			{
				return;
			}
			 
			if (msg.MsgType != SelvatorAPI.VOISSAPI_MSG_PKT_ACK)
			{
				msg.MsgSeq		= m_dwSentSeq; 
				m_dwSentSeq++;
				msg.Seek(0, SeekOrigin.Begin);

				msg.AddDword((uint)msg.MsgSeq);
			}						
			
			Queue thesendqueue	= Queue.Synchronized(m_SendQueue);
			thesendqueue.Enqueue(msg);
			m_evReadWrite.Set();
		}

		public int PendingSendMessages()
		{
			Queue sendqueue		= Queue.Synchronized(m_SendQueue);
			return sendqueue.Count;
		}

		/// <summary>
		/// Polls the socket for 50 ms. Tolerated socket errors poll again; other errors, a timeout
		/// or an empty datagram return null.
		/// </summary>
		private SelvatorAPIMsg ReadMessage(ref IPEndPoint receivedfrom)
		{
			SelvatorAPIMsg msg		= null;
			byte[]		buffer	= null;
			
			while (true)
			{
				try
				{
					if (m_Socket.Readable(50))
					{
						buffer = m_Socket.Receive(ref receivedfrom);
					}
					else
					{
						buffer = null;
					}                    
				}

				catch(SocketException e)
				{
					if (e.ErrorCode != 0 && e.ErrorCode != WSAEINTR && e.ErrorCode != WSAECONNRESET)
					{
						return null;
					}
					else
					{
						continue;
					}
				}
				break;
			}

			if (buffer == null || buffer.Length == 0)
			{
				return null;
			}
			else
			{
				msg = new SelvatorAPIMsg(buffer, buffer.Length);
				TraceReceive(msg, string.Format("{0}", receivedfrom.ToString())); 
				return msg; 
			}
		}

		/// <summary>
		/// Non-handshake messages are skipped while the owner is not connected. BYE and ACK are
		/// sent once and not acknowledged; other messages are resent up to VOISSAPI_TRIES times,
		/// each try waiting 2 seconds for an ACK with the same sequence number. Failing every try
		/// sets SendError and disconnects.
		/// </summary>
		private void SendMessage(SelvatorAPIMsg msg)
		{
            try
            {
			    if (msg.MsgType != SelvatorAPI.VOISSAPI_MSG_HELLO && 
				    msg.MsgType != SelvatorAPI.VOISSAPI_MSG_BYE &&
				    msg.MsgType != SelvatorAPI.VOISSAPI_MSG_PKT_ACK && 
				    !m_Owner.IsConnected)
			    {
				    return ;
			    }

			    msg.Seek(0, SeekOrigin.Begin);

			    byte[] buffer		= msg.ToArray(); 			

			    bool   lastSuccess	= false;
			
			    for (int i=1; i <= SelvatorAPI.VOISSAPI_TRIES;i++)
			    {
                    try
                    {
					    m_Socket.Send(buffer, buffer.Length, m_epSelvator);
					    TraceSend(msg, m_epSelvator.ToString());
					    m_Owner.NotifySent(msg);
                    }
                    catch (SocketException se)
                    {
                        System.Console.WriteLine("SelvatorConnectionMngr::SendMessage()  Error '{0}'", se);
                    }
					
					if (msg.MsgType == SelvatorAPI.VOISSAPI_MSG_BYE ||
					    msg.MsgType == SelvatorAPI.VOISSAPI_MSG_PKT_ACK)
					{
						lastSuccess		= true;
						break;
					}

					bool bWaitedAck		= false;

					DateTime begin		= System.DateTime.Now;
					DateTime end		= begin.AddSeconds(2);
					while (System.DateTime.Now.CompareTo(end) <= 0)
					{
						// While waiting, other incoming messages go through ProcessMessage. Its
						// ACK comes back into this method, where it is sent once and returns at
						// once.
						SelvatorAPIMsg rcv	= ReadNextMsg();
						if (rcv != null)
						{
                            try
                            {
                                if (rcv.MsgType == SelvatorAPI.VOISSAPI_MSG_BYE)
                                {
                                    m_Owner.Disconnect(false);
                                    return;
                                }
                                else if (rcv.MsgType == SelvatorAPI.VOISSAPI_MSG_PKT_ACK)
                                {
                                    // For a message with sequence 7, an ACK of 6 repeats the
                                    // previous acknowledgement and is skipped; 7 ends the wait;
                                    // any other number, such as 9, disconnects. The finally below
                                    // still closes rcv on continue.
                                    if (rcv.MsgSeq == msg.MsgSeq - 1)
                                    {
                                        // Ignore the acknowledgement of the previous message
                                        continue;
                                    }
                                    else if (rcv.MsgSeq != msg.MsgSeq)
                                    {
                                        m_Owner.Disconnect(true);
                                        return;
                                    }
                                    else
                                    {
                                        bWaitedAck = true;
                                        break;
                                    }
                                }
                                else
                                {
                                    ProcessMessage(rcv);
                                }
                            }
                            finally
                            {
                                rcv.Close();
                                rcv=null;
                            }
						}

						// Once the owner has disconnected, only a HELLO keeps waiting; other
						// messages move on to the next try.
						if (msg.MsgType != SelvatorAPI.VOISSAPI_MSG_HELLO && !m_Owner.IsConnected)
						{
							break;
						}
					}
					if (bWaitedAck)
					{
						lastSuccess = true;
						break;
					}
			    }
			    if (!lastSuccess)
			    {
				    SendError = true;                    
				    m_Owner.Disconnect(true);
			    }
            }
            catch (Exception ex)
            {
                System.Console.WriteLine("SelvatorConnectionMngr::SendMessage()  Exception '{0}'", ex);
            }
		}


		/// <summary>
		/// Accepts the expected sequence number or the one before it, since a repeat means the
		/// sender missed this side's ACK. With m_dwRecvSeq at 4, message 4 is acknowledged and the
		/// counter becomes 5, a repeat of 3 is acknowledged again but not handled twice, and 6
		/// disconnects.
		/// </summary>
		private void ProcessMessage(SelvatorAPIMsg msg)
		{
			if (msg.MsgType == SelvatorAPI.VOISSAPI_MSG_BYE)
			{
				m_Owner.Disconnect(false);
				return;
			}
			
			if (msg.MsgSeq != m_dwRecvSeq && msg.MsgSeq != m_dwRecvSeq - 1)
			{
				m_Owner.Disconnect(true);
				return;
			}

            
			SelvatorAPIMsg ackmsg	= new SelvatorAPIMsg(SelvatorAPI.VOISSAPI_MSG_PKT_ACK, (uint)msg.MsgSeq, uint.MaxValue );
            try
            {
                SendMessage(ackmsg);
            }
            finally
            {
                ackmsg.Close();
                ackmsg=null;
            }            
            
			if (msg.MsgSeq == m_dwRecvSeq - 1)
			{
				return;
			}

			m_dwRecvSeq++;

			if (msg.MsgType == SelvatorAPI.VOISSAPI_MSG_PING)
			{
				return;			
			}
			else if (msg.MsgType == SelvatorAPI.VOISSAPI_MSG_HELLO_ACK)
			{
				// Fields are read in the order they appear in the HELLO_ACK body. The minimum
				// client version is read only when the API version string compares at or above
				// "2.5".
				m_Owner.LastError		= msg.ReadDword();
				m_Owner.ApiVersion		= msg.ReadString();
				m_Owner.ServerVersion	= msg.ReadString();

                if (m_Owner.ApiVersion.CompareTo("2.5")>=0)
                {
                    m_Owner.m_strClientVersionMinimum   = msg.ReadString();
                }

				if (m_Owner.LastError == SelvatorAPI.VLNOERR)
				{
					m_Owner.NotifyConnected();
				}

				// WaitConnect is signalled even when LastError reports a failure, so the waiter
				// must check LastError.
				if (m_evWaitConnect != null)
				{
					m_evWaitConnect.Set(true);
				}
			}
			else
			{
				SelvatorAPIMsg rcvmsg	= null;
				// The caller closes msg after this call, so a clone is queued for the dispatch
				// thread.
				rcvmsg				= msg.Clone();

				Queue queue			= Queue.Synchronized(m_RecvQueue);
				queue.Enqueue(rcvmsg);
				m_evDispatch.Set();
			}
		}

		/// <summary>
		/// Does a single 50 ms poll with no retry. Datagrams shorter than 8 bytes, or from anyone
		/// but m_epSelvator, give null; the latter are traced as dropped. Accepted messages are
		/// passed to the owner's NotifyReceived.
		/// </summary>
		private SelvatorAPIMsg ReadNextMsg()
		{
			byte[]		buffer		= null;
			IPEndPoint	remote		= new IPEndPoint(IPAddress.Any, 0);
			
			try
			{
				if (m_Socket.Readable(50))
				{
					buffer = m_Socket.Receive(ref remote);
				}
				else
				{
					buffer = null;
				}
			}
			catch(SocketException e)
			{
				if (e.ErrorCode != 0 && e.ErrorCode != WSAEINTR && e.ErrorCode != WSAECONNRESET)
				{
					return null;
				}
			}

			if (buffer == null || buffer.Length == 0)
			{
				return null;
			}

			if (buffer.Length < 8)
			{
				return null;
			}

			SelvatorAPIMsg rcvmsg		= new SelvatorAPIMsg(buffer, buffer.Length);

			if (rcvmsg != null)
			{
				if (m_epSelvator.Address.Equals(remote.Address) && m_epSelvator.Port == remote.Port)
				{
					TraceReceive(rcvmsg, remote.ToString());
					m_Owner.NotifyReceived(rcvmsg);
				}
				else
				{
					TraceDroped(rcvmsg, remote.ToString());
					rcvmsg = null;
				}
			}
			return rcvmsg;
		}
		
		/// <summary>
		/// Shutdown the Connection Manger Thread
		/// </summary>
		public void Finish()
		{
			// Close Socket and Exit Thread
			m_Thread.Abort();
            // Abort raises ThreadAbortException inside Run, whose handler stops the helper threads
            // and clears state; Join waits for that to finish.
            m_Thread.Join();
		}

		/// <summary>
		/// Returns at once when there is no socket. Each wake-up loops: unless Sleep is set, read
		/// and handle one incoming message; then send one queued message. The loop ends when
		/// nothing is readable within 100 ms, or Sleep is set, and the send queue is empty.
		/// </summary>
		private void Run()
		{
			if (m_Socket == null)
			{
				return;
			}

			m_thReadWait			= new SelvatorReadWaitThread(m_epSelvator, m_Socket, m_evReadWrite);
			m_thDispatch			= new SelvatorDispatchMessageThread(m_Owner, m_RecvQueue, m_evDispatch);

			m_bActive               = true;
			try
			{
				while (m_Thread.IsAlive)
				{
					if (m_evReadWrite != null)
					{
						m_evReadWrite.WaitOne();
					}

					while (m_Thread.IsAlive)
					{
						if (!Sleep)
						{
							SelvatorAPIMsg rcv	= ReadNextMsg();
							if (rcv != null)
							{
								ProcessMessage(rcv);
								rcv.Close();
								rcv=null;
							}
						}

						Queue sendqueue			= Queue.Synchronized(m_SendQueue);
						SelvatorAPIMsg sendmsg;
						
                        try
						{
                            // Dequeue throws InvalidOperationException on an empty queue, which is
                            // treated as nothing to send.
                            if (sendqueue.Count == 0)
                                sendmsg = null;
                            else
                                sendmsg = (SelvatorAPIMsg)sendqueue.Dequeue();
                        }
                        catch (System.InvalidOperationException)
                        {
                            sendmsg = null;
                        }

						if (sendmsg != null)
						{
							SendMessage(sendmsg);
							sendmsg.Close();
							sendmsg=null;

							// WaitSend is signalled once the queue has drained or a send has
							// failed.
							if (sendqueue.Count == 0 || SendError)
							{
								if (m_evWaitSend != null)
								{
									m_evWaitSend.Set(true);
								}
							}
						}

						if ((Sleep || !m_Socket.Readable(100)) && sendqueue.Count <= 0)
						{
							break;
						}
					}
					m_evReadWrite.Reset();
					// A message queued just before the reset would otherwise wait for an unrelated wake-up.
					if (PendingSendMessages() > 0)
					{
						m_evReadWrite.Set();
					}
				}//while

				m_bActive = false;
			}//try

			catch (ThreadAbortException)
			{
				// Signals m_evDispatch and finishes the dispatch thread, then closes the socket,
				// finishes the read-wait thread and resets counters and queues.
				m_evDispatch.Set();
				m_thDispatch.Finish();
				m_thDispatch=null;

				if (m_Socket != null)
				{
					m_Socket.Close();
				}

				m_thReadWait.Finish();
				m_thReadWait=null;
				Reset();
				
				m_bActive = false;
			}
        }//run

        #region Accessors
			
        public bool Active
		{
			get
			{
				return m_bActive;
			}
		}

		/// <summary>
		/// False when the constructor failed to create the socket.
		/// </summary>
		public bool Valid
		{
			get
			{
				return (m_Socket != null);
			}		
		}
		
		/// <summary>
		/// Held as 0 or 1 in an int and changed with Interlocked; the setter returns early when the
		/// value does not change, so it never counts past 1.
		/// </summary>
		public bool SendError
		{
			get
			{				
				return (m_nSendError != 0);
			}
			set
			{                
                int iNewValue=(value)?1:0;
                if (m_nSendError == iNewValue) return;

				if (value == true)
				{
					Interlocked.Increment(ref m_nSendError);
				}
				else
				{
					Interlocked.Decrement(ref m_nSendError);
				}
			}
		}

		/// <summary>
		/// Same 0/1 scheme as SendError. While true, Run does not read the socket.
		/// </summary>
		public bool Sleep
		{
			get
			{				
				return (m_nSleep != 0);
			}
			set
			{
                int iNewValue=(value)?1:0;
                if (m_nSleep == iNewValue) return;

				if (value == true)
				{
					Interlocked.Increment(ref m_nSleep);
				}
				else
				{
					Interlocked.Decrement(ref m_nSleep);
				}
			}
		}	

		/// <summary>
		/// Event that Run signals when the send queue empties or a send fails.
		/// </summary>
		public ResetEvent WaitSend
		{
			get
			{
				return m_evWaitSend;
			}
			set
			{
				m_evWaitSend = value;
			}
		}
		
		/// <summary>
		/// Event that ProcessMessage signals when a HELLO_ACK arrives.
		/// </summary>
		public ResetEvent WaitConnect
		{
			get
			{
				return m_evWaitConnect;
			}
			set
			{
				m_evWaitConnect = value;
			}
		}

		/// <summary>
		/// Turns on the console lines written by TraceSend, TraceReceive and TraceDroped.
		/// </summary>
		public bool TraceSendReceiveEnable
		{
			get
			{
				return m_bTraceSendReceiveEnabled;
			}
			set
			{
				m_bTraceSendReceiveEnabled = value;
			}
        }
        #endregion Accessors

		#region Test
		
		/// <summary>
		/// These three trace methods write the peer and message type only when tracing is enabled.
		/// </summary>
		public void TraceSend (SelvatorAPIMsg msgArg, String toArg)
		{
			if (m_bTraceSendReceiveEnabled)
			{
				System.Console.WriteLine("*** SelvatorAPI SENDING to {0}, Msg {1}", toArg, SelvatorAPIMsg.ToString(msgArg.MsgType));
			}
		}
		
		public void TraceReceive (SelvatorAPIMsg msgArg, String fromArg)
		{
			if (m_bTraceSendReceiveEnabled)
			{
				System.Console.WriteLine("*** SelvatorAPI RECEIVING from {0}, Msg {1}", fromArg, SelvatorAPIMsg.ToString(msgArg.MsgType));
			}
		}

		public void TraceDroped (SelvatorAPIMsg msgArg, String fromArg)
		{
			if (m_bTraceSendReceiveEnabled)
			{
				System.Console.WriteLine("*** SelvatorAPI DROPPED received from {0}, Msg {1}", fromArg, SelvatorAPIMsg.ToString(msgArg.MsgType));
			}
		}

		#endregion
	}
}
