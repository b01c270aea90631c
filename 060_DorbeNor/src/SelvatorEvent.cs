/*
 * Defines event-argument classes that carry message data. The SelvatorEvent base holds an invoke
 * ID, message type, sequence, error code, timestamp and byte array, and many derived classes add
 * fields for conferences, calls, monitors, phones, agents, queues, voice mail and similar data.
 * Most derived classes override the virtual Assign, which calls the base Assign first and then
 * casts the source to its own type and copies its own fields, so a chain of overrides fills in
 * each level in turn. Many Assign methods pass strings through string.Copy and rebuild DateTimes
 * from Ticks, and some rebuild arrays element by element, while other arrays and Data are shared
 * by reference.
 */
using System;
using System.Collections;

namespace DorbeNor
{
	public class SelvatorEvent: EventArgs 
	{
		/// <summary>
		/// Header values, all zero until set by the caller or copied by Assign.
		/// </summary>
		private System.UInt32 m_dwInvokeID;
		private System.UInt32 m_dwMsgType;
		private System.UInt32 m_dwMsgSeq;
		private System.UInt32 m_dwError;
		private System.DateTime m_dtEventTime;
		
        /// <summary>
        /// Starts null, and Assign shares this reference rather than copying the bytes, so two
        /// assigned events point at the same array.
        /// </summary>
        private byte[] m_data;

		/// <summary>
		/// EventTime is stamped from the local clock, so an event that is built and never assigned
		/// still carries the time it was created.
		/// </summary>
		public SelvatorEvent()
		{
			m_dwInvokeID = 0;
			m_dwMsgType = 0;
			m_dwMsgSeq = 0;
			m_dwError = 0;
			m_dtEventTime = DateTime.Now;
			m_data = null;
		}

		/// <summary>
		/// Reads src's properties straight away, so src must not be null. Overrides call this first
		/// and then copy their own fields, so every level of a derived event gets its part.
		/// </summary>
		public virtual void Assign(SelvatorEvent src)
		{
			m_dwInvokeID = src.InvokeID;
			m_dwMsgType = src.MsgType;
			m_dwError = src.Error;
			// Rebuilding from Ticks keeps the time value but gives it DateTimeKind.Unspecified,
			// whatever Kind src had.
			m_dtEventTime = new DateTime(src.EventTime.Ticks);
			m_data = src.Data;
		}

		public System.UInt32 InvokeID
		{
			get { return m_dwInvokeID; }
			set { m_dwInvokeID = value; }
		}

		public System.UInt32 MsgType
		{
			get { return m_dwMsgType; }
			set { m_dwMsgType = value; }
		}

		public System.UInt32 MsgSeq
		{
			get { return m_dwMsgSeq; }
			set { m_dwMsgSeq = value; }
		}

		public System.UInt32 Error
		{
			get { return m_dwError; }
			set { m_dwError = value; }
		}

		public System.DateTime EventTime
		{
			get { return m_dtEventTime; }
			// Only the tick count is kept, so a UTC or local time set here reads back with Kind
			// Unspecified.
			set { m_dtEventTime = new DateTime(value.Ticks); }
		}

		public byte[] Data
		{
			get { return m_data; }
			set { m_data = value; }
		}
	}

    /// <summary>
    /// Base for the meetme events. It adds the conference ID, which every Assign override further
    /// down the chain still gets through base.Assign.
    /// </summary>
    public class SelvatorMeetmeEvent: SelvatorEvent
    {
        private uint m_dwConfID;

        public uint ConfID
        {
            get { return m_dwConfID; }
            set { m_dwConfID = value; }
        }

        /// <summary>
        /// src must really be a SelvatorMeetmeEvent. With the "as" cast, any other type becomes
        /// null and the next member access throws NullReferenceException rather than
        /// InvalidCastException.
        /// </summary>
        public override void Assign(SelvatorEvent src)
        {
            base.Assign(src);
            m_dwConfID = (src as SelvatorMeetmeEvent).ConfID;
        }
    }

    public class SelvatorMeetmeQueryEvent: SelvatorMeetmeEvent
    {
        /// <summary>
        /// JoinLeaveTones is the only flag that starts true. StartTime is stamped at construction,
        /// and both strings start empty so that Assign can pass them to String.Copy.
        /// </summary>
        public SelvatorMeetmeQueryEvent()
        {
            m_dwGuestID = 0;
            m_dtStartTime = DateTime.Now;
            m_dwDuration = 0;
            m_dwPorts = 0;
            m_dwMaxPorts = 0;
            m_strTopic = "";
            m_strJoinDID = "";
            m_dwState = -1;
            m_bLocked = false;
            m_bMuted = false;
            m_bReservless = false;
            m_bJoinLeaveTones = true;

        }

