' Carries one contact activity record as a flat set of properties, each marked DataMember so a
' data-contract serializer can write and read it. Besides its link keys it holds message
' addressing, subject, HTML and plain bodies, substitution tag and value strings, delivery-failure
' fields and event status. The class adds no methods to ListBaseModel; its only logic is in the
' property initializers, which set what a newly constructed instance reports before a caller fills
' it in.
Imports Tortenix.Xperios.Core

Public Class Contact_ActivityJournalModel
    Inherits ListBaseModel

    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactActivityItem As System.Guid = System.Guid.NewGuid()

    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactActivity As System.Guid = System.Guid.Empty

    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactID As System.Guid = System.Guid.Empty

    <System.Runtime.Serialization.DataMember()> _
    Public Property Recipient As System.Guid? = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property LinkType As Int32 = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property LinkID As System.Guid? = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property ViewedDate As System.DateTime? = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property ToAddress As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property Subject As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property UserID As System.Guid = Guid.Empty

    <System.Runtime.Serialization.DataMember()> _
    Public Property FromUserName As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property PrimaryContactName As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property RecpiantName As String = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property DateStamp As DateTime = DateTime.Now

    <System.Runtime.Serialization.DataMember()> _
    Public Property Completed As DateTime? = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactActivityType As Int32 = 0

    <System.Runtime.Serialization.DataMember()> _
    Public Property FromAddress As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property HTMLContent As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property PlainContent As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property CCMail As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property BCCMail As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property SubstitutionTags As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property SubstitutionValues As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property Annotation As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property ProviderMessageID As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property NoOfMessageCredits As Int32 = 0

    <System.Runtime.Serialization.DataMember()> _
    Public Property EmailTemplateType As Int32 = 0

    <System.Runtime.Serialization.DataMember()> _
    Public Property EmailTemplate As System.Guid? = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property NonDelivery As Boolean = False

    <System.Runtime.Serialization.DataMember()> _
    Public Property NonDeliveryAcknowledged As System.DateTime? = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property NonDeliveryNotes As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property EventDateTime As System.DateTime = System.DateTime.Now

    <System.Runtime.Serialization.DataMember()> _
    Public Property EventType As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property Status As String = ""

End Class
