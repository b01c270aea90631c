Imports Tortenix.Xperios.Core

Public Class Contact_ProcessNewPartnerModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Nullable IDs that remain Nothing until assigned, so check HasValue before using them.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property PartnerID As System.Guid? = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property BookerID As System.Guid? = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactAssociation As System.Guid? = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property PartnerName As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property ErrorNumber As Int32 = 0

    ''' <summary>
    ''' Unlike PartnerName, which starts as an empty string, this starts as Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ErrorMessage As String = Nothing

End Class