        public override void Assign(SelvatorEvent src)
        {
            base.Assign(src);
            // base.Assign has already read ConfID through the same kind of cast, so src has to be
            // a SelvatorMeetmeQueryEvent for both steps to get this far.
            SelvatorMeetmeQueryEvent mcq = src as SelvatorMeetmeQueryEvent;

            m_dwGuestID = mcq.GuestID;
            m_dtStartTime = new DateTime( mcq.StartTime.Ticks);
            m_dwDuration = mcq.Duration;
            m_dwPorts = mcq.Ports;
            m_dwMaxPorts = mcq.MaxPorts;
            // String.Copy throws ArgumentNullException if Topic or JoinDID is null, so a source
            // whose strings were set to null cannot be assigned.
            m_strTopic = String.Copy( mcq.Topic);
            m_strJoinDID = String.Copy( mcq.JoinDID);
            m_dwState = mcq.State;
            m_bLocked = mcq.Locked;
            m_bMuted = mcq.Muted;
            m_bReservless = mcq.Reservless;
            m_bJoinLeaveTones = mcq.JoinLeaveTones;

        }

        public UInt32 GuestID
        {
            get { return m_dwGuestID; }
            set { m_dwGuestID = value; }
        }

        public System.DateTime StartTime
        {
            get { return m_dtStartTime; }
            set { m_dtStartTime = new DateTime(value.Ticks); }
        }

        public UInt32 Duration
        {
            get { return m_dwDuration; }
            set { m_dwDuration = value; }
        }

		public UInt32 Ports
		{
			get { return m_dwPorts; }
			set { m_dwPorts = value; }
		}

		public UInt32 MaxPorts
		{
			get { return m_dwMaxPorts; }
			set { m_dwMaxPorts = value; }
		}

        public string Topic
        {
            get { return m_strTopic; }
            set { m_strTopic = value; }
        }

        public string JoinDID
        {
            get { return m_strJoinDID; }
            set { m_strJoinDID = value; }
        }

		public int State
		{
			get { return m_dwState; }
			set { m_dwState = value; }
		}

		public bool Locked
		{
			get { return m_bLocked; }
			set { m_bLocked = value; }
		}

		public bool Muted
		{
			get { return m_bMuted; }
			set { m_bMuted = value; }
		}
		
		public bool Reservless
		{
			get { return m_bReservless; }
			set { m_bReservless = value; }
		}

		public bool JoinLeaveTones
		{
			get { return m_bJoinLeaveTones; }
			set { m_bJoinLeaveTones = value; }
		}

        public System.UInt32 m_dwGuestID;
        private System.DateTime m_dtStartTime;
        private System.UInt32 m_dwDuration;
		private System.UInt32 m_dwPorts;
		private System.UInt32 m_dwMaxPorts;
		private string m_strTopic;
		private string m_strJoinDID;
        private int m_dwState;
		private bool m_bLocked;
		private bool m_bMuted;
		private bool m_bReservless;
		private bool m_bJoinLeaveTones;
    }

    /// <summary>
    /// Holds much the same fields as SelvatorMeetmeQueryEvent but is not derived from it. A field
    /// added to one class has to be added to the other by hand, along with its Assign line.
    /// </summary>
    public class SelvatorMeetmeChangedEvent: SelvatorMeetmeEvent
    {
        /// <summary>
        /// Uses the same defaults as SelvatorMeetmeQueryEvent, but this class has no guest ID, join
        /// DID or Reservless flag to set.
        /// </summary>
        public SelvatorMeetmeChangedEvent()
        {
            m_dtStartTime = DateTime.Now;
            m_dwDuration = 0;
            m_dwPorts = 0;
            m_dwMaxPorts = 0;
            m_strTopic = "";
            m_dwState = -1;
            m_bLocked = false;
            m_bMuted = false;
            m_bJoinLeaveTones = true;

        }

        public override void Assign(SelvatorEvent src)
        {
            base.Assign(src);
            // Copies the query event's fields except guest ID, JoinDID and Reservless. Topic must
            // be non-null for String.Copy, and the start time is rebuilt from its Ticks.
            SelvatorMeetmeChangedEvent mce = src as SelvatorMeetmeChangedEvent;

            m_dtStartTime = new DateTime( mce.StartTime.Ticks);
            m_dwDuration = mce.Duration;
            m_dwPorts = mce.Ports;
            m_dwMaxPorts = mce.MaxPorts;
            m_strTopic = String.Copy( mce.Topic);
            m_dwState = mce.State;
            m_bLocked = mce.Locked;
            m_bMuted = mce.Muted;
            m_bJoinLeaveTones = mce.JoinLeaveTones;

        }

