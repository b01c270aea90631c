' Holds one progress entry for a database update: its kind, its text and the local time it was
' created, which ToString prints as "time - text".
Imports System.Runtime.Serialization

<DataContract()>
Public Class DatabaseUpdateMessage

    Public Enum MessageTypeEnum
        <EnumMember()>
        StageChange = 1
        <EnumMember()>
        ProgressMessage = 2
        <EnumMember()>
        DetailMessage = 3
        ' The names the V4 dashboard's database update form uses, as aliases.
        Stage = StageChange
        ''' <summary>
        ''' Each alias shares the value of its original, so ProcessMessage and ProgressMessage are
        ''' both 2 and compare equal.
        ''' </summary>
        ProcessMessage = ProgressMessage
        Detail = DetailMessage
    End Enum

    <DataMember()>
    Public MessageType As MessageTypeEnum

    <DataMember()>
    Public Message As String

    <DataMember()>
    Public LogDate As DateTime

    Public Sub New(MessageType As MessageTypeEnum, Message As String)
        Me.MessageType = MessageType
        Me.Message = Message
        LogDate = Now
    End Sub

    ''' <summary>
    ''' Leaves LogDate at DateTime.MinValue and the other two fields at their defaults until they
    ''' are set.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Overrides Function ToString() As String
        Return String.Format("{0} - {1}", LogDate, Message)
    End Function

End Class
