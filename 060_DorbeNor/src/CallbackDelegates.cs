namespace DorbeNor
{
	/// <summary>
	/// Represents the callback method that will handle agent state events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorAgentState that contains event data</param>
	public delegate void AgentStateEventHandler(object sender, SelvatorAgentState e);

	/// <summary>
	/// Represents the callback method that will handle application data events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorApplicationData that contains event data</param>
	public delegate void AppDataEventHandler(object sender, SelvatorApplicationData e);

	/// <summary>
	/// Represents the callback method that will handle selvator call connection events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorCallConnectionEvent that contains event data</param>
	public delegate void CallConnectionsEventHandler(object sender,	SelvatorCallConnectionEvent e);

	/// <summary>
	/// Represents the callback method that will handle call data events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorCallData that contains event data</param>
	public delegate void CallDataEventHandler(object sender, SelvatorCallData e);

	/// <summary>
	/// Represents the callback method that will handle call forwarding events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorCallForwarding that contains event data</param>
	public delegate void CallForwardingEventHandler(object sender, SelvatorCallForwarding e);
	
	/// <summary>
	/// Represents the callback method that will handle call media events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorCallMediaEvent that contains event data</param>
	public delegate void CallMediaEventHandler(object sender, SelvatorCallMediaEvent e);
	
	/// <summary>
	/// Represents the callback method that will handle client monitor events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorClientMonitor that contains event data</param>
	public delegate void ClientMonitorEventHandler(object sender, SelvatorClientMonitor e);
	
	/// <summary>
	/// Represents the callback method that will handle collect digits events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorCollectDigits that contains event data</param>
	public delegate void CollectDigitsEventHandler(object sender, SelvatorCollectDigits e);

	/// <summary>
	/// Represents the callback method that will handle selvator connection event data
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorConnectionEvent that contains event data</param>
	public delegate void ConnectionEventHandler(object sender, SelvatorConnectionEvent e);

	/// <summary>
	/// Represents the callback method that will handle event filter data
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorEventFilter that contains event data</param>
	public delegate void EventFilterEventHandler(object sender, SelvatorEventFilter e);

	/// <summary>
	/// Represents the callback method that will handle interface data events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorInterfaceData that contains event data</param>
	public delegate void InterfaceDataEventHandler(object sender, SelvatorInterfaceData e);
	
	/// <summary>
	/// Represents the callback method that will handle meetme connection events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorMeetmeCallConnectionEvent that contains event data</param>
	public delegate void MeetmeCallConnectionEventHandler(object sender, SelvatorMeetmeCallConnectionEvent e);
	
	/// <summary>
	/// Represents the callback method that will handle meetme changed events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorMeetmeChangedEvent that contains event data</param>
	public delegate void MeetmeChangedEventHandler(object sender, SelvatorMeetmeChangedEvent e);
	
	/// <summary>
	/// Represents the callback method that will handle meet me events data
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorMeetmeEvent that contains event data</param>
	public delegate void MeetmeEventHandler(object sender, SelvatorMeetmeEvent e);

	/// <summary>
	/// Represents the callback method that will handle meetme login events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorMeetmeLoginEvent that contains event data</param>
	public delegate void MeetmeLoginEventHandler(object sender, SelvatorMeetmeLoginEvent e);
	
	/// <summary>
	/// Represents the callback method that will handle meetme query events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorMeetmeQueryEvent that contains event data</param>
	public delegate void MeetmeQueryEventHandler(object sender, SelvatorMeetmeQueryEvent e);

	/// <summary>
	/// Represents the callback method that will handle monitor start events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorMonitorStartEvent that contains event data</param>
	public delegate void MonitorStartEventHandler(object sender, SelvatorMonitorStartEvent e);
	
	/// <summary>
	/// Represents the callback method that will handle new call events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorNewCallEvent that contains event data</param>
	public delegate void NewCallEventHandler(object sender, SelvatorNewCallEvent e);
	
	/// <summary>
	/// Represents the callback method that will handle phone state events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorPhoneState that contains event data</param>
	public delegate void PhoneStateEventHandler(object sender, SelvatorPhoneState e);

	/// <summary>
	/// Represents the callback method that will handle query agent list events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorAgentList that contains event data</param>
	public delegate void QueryAgentListEventHandler(object sender, SelvatorAgentList e);

	/// <summary>
	/// Represents the callback method that will handle query phone config events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorPhoneConfig that contains event data</param>
	public delegate void QueryPhoneConfigEventHandler(object sender, SelvatorPhoneConfig e);

	/// <summary>
	/// Represents the callback method that will handle queue stats events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorQueueStats that contains event data</param>
	public delegate void QueueStatsEventHandler(object sender, SelvatorQueueStats e);

	/// <summary>
	/// Represents the callback method that will handle rtp statistics events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorRTPStatistics that contains event data</param>
	public delegate void RTPStatisticsHandler(object sender, SelvatorRTPStatistics e);

	/// <summary>
	/// Represents the callback method that will handle remote mode events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorRemoteMode that contains event data</param>
	public delegate void RemoteModeEventHandler(object sender, SelvatorRemoteMode e);

	/// <summary>
	/// Represents the callback method that will handle secondary phone query events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorSecondaryPhonesQuery that contains event data</param>
	public delegate void SecondaryPhonesQueryEventHandler(object sender, SelvatorSecondaryPhonesQuery e);
	
	/// <summary>
	/// Represents the callback method that will handle secure monitor start events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorSecureMonitorStartEvent that contains event data</param>
	public delegate void SecureMonitorStartEventHandler(object sender, SelvatorSecureMonitorStartEvent e);

	/// <summary>
	/// Represents the callback method that will handle autoamted voice mail list events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorVoiceMailList that contains event data</param>
	public delegate void VoiceMailListEventHandler(object sender, SelvatorVoiceMailList e);

	/// <summary>
	/// Represents the callback method that will handle general selvator events
	/// </summary>
	/// <param name="sender">The object raising the event</param>
	/// <param name="e">A SelvatorEvent that contains event data</param>
	public delegate void SelvatorEventHandler(object sender, SelvatorEvent e);
}