        public System.DateTime StartTime
        {
            get { return m_dtStartTime; }
            set { m_dtStartTime = new DateTime(value.Ticks); }
        }

        public UInt32 Duration
        {
            get { return m_dwDuration; }
            set { m_dwDuration = value; }
        }

		public UInt32 Ports
		{
			get { return m_dwPorts; }
			set { m_dwPorts = value; }
		}

		public UInt32 MaxPorts
		{
			get { return m_dwMaxPorts; }
			set { m_dwMaxPorts = value; }
		}

        public string Topic
        {
            get { return m_strTopic; }
            set { m_strTopic = value; }
        }

		public int State
		{
			get { return m_dwState; }
			set { m_dwState = value; }
		}

		public bool Locked
		{
			get { return m_bLocked; }
			set { m_bLocked = value; }
		}

		public bool Muted
		{
			get { return m_bMuted; }
			set { m_bMuted = value; }
		}

		public bool JoinLeaveTones
		{
			get { return m_bJoinLeaveTones; }
			set { m_bJoinLeaveTones = value; }
		}

        private System.DateTime m_dtStartTime;
        private System.UInt32 m_dwDuration;
		private System.UInt32 m_dwPorts;
		private System.UInt32 m_dwMaxPorts;
		private string m_strTopic;
        private int m_dwState;
		private bool m_bLocked;
		private bool m_bMuted;
		private bool m_bJoinLeaveTones;
    }

    /// <summary>
    /// Adds a moderator flag. Its Assign copies the flag after base.Assign has filled in the
    /// conference ID and header.
    /// </summary>
    public class SelvatorMeetmeLoginEvent: SelvatorMeetmeEvent
    {
        private bool m_bIsModerator;

        public bool IsModerator
        {
            get { return m_bIsModerator; }
            set { m_bIsModerator = value; }
        }

        public override void Assign(SelvatorEvent src)
        {
            base.Assign(src);
            m_bIsModerator = (src as SelvatorMeetmeLoginEvent).IsModerator;
        }
    }

    /// <summary>
    /// Carries a call identifier, an event number, a participant count and an array of connection
    /// entries. The array is handed out and stored by reference.
    /// </summary>
    public class SelvatorMeetmeCallConnectionEvent: SelvatorMeetmeEvent
    {
        public string OidCall
        {
            get { return m_oidCall; }
            set { m_oidCall = value; }
        }

        public int EventID
        {
            get { return m_dwEvent; }
            set { m_dwEvent = value; }
        }

        public uint Participants
        {
            get { return m_dwParticipants; }
            set { m_dwParticipants = value; }
        }

        public SelvatorMeetmeCallConnection[] Connections
        {
            get { return m_Connections; }
            set { m_Connections = value; }
        }

        private string m_oidCall = "";
        /// <summary>
        /// An int field, unlike the uint EventID of SelvatorCallConnectionEvent, so it can start at
        /// -1.
        /// </summary>
        private int m_dwEvent = -1;
        private System.UInt32 m_dwParticipants;
        private SelvatorMeetmeCallConnection[] m_Connections;

    };

    /// <summary>
    /// Reports a connection change for a named server. Server and IsConnected are readonly and
    /// fixed by the constructor.
    /// </summary>
    public class SelvatorConnectionEvent: SelvatorEvent
    {
        public SelvatorConnectionEvent(string strServer, bool bIsConnected, System.DateTime dtEvent)
        {
            Server = strServer;
            IsConnected = bIsConnected;
            // Goes through the base setter, so the given time is stored from its ticks only.
            EventTime = dtEvent;
        }
        public readonly string Server;
        public readonly bool IsConnected;
    }

    /// <summary>
    /// Holds an array of statistic entries. The property passes the array in and out by reference,
    /// with no copy.
    /// </summary>
    public class SelvatorRTPStatistics: SelvatorEvent
    {
        public SelvatorRTPStatistic[] Statistics
        {
            get { return m_stats; }
            set { m_stats = value; }
        }

        private SelvatorRTPStatistic[] m_stats;
    }

    /// <summary>
    /// Describes a call event on a monitored device: the call, a related call, dialed digits,
    /// active phone and a list of connections. The strings start empty and the connection array
    /// starts null.
    /// </summary>
    public class SelvatorCallConnectionEvent: SelvatorEvent
    {
        public System.UInt32 MonitorID
        {
            get { return m_dwMonitorID;}
            set { m_dwMonitorID = value;}
        }

        public string Device
        {
            get { return m_strDevice;}
            set { m_strDevice = value;}
        }

        public string OidCall
        {
            get { return m_oidCall; }
            set { m_oidCall = value;}
        }

        public System.UInt32 EventID
        {
            get { return m_dwEvent;}
            set { m_dwEvent = value;}
        }

