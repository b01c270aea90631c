''' <summary>
''' Lookup row for an event cancellation reason, with a display label and an archive flag.
''' </summary>
<Serializable()>
<Runtime.Serialization.DataContract()> _
Public Class dtoEventCancelReasonLookup
    Inherits Manager.DataObject.DataObjectLookupRowBase

    ''' <summary>
    ''' Overrides the base ID so that it becomes a data-contract member.
    ''' </summary>
    <Runtime.Serialization.DataMember()> _
    Public Overrides Property ID As Guid?

    <Runtime.Serialization.DataMember()> _
    <System.ComponentModel.DisplayName("Event Cancel Reason")>
    Public Property EventCancelReason As String

    <Runtime.Serialization.DataMember()> _
    Public Property Archive As Boolean

End Class
