' Reports the outcome of sending one SMS; only the DataMember properties are serialized.
Imports System.Runtime.Serialization
<DataContract>
Public Class dtoSMSResult

	<DataMember()>
	Public Property ServerMessageID As Long
	<DataMember()>
	Public Property LocalMessageID As Guid
	<DataMember()>
	Public Property Success As Boolean
	<DataMember()>
	Public Property ErrorMessage As String
	<DataMember()>
	Public Property TelNo As String
	''' <summary>
	''' These two public fields lack DataMember, so DataContractSerializer leaves them out of the
	''' serialized data.
	''' </summary>
	Public OriginatingContactID As Guid?
	Public RecipientID As Guid

End Class