        public System.UInt32 EventCause
        {
            get { return m_dwEventCause; }
            set { m_dwEventCause = value; }
        }

        public SelvatorCallConnection[] Connections
        {
            get { return m_Connections;}
            set { m_Connections = value;}
        }


        public string OidRelated
        {
            get { return m_oidRelated;}
            set { m_oidRelated = value;}
        }

        public string DialedDigits
        {
            get { return m_strDialedDigits;}
            set { m_strDialedDigits = value;}
        }

        public string ActivePhone
        {
            get { return m_strActivePhone;} 
            set { m_strActivePhone = value;}
        }

        private System.UInt32 m_dwMonitorID;
        private string m_strDevice = "";
        private string m_strActivePhone = "";
        private string m_oidCall = "";
        private string m_oidRelated = "";
        private string m_strDialedDigits = "";
        private System.UInt32 m_dwEvent;
        private System.UInt32 m_dwEventCause;
        private SelvatorCallConnection[] m_Connections;
    }

    public class SelvatorMonitorStartEvent: SelvatorEvent
    {
        public uint MonitorID
        {
            get { return m_dwMonitorID;}
            set { m_dwMonitorID = value;}
        }

        public string Device
        {
            get { return m_strDevice;}
            set { m_strDevice = value;}
        }

        public uint DeviceType
        {
            get { return m_dwDeviceType;}
            set { m_dwDeviceType = value;}
        }

        public override void Assign(SelvatorEvent src)
        {
            base.Assign (src);
            // A direct cast, unlike the as casts in the meetme events, so a source of another type
            // throws InvalidCastException here.
            SelvatorMonitorStartEvent mse = (SelvatorMonitorStartEvent) src;
            m_dwMonitorID = mse.MonitorID;
            // Device starts empty, and string.Copy throws only if the source's Device was set to
            // null.
            m_strDevice = string.Copy ( mse.Device);
            m_dwDeviceType = mse.DeviceType;
        }
        

        private System.UInt32 m_dwMonitorID;
        private string m_strDevice = "";
        private System.UInt32 m_dwDeviceType;

    }

    public class SelvatorSecureMonitorStartEvent: SelvatorMonitorStartEvent
    {
        public string Nonce
        {
            get { return m_strNonce;}
            set { m_strNonce = value;}
        }

        /// <summary>
        /// base.Assign copies the monitor ID, device and device type first, so only the nonce is
        /// added here. It is taken as the same string reference.
        /// </summary>
        public override void Assign(SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorSecureMonitorStartEvent mse = (SelvatorSecureMonitorStartEvent) src;
            m_strNonce = mse.Nonce;
        }
        

        private string m_strNonce = "";
    }

    public class SelvatorNewCallEvent: SelvatorEvent
    {
        public string OidCall
        {
            get { return m_oidCall;}
            set { m_oidCall = value;}
        }

        public override void Assign(SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorNewCallEvent nce = (SelvatorNewCallEvent) src;
            // Reads the other instance's private field directly, which C# allows within the same
            // class.
            m_oidCall = nce.m_oidCall;

        }
        private string m_oidCall = "";
    }

    /// <summary>
    /// Uses public fields only. strDevice starts empty but the other strings start null, and Assign
    /// passes each string to string.Copy, so a source needs every string set before it can be
    /// copied.
    /// </summary>
    public class SelvatorCallMediaEvent: SelvatorEvent
    {
        public string strDevice = "";
        public System.UInt32 dwMonitorID;
        public string oidCall;
        public System.UInt32 dwEvent;
        public string strUdpLocal;
        public string strUdpRemote;
        public string strPayloadType;
        public string strMediaType;
		public string strMediaMode;
        public System.UInt32 dwPTime;

        public override void Assign(SelvatorEvent src)
        {
            base.Assign ( src);
            SelvatorCallMediaEvent e = (SelvatorCallMediaEvent) src;
            dwMonitorID = e.dwMonitorID;
            strDevice = string.Copy ( e.strDevice);
            oidCall = string.Copy ( e.oidCall);
            dwEvent = e.dwEvent;
            strUdpLocal = string.Copy ( e.strUdpLocal);
            strUdpRemote = string.Copy ( e.strUdpRemote);
            strPayloadType = string.Copy ( e.strPayloadType);
            strMediaType = string.Copy ( e.strMediaType);
			strMediaMode = string.Copy( e.strMediaMode);
            dwPTime = e.dwPTime;
        }
    }

