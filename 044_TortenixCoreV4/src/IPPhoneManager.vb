' Opens one SelvatorAPIClient session for the phone number in the shared connection settings. Its
' call-state notifications become a single CallEvent that reports this device's state beside the
' other party's. The constructor must succeed before anything else: it opens the client, registers
' the server, connects and logs in, and only then attaches the client event handlers. m_LoggedIn
' gates the call-control methods, which all act on the configured device and on a call id that
' CallEvent supplies.
Imports DorbeNor
Imports Tortenix.Connector

''' <summary>
''' Wraps one SelvatorAPIClient session. The constructor opens, registers the configured server,
''' connects and logs in, throwing on most failures.
''' </summary>
Public Class IPPhoneManager

#Region "Declare variables"
	Private m_vapi As New SelvatorAPIClient
	''' <summary>
	''' Set only by a successful login and cleared by Disconnect. Each call-control method throws
	''' while it is False.
	''' </summary>
	Private m_LoggedIn As Boolean = False
	Private m_Answered As Boolean = False
	Private m_CallStarted As Boolean = False
#End Region
#Region "Declare events"
	Public Event CallEvent(ByVal CallEventType As CallEventTypeEnum, ByVal RemoteCallEventType As CallEventTypeEnum, ByVal CallName As String, ByVal RemoteCallName As String, ByVal OIDCall As String)
