using System;

namespace DorbeNor
{
	/// <summary>
	/// Stores informtion about a call.
	/// </summary>
	public struct SelvatorCallConnection
	{
		/// <summary>
		/// The date and time of the call connection
		/// </summary>
		public DateTime dtTime;
			
		/// <summary>
		/// String that holds the value of the device
		/// (line appearance or phone)
		/// </summary>
		public String strDevice;
			
		/// <summary>
		/// The value identifying the caller's name
		/// </summary>
		public String strCallerName;
		
		/// <summary>
		/// The device type id of the line appearance or phone.
		/// </summary>
		public uint dwDeviceType;
		
		/// <summary>
		/// The current state of the call
		/// </summary>
		public uint dwState;
	};


	/// <summary>
	/// Stores information about connected meetme calls
	/// </summary>
	public struct SelvatorMeetmeCallConnection
	{
		/// <summary>
		/// Object identifier of the call
		/// </summary>
		public String strOidCall;
		
		/// <summary>
		/// The time the call was connected
		/// </summary>
		public DateTime dtJoined;
		
		/// <summary>
		/// The call identifier
		/// </summary>
		public String strCallerID;
		
		/// <summary>
		/// Information about the call participant
		/// </summary>
		public String strCallerInfo;
		
		/// <summary>
		/// The current state of the meetme call
		/// </summary>
		public int dwState;
	};

	/// <summary>
	/// Stores information about a call's RTP stream
	/// </summary>
	public struct SelvatorRTPStatistic
	{
		/// <summary>
		/// The start call oid of the call
		/// </summary>
		public String oidCall;
		
		/// <summary>
		/// The end call oid of the call
		/// </summary>
		public String oidEnd;
		
		/// <summary>
		/// The phone number of the call
		/// </summary>
		public String strNumber;
		
		/// <summary>
		/// The start date and time the call
		/// </summary>
		public DateTime dtBeginTime;
		
		/// <summary>
		/// The date and time the call ended
		/// </summary>
		public DateTime dtEndTime;
		
		/// <summary>
		/// The codec used for the call
		/// </summary>
		public String strCodec;
		
		/// <summary>
		/// Number of RTP packates sent during the call
		/// </summary>
		public uint dwPacketsSent;
		
		/// <summary>
		/// Number of RTP packets received during the call
		/// </summary>
		public uint dwPacketsRecvd;
		
		/// <summary>
		/// Number of RTP packets lost during the call
		/// </summary>
		public uint dwPacketsLost;
		
		/// <summary>
		/// Change in one-way transit times for the call
		/// </summary>
		public uint dwJitter;
		
		/// <summary>
		/// Average latency of the call
		/// </summary>
		public uint dwAvgLatency;
	};
	
	/// <summary>
	/// Stores information about automated voice mail messages
	/// </summary>
	public struct SelvatorVoiceMail
	{
		/// <summary>
		/// Identification of the message
		/// </summary>
		public uint dwMsgID;
		
		/// <summary>
		/// The phone number of the phone that received the message
		/// </summary>
		public String strNumber;
		
		/// <summary>
		/// The name of the caller that left the message
		/// </summary>
		public String strName;
		
		/// <summary>
		/// The date the message was received
		/// </summary>
		public DateTime dtReceived;
		
		/// <summary>
		/// The length of the message
		/// </summary>
		public uint dwDuration;
		
		/// <summary>
		/// Message flags
		/// </summary>
		public uint dwFlags;
	};

	/// <summary>
	/// Stores information about a Line Appearance
	/// </summary>
	public struct SelvatorLineAppearance
	{
		/// <summary>
		/// The phone number of the line appearance
		/// </summary>
		public String Number;
		
		/// <summary>
		/// The name of the line appearance
		/// </summary>
		public String UserName;
		
		/// <summary>
		/// The device type id of the line appearance
		/// </summary>
		public uint DeviceType;
	};
}

namespace DorbeNor
{
	/// <summary>
	/// One party that MeetmeDialout calls into a conference
	/// </summary>
	public struct SelvatorMeetmeDialoutEntry
	{
		/// <summary>
		/// The phone number to dial
		/// </summary>
		public String strNumber;

		/// <summary>
		/// The name of the party
		/// </summary>
		public String strName;

		/// <summary>
		/// Seconds to wait for an answer
		/// </summary>
		public uint dwNoAnswerTimer;

		/// <summary>
		/// Seconds to wait at the menu
		/// </summary>
		public uint dwMenuTimer;
	};
}