    /// <summary>
    /// An immutable value: the fields are set once in the constructor and have only getters. That
    /// is why Assign in SelvatorInterfaceQuery rebuilds each endpoint.
    /// </summary>
    public class SelvatorInterfaceEndpoint
    {
        /// <summary>
        /// Keeps whatever references it is given, null included. SelvatorInterfaceQuery.Assign
        /// passes each source endpoint's values through here.
        /// </summary>
        public SelvatorInterfaceEndpoint(string device, string dstIp, string clientName, string clientVersion)
        {
            strDevice = device;
            strDstIp = dstIp;
            this.clientName = clientName;
            this.clientVersion = clientVersion;
        }

        public string Device
        {
            get { return strDevice; }
        }

        public string DstIp
        {
            get { return strDstIp; }
        }

        public string ClientName
        {
            get { return clientName; }
        }

        public string ClientVersion
        {
            get { return clientVersion; }
        }

        /// <summary>
        /// string.Format prints a null argument as empty text, so a partly filled endpoint still
        /// formats.
        /// </summary>
        public override string ToString()
        {
            return string.Format("InterfaceEndpoint Device={0} Dest={1} Name={2} Vers={3}",
                strDevice, DstIp, ClientName, ClientVersion);
        }

        private string strDevice;
        private string strDstIp;
        private string clientName;
        private string clientVersion;
    }

    public class SelvatorInterfaceQuery: SelvatorEvent
    {
        public string Interface
        {
            get { return strInterface; }
            set { strInterface = value;}
        }

        public string DstDevice
        {
            get { return strDstDevice; }
            set { strDstDevice = value;}
        }

        public uint CountInstances
        {
            get { return numInstances; }
            set { numInstances = value;}
        }

        /// <summary>
        /// Never returns null. When nothing is stored, each call returns a new empty array, so
        /// anything written into that array is lost.
        /// </summary>
        public SelvatorInterfaceEndpoint[] EndPoints
        {
            get
            { 
                if (endpoints != null)
                    return endpoints;

                return new SelvatorInterfaceEndpoint[0];
            }
            set { endpoints = value;}
        }

        /// <summary>
        /// The interface name, destination device and count are taken as they are, with the strings
        /// shared by reference.
        /// </summary>
        public override void Assign(SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorInterfaceQuery iiq = (SelvatorInterfaceQuery) src;
            strInterface = iiq.strInterface;
            strDstDevice = iiq.strDstDevice;
            numInstances = iiq.numInstances;
            // A null source list stays null here rather than becoming an empty array, and the
            // EndPoints getter still shows it as empty.
            if ( iiq.endpoints == null)
            {
                endpoints = null;
                return;
            }

            // copy each of the endpoints ...
            ArrayList al = new ArrayList();
            // Each copy goes into an ArrayList, which is then turned into a typed array. A null
            // entry in the source throws when its Device is read.
            foreach ( SelvatorInterfaceEndpoint iep in iiq.endpoints)
            {
                al.Add ( new SelvatorInterfaceEndpoint( iep.Device, iep.DstIp, iep.ClientName, iep.ClientVersion));
            }
            endpoints = (SelvatorInterfaceEndpoint[]) al.ToArray( typeof( SelvatorInterfaceEndpoint));
        }

        private string strInterface;
        private string strDstDevice;
        private uint numInstances;
        private SelvatorInterfaceEndpoint[] endpoints;
    }

    public class SelvatorSecondaryPhonesQuery: SelvatorEvent
    {
        public string Device
        {
            get { return m_strDevice;}
            set { m_strDevice = value;}
        }

        public string[] Phones
        {
            get { return m_phones;}
            set { m_phones = value;}
        }

        public override void Assign(SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorSecondaryPhonesQuery q = (SelvatorSecondaryPhonesQuery) src;
            m_strDevice = q.Device;
            // Clone gives a new array that holds the same strings, so later changes to the source
            // array do not show here. A null Phones on the source throws.
            m_phones = q.Phones.Clone() as string[];
        }

        private string m_strDevice = "";
        /// <summary>
        /// Starts as an empty array, so a fresh instance can serve as a source for Assign without
        /// the Clone call failing.
        /// </summary>
        private string[] m_phones = new string[0];
    }
    
    public class SelvatorClientMonitor: SelvatorEvent
    {
        public System.UInt32 dwMonitorID;
        public string strDevice = "";
        public System.UInt32 dwEvent;
        public System.UInt32 dwMonitorCount;
        public string strClient = "";
        public string strClientVersion = "";
        public string strClientUdp = "";
        /// <summary>
        /// Every string passes through string.Copy, which throws on null. All of them start empty,
        /// so only a source whose strings were set to null fails.
        /// </summary>
        public override void Assign(SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorClientMonitor cm = (SelvatorClientMonitor) src;
            dwMonitorID = cm.dwMonitorID;
            strDevice = string.Copy ( cm.strDevice);
            dwEvent = cm.dwEvent;
            strClient = string.Copy( cm.strClient);
            strClientVersion = string.Copy ( cm.strClientVersion);
            strClientUdp = string.Copy( cm.strClientUdp);
            dwMonitorCount = cm.dwMonitorCount;
        }
    }