#End Region

	Public Enum CallEventTypeEnum As Long
		''' <summary>
		''' Unknown equals UInteger.MaxValue, the default state OnCallConnectionEvent reports when
		''' no connection matches a side.
		''' </summary>
		Unknown = &HFFFFFFFFUI
		Dialing = 1UI
		Ringing = 3UI
		' This phone's own device rings: an incoming call.
		ReceivingCall = Ringing
		Connected = 4UI
		RemoteIdle = 9UI
		Holding = 5UI
		Idle = 0UI
		Alerting = 2UI
		' The names the call window reads: the far end rings, the call is answered, the far end
		' hangs up.
		Initiated = Alerting
		Established = Connected
		RemoteHungUp = RemoteIdle
	End Enum

	Public Sub New()
		m_vapi.Port = 7001
		If m_VAPI.Open() Then
			' The list is cleared first so that the configured server is the only one registered.
			m_vapi.ClearServerList()
			m_vapi.RegisterServer(Connector.ConnectorSharedData.curConnectionSettings.IPPhoneServer)

			m_vapi.ClientName = "Tortenix"
			m_vapi.ClientVersion = "5.0"

			If m_vapi.Connect Then
				If m_vapi.Login(ConnectorSharedData.curConnectionSettings.IPPhoneNo, ConnectorSharedData.curConnectionSettings.IPPhonePwd, "", 5000) Then
					m_LoggedIn = True
				Else
					' The listed LastError codes close the client and throw. Codes 10, 12, 15 and
					' any unlisted code fall through with no exception, leaving m_LoggedIn False,
					' so the object is built but its call-control methods throw.
					Select Case m_vapi.LastError
						Case 1
							m_vapi.Close()
							m_vapi = Nothing
							Throw New Exception("Error: Invalid password")

						Case 2
							m_vapi.Close()
							m_vapi = Nothing
							Throw New Exception("Error: Invalid device")

						Case 9
							m_vapi.Close()
							m_vapi = Nothing
							Throw New Exception("Error: Invalid monitor ID")

						Case 11
							m_vapi.Close()
							m_vapi = Nothing
							Throw New Exception("Error: Duplicate monitor ID")

						Case 13
							m_vapi.Close()
							m_vapi = Nothing
							Throw New Exception("Error: Login denied")

						Case 14
							m_vapi.Close()
							m_vapi = Nothing
							Throw New Exception("Error: Password expired")

						Case 16
							m_vapi.Close()
							m_vapi = Nothing
							Throw New Exception("Error: Permission denied")

						Case 10

						Case 12

						Case 15

					End Select
				End If
			Else
				m_vapi.Close()
				m_vapi = Nothing
				Throw New Exception("Error trying to connect to the IPPhone Server - Check that the IPPhone connection details are valid")
			End If
		Else
			m_vapi = Nothing
			Throw New Exception("Unable to initialize SelvatorAPIClient component")
		End If
		' Reached only when no exception was thrown, so a failed constructor attaches no handlers.
		AddHandler m_vapi.OnCallConnectionEvent, AddressOf OnCallConnectionEvent
		AddHandler m_vapi.OnAnswerCall, AddressOf OnAnswerCall
	End Sub

	Private Sub OnAnswerCall(ByVal source As Object, ByVal e As SelvatorEvent)
		' Set whether or not the answer succeeded. The outcome is only written to the console.
		m_Answered = True
		If e.Error <> 0 Then
			Console.WriteLine(Chr(10) & "Unable to answer the call. Error: " & e.Error.ToString)
		Else
			Console.WriteLine(Chr(10) & "Call answered")
		End If
	End Sub

	Private Sub OnCallConnectionEvent(ByVal sender As Object, ByVal e As SelvatorCallConnectionEvent)
		Dim ConnectionArr() As SelvatorCallConnection = e.Connections

		Dim StateThisUserUint As UInt32 = UInteger.MaxValue
		Dim CallerNameThisUser As String = ""
		Dim i As Integer
		' Takes the first connection on this phone's own device. If none matches, the state stays
		' at Unknown and the name stays empty.
		For i = 0 To ConnectionArr.Length - 1
			If ConnectorSharedData.curConnectionSettings.IPPhoneNo = ConnectionArr(i).strDevice Then
				StateThisUserUint = ConnectionArr(i).dwState
				CallerNameThisUser = ConnectionArr(i).strCallerName
				Exit For
			End If
		Next

		Dim StateOtherUserUint As UInt32 = UInteger.MaxValue
		Dim CallerNameOtherUser As String = ""
		Dim j As Integer
		' Takes the first connection on any other device. For example, with IPPhoneNo "201" and
		' connections 201 in state 4 and 305 in state 2, CallEvent gets Connected (Established)
		' for this phone and Alerting (Initiated) for the remote side.
		For j = 0 To ConnectionArr.Length - 1
			If ConnectorSharedData.curConnectionSettings.IPPhoneNo <> ConnectionArr(j).strDevice Then
				StateOtherUserUint = ConnectionArr(j).dwState
				CallerNameOtherUser = ConnectionArr(j).strCallerName
				Exit For
			End If
		Next

		' OidCall is passed out so that listeners can hand it back to Hangup, HoldCall,
		' RetrieveCall or AnswerCall.
		RaiseEvent CallEvent(StateThisUserUint, StateOtherUserUint, CallerNameThisUser, CallerNameOtherUser, e.OidCall)
	End Sub

	Public Sub Disconnect()
		' Both branches clear m_LoggedIn, close the client and set it to Nothing. Only the
		' not-connected branch also throws.
		If m_vapi.IsConnected Then
			m_LoggedIn = False
			m_vapi.Disconnect(False)
			m_vapi.Close()
			m_vapi = Nothing
		Else
			m_LoggedIn = False
			m_vapi.Close()
			m_vapi = Nothing
			Throw New Exception("IPPhoneManager Not Connected")
		End If
	End Sub

	Public Sub Hangup(ByVal oidCall As String)
		If m_LoggedIn Then
			' The configured phone number is used as the device, and oidCall names the call that
			' CallEvent reported.
			m_vapi.DropCall(0, ConnectorSharedData.curConnectionSettings.IPPhoneNo, oidCall)
		Else
			Throw New Exception("IPPhoneManager Not Connected")
		End If
	End Sub

	Public Sub MakeCall(ByVal NumberToDial As String)
		If m_LoggedIn Then
			' Unlike the other call-control methods, this one takes a number to dial, because no
			' call id exists until CallEvent reports the new call.
			m_vapi.MakeCall(0, ConnectorSharedData.curConnectionSettings.IPPhoneNo, NumberToDial)
		Else
			Throw New Exception("IPPhoneManager Not Connected")
		End If
	End Sub

	Public Sub HoldCall(ByVal oidCall As String)
		If m_LoggedIn Then
			m_vapi.HoldCall(0, ConnectorSharedData.curConnectionSettings.IPPhoneNo, oidCall)
		Else
			Throw New Exception("IPPhoneManager Not Connected")
		End If
	End Sub

	Public Sub RetrieveCall(ByVal oidCall As String)
		If m_LoggedIn Then
			m_vapi.RetrieveCall(0, ConnectorSharedData.curConnectionSettings.IPPhoneNo, oidCall)
		Else
			Throw New Exception("IPPhoneManager Not Connected")
		End If
	End Sub

	Public Sub AnswerCall(ByVal oidCall As String)
		If m_LoggedIn Then
			m_vapi.AnswerCall(0, ConnectorSharedData.curConnectionSettings.IPPhoneNo, oidCall)
		Else
			Throw New Exception("IPPhoneManager Not Connected")
		End If
	End Sub

End Class
