''' <summary>
''' Holds one row of a business-intelligence result describing a single scheduled payment: its
''' dates, amount, status, attempt count and stored card details. Each property is a serialized data
''' member, and the row carries the same EventDelegate and PaymentSchedule key names as the summary
''' row.
''' </summary>
Public Class BIQuery_EventPupilListFinance_PaymentScheduleLineModel
    Inherits Tortenix.Xperios.Core.BIQueryBaseModel
    <System.Runtime.Serialization.DataMember()> _
    Public Property EventDelegate As System.Guid = System.Guid.NewGuid()
    <System.Runtime.Serialization.DataMember()> _
    Public Property PaymentSchedule As System.Guid = Guid.Empty
    ''' <summary>
    ''' Both dates default to the construction time, so an unset date cannot be told apart from a
    ''' real one.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property DueDate As DateTime = DateTime.Now
    <System.Runtime.Serialization.DataMember()> _
    Public Property ScheduleDate As DateTime = DateTime.Now
    ''' <summary>
    ''' Nothing means the payment has no process date, as opposed to the always-present due and
    ''' schedule dates.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ProcessDate As Nullable(Of DateTime) = Nothing
    <System.Runtime.Serialization.DataMember()> _
    Public Property Amount As Decimal = 0D
    <System.Runtime.Serialization.DataMember()> _
    Public Property Status As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property Description As String = Nothing
    <System.Runtime.Serialization.DataMember()> _
    Public Property Notes As String = ""
    ''' <summary>
    ''' Stored as a Byte, so the count is limited to 0 through 255.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property Attempts As Byte = 0
    <System.Runtime.Serialization.DataMember()> _
    Public Property Last4Digits As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property CardType As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property Expires As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property PaymentScheduleStatusDescription As String = ""

End Class