    public class SelvatorInterfaceData: SelvatorEvent
    {
        public System.UInt32 dwMonitorID;
        public string strDevice = "";
        public string strInterface = "";
        public string strSrcDevice = "";
        public string strSrcInstance = "";
        public System.UInt32 DataType;
        public string AppData = "";
        /// <summary>
        /// AppData.Length is read, so this throws if AppData was set to null. DataLen shows the
        /// length of the text, not the text itself.
        /// </summary>
        public override string ToString()
        {
            return String.Format ("SelvatorInterfaceData device={0} Intf={1} Src={2} Inst={3} dataType={4} DataLen={5}", 
                strDevice, strInterface, strSrcDevice, strSrcInstance, DataType, AppData.Length);
        }
    }

    public class SelvatorAgentState: SelvatorEvent
    {
        public System.UInt32 dwMonitorID;
        public string strAgent = "";
        public string strQueues = "";
        public System.UInt32 dwAgentState;
        public System.UInt32 dwAgentNextState;
        public string strDevice = "";
        public string oidCall = "";
        /// <summary>
        /// All four strings go through string.Copy, so none may be null in the source. They start
        /// empty in every new instance.
        /// </summary>
        public override void Assign(SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorAgentState VAS = (SelvatorAgentState) src;
            dwMonitorID = VAS.dwMonitorID;
            dwAgentState = VAS.dwAgentState;
            dwAgentNextState = VAS.dwAgentNextState;
            strAgent = string.Copy ( VAS.strAgent);
            strQueues = string.Copy ( VAS.strQueues);
            strDevice = string.Copy ( VAS.strDevice);
            oidCall = string.Copy ( VAS.oidCall);
        }
    }

    public class SelvatorQueueStats: SelvatorEvent
    {
        /// <summary>
        /// Both interval ends get the same construction time, so a new instance starts with a
        /// zero-length interval.
        /// </summary>
        public SelvatorQueueStats()
        {
            strQueue = "";
            strQueueName = "";
            dtIntervalBegin = DateTime.Now;
            dtIntervalEnd = DateTime.Now;
        }

        public override void Assign(SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorQueueStats qstats = (SelvatorQueueStats) src;

            // The counters are plain value copies. Only the two strings and the two interval times
            // are rebuilt.
            dwMonitorID = qstats.dwMonitorID;

            strQueue = string.Copy (qstats.strQueue);
            strQueueName = string.Copy( qstats.strQueueName);
            dwCallsInQueue = qstats.dwCallsInQueue;
            dwRingingCalls = qstats.dwRingingCalls;
            dwActiveCalls = qstats.dwActiveCalls;
            dwOldestCallInQueue = qstats.dwOldestCallInQueue;
            dwAvailableAgents = qstats.dwAvailableAgents;

            dtIntervalBegin = new DateTime( qstats.dtIntervalBegin.Ticks);
            dtIntervalEnd = new DateTime ( qstats.dtIntervalEnd.Ticks);
            dwServiceLevel = qstats.dwServiceLevel;
            dwCallsInServiceLevel = qstats.dwCallsInServiceLevel;
            dwCallsQueued = qstats.dwCallsQueued;
            dwCallsOverflowed = qstats.dwCallsOverflowed;
            dwCallsAbandoned = qstats.dwCallsAbandoned;
            dwCallsAnswered = qstats.dwCallsAnswered;
            dwCallsNoAnswer = qstats.dwCallsNoAnswer;
            dwCallsHandled = qstats.dwCallsHandled;
            dwCallsTransferred = qstats.dwCallsTransferred;
            dwMinHoldTime = qstats.dwMinHoldTime;
            dwMaxHoldTime = qstats.dwMaxHoldTime;
            dwTotalHoldTime = qstats.dwTotalHoldTime;
            dwMinTalkTime = qstats.dwMinTalkTime;
            dwMaxTalkTime = qstats.dwMaxTalkTime;
            dwTotalTalkTime = qstats.dwTotalTalkTime;
        }

