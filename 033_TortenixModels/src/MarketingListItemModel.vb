' Links one contact to one marketing list by Guid, and each item gets its own fresh key.
Imports System.Runtime.Serialization

Public Class MarketingListItemModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember()> _
    Public Property MarketingListItem As System.Guid
    <DataMember()> _
    Public Property MarketingList As System.Guid
    <DataMember()> _
    Public Property ContactID As System.Guid

    ''' <summary>
    ''' Both links start as Guid.Empty until a caller sets them. AddMarketingListItem fills in the
    ''' list link.
    ''' </summary>
    Public Sub New()
        MarketingListItem = System.Guid.NewGuid()
        MarketingList = Guid.Empty
        ContactID = Guid.Empty
    End Sub

End Class
