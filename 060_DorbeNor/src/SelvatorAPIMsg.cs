/*
 * Builds and parses binary protocol messages held in a growable in-memory stream. Each message has
 * a header of sequence number, message type and usually an invoke ID, followed by body fields that
 * are appended or read in order. The Add and Read methods share one stream position with the
 * MemoryStream itself, so a parsed message is read back field by field in the order the fields
 * were written. Integers are four-byte big-endian. Strings are a four-byte UTF-8 byte count
 * followed by the bytes, and OIDs are 12 raw bytes shown as 24 uppercase hex characters. Read
 * failures are logged to the console and return 0 or an empty string.
 */
using System;
using System.IO;
using System.Text;

namespace DorbeNor
{
	/// <summary>
	/// Inheriting MemoryStream means the message bytes, Length, Seek and WriteTo come straight from
	/// the stream. After construction, the three header values are kept as fields, separate from
	/// the bytes they were written to or parsed from.
	/// </summary>
	public class SelvatorAPIMsg : MemoryStream
	{
		#region Constructors

		/// <summary>
		/// Type 0 writes no header, so this gives an empty stream with every header field at 0.
		/// Clone relies on this: the new message can receive the source's bytes, header included,
		/// without a second header in front of them.
		/// </summary>
		public SelvatorAPIMsg()
			: this(0u, 0u, 0u)
		{
		}

		/// <summary>
		/// Writes the header at the start in the order sequence, type, invoke ID. Example: type T,
		/// seq 5 and invoke 7 give 00 00 00 05, then the four bytes of T, then 00 00 00 07. That is
		/// a 12-byte header, with the position left after it for body fields.
		/// </summary>
		public SelvatorAPIMsg(uint dwMsgType, uint dwMsgSeq, uint dwInvokeID)
		{
			m_dwSeq = dwMsgSeq;
			m_dwType = dwMsgType;
			m_dwInvokeID = dwInvokeID;

			// Both wrap this same stream, so they and direct Read, Write and Seek calls all move
			// one shared position.
			m_Reader = new BinaryReader(this);
			m_Writer = new BinaryWriter(this);

			// Messages have Type
			if (m_dwType != 0)
			{
				AddDword(m_dwSeq);
				AddDword(m_dwType);

				// 0xFFFFFFFF means no invoke ID is written, so the header is only 8 bytes, even
				// though m_dwInvokeID still holds 0xFFFFFFFF.
				if (dwInvokeID != 0xFFFFFFFF)
					AddDword(dwInvokeID);
			}
		}

		/// <summary>
		/// Parses a received message from the first length bytes of buffer. It leaves the position
		/// at the first body byte, ready for the Read methods.
		/// </summary>
		public SelvatorAPIMsg(byte[] buffer, int length)
		{
			m_Reader = new BinaryReader(this);
			m_Writer = new BinaryWriter(this);

			// Writing leaves the position at the end of the copied bytes, so the Seek below is
			// needed before the header can be read.
			m_Writer.Write(buffer, 0, length);

			Seek(0L, SeekOrigin.Begin);

			// If fewer than 8 bytes were copied, ReadDword logs and returns 0 for each value it
			// cannot complete.
			m_dwSeq = ReadDword();
			m_dwType = ReadDword();

			// These types carry no invoke ID in their header, so InvokeID is set to 0 and the body
			// starts at byte 8. Every other type, including 0 and unknown codes, has its invoke ID
			// read from bytes 8 to 11.
			switch (m_dwType)
			{
				case SelvatorMsgType.SELVATOR_DISCONNECT:
				case SelvatorMsgType.SELVATOR_ACK:
				case SelvatorMsgType.SELVATOR_PING:
				case SelvatorMsgType.SELVATOR_AGENT_EVENT:
				case SelvatorMsgType.SELVATOR_CALL_CONNECTION_EVENT:
				case SelvatorMsgType.SELVATOR_QUEUE_STATS_EVENT:
				case SelvatorMsgType.SELVATOR_PHONE_STATE_EVENT:
				case SelvatorMsgType.SELVATOR_MEETME_CONFERENCE_EVENT:
				case SelvatorMsgType.SELVATOR_CALL_MEDIA_EVENT:
				case SelvatorMsgType.SELVATOR_CLIENT_MONITOR_EVENT:
				case SelvatorMsgType.SELVATOR_DATA_INTERFACE_EVENT:
					m_dwInvokeID = 0;
					break;
				default:
					m_dwInvokeID = ReadDword();
					break;
			}
		}
		