        public System.UInt32 dwMonitorID;
        public string strQueue;
        public string strQueueName;
        public System.UInt32 dwCallsInQueue;
        public System.UInt32 dwRingingCalls;
        public System.UInt32 dwActiveCalls;
        public System.UInt32 dwOldestCallInQueue;
        public System.UInt32 dwAvailableAgents;
        public System.DateTime dtIntervalBegin;
        public System.DateTime dtIntervalEnd;
        public System.UInt32 dwServiceLevel;
        public System.UInt32 dwCallsInServiceLevel;
        public System.UInt32 dwCallsQueued;
        public System.UInt32 dwCallsOverflowed;
        public System.UInt32 dwCallsAbandoned;
        public System.UInt32 dwCallsAnswered;
        public System.UInt32 dwCallsNoAnswer;
        public System.UInt32 dwCallsHandled;
        public System.UInt32 dwCallsTransferred;
        public System.UInt32 dwMinHoldTime;
        public System.UInt32 dwMaxHoldTime;
        public System.UInt32 dwTotalHoldTime;
        public System.UInt32 dwMinTalkTime;
        public System.UInt32 dwMaxTalkTime;
        public System.UInt32 dwTotalTalkTime;
    }

    public class SelvatorPhoneState: SelvatorEvent
    {
        public System.UInt32 dwMonitorID;
        public string strDevice = "";
        public System.UInt32 dwEvent;
        public bool bInService;
        public bool bDoNotDisturb;
        public bool bForwarding;
        public bool bRemotePhone;
        public bool bRTPStatistics;
        public System.UInt32 dwMessageCount;
        public System.UInt32 dwNewMessages;
        public System.UInt32 dwOldMessages;
        public bool bServiceSuspended;
        public string strPhone;
        public override void Assign (SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorPhoneState vps = (SelvatorPhoneState) src;
            dwMonitorID =  vps.dwMonitorID;
            strDevice = string.Copy( vps.strDevice);
            dwEvent = vps.dwEvent;
            bInService = vps.bInService;
            bDoNotDisturb = vps.bDoNotDisturb;
            bForwarding = vps.bForwarding;
            bRemotePhone = vps.bRemotePhone;
            bRTPStatistics = vps.bRTPStatistics;
            dwMessageCount = vps.dwMessageCount;
            dwNewMessages = vps.dwNewMessages;
            dwOldMessages = vps.dwOldMessages;
            bServiceSuspended = vps.bServiceSuspended;
            // strPhone starts null and is taken by reference, so unlike strDevice it may be null
            // in the source.
            strPhone = vps.strPhone;
        }
    }

    public class SelvatorPhoneConfig: SelvatorEvent
    {
        public override void Assign(SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorPhoneConfig vpc = (SelvatorPhoneConfig) src;
            // strPhoneType goes through string.Copy and must be non-null. The password and phone
            // strings below are shared and may be null.
            strPhoneType = string.Copy ( vpc.strPhoneType);
            dwMaxCalls = vpc.dwMaxCalls;
            dwConfLimit = vpc.dwConfLimit;
            dwFeatures = vpc.dwFeatures;
            dwFeaturesEx = vpc.dwFeaturesEx;
            dwTimeZone = vpc.dwTimeZone;
            dwLineAppearances = vpc.dwLineAppearances;
            // Shared, not copied: both events point at the same array and the same entries, so a
            // change through one shows in the other.
            lineAppearances = vpc.lineAppearances;
            strPhonePassword = vpc.strPhonePassword;
            strPhone = vpc.strPhone;
        }


        public string strPhoneType = "";
        public System.UInt32 dwMaxCalls;
        public System.UInt32 dwConfLimit;
        public System.UInt32 dwFeatures;
        public System.UInt32 dwFeaturesEx;
        public System.UInt32 dwTimeZone;
        public System.UInt32 dwLineAppearances;
        public SelvatorLineAppearance[] lineAppearances;
        public string strPhonePassword;
        public string strPhone;
    }

    public class SelvatorEventFilter: SelvatorEvent
    {
        /// <summary>
        /// Assign keeps null and an empty array apart: null stays null, and an empty array becomes
        /// a new empty array.
        /// </summary>
        public uint[] Events;

        public override void Assign (SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorEventFilter vef = (SelvatorEventFilter) src;
            if ( vef.Events == null)
            {
                Events = null;
                return;
            }
            // Builds a new array of the same length and copies each value, so the two filters can
            // then change on their own. For example, a source of {3, 7} gives a new {3, 7}.
            Events = new uint [ vef.Events.Length];
            for ( uint i=0; i<vef.Events.Length; i++)
                Events[i] = vef.Events[i];
        }
    }

    public class SelvatorRemoteMode: SelvatorEvent
    {
        public override void Assign (SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorRemoteMode vrm = (SelvatorRemoteMode) src;
            // strNumber starts empty and must not be null in the source, because string.Copy
            // throws on null.
            strNumber = string.Copy ( vrm.strNumber);
            bEnabled = vrm.bEnabled;
            bActive = vrm.bActive;
            bAutoEnable = vrm.bAutoEnable;
        }

        public string strNumber = "";
        public bool bEnabled;
        public bool bActive;
        public bool bAutoEnable;
    }

