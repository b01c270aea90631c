' Marketing list membership data of three Guids, each marked DataMember; it carries no Archive
' flag.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncMarketingListItemModel
    Inherits BaseModel

#Region "Properties"
    <DataMember>
    Public Property MarketingListItem As Guid
    <DataMember>
    Public Property MarketingList As Guid
    <DataMember>
    Public Property ContactID As Guid
#End Region

End Class
