' Marketing list data with key, description, Query text and archive flag, each marked DataMember
' for data contract serialization.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncMarketingListModel
    Inherits BaseModel

#Region "Properties"
    <DataMember>
    Public Property MarketingList As Guid
    <DataMember>
    Public Property MarketingListDsc As String
    <DataMember>
    Public Property Query As String
    <DataMember>
    Public Property Archive As Boolean
#End Region

End Class