		/// <summary>
		/// Copies the whole byte content, header included, into a new message and gives the copy
		/// this message's current position. This message's own position is not changed.
		/// </summary>
		public SelvatorAPIMsg Clone()
		{
			// Seeking by 0 from Current moves nothing and only reports the position.
			long pos = Seek(0L, SeekOrigin.Current);
			SelvatorAPIMsg pMsg = new SelvatorAPIMsg();

			// These are set through the properties because the default constructor wrote no header
			// and left all three fields at 0.
			pMsg.MsgSeq = MsgSeq;
			pMsg.MsgType = MsgType;
			pMsg.InvokeID = InvokeID;

			// MemoryStream.WriteTo writes the entire content whatever the current Position, which
			// leaves pMsg's position at its end.
			WriteTo(pMsg);

			// With matching positions, reading can go on from the same field in either copy.
			pMsg.Seek(pos, SeekOrigin.Begin);

			return pMsg;
		}
		#endregion

		/// <summary>
		/// Writes uValue big-endian, most significant byte first, which BinaryWriter.Write(uint)
		/// would not do because it writes little-endian. Example: 0x01020304 becomes the bytes 01
		/// 02 03 04.
		/// </summary>
		public void AddDword(uint uValue)
		{
			m_Writer.Write((byte) ((uValue >>  24) & 0xFF));
			m_Writer.Write((byte) ((uValue >>  16) & 0xFF));
			m_Writer.Write((byte) ((uValue >>   8) & 0xFF));
			m_Writer.Write((byte) ((uValue      ) & 0xFF));
		}
        
		/// <summary>
		/// The prefix counts UTF-8 bytes, not characters, so "é" is written as 00 00 00 02 followed
		/// by its two bytes. An empty string writes only the four zero bytes.
		/// </summary>
		public void AddString(string strValue)
		{
			byte[] value = Encoding.UTF8.GetBytes(strValue);
			uint uLength = (uint) value.Length;

			// Add length
			AddDword(uLength);

			// Add string itself
			if (uLength > 0)
			{
				Write(value, 0, value.Length);
			}
		}

		/// <summary>
		/// Turns a 24-character hex string into 12 raw bytes, two characters per byte, so "0A"
		/// becomes 0x0A. ReadOid reverses this.
		/// </summary>
		public void AddOid(string strOid)
		{
			if (strOid == null || strOid.Length != 24)
			{
				// Invalid OID - fill with 0's
				strOid = "000000000000000000000000";
			}

			byte[] oid = new byte[12];
			int oi = 0;

			// Every pair is parsed before anything is written. A 24-character string with a
			// non-hex pair makes Convert.ToByte throw and leaves the stream untouched.
			for (int i = 0; i < 24; i += 2)
				oid[oi++] = Convert.ToByte(strOid.Substring(i, 2), 16);

			Write(oid, 0, 12);
		}

		/// <summary>
		/// Reads four bytes as a big-endian uint, the inverse of AddDword. Example: the bytes 00 00
		/// 01 02 give 258.
		/// </summary>
		public uint ReadDword()
		{
			try
			{
				int b0,b1,b2,b3;

				b0 = m_Reader.ReadByte();
				b1 = m_Reader.ReadByte();
				b2 = m_Reader.ReadByte();
				b3 = m_Reader.ReadByte();

				// The four shifted parts occupy separate bits, so adding them equals OR-ing them.
				// A first byte of 0x80 or more gives a negative int, which the uint cast turns
				// back into the full value.
				return (uint) ((b0 << 24) + (b1 << 16) + (b2 << 8) + b3);
			}
			catch (System.Exception x)
			{
				// Running past the end makes ReadByte throw EndOfStreamException. Any bytes read
				// before that stay consumed, and 0 is returned after this log line.
				Console.WriteLine("ReadDword  Error '{0}'", x);
			}

			return 0;
		}

		/// <summary>
		/// Reads a length prefix, then that many bytes as UTF-8, mirroring AddString. A length of 0
		/// returns an empty string after consuming only the prefix. A length over 4096 also returns
		/// an empty string, with the position left right after the prefix.
		/// </summary>
		public string ReadString()
		{
			try
			{
				uint iSize = ReadDword();

				// Is string length valid
				if (iSize > 0)
				{
					// Sanity check for HUGE strings!!!!!!!!!!!!!!!!
					if (iSize > 4096)
						return "";
 
					// Get string
					byte[] strBuffer = new byte[iSize];
					// MemoryStream.Read copies at most the bytes that remain. With fewer than
					// iSize left, the tail of strBuffer stays zero and decodes as NUL characters.
					Read(strBuffer, 0, (int) iSize);

					return Encoding.UTF8.GetString(strBuffer);
				}
			}
			catch (System.Exception x)
			{
				Console.WriteLine("ReadString Error '{0}'", x);
				return "";
			}

			return "";
		}

