/*
 * Runs a background worker that empties a queue of received protocol messages. It decodes each
 * message, by its numeric type, into a typed event object and passes that object to the owning
 * client through NotifyDispatch. The constructor stores the owner, the queue and a manual-reset
 * event, then starts the thread at once. Run sleeps on the event, or wakes after a 3 second
 * timeout, drains the queue and resets the event. DispatchMessage reads each message body field by
 * field in wire order; some layouts depend on the owner's ApiVersion, and conference participant
 * lists that arrive split over several messages are collected in m_alConferences until their last
 * part. Finish aborts the worker and waits for it to exit.
 */
using System;
using System.Collections;
using System.Threading;


namespace DorbeNor
{
	/// <summary>
	/// Summary description for SelvatorDispatchMessageThread.
	/// </summary>
	internal class SelvatorDispatchMessageThread
	{
		/// <summary>
		/// Holds MeetmeConference accumulators for type 0x14 participant lists that arrive in
		/// several parts. Entries are found by a linear search on dwConfID. Run clears the list
		/// when it starts, and an entry is removed when its last part has been handled or when a
		/// new first part for the same conference replaces it.
		/// </summary>
		ArrayList m_alConferences = new ArrayList();


		/// <summary>
		/// All three arguments are stored before the thread starts, because Run reads them straight
		/// away. If the owner or the event is null, Run returns at once and the thread ends without
		/// ever draining the queue.
		/// </summary>
		public SelvatorDispatchMessageThread(SelvatorAPIClient AOwner, Queue recvQueue, ManualResetEvent evDispatch)
		{
			m_Owner = AOwner;
			m_RecvQueue = recvQueue;
			m_evDispatch = evDispatch;
			// Marking the thread as background means it will not keep the process alive. Start
			// must stay last so that every field is set before Run reads it.
			m_Thread = new Thread(new ThreadStart(Run));
			m_Thread.IsBackground = true;
			m_Thread.Start();
		}


		/// <summary>
		/// Abort raises ThreadAbortException inside Run. The per-message handler rethrows it and
		/// the outer handler in Run absorbs it, so the thread ends quietly. Join then blocks the
		/// caller until the thread has stopped.
		/// </summary>
		public void Finish()
		{
			m_Thread.Abort();
			m_Thread.Join();
		}


		/// <summary>
		/// Loop body for the worker thread. It never returns on its own while the thread is
		/// running; it ends only through the abort sent by Finish or through an exception outside
		/// the per-message handler.
		/// </summary>
		private void Run()
		{
			if (m_Owner == null)
				return;
			if (m_evDispatch == null)
				return;
			// Any signal set before the thread got here is cleared. Messages that were already
			// queued are still drained once the first wait times out, within 3 seconds.
			m_evDispatch.Reset();
			m_alConferences.Clear();

			try
			{
				// Checked from the worker thread itself, IsAlive is true whenever this runs, so in
				// practice this loop only ends by an exception.
				while (m_Thread.IsAlive == true)
				{
					// The return value is ignored, so a signal and a 3000 ms timeout both lead
					// into the drain loop below. This means the queue is polled at least every
					// three seconds even when no signal arrives.
					m_evDispatch.WaitOne(3000, true);

					// The waitone can timeout
					while (m_Thread.IsAlive == true)
					{
						SelvatorAPIMsg msg;
						// Each call through this wrapper takes the queue's SyncRoot lock. Count
						// and Dequeue are still two separate calls, though, so the queue can be
						// emptied between them; in that case Dequeue throws
						// InvalidOperationException, which is treated the same as an empty queue.
						Queue queue = Queue.Synchronized(m_RecvQueue);

						try
						{
							if (queue.Count == 0)
								msg = null;
							else
								msg = (SelvatorAPIMsg)queue.Dequeue();
						}
						catch (System.InvalidOperationException)
						{
							msg = null;
						}

						// An empty queue ends this drain pass and sends the thread back to waiting
						// on the event.
						if (msg == null)
							break;
						try
						{
							DispatchMessage(msg);
						}
						catch (ThreadAbortException)
						{
							// The abort is passed on to the outer handler so that shutdown is not
							// logged as a dispatch error and the loop does not carry on with the
							// next message.
							throw;
						}
						catch (Exception ex)
						{
							// A failure to decode or deliver one message is only written to the
							// console. Draining then goes on with the next message.
							Console.WriteLine("SelvatorDispatchMessageThread::Run()  Error '{0}'", ex);
						}
						// Close is called once the message has been dispatched, including after a
						// decode error logged just above.
						msg.Close();
						msg = null;
					}

					// The event is reset only after the queue has been found empty.
					m_evDispatch.Reset();
				}
			}
			catch (ThreadAbortException)
			{
				// Smother
			}
			catch (Exception ex)
			{
				Console.WriteLine("SelvatorDispatchMessageThread::Run()  Error '{0}'", ex);
			}
		}