    /// <summary>
    /// The four forwarding targets all start empty and are all copied with string.Copy, so a source
    /// with a null target throws in Assign.
    /// </summary>
    public class SelvatorCallForwarding: SelvatorEvent
    {
        public override void Assign (SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorCallForwarding vcf = (SelvatorCallForwarding) src;
            strForwardAll = string.Copy ( vcf.strForwardAll);
            strForwardBusy = string.Copy ( vcf.strForwardBusy);
            strForwardNoAnswer = string.Copy ( vcf.strForwardNoAnswer);
            strForwardOOS = string.Copy ( vcf.strForwardOOS);
        }

        public string strForwardAll = "";
        public string strForwardBusy = "";
        public string strForwardNoAnswer = "";
        public string strForwardOOS = "";
    }

    /// <summary>
    /// The application name and its data both start empty and go through string.Copy, so a source
    /// with either set to null throws.
    /// </summary>
    public class SelvatorApplicationData: SelvatorEvent
    {
        public override void Assign (SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorApplicationData vad = (SelvatorApplicationData) src;
            strApplication = string.Copy ( vad.strApplication);
            strData = string.Copy ( vad.strData);
        }

        public string strApplication = "";
        public string strData = "";
    }

    public class SelvatorCallData: SelvatorEvent
    {
        public override void Assign (SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorCallData vcd = (SelvatorCallData) src;
            // The three strings must be non-null in the source. bReadOnly is copied as a plain
            // value.
            oidCall = string.Copy ( vcd.oidCall);
            strKey = string.Copy ( vcd.strKey);
            strValue = string.Copy ( vcd.strValue);
            bReadOnly = vcd.bReadOnly;
        }

        public string oidCall = "";
        public string strKey = "";
        public string strValue = "";
        public bool bReadOnly;
    }

    public class SelvatorVoiceMailList: SelvatorEvent
    {
        public override void Assign (SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorVoiceMailList vvml = (SelvatorVoiceMailList) src;
            // Folder, total and index are copied before the null check, so a source with no
            // message array still passes them over.
            dwFolder = vvml.dwFolder;
            dwTotal = vvml.dwTotal;
            dwIndex = vvml.dwIndex;
            if ( vvml.messages == null)
            {
                this.messages = null;
                return;
            }
            this.messages = new SelvatorVoiceMail[ vvml.messages.Length];
            for ( int i=0; i < vvml.messages.Length; i++)
            {
                // Builds a new SelvatorVoiceMail for each entry instead of sharing the source
                // objects. A null entry throws, and string.Copy throws if strNumber or strName is
                // null.
                this.messages[i] = new SelvatorVoiceMail();
                this.messages[i].dwMsgID = vvml.messages[i].dwMsgID;
                this.messages[i].strNumber = string.Copy ( vvml.messages[i].strNumber);
                this.messages[i].strName = string.Copy ( vvml.messages[i].strName);
                this.messages[i].dtReceived = new DateTime ( vvml.messages[i].dtReceived.Ticks);
                this.messages[i].dwDuration = vvml.messages[i].dwDuration;
                this.messages[i].dwFlags = vvml.messages[i].dwFlags;
            }
        }

        public uint dwFolder;
        public uint dwTotal;
        public uint dwIndex;
        public SelvatorVoiceMail[] messages;
    }

    public class SelvatorAgentList: SelvatorEvent
    {
        public override void Assign (SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorAgentList val = (SelvatorAgentList) src;
            dwTotal = val.dwTotal;
            dwIndex = val.dwIndex;
            // A null list stays null. Otherwise each entry goes through string.Copy, which throws
            // if any entry is null, and dwTotal and dwIndex above are copied in both cases.
            if ( val.csvAgentInfo == null)
            {
                this.csvAgentInfo = null;
                return;
            }

            this.csvAgentInfo = new string[ val.csvAgentInfo.Length];
            for ( int i=0; i<val.csvAgentInfo.Length; i++)
                this.csvAgentInfo[i] = string.Copy ( val.csvAgentInfo[i]);
        }

        public uint dwTotal;
        public uint dwIndex;
        public string[] csvAgentInfo;
    }

    public class SelvatorCollectDigits: SelvatorEvent
    {
        public string Digits
        {
            get { return m_strDigits;}
            set { m_strDigits = value;}
        }

        public override void Assign ( SelvatorEvent src)
        {
            base.Assign (src);
            SelvatorCollectDigits vcd = (SelvatorCollectDigits) src;
            // Digits starts empty and must not be null in the source, because string.Copy throws
            // on null.
            m_strDigits = string.Copy ( vcd.Digits);
        }

        private string m_strDigits = "";
    }

}