		/// <summary>
		/// Reads 12 bytes and returns them as 24 uppercase hex characters, two per byte, the
		/// inverse of AddOid. If fewer than 12 bytes remain, the missing bytes stay zero and show
		/// as "00".
		/// </summary>
		public string ReadOid()
		{
			try
			{
				byte[] oid = new byte[12];
				Read(oid, 0, 12);

				string strOid = "";

				for (int i = 0; i < oid.Length; i++)
				{
					// Convert.ToString(byte, 16) gives lowercase hex with no leading zero. So 0x0A
					// becomes "a", is padded to "0a" here, and is upper-cased to "0A" at the end.
					string str = Convert.ToString(oid[i], 16);

					if (str.Length < 2)
						str = "0" + str;	// pad string with LFT

					strOid += str;
				}

				return strOid.ToUpper();
			}
			catch (System.Exception x)
			{
				Console.WriteLine("ReadOid Error '{0}'", x);
				return "";
			}
		}
		
		/// <summary>
		/// Overrides the stream's ToString so that logging a message shows its type name, such as
		/// SELVATOR_ACK, or the Unknown text from the static overload.
		/// </summary>
		public override string ToString()
		{
			return ToString(m_dwType);
		}

		/// <summary>
		/// Used for logging. Any value without a name gives its decimal number, for example
		/// "Unknown (12345) SELVATOR message".
		/// </summary>
		public static string ToString(uint dwType)
		{
			// Each case returns its constant's own identifier as text. A code added to
			// SelvatorMsgType without a case here is logged as Unknown with its number.
			switch (dwType)
			{
				case SelvatorMsgType.SELVATOR_UNKNOWN_MSG: return "SELVATOR_UNKNOWN_MSG";

				// Interface General
				case SelvatorMsgType.SELVATOR_DISCONNECT: return "SELVATOR_DISCONNECT";
				case SelvatorMsgType.SELVATOR_ACK       : return "SELVATOR_ACK";
				case SelvatorMsgType.SELVATOR_PING      : return "SELVATOR_PING";
				case SelvatorMsgType.SELVATOR_FAILURE_RSP: return "SELVATOR_FAILURE_RSP";

				// Events
				case SelvatorMsgType.SELVATOR_AGENT_EVENT            : return "SELVATOR_AGENT_EVENT";
				case SelvatorMsgType.SELVATOR_CALL_CONNECTION_EVENT  : return "SELVATOR_CALL_CONNECTION_EVENT";
				case SelvatorMsgType.SELVATOR_QUEUE_STATS_EVENT      : return "SELVATOR_QUEUE_STATS_EVENT";
				case SelvatorMsgType.SELVATOR_PHONE_STATE_EVENT      : return "SELVATOR_PHONE_STATE_EVENT";
				case SelvatorMsgType.SELVATOR_MEETME_CONFERENCE_EVENT: return "SELVATOR_MEETME_CONFERENCE_EVENT";
				case SelvatorMsgType.SELVATOR_CALL_MEDIA_EVENT       : return "SELVATOR_CALL_MEDIA_EVENT";
				case SelvatorMsgType.SELVATOR_CLIENT_MONITOR_EVENT   : return "SELVATOR_CLIENT_MONITOR_EVENT";

				// Data Interface
				case SelvatorMsgType.SELVATOR_DATA_INTERFACE_EVENT         : return "SELVATOR_DATA_INTERFACE_EVENT";

				// ACD SIMPLE API Messages

				// Requests
				case SelvatorMsgType.SELVATOR_ALTERNATE_CALL_REQ         : return "SELVATOR_ALTERNATE_CALL_REQ";
				case SelvatorMsgType.SELVATOR_ANSWER_CALL_REQ            : return "SELVATOR_ANSWER_CALL_REQ";
				case SelvatorMsgType.SELVATOR_COMPLETE_TRANSFER_REQ      : return "SELVATOR_COMPLETE_TRANSFER_REQ";
				case SelvatorMsgType.SELVATOR_COMPLETE_CONFERENCE_REQ    : return "SELVATOR_COMPLETE_CONFERENCE_REQ";
				case SelvatorMsgType.SELVATOR_DIAL_DIGITS_REQ            : return "SELVATOR_DIAL_DIGITS_REQ";
				case SelvatorMsgType.SELVATOR_DROP_CONNECTION_REQ        : return "SELVATOR_DROP_CONNECTION_REQ";
				case SelvatorMsgType.SELVATOR_GET_CALL_DATA_REQ          : return "SELVATOR_GET_CALL_DATA_REQ";
				case SelvatorMsgType.SELVATOR_HOLD_CALL_REQ              : return "SELVATOR_HOLD_CALL_REQ";
				case SelvatorMsgType.SELVATOR_LOGIN_REQ                  : return "SELVATOR_LOGIN_REQ";
				case SelvatorMsgType.SELVATOR_MAKE_CALL_REQ              : return "SELVATOR_MAKE_CALL_REQ";
				case SelvatorMsgType.SELVATOR_MONITOR_START_SECURE_REQ   : return "SELVATOR_MONITOR_START_SECURE_REQ";
				case SelvatorMsgType.SELVATOR_MONITOR_START_REQ          : return "SELVATOR_MONITOR_START_REQ";
				case SelvatorMsgType.SELVATOR_MONITOR_STOP_REQ           : return "SELVATOR_MONITOR_STOP_REQ";
				case SelvatorMsgType.SELVATOR_SET_MESSAGE_WAITING_REQ    : return "SELVATOR_SET_MESSAGE_WAITING_REQ";
				case SelvatorMsgType.SELVATOR_QUERY_SECONDARY_PHONES_REQ : return "SELVATOR_QUERY_SECONDARY_PHONES_REQ";
				case SelvatorMsgType.SELVATOR_PARK_CALL_REQ              : return "SELVATOR_PARK_CALL_REQ";
				case SelvatorMsgType.SELVATOR_PICKUP_CALL_REQ            : return "SELVATOR_PICKUP_CALL_REQ";
				case SelvatorMsgType.SELVATOR_QUERY_AGENT_STATE_REQ      : return "SELVATOR_QUERY_AGENT_STATE_REQ";
				case SelvatorMsgType.SELVATOR_QUERY_PHONE_STATE_REQ      : return "SELVATOR_QUERY_PHONE_STATE_REQ";
				case SelvatorMsgType.SELVATOR_QUERY_QUEUE_STATS_REQ      : return "SELVATOR_QUERY_QUEUE_STATS_REQ";
				case SelvatorMsgType.SELVATOR_RECONNECT_CALL_REQ         : return "SELVATOR_RECONNECT_CALL_REQ";
				case SelvatorMsgType.SELVATOR_REDIRECT_CALL_REQ          : return "SELVATOR_REDIRECT_CALL_REQ";
				case SelvatorMsgType.SELVATOR_RETRIEVE_CALL_REQ          : return "SELVATOR_RETRIEVE_CALL_REQ";
				case SelvatorMsgType.SELVATOR_SET_AGENT_STATE_REQ        : return "SELVATOR_SET_AGENT_STATE_REQ";
				case SelvatorMsgType.SELVATOR_SET_CALL_DATA_REQ          : return "SELVATOR_SET_CALL_DATA_REQ";
				case SelvatorMsgType.SELVATOR_SET_CALL_FORWARDING_REQ    : return "SELVATOR_SET_CALL_FORWARDING_REQ";
				case SelvatorMsgType.SELVATOR_SET_DO_NOT_DISTURB_REQ     : return "SELVATOR_SET_DO_NOT_DISTURB_REQ";
				case SelvatorMsgType.SELVATOR_SETUP_TRANSFER_REQ         : return "SELVATOR_SETUP_TRANSFER_REQ";
				case SelvatorMsgType.SELVATOR_SETUP_CONFERENCE_REQ       : return "SELVATOR_SETUP_CONFERENCE_REQ";
				case SelvatorMsgType.SELVATOR_SINGLE_STEP_TRANSFER_REQ   : return "SELVATOR_SINGLE_STEP_TRANSFER_REQ";
				case SelvatorMsgType.SELVATOR_SINGLE_STEP_CONFERENCE_REQ : return "SELVATOR_SINGLE_STEP_CONFERENCE_REQ";
				case SelvatorMsgType.SELVATOR_SET_REMOTE_MODE_REQ        : return "SELVATOR_SET_REMOTE_MODE_REQ";
				case SelvatorMsgType.SELVATOR_GET_REMOTE_MODE_REQ        : return "SELVATOR_GET_REMOTE_MODE_REQ";
				case SelvatorMsgType.SELVATOR_GET_CALL_FORWARDING_REQ    : return "SELVATOR_GET_CALL_FORWARDING_REQ";
				case SelvatorMsgType.SELVATOR_SET_CALLER_NAME_REQ        : return "SELVATOR_SET_CALLER_NAME_REQ";
				case SelvatorMsgType.SELVATOR_CONFERENCE_CALL_REQ        : return "SELVATOR_CONFERENCE_CALL_REQ";
				case SelvatorMsgType.SELVATOR_DROP_CONFERENCE_CONNECTION_REQ : return "SELVATOR_DROP_CONFERENCE_CONNECTION_REQ";
				case SelvatorMsgType.SELVATOR_START_CALL_RECORDING_REQ       : return "SELVATOR_START_CALL_RECORDING_REQ";
				case SelvatorMsgType.SELVATOR_STOP_CALL_RECORDING_REQ        : return "SELVATOR_STOP_CALL_RECORDING_REQ";
				case SelvatorMsgType.SELVATOR_SET_RTP_STATISTICS_MODE_REQ    : return "SELVATOR_SET_RTP_STATISTICS_MODE_REQ";
				case SelvatorMsgType.SELVATOR_QUERY_RTP_STATISTICS_REQ       : return "SELVATOR_QUERY_RTP_STATISTICS_REQ";
				case SelvatorMsgType.SELVATOR_QUERY_PHONE_CONFIG_REQ         : return "SELVATOR_QUERY_PHONE_CONFIG_REQ";
				case SelvatorMsgType.SELVATOR_QUERY_QUEUE_CONFIG_REQ         : return "SELVATOR_QUERY_QUEUE_CONFIG_REQ";
				case SelvatorMsgType.SELVATOR_VOICE_MAIL_REQ                 : return "SELVATOR_VOICE_MAIL_REQ";
				case SelvatorMsgType.SELVATOR_SET_PASSWORD_REQ               : return "SELVATOR_SET_PASSWORD_REQ";
				case SelvatorMsgType.SELVATOR_MAKE_AUTODIAL_CALL_REQ         : return "SELVATOR_MAKE_AUTODIAL_CALL_REQ";
				case SelvatorMsgType.SELVATOR_PLAY_PROMPT_REQ                : return "SELVATOR_PLAY_PROMPT_REQ";
				case SelvatorMsgType.SELVATOR_COLLECT_DIGITS_REQ             : return "SELVATOR_COLLECT_DIGITS_REQ";
				case SelvatorMsgType.SELVATOR_ROUTE_CALL_REQ                 : return "SELVATOR_ROUTE_CALL_REQ";
				case SelvatorMsgType.SELVATOR_AGENT_LOGIN_REQ                : return "SELVATOR_AGENT_LOGIN_REQ";
				case SelvatorMsgType.SELVATOR_QUERY_AGENT_LIST_REQ           : return "SELVATOR_QUERY_AGENT_LIST_REQ";
				case SelvatorMsgType.SELVATOR_GET_EVENT_FILTER_REQ           : return "SELVATOR_GET_EVENT_FILTER_REQ";
				case SelvatorMsgType.SELVATOR_SET_EVENT_FILTER_REQ           : return "SELVATOR_SET_EVENT_FILTER_REQ";

				// Responses
				case SelvatorMsgType.SELVATOR_ALTERNATE_CALL_RSP         : return "SELVATOR_ALTERNATE_CALL_RSP";
				case SelvatorMsgType.SELVATOR_ANSWER_CALL_RSP            : return "SELVATOR_ANSWER_CALL_RSP";
				case SelvatorMsgType.SELVATOR_COMPLETE_TRANSFER_RSP      : return "SELVATOR_COMPLETE_TRANSFER_RSP";
				case SelvatorMsgType.SELVATOR_COMPLETE_CONFERENCE_RSP    : return "SELVATOR_COMPLETE_CONFERENCE_RSP";
				case SelvatorMsgType.SELVATOR_DIAL_DIGITS_RSP            : return "SELVATOR_DIAL_DIGITS_RSP";
				case SelvatorMsgType.SELVATOR_DROP_CONNECTION_RSP        : return "SELVATOR_DROP_CONNECTION_RSP";
				case SelvatorMsgType.SELVATOR_GET_CALL_DATA_RSP          : return "SELVATOR_GET_CALL_DATA_RSP";
				case SelvatorMsgType.SELVATOR_HOLD_CALL_RSP              : return "SELVATOR_HOLD_CALL_RSP";
				case SelvatorMsgType.SELVATOR_LOGIN_RSP                  : return "SELVATOR_LOGIN_RSP";
				case SelvatorMsgType.SELVATOR_MAKE_CALL_RSP              : return "SELVATOR_MAKE_CALL_RSP";
				case SelvatorMsgType.SELVATOR_MONITOR_START_SECURE_RSP   : return "SELVATOR_MONITOR_START_SECURE_RSP";
				case SelvatorMsgType.SELVATOR_MONITOR_START_RSP          : return "SELVATOR_MONITOR_START_RSP";
				case SelvatorMsgType.SELVATOR_MONITOR_STOP_RSP           : return "SELVATOR_MONITOR_STOP_RSP";
				case SelvatorMsgType.SELVATOR_SET_MESSAGE_WAITING_RSP    : return "SELVATOR_SET_MESSAGE_WAITING_RSP";
				case SelvatorMsgType.SELVATOR_QUERY_SECONDARY_PHONES_RSP : return "SELVATOR_QUERY_SECONDARY_PHONES_RSP";
				case SelvatorMsgType.SELVATOR_PARK_CALL_RSP              : return "SELVATOR_PARK_CALL_RSP";
				case SelvatorMsgType.SELVATOR_PICKUP_CALL_RSP            : return "SELVATOR_PICKUP_CALL_RSP";
				case SelvatorMsgType.SELVATOR_QUERY_AGENT_STATE_RSP      : return "SELVATOR_QUERY_AGENT_STATE_RSP";
				case SelvatorMsgType.SELVATOR_QUERY_PHONE_STATE_RSP      : return "SELVATOR_QUERY_PHONE_STATE_RSP";
				case SelvatorMsgType.SELVATOR_QUERY_QUEUE_STATS_RSP      : return "SELVATOR_QUERY_QUEUE_STATS_RSP";
				case SelvatorMsgType.SELVATOR_RECONNECT_CALL_RSP         : return "SELVATOR_RECONNECT_CALL_RSP";
				case SelvatorMsgType.SELVATOR_REDIRECT_CALL_RSP          : return "SELVATOR_REDIRECT_CALL_RSP";
				case SelvatorMsgType.SELVATOR_RETRIEVE_CALL_RSP          : return "SELVATOR_RETRIEVE_CALL_RSP";
				case SelvatorMsgType.SELVATOR_SET_AGENT_STATE_RSP        : return "SELVATOR_SET_AGENT_STATE_RSP";
				case SelvatorMsgType.SELVATOR_SET_CALL_DATA_RSP          : return "SELVATOR_SET_CALL_DATA_RSP";
				case SelvatorMsgType.SELVATOR_SET_CALL_FORWARDING_RSP    : return "SELVATOR_SET_CALL_FORWARDING_RSP";
				case SelvatorMsgType.SELVATOR_SET_DO_NOT_DISTURB_RSP     : return "SELVATOR_SET_DO_NOT_DISTURB_RSP";
				case SelvatorMsgType.SELVATOR_SETUP_TRANSFER_RSP         : return "SELVATOR_SETUP_TRANSFER_RSP";
				case SelvatorMsgType.SELVATOR_SETUP_CONFERENCE_RSP       : return "SELVATOR_SETUP_CONFERENCE_RSP";
				case SelvatorMsgType.SELVATOR_SINGLE_STEP_TRANSFER_RSP   : return "SELVATOR_SINGLE_STEP_TRANSFER_RSP";
				case SelvatorMsgType.SELVATOR_SINGLE_STEP_CONFERENCE_RSP : return "SELVATOR_SINGLE_STEP_CONFERENCE_RSP";
				case SelvatorMsgType.SELVATOR_SET_REMOTE_MODE_RSP        : return "SELVATOR_SET_REMOTE_MODE_RSP";
				case SelvatorMsgType.SELVATOR_GET_REMOTE_MODE_RSP        : return "SELVATOR_GET_REMOTE_MODE_RSP";
				case SelvatorMsgType.SELVATOR_GET_CALL_FORWARDING_RSP    : return "SELVATOR_GET_CALL_FORWARDING_RSP";
				case SelvatorMsgType.SELVATOR_SET_CALLER_NAME_RSP        : return "SELVATOR_SET_CALLER_NAME_RSP";
				case SelvatorMsgType.SELVATOR_CONFERENCE_CALL_RSP        : return "SELVATOR_CONFERENCE_CALL_RSP";
				case SelvatorMsgType.SELVATOR_DROP_CONFERENCE_CONNECTION_RSP : return "SELVATOR_DROP_CONFERENCE_CONNECTION_RSP";
				case SelvatorMsgType.SELVATOR_START_CALL_RECORDING_RSP       : return "SELVATOR_START_CALL_RECORDING_RSP";
				case SelvatorMsgType.SELVATOR_STOP_CALL_RECORDING_RSP        : return "SELVATOR_STOP_CALL_RECORDING_RSP";
				case SelvatorMsgType.SELVATOR_SET_RTP_STATISTICS_MODE_RSP    : return "SELVATOR_SET_RTP_STATISTICS_MODE_RSP";
				case SelvatorMsgType.SELVATOR_QUERY_RTP_STATISTICS_RSP       : return "SELVATOR_QUERY_RTP_STATISTICS_RSP";
				case SelvatorMsgType.SELVATOR_QUERY_PHONE_CONFIG_RSP         : return "SELVATOR_QUERY_PHONE_CONFIG_RSP";
				case SelvatorMsgType.SELVATOR_QUERY_QUEUE_CONFIG_RSP         : return "SELVATOR_QUERY_QUEUE_CONFIG_RSP";
				case SelvatorMsgType.SELVATOR_VOICE_MAIL_RSP                 : return "SELVATOR_VOICE_MAIL_RSP";
				case SelvatorMsgType.SELVATOR_SET_PASSWORD_RSP               : return "SELVATOR_SET_PASSWORD_RSP";
				case SelvatorMsgType.SELVATOR_MAKE_AUTODIAL_CALL_RSP         : return "SELVATOR_MAKE_AUTODIAL_CALL_RSP";
				case SelvatorMsgType.SELVATOR_PLAY_PROMPT_RSP                : return "SELVATOR_PLAY_PROMPT_RSP";
				case SelvatorMsgType.SELVATOR_COLLECT_DIGITS_RSP             : return "SELVATOR_COLLECT_DIGITS_RSP";
				case SelvatorMsgType.SELVATOR_ROUTE_CALL_RSP                 : return "SELVATOR_ROUTE_CALL_RSP";
				case SelvatorMsgType.SELVATOR_AGENT_LOGIN_RSP                : return "SELVATOR_AGENT_LOGIN_RSP";
				case SelvatorMsgType.SELVATOR_QUERY_AGENT_LIST_RSP           : return "SELVATOR_QUERY_AGENT_LIST_RSP";
				case SelvatorMsgType.SELVATOR_GET_EVENT_FILTER_RSP           : return "SELVATOR_GET_EVENT_FILTER_RSP";
				case SelvatorMsgType.SELVATOR_SET_EVENT_FILTER_RSP           : return "SELVATOR_SET_EVENT_FILTER_RSP";

				// Directory, Application Data and Data Interface Messages
				case SelvatorMsgType.SELVATOR_GET_PERSONAL_DIRECTORY_REQ     : return "SELVATOR_GET_PERSONAL_DIRECTORY_REQ";
				case SelvatorMsgType.SELVATOR_GET_PERSONAL_DIRECTORY_RSP     : return "SELVATOR_GET_PERSONAL_DIRECTORY_RSP";
				case SelvatorMsgType.SELVATOR_SET_PERSONAL_DIRECTORY_REQ     : return "SELVATOR_SET_PERSONAL_DIRECTORY_REQ";
				case SelvatorMsgType.SELVATOR_SET_PERSONAL_DIRECTORY_RSP     : return "SELVATOR_SET_PERSONAL_DIRECTORY_RSP";
				case SelvatorMsgType.SELVATOR_GET_GLOBAL_DIRECTORY_REQ       : return "SELVATOR_GET_GLOBAL_DIRECTORY_REQ";
				case SelvatorMsgType.SELVATOR_GET_GLOBAL_DIRECTORY_RSP       : return "SELVATOR_GET_GLOBAL_DIRECTORY_RSP";
				case SelvatorMsgType.SELVATOR_GET_APPLICATION_DATA_REQ       : return "SELVATOR_GET_APPLICATION_DATA_REQ";
				case SelvatorMsgType.SELVATOR_GET_APPLICATION_DATA_RSP       : return "SELVATOR_GET_APPLICATION_DATA_RSP";
				case SelvatorMsgType.SELVATOR_SET_APPLICATION_DATA_REQ       : return "SELVATOR_SET_APPLICATION_DATA_REQ";
				case SelvatorMsgType.SELVATOR_SET_APPLICATION_DATA_RSP       : return "SELVATOR_SET_APPLICATION_DATA_RSP";
				case SelvatorMsgType.SELVATOR_DATA_INTERFACE_REGISTER_REQ    : return "SELVATOR_DATA_INTERFACE_REGISTER_REQ";
				case SelvatorMsgType.SELVATOR_DATA_INTERFACE_REGISTER_RSP    : return "SELVATOR_DATA_INTERFACE_REGISTER_RSP";
				case SelvatorMsgType.SELVATOR_DATA_INTERFACE_UNREGISTER_REQ  : return "SELVATOR_DATA_INTERFACE_UNREGISTER_REQ";
				case SelvatorMsgType.SELVATOR_DATA_INTERFACE_UNREGISTER_RSP  : return "SELVATOR_DATA_INTERFACE_UNREGISTER_RSP";
				case SelvatorMsgType.SELVATOR_DATA_INTERFACE_QUERY_REQ       : return "SELVATOR_DATA_INTERFACE_QUERY_REQ";
				case SelvatorMsgType.SELVATOR_DATA_INTERFACE_QUERY_RSP       : return "SELVATOR_DATA_INTERFACE_QUERY_RSP";
				case SelvatorMsgType.SELVATOR_DATA_INTERFACE_SEND_REQ        : return "SELVATOR_DATA_INTERFACE_SEND_REQ";
				case SelvatorMsgType.SELVATOR_DATA_INTERFACE_SEND_RSP        : return "SELVATOR_DATA_INTERFACE_SEND_RSP";

				// MeetMe Messages
				case SelvatorMsgType.SELVATOR_MEETME_DROP_CALL_RSP                  : return "SELVATOR_MEETME_DROP_CALL_RSP";
				case SelvatorMsgType.SELVATOR_MEETME_LOCK_REQ                       : return "SELVATOR_MEETME_LOCK_REQ";
				case SelvatorMsgType.SELVATOR_MEETME_LOCK_RSP                       : return "SELVATOR_MEETME_LOCK_RSP";
				case SelvatorMsgType.SELVATOR_MEETME_MODIFY_REQ                     : return "SELVATOR_MEETME_MODIFY_REQ";
				case SelvatorMsgType.SELVATOR_MEETME_MODIFY_RSP                     : return "SELVATOR_MEETME_MODIFY_RSP";
				case SelvatorMsgType.SELVATOR_MEETME_MONITOR_START_REQ              : return "SELVATOR_MEETME_MONITOR_START_REQ";
				case SelvatorMsgType.SELVATOR_MEETME_MONITOR_START_RSP              : return "SELVATOR_MEETME_MONITOR_START_RSP";
				case SelvatorMsgType.SELVATOR_MEETME_MONITOR_STOP_REQ               : return "SELVATOR_MEETME_MONITOR_STOP_REQ";
				case SelvatorMsgType.SELVATOR_MEETME_MONITOR_STOP_RSP               : return "SELVATOR_MEETME_MONITOR_STOP_RSP";
				case SelvatorMsgType.SELVATOR_MEETME_DIALOUT_REQ                    : return "SELVATOR_MEETME_DIALOUT_REQ";
				case SelvatorMsgType.SELVATOR_MEETME_DIALOUT_RSP                    : return "SELVATOR_MEETME_DIALOUT_RSP";
				case SelvatorMsgType.SELVATOR_MEETME_ENABLE_JOIN_LEAVE_TONES_REQ    : return "SELVATOR_MEETME_ENABLE_JOIN_LEAVE_TONES_REQ";
				case SelvatorMsgType.SELVATOR_MEETME_ENABLE_JOIN_LEAVE_TONES_RSP    : return "SELVATOR_MEETME_ENABLE_JOIN_LEAVE_TONES_RSP";
				case SelvatorMsgType.SELVATOR_MEETME_MUTE_REQ                       : return "SELVATOR_MEETME_MUTE_REQ";
				case SelvatorMsgType.SELVATOR_MEETME_MUTE_RSP                       : return "SELVATOR_MEETME_MUTE_RSP";
				case SelvatorMsgType.SELVATOR_MEETME_OPERATOR_REQ                   : return "SELVATOR_MEETME_OPERATOR_REQ";
				case SelvatorMsgType.SELVATOR_MEETME_OPERATOR_RSP                   : return "SELVATOR_MEETME_OPERATOR_RSP";
				case SelvatorMsgType.SELVATOR_MEETME_QUERY_REQ                      : return "SELVATOR_MEETME_QUERY_REQ";
				case SelvatorMsgType.SELVATOR_MEETME_QUERY_RSP                      : return "SELVATOR_MEETME_QUERY_RSP";
				case SelvatorMsgType.SELVATOR_MEETME_ROLL_CALL_REQ                  : return "SELVATOR_MEETME_ROLL_CALL_REQ";
				case SelvatorMsgType.SELVATOR_MEETME_ROLL_CALL_RSP                  : return "SELVATOR_MEETME_ROLL_CALL_RSP";
				case SelvatorMsgType.SELVATOR_MEETME_SET_CALL_INFO_REQ              : return "SELVATOR_MEETME_SET_CALL_INFO_REQ";
				case SelvatorMsgType.SELVATOR_MEETME_SET_CALL_INFO_RSP              : return "SELVATOR_MEETME_SET_CALL_INFO_RSP";
				case SelvatorMsgType.SELVATOR_MEETME_HAND_RAISE_ACK_REQ             : return "SELVATOR_MEETME_HAND_RAISE_ACK_REQ";
				case SelvatorMsgType.SELVATOR_MEETME_HAND_RAISE_ACK_RSP             : return "SELVATOR_MEETME_HAND_RAISE_ACK_RSP";

				default:
					return "Unknown (" + dwType.ToString() + ") SELVATOR message";
			}
		}