		/// <summary>
		/// Turns one message into an event object and passes it to m_Owner.NotifyDispatch. Each
		/// case reads the body in a fixed order with ReadDword, ReadString and ReadOid. Every read
		/// moves past one field, so reordering, adding or skipping a read shifts every field after
		/// it. Replies to requests copy InvokeID and take Error from the first body dword.
		/// Unsolicited notifications, such as types 0x10 to 0x17, carry no InvokeID and set Error
		/// to 0.
		/// </summary>
		private void DispatchMessage(SelvatorAPIMsg msg)
		{
			switch (msg.MsgType)
			{
			// Uses the same layout as 0x117 below, plus a trailing Nonce string.
			case 0x167:
				SelvatorSecureMonitorStartEvent secureMonitorStartEvent = new SelvatorSecureMonitorStartEvent();
				secureMonitorStartEvent.InvokeID = msg.InvokeID;
				secureMonitorStartEvent.MsgType = msg.MsgType;
				secureMonitorStartEvent.MsgSeq = msg.MsgSeq;
				secureMonitorStartEvent.Error = msg.ReadDword();
				secureMonitorStartEvent.MonitorID = msg.ReadDword();
				secureMonitorStartEvent.Device = msg.ReadString();
				secureMonitorStartEvent.DeviceType = msg.ReadDword();
				secureMonitorStartEvent.Nonce = msg.ReadString();
				m_Owner.NotifyDispatch(secureMonitorStartEvent);
				break;

			case 0x117:
				SelvatorMonitorStartEvent monitorStartEvent = new SelvatorMonitorStartEvent();
				monitorStartEvent.InvokeID = msg.InvokeID;
				monitorStartEvent.MsgType = msg.MsgType;
				monitorStartEvent.MsgSeq = msg.MsgSeq;
				monitorStartEvent.Error = msg.ReadDword();
				monitorStartEvent.MonitorID = msg.ReadDword();
				monitorStartEvent.Device = msg.ReadString();
				monitorStartEvent.DeviceType = msg.ReadDword();
				m_Owner.NotifyDispatch(monitorStartEvent);
				break;

			case 0x13F:
				SelvatorCallForwarding callForwarding = new SelvatorCallForwarding();
				callForwarding.InvokeID = msg.InvokeID;
				callForwarding.MsgType = msg.MsgType;
				callForwarding.MsgSeq = msg.MsgSeq;
				callForwarding.Error = msg.ReadDword();
				callForwarding.strForwardAll = msg.ReadString();
				callForwarding.strForwardBusy = msg.ReadString();
				callForwarding.strForwardNoAnswer = msg.ReadString();
				callForwarding.strForwardOOS = msg.ReadString();
				m_Owner.NotifyDispatch(callForwarding);
				break;

			case 0x14F:
				SelvatorPhoneConfig phoneConfig = new SelvatorPhoneConfig();
				phoneConfig.InvokeID = msg.InvokeID;
				phoneConfig.MsgType = msg.MsgType;
				phoneConfig.MsgSeq = msg.MsgSeq;
				phoneConfig.Error = msg.ReadDword();
				phoneConfig.strPhoneType = msg.ReadString();
				phoneConfig.dwMaxCalls = msg.ReadDword();
				phoneConfig.dwConfLimit = msg.ReadDword();
				phoneConfig.dwFeatures = msg.ReadDword();
				// The feature, time-zone and line-appearance fields appear only when the owner's
				// ApiVersion string compares at or above "2.7". When present, they sit in the
				// message ahead of the password.
				if (m_Owner.ApiVersion.CompareTo("2.7") >= 0)
				{
					phoneConfig.dwFeaturesEx = msg.ReadDword();
					phoneConfig.dwTimeZone = msg.ReadDword();
					phoneConfig.dwLineAppearances = msg.ReadDword();
					// The line-appearance count read just above sets the array size. It is
					// followed by that many groups, each made of a number, a user name and a
					// device type.
					phoneConfig.lineAppearances = new SelvatorLineAppearance[phoneConfig.dwLineAppearances];
					for (int i = 0; i < phoneConfig.dwLineAppearances; i++)
					{
						phoneConfig.lineAppearances[i].Number = msg.ReadString();
						phoneConfig.lineAppearances[i].UserName = msg.ReadString();
						phoneConfig.lineAppearances[i].DeviceType = msg.ReadDword();
					}
				}
				// The password arrives as Base64. Each decoded byte becomes one char with the same
				// code from 0 to 255. For example, the decoded bytes 0x41 0x42 give "AB". A string
				// that is not valid Base64 makes FromBase64String throw, and Run then logs the
				// error and drops the message.
				string strPhonePassword = msg.ReadString();
				byte[] buffer = Convert.FromBase64String(strPhonePassword);
				System.Text.StringBuilder clearPassword = new System.Text.StringBuilder(buffer.Length);
				for (int i = 0; i < buffer.Length; i++)
				{
					clearPassword.Append((char)buffer[i]);
				}
				phoneConfig.strPhonePassword = clearPassword.ToString();
				// For an ApiVersion below "3.0" there is no phone field, and an empty string is
				// stored in its place.
				if (m_Owner.ApiVersion.CompareTo("3.0") >= 0)
					phoneConfig.strPhone = msg.ReadString();
				else
					phoneConfig.strPhone = "";

				m_Owner.NotifyDispatch(phoneConfig);
				break;

			// Reports media details of a call. The event time is a GMT Unix seconds value turned
			// into a DateTime by the owner's helper.
			case 0x15:
				SelvatorCallMediaEvent callMediaEvent = new SelvatorCallMediaEvent();
				callMediaEvent.MsgType = msg.MsgType;
				callMediaEvent.MsgSeq = msg.MsgSeq;
				callMediaEvent.Error = 0;
				callMediaEvent.dwMonitorID = msg.ReadDword();
				callMediaEvent.strDevice = msg.ReadString();
				callMediaEvent.oidCall = msg.ReadOid();
				callMediaEvent.dwEvent = msg.ReadDword();
				callMediaEvent.EventTime = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
				callMediaEvent.strUdpLocal = msg.ReadString();
				callMediaEvent.strUdpRemote = msg.ReadString();
				callMediaEvent.strPayloadType = msg.ReadString();
				callMediaEvent.strMediaType = msg.ReadString();
				callMediaEvent.strMediaMode = msg.ReadString();
				callMediaEvent.dwPTime = msg.ReadDword();
				m_Owner.NotifyDispatch(callMediaEvent);
				break;

			case 0x16:
				SelvatorClientMonitor clientMonitor = new SelvatorClientMonitor();
				clientMonitor.MsgType = msg.MsgType;
				clientMonitor.MsgSeq = msg.MsgSeq;
				clientMonitor.Error = 0;
				clientMonitor.dwMonitorID = msg.ReadDword();
				clientMonitor.strDevice = msg.ReadString();
				clientMonitor.dwEvent = msg.ReadDword();
				clientMonitor.EventTime = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
				clientMonitor.strClient = msg.ReadString();
				clientMonitor.strClientVersion = msg.ReadString();
				clientMonitor.strClientUdp = msg.ReadString();
				clientMonitor.dwMonitorCount = msg.ReadDword();
				m_Owner.NotifyDispatch(clientMonitor);
				break;

			case 0x17:
				SelvatorInterfaceData interfaceData = new SelvatorInterfaceData();
				interfaceData.MsgType = msg.MsgType;
				interfaceData.MsgSeq = msg.MsgSeq;
				interfaceData.Error = 0;
				interfaceData.dwMonitorID = msg.ReadDword();
				interfaceData.strDevice = msg.ReadString();
				interfaceData.strInterface = msg.ReadString();
				interfaceData.EventTime = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
				interfaceData.strSrcDevice = msg.ReadString();
				interfaceData.strSrcInstance = msg.ReadString();
				interfaceData.DataType = msg.ReadDword();
				interfaceData.AppData = msg.ReadString();
				m_Owner.NotifyDispatch(interfaceData);
				break;

			// Phones stays unset when the count is zero. Otherwise it holds exactly that many
			// strings, in the order they were read.
			case 0x171:
				SelvatorSecondaryPhonesQuery secondaryPhonesQuery = new SelvatorSecondaryPhonesQuery();
				secondaryPhonesQuery.InvokeID = msg.InvokeID;
				secondaryPhonesQuery.MsgType = msg.MsgType;
				secondaryPhonesQuery.MsgSeq = msg.MsgSeq;
				secondaryPhonesQuery.Error = msg.ReadDword();
				uint phoneCount = msg.ReadDword();
				if (phoneCount > 0)
				{
					secondaryPhonesQuery.Phones = new string[phoneCount];
					for (int i=0; i<phoneCount; i++)
					{
						secondaryPhonesQuery.Phones[i] = msg.ReadString();
					}
				}
				m_Owner.NotifyDispatch(secondaryPhonesQuery);
				break;

			case 0x10:
				SelvatorAgentState agentState = new SelvatorAgentState();
				agentState.MsgType = msg.MsgType;
				agentState.MsgSeq = msg.MsgSeq;
				agentState.Error = 0;
				// Two wire layouts are handled. If ApiVersion compares at or below "2.2", the
				// order is monitor, agent, queues, state, time, call oid, and the next state and
				// device are filled with 0 and "". Later versions send monitor, agent, state, next
				// state, time, queues, device, call oid.
				if (m_Owner.ApiVersion.CompareTo("2.2") <= 0)
				{
					agentState.dwMonitorID = msg.ReadDword();
					agentState.strAgent = msg.ReadString();
					agentState.strQueues = msg.ReadString();
					agentState.dwAgentState = msg.ReadDword();
					agentState.EventTime = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
					agentState.oidCall = msg.ReadOid();
					agentState.dwAgentNextState = 0;
					agentState.strDevice = "";
				}
				else
				{
					agentState.dwMonitorID = msg.ReadDword();
					agentState.strAgent = msg.ReadString();
					agentState.dwAgentState = msg.ReadDword();
					agentState.dwAgentNextState = msg.ReadDword();
					agentState.EventTime = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
					agentState.strQueues = msg.ReadString();
					agentState.strDevice = msg.ReadString();
					agentState.oidCall = msg.ReadOid();
				}
				m_Owner.NotifyDispatch(agentState);
				break;

			// Queue statistics come as a fixed run of dwords. The interval begin and end times are
			// converted from GMT Unix seconds just like EventTime.
			case 0x12:
				SelvatorQueueStats queueStats = new SelvatorQueueStats();
				queueStats.MsgType = msg.MsgType;
				queueStats.MsgSeq = msg.MsgSeq;
				queueStats.Error = 0;
				queueStats.dwMonitorID = msg.ReadDword();
				queueStats.strQueue = msg.ReadString();
				queueStats.strQueueName = msg.ReadString();
				queueStats.EventTime = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
				queueStats.dwCallsInQueue = msg.ReadDword();
				queueStats.dwRingingCalls = msg.ReadDword();
				queueStats.dwActiveCalls = msg.ReadDword();
				queueStats.dwOldestCallInQueue = msg.ReadDword();
				queueStats.dwAvailableAgents = msg.ReadDword();
				queueStats.dtIntervalBegin = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
				queueStats.dtIntervalEnd = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
				queueStats.dwServiceLevel = msg.ReadDword();
				queueStats.dwCallsInServiceLevel = msg.ReadDword();
				queueStats.dwCallsQueued = msg.ReadDword();
				queueStats.dwCallsOverflowed = msg.ReadDword();
				queueStats.dwCallsAbandoned = msg.ReadDword();
				queueStats.dwCallsAnswered = msg.ReadDword();
				queueStats.dwCallsNoAnswer = msg.ReadDword();
				queueStats.dwCallsHandled = msg.ReadDword();
				queueStats.dwCallsTransferred = msg.ReadDword();
				queueStats.dwMinHoldTime = msg.ReadDword();
				queueStats.dwMaxHoldTime = msg.ReadDword();
				queueStats.dwTotalHoldTime = msg.ReadDword();
				queueStats.dwMinTalkTime = msg.ReadDword();
				queueStats.dwMaxTalkTime = msg.ReadDword();
				queueStats.dwTotalTalkTime = msg.ReadDword();
				m_Owner.NotifyDispatch(queueStats);
				break;

			case 0x13:
				SelvatorPhoneState phoneState = new SelvatorPhoneState();
				phoneState.MsgType = msg.MsgType;
				phoneState.MsgSeq = msg.MsgSeq;
				phoneState.Error = 0;
				phoneState.dwMonitorID = msg.ReadDword();
				phoneState.strDevice = msg.ReadString();
				phoneState.dwEvent = msg.ReadDword();
				phoneState.EventTime = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
				// Each flag dword is turned into a bool, with any non-zero value meaning true.
				phoneState.bInService = (msg.ReadDword() != 0) ? true : false;
				phoneState.bDoNotDisturb = (msg.ReadDword() != 0) ? true : false;
				phoneState.dwMessageCount = msg.ReadDword();
				phoneState.bForwarding = (msg.ReadDword() != 0) ? true : false;
				phoneState.bRemotePhone = (msg.ReadDword() != 0) ? true : false;
				phoneState.bRTPStatistics = (msg.ReadDword() != 0) ? true : false;
				// New and old message counts are present from "2.5" on; below that, both are 0.
				// The suspended flag and the phone string are present only from "3.0" on.
				if (m_Owner.ApiVersion.CompareTo("2.5") >= 0)
				{
					phoneState.dwNewMessages = msg.ReadDword();
					phoneState.dwOldMessages = msg.ReadDword();
				}
				else
				{
					phoneState.dwNewMessages = 0;
					phoneState.dwOldMessages = 0;
				}
				if (m_Owner.ApiVersion.CompareTo("3.0") >= 0)
				{
					phoneState.bServiceSuspended = (msg.ReadDword() != 0) ? true : false;
					phoneState.strPhone = msg.ReadString();
				}
				else
					phoneState.strPhone = "";
				// The event is delivered only when the owner accepts the phone string. Below
				// "3.0", that check is made against an empty string.
				if (m_Owner.IsMatchingStrPhone(phoneState.strPhone) == true)
					m_Owner.NotifyDispatch(phoneState);
				break;

			case 0x207:
				SelvatorApplicationData applicationData = new SelvatorApplicationData();
				applicationData.InvokeID = msg.InvokeID;
				applicationData.MsgType = msg.MsgType;
				applicationData.MsgSeq = msg.MsgSeq;
				applicationData.Error = msg.ReadDword();
				applicationData.strApplication = msg.ReadString();
				applicationData.strData = msg.ReadString();
				m_Owner.NotifyDispatch(applicationData);
				break;

			// Both of these types share the call-data layout: call oid, key, value and a read-only
			// flag.
			case 0x10D:
			case 0x12D:
				SelvatorCallData callData = new SelvatorCallData();
				callData.InvokeID = msg.InvokeID;
				callData.MsgType = msg.MsgType;
				callData.MsgSeq = msg.MsgSeq;
				callData.Error = msg.ReadDword();
				callData.oidCall = msg.ReadOid();
				callData.strKey = msg.ReadString();
				callData.strValue = msg.ReadString();
				callData.bReadOnly = (msg.ReadDword() == 0) ? false : true;
				m_Owner.NotifyDispatch(callData);
				break;

			case 0x11:
				SelvatorCallConnectionEvent callConnEvent = new SelvatorCallConnectionEvent();
				callConnEvent.MsgType = msg.MsgType;
				callConnEvent.MsgSeq = msg.MsgSeq;
				callConnEvent.Error = 0;
				callConnEvent.MonitorID = msg.ReadDword();
				callConnEvent.Device = msg.ReadString();
				callConnEvent.OidCall = msg.ReadOid();
				callConnEvent.EventID = msg.ReadDword();
				callConnEvent.EventCause = msg.ReadDword();
				callConnEvent.EventTime = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
				callConnEvent.Connections = null;
				// Connections stays null when the count is zero. Otherwise, every connection entry
				// has to be read before the fields that follow the array.
				uint connCount = msg.ReadDword();
				if (connCount > 0)
				{
					SelvatorCallConnection[] connections = new SelvatorCallConnection[connCount];
					for (int i=0; i<connCount; i++)
					{
						connections[i].dtTime = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
						connections[i].strDevice = msg.ReadString();
						connections[i].strCallerName = msg.ReadString();
						connections[i].dwDeviceType = msg.ReadDword();
						connections[i].dwState = msg.ReadDword();
					}
					callConnEvent.Connections = connections;
				}
				callConnEvent.OidRelated = msg.ReadOid();
				callConnEvent.DialedDigits = msg.ReadString();
				callConnEvent.ActivePhone = msg.ReadString();
				// As with phone state, delivery depends on the owner matching the ActivePhone
				// string read last.
				if (m_Owner.IsMatchingStrPhone(callConnEvent.ActivePhone) == true)
					m_Owner.NotifyDispatch(callConnEvent);
				break;

			// These reply types carry only an error and the oid of the new call.
			case 0x113:
			case 0x133:
			case 0x135:
			case 0x157:
				SelvatorNewCallEvent newCallEvent = new SelvatorNewCallEvent();
				newCallEvent.InvokeID = msg.InvokeID;
				newCallEvent.MsgType = msg.MsgType;
				newCallEvent.MsgSeq = msg.MsgSeq;
				newCallEvent.Error = msg.ReadDword();
				newCallEvent.OidCall = msg.ReadOid();
				m_Owner.NotifyDispatch(newCallEvent);
				break;

			case 0x13D:
				SelvatorRemoteMode remoteMode = new SelvatorRemoteMode();
				remoteMode.InvokeID = msg.InvokeID;
				remoteMode.MsgType = msg.MsgType;
				remoteMode.MsgSeq = msg.MsgSeq;
				remoteMode.Error = msg.ReadDword();
				remoteMode.strNumber = msg.ReadString();
				remoteMode.bEnabled = (msg.ReadDword() != 0) ? true : false;
				remoteMode.bActive = (msg.ReadDword() != 0) ? true : false;
				remoteMode.bAutoEnable = (msg.ReadDword() != 0) ? true : false;
				m_Owner.NotifyDispatch(remoteMode);
				break;

			case 0x163:
				SelvatorEventFilter eventFilter = new SelvatorEventFilter();
				eventFilter.InvokeID = msg.InvokeID;
				eventFilter.MsgType = msg.MsgType;
				eventFilter.MsgSeq = msg.MsgSeq;
				eventFilter.Error = msg.ReadDword();
				// Events stays unset when the count is zero. Otherwise, one dword is read for each
				// filtered event.
				uint evtCount = msg.ReadDword();
				if (evtCount > 0)
				{
					uint[] events = new uint[evtCount];
					for (int i=0; i<events.Length; i++)
					{
						events[i] = msg.ReadDword();
					}
					eventFilter.Events = events;
				}
				m_Owner.NotifyDispatch(eventFilter);
				break;

			case 0x14D:
				SelvatorRTPStatistics rtpStatistics = new SelvatorRTPStatistics();
				rtpStatistics.InvokeID = msg.InvokeID;
				rtpStatistics.MsgType = msg.MsgType;
				rtpStatistics.MsgSeq = msg.MsgSeq;
				rtpStatistics.Error = msg.ReadDword();
				rtpStatistics.Statistics = null;
				// Each statistics entry is built with new before it is filled. Statistics stays
				// null when the count is zero.
				uint statisticsCount = msg.ReadDword();
				if (statisticsCount > 0)
				{
					SelvatorRTPStatistic[] statistics = new SelvatorRTPStatistic[statisticsCount];
					for (int i=0; i<statisticsCount; i++)
					{
						statistics[i] = new SelvatorRTPStatistic();
						statistics[i].oidCall = msg.ReadOid();
						statistics[i].oidEnd = msg.ReadOid();
						statistics[i].strNumber = msg.ReadString();
						statistics[i].dtBeginTime = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
						statistics[i].dtEndTime = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
						statistics[i].strCodec = msg.ReadString();
						statistics[i].dwPacketsSent = msg.ReadDword();
						statistics[i].dwPacketsRecvd = msg.ReadDword();
						statistics[i].dwPacketsLost = msg.ReadDword();
						statistics[i].dwJitter = msg.ReadDword();
						statistics[i].dwAvgLatency = msg.ReadDword();
					}
					rtpStatistics.Statistics = statistics;
				}
				m_Owner.NotifyDispatch(rtpStatistics);
				break;

			case 0x161:
				SelvatorAgentList agentList = new SelvatorAgentList();
				agentList.InvokeID = msg.InvokeID;
				agentList.MsgType = msg.MsgType;
				agentList.MsgSeq = msg.MsgSeq;
				agentList.Error = msg.ReadDword();
				agentList.dwTotal = msg.ReadDword();
				agentList.dwIndex = msg.ReadDword();
				agentList.csvAgentInfo = null;
				// csvAgentInfo holds one string per agent in this message. dwTotal and dwIndex are
				// read before it and passed on as they arrive.
				uint agentCount = msg.ReadDword();
				if (agentCount > 0)
				{
					string[] csvAgentInfo = new string[agentCount];
					for (int i=0; i<agentCount; i++)
					{
						csvAgentInfo[i] = msg.ReadString();
					}
					agentList.csvAgentInfo = csvAgentInfo;
				}
				m_Owner.NotifyDispatch(agentList);
				break;

			case 0x15B: 
				SelvatorCollectDigits collectDigits = new SelvatorCollectDigits();
				collectDigits.InvokeID = msg.InvokeID;
				collectDigits.MsgType = msg.MsgType;
				collectDigits.MsgSeq = msg.MsgSeq;
				collectDigits.Error = msg.ReadDword();
				collectDigits.Digits = msg.ReadString();
				m_Owner.NotifyDispatch(collectDigits);
				break;

			case 0x20F:
				SelvatorInterfaceQuery interfaceQuery = new SelvatorInterfaceQuery();
				interfaceQuery.InvokeID = msg.InvokeID;
				interfaceQuery.MsgType = msg.MsgType;
				interfaceQuery.MsgSeq = msg.MsgSeq;
				interfaceQuery.Error = msg.ReadDword();
				interfaceQuery.Interface = msg.ReadString();
				interfaceQuery.DstDevice = msg.ReadString();
				interfaceQuery.CountInstances = msg.ReadDword();
				// Each instance adds three strings: instance, agent id and status flags. All of
				// them share the DstDevice read above.
				ArrayList alInterfaces = new ArrayList();
				for (int i=0; i<interfaceQuery.CountInstances; i++)
				{
					string dstInstance = msg.ReadString();
					string dstAgentId = msg.ReadString();
					string statusFlags = msg.ReadString();
					alInterfaces.Add(new SelvatorInterfaceEndpoint(interfaceQuery.DstDevice, dstInstance, dstAgentId, statusFlags));
				}
				// EndPoints is always an array, and it is empty when CountInstances is zero.
				interfaceQuery.EndPoints = (SelvatorInterfaceEndpoint [])alInterfaces.ToArray(typeof(SelvatorInterfaceEndpoint));
				m_Owner.NotifyDispatch(interfaceQuery);
				break;

			case 0x307:
				SelvatorMeetmeLoginEvent meetmeLoginEvent = new SelvatorMeetmeLoginEvent();
				meetmeLoginEvent.InvokeID = msg.InvokeID;
				meetmeLoginEvent.MsgType = msg.MsgType;
				meetmeLoginEvent.MsgSeq = msg.MsgSeq;
				meetmeLoginEvent.Error = msg.ReadDword();
				meetmeLoginEvent.ConfID = msg.ReadDword();
				meetmeLoginEvent.IsModerator = (msg.ReadDword() != 0);
				m_Owner.NotifyDispatch(meetmeLoginEvent);
				break;

			// These conference replies carry only an error and a conference ID.
			case 0x301:
			case 0x303:
			case 0x305:
			case 0x309:
			case 0x30B:
			case 0x311:
			case 0x313:
			case 0x315:
			case 0x317:
			case 0x319:
				SelvatorMeetmeEvent meetmeEvent = new SelvatorMeetmeEvent();
				meetmeEvent.InvokeID = msg.InvokeID;
				meetmeEvent.MsgType = msg.MsgType;
				meetmeEvent.MsgSeq = msg.MsgSeq;
				meetmeEvent.Error = msg.ReadDword();
				meetmeEvent.ConfID = msg.ReadDword();
				m_Owner.NotifyDispatch(meetmeEvent);
				break;

			// Booleans here are dwords where any non-zero value means true. State is cast from the
			// dword to int.
			case 0x30F:
				SelvatorMeetmeQueryEvent meetmeQueryEvent = new SelvatorMeetmeQueryEvent();
				meetmeQueryEvent.InvokeID = msg.InvokeID;
				meetmeQueryEvent.MsgType = msg.MsgType;
				meetmeQueryEvent.MsgSeq = msg.MsgSeq;
				meetmeQueryEvent.Error = msg.ReadDword();
				meetmeQueryEvent.EventTime = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
				meetmeQueryEvent.ConfID = msg.ReadDword();
				meetmeQueryEvent.GuestID = msg.ReadDword();
				meetmeQueryEvent.StartTime = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
				meetmeQueryEvent.Duration = msg.ReadDword();
				meetmeQueryEvent.Ports = msg.ReadDword();
				meetmeQueryEvent.MaxPorts = msg.ReadDword();
				meetmeQueryEvent.Topic = msg.ReadString();
				meetmeQueryEvent.JoinDID = msg.ReadString();
				meetmeQueryEvent.State = (int)msg.ReadDword();
				meetmeQueryEvent.Locked = (msg.ReadDword() != 0);
				meetmeQueryEvent.Muted = (msg.ReadDword() != 0);
				meetmeQueryEvent.Reservless = (msg.ReadDword() != 0);
				meetmeQueryEvent.JoinLeaveTones = (msg.ReadDword() != 0);
				m_Owner.NotifyDispatch(meetmeQueryEvent);
				break;

			// The conference ID, call oid, event ID and time are read first for every form of this
			// type. What follows them depends on the event ID.
			case 0x14:
				uint confID = msg.ReadDword();
				string strOidCall = msg.ReadOid();
				uint eventId = msg.ReadDword();
				uint dtEvt = msg.ReadDword();
				// Event ID 4 carries the conference's own settings and is delivered at once, with
				// no accumulation.
				if (eventId == 4)
				{
					SelvatorMeetmeChangedEvent meetmeChangedEvent = new SelvatorMeetmeChangedEvent();
					meetmeChangedEvent.MsgType = msg.MsgType;
					meetmeChangedEvent.Error = 0;
					meetmeChangedEvent.ConfID = confID;
					meetmeChangedEvent.EventTime = SelvatorAPIClient.GMTUnixToDateTime(dtEvt);
					meetmeChangedEvent.StartTime = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
					meetmeChangedEvent.Duration = msg.ReadDword();
					meetmeChangedEvent.Ports = msg.ReadDword();
					meetmeChangedEvent.MaxPorts = msg.ReadDword();
					meetmeChangedEvent.Topic = msg.ReadString();
					meetmeChangedEvent.State = (int)msg.ReadDword();
					meetmeChangedEvent.Locked = (msg.ReadDword() != 0);
					meetmeChangedEvent.Muted = (msg.ReadDword() != 0);
					meetmeChangedEvent.JoinLeaveTones = (msg.ReadDword() != 0);
					m_Owner.NotifyDispatch(meetmeChangedEvent);
				}
				else
				{
					// Every other event ID carries one part of the participant list. The dword
					// after the time is the total participant count, then come the first and last
					// index of this part (both inclusive), then a flag that is zero on the last
					// part.
					ArrayList conferences = ArrayList.Synchronized(m_alConferences);
					uint dw1 = msg.ReadDword();
					uint startID = msg.ReadDword();
					uint endID = msg.ReadDword();
					bool isFirst = (startID == 0);
					bool isLast = (msg.ReadDword() == 0);
					MeetmeConference conference = null;
					// A first part, with startID 0, throws away any earlier accumulator for the
					// same conference and starts a new one sized by the participant total.
					if (isFirst == true)
					{
						for (int i=0; i<conferences.Count; i++)
						{
							MeetmeConference conf = conferences[i] as MeetmeConference;
							if (conf.dwConfID == confID)
							{
								conference = conf;
								break;
							}
						}
						if (conference != null)
							conferences.Remove(conference);
						conference = new MeetmeConference();
						conference.dwConfID = confID;
						conference.dwParticipants = dw1;
						conferences.Add(conference);
					}
					else
					{
						// A later part is added to the existing accumulator. If there is none
						// because no first part was seen, the message is read no further and
						// nothing is delivered.
						conference = null;
						for (int i=0; i<conferences.Count; i++)
						{
							MeetmeConference conf = conferences[i] as MeetmeConference;
							if (conf.dwConfID == confID)
							{
								conference = conf;
								break;
							}
						}
					}
					if (conference != null)
					{
						if (conference.dwParticipants > 0)
						{
							// Reads endID - startID + 1 entries. For example, five participants
							// sent as indices 0 to 2 and then 3 to 4 add three entries and then
							// two.
							for (uint i=startID; i<=endID; i++)
							{
								SelvatorMeetmeCallConnection connection = new SelvatorMeetmeCallConnection();
								connection.strOidCall = msg.ReadOid();
								connection.dtJoined = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
								connection.strCallerID = msg.ReadString();
								connection.strCallerInfo = msg.ReadString();
								connection.dwState = (int)msg.ReadDword();
								conference.alParticipants.Add(connection);
							}
						}
						// On the last part, the collected entries are copied into the event and
						// the accumulator is dropped. A conference with a participant total of 0
						// is delivered with Connections left unset.
						if (isLast == true)
						{
							SelvatorMeetmeCallConnectionEvent meetmeCallConnectionEvent = new SelvatorMeetmeCallConnectionEvent();
							meetmeCallConnectionEvent.MsgType = msg.MsgType;
							meetmeCallConnectionEvent.Error = 0;
							meetmeCallConnectionEvent.EventTime = SelvatorAPIClient.GMTUnixToDateTime(dtEvt);
							meetmeCallConnectionEvent.ConfID = confID;
							meetmeCallConnectionEvent.OidCall = strOidCall;
							meetmeCallConnectionEvent.EventID = (int)eventId;
							meetmeCallConnectionEvent.Participants = conference.dwParticipants;
							if (conference.dwParticipants > 0)
							{
								// The array is sized by the announced total. If fewer entries were
								// collected, the slots after them stay null; if more were
								// collected, the extra entries are ignored.
								SelvatorMeetmeCallConnection[] participants = new SelvatorMeetmeCallConnection[conference.dwParticipants];
								for (int i=0; i<conference.alParticipants.Count; i++)
								{
									if (i >= conference.dwParticipants)
										break;
									SelvatorMeetmeCallConnection connection = (SelvatorMeetmeCallConnection)conference.alParticipants[i];
									participants[i] = new DorbeNor.SelvatorMeetmeCallConnection();
									participants[i].strOidCall = connection.strOidCall;
									participants[i].dtJoined = new DateTime(connection.dtJoined.Ticks);
									participants[i].strCallerID = string.Copy(connection.strCallerID);
									participants[i].strCallerInfo = string.Copy(connection.strCallerInfo);
									participants[i].dwState = connection.dwState;
								}
								meetmeCallConnectionEvent.Connections = participants;
							}
							// The accumulator is removed before delivery, so the next list for
							// this conference must again begin with a first part.
							conferences.Remove(conference);
							m_Owner.NotifyDispatch(meetmeCallConnectionEvent);
						}
					}
				}
				break;

			// A container reply: an error, then a container type that picks the body layout.
			case 0x153:
				SelvatorEvent container;
				uint error = msg.ReadDword();
				uint container_type = msg.ReadDword();
				switch (container_type)
				{
				case 0x1:
					SelvatorVoiceMailList voicemailList = new SelvatorVoiceMailList();
					voicemailList.dwFolder = msg.ReadDword();
					// This dword between the folder and the total is read only to move past it.
					msg.ReadDword();
					voicemailList.dwTotal = msg.ReadDword();
					voicemailList.dwIndex = msg.ReadDword();
					// The message count is read as a uint and cast to int. Messages stays unset
					// when the count is zero or less.
					int dwCount = (int)msg.ReadDword();
					if (dwCount > 0)
					{
						voicemailList.messages = new SelvatorVoiceMail[dwCount];
						for (int i=0; i<dwCount; i++)
						{
							voicemailList.messages[i].dwMsgID = msg.ReadDword();
							voicemailList.messages[i].strNumber = msg.ReadString();
							voicemailList.messages[i].strName = msg.ReadString();
							voicemailList.messages[i].dtReceived = SelvatorAPIClient.GMTUnixToDateTime(msg.ReadDword());
							voicemailList.messages[i].dwDuration = msg.ReadDword();
							voicemailList.messages[i].dwFlags = msg.ReadDword();
						}
					}
					container = voicemailList;
					break;
				// For any other container type, no body is read, and a plain event carrying only
				// the header and the error is delivered.
				default:
					container = new SelvatorEvent();
					break;
				}
				if (container != null)
				{
					container.InvokeID = msg.InvokeID;
					container.MsgType = msg.MsgType;
					container.MsgSeq = msg.MsgSeq;
					container.Error = (uint)error;
					m_Owner.NotifyDispatch(container);
				}
				break;

			// These reply types have a body that holds only an error dword.
			case 0x101:
			case 0x103:
			case 0x105:
			case 0x107:
			case 0x109:
			case 0x10B:
			case 0x10F:
			case 0x119:
			case 0x11B:
			case 0x11D:
			case 0x11F:
			case 0x121:
			case 0x123:
			case 0x125:
			case 0x127:
			case 0x129:
			case 0x12B:
			case 0x12F:
			case 0x131:
			case 0x137:
			case 0x139:
			case 0x13B:
			case 0x141:
			case 0x143:
			case 0x145:
			case 0x147:
			case 0x149:
			case 0x14B:
			case 0x155:
			case 0x159:
			case 0x15D:
			case 0x165:
			case 0x169:
			case 0x1FF:
			case 0x20B:
			case 0x20D:
			case 0x30D:
				SelvatorEvent simpleEvent = new SelvatorEvent();
				simpleEvent.InvokeID = msg.InvokeID;
				simpleEvent.MsgType = msg.MsgType;
				simpleEvent.MsgSeq = msg.MsgSeq;
				simpleEvent.Error = msg.ReadDword();
				m_Owner.NotifyDispatch(simpleEvent);
				break;

			// A type not listed above is delivered without any decoding. Its raw bytes go in Data,
			// with Error 0 and no InvokeID.
			default:
				SelvatorEvent selvatorEvent = new SelvatorEvent();
				selvatorEvent.MsgType = msg.MsgType;
				selvatorEvent.MsgSeq = msg.MsgSeq;
				selvatorEvent.Error = 0;
				selvatorEvent.Data = msg.ToArray();
				m_Owner.NotifyDispatch(selvatorEvent);
				break;
			}
		}

		/// <summary>
		/// Per-conference state used while a participant list arrives over several messages.
		/// dwParticipants holds the total announced in the first part, and alParticipants gathers
		/// SelvatorMeetmeCallConnection entries in arrival order.
		/// </summary>
		internal class MeetmeConference
		{
			public uint dwConfID;
			public uint dwParticipants;
			public System.Collections.ArrayList alParticipants = new System.Collections.ArrayList();

			public MeetmeConference()
			{
			}
		}

		// Our member variables
		SelvatorAPIClient				m_Owner;
		/// <summary>
		/// Passed in by the constructor. This class only takes messages out of it, and it is
		/// accessed through a synchronized wrapper.
		/// </summary>
		Queue						m_RecvQueue;
		/// <summary>
		/// A signal here wakes the worker so it drains the queue. Run resets it at start and again
		/// after each drain.
		/// </summary>
		ManualResetEvent			m_evDispatch;
		/// <summary>
		/// Created and started by the constructor, and aborted and joined by Finish.
		/// </summary>
		Thread						m_Thread;
	}
}