		#region Properties
		/// <summary>
		/// The setter changes only the field. The type bytes already in the stream keep their old
		/// value, and nothing re-reads them into the field.
		/// </summary>
		public uint MsgType
		{
			get
			{
				return this.m_dwType;
			}
			set
			{
				this.m_dwType = value;
			}
		}

		/// <summary>
		/// As with MsgType, the setter does not touch the sequence bytes at the start of the
		/// stream.
		/// </summary>
		public uint MsgSeq
		{
			get
			{
				return this.m_dwSeq;
			}
			set
			{
				this.m_dwSeq = value;
			}
		}

		/// <summary>
		/// Holds 0 for parsed event-type messages, and 0xFFFFFFFF for built messages that wrote no
		/// invoke ID. The setter does not change the stream.
		/// </summary>
		public uint InvokeID
		{
			get
			{
				return this.m_dwInvokeID;
			}
			set
			{
				this.m_dwInvokeID = value;
			}
		}
		#endregion // Properties

		#region Member Variables
		/// <summary>
		/// Created by every constructor over this stream. AddDword writes through m_Writer and
		/// ReadDword reads through m_Reader.
		/// </summary>
		private BinaryReader m_Reader;
		private BinaryWriter m_Writer;
		/// <summary>
		/// The header values, copied from the constructor arguments or parsed from the first bytes.
		/// Only Clone and the property setters change them afterwards.
		/// </summary>
		private uint m_dwType;
		private uint m_dwSeq;
		private uint m_dwInvokeID;
		#endregion // Member Variables
	}
}
