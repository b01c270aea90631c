' Holds a marketing list record, its saved query text with three status flags, and the item models
' that belong to it. The overrides report the list's table, its Guid key and its description.
' Items made through AddMarketingListItem get this list's key before they are added, so each item
' points back to its parent.
Imports System.Runtime.Serialization

Public Class MarketingListModel
    Inherits Tortenix.Xperios.Core.RecordCardBaseModel

    <DataMember()> _
    Public Property MarketingList As System.Guid
    <DataMember()> _
    Public Property MarketingListDsc As String

    <DataMember()> _
    Public Property Query As String
    <DataMember()> _
    Public Property Query_Modified As Boolean
    <DataMember()> _
    Public Property Query_Read As Boolean
    <DataMember()> _
    Public Property Query_Reading As Boolean

    <DataMember()> _
    Public Property MarketingListItemModels As System.Collections.Generic.List(Of MarketingListItemModel)

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblMarketingList"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As System.Guid
        Get
            Return MarketingList
        End Get
    End Property

    Public Sub New()
        MarketingList = System.Guid.NewGuid()
        MarketingListDsc = ""
        Query = ""
        Query_Modified = False
        Query_Read = False
        Query_Reading = False
        Archive = False
        ' The item list starts empty rather than Nothing, so AddMarketingListItem can add to it at
        ' once.
        MarketingListItemModels = New System.Collections.Generic.List(Of MarketingListItemModel)
    End Sub

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return MarketingListDsc
        End Get
    End Property

    Public Function AddMarketingListItem() As MarketingListItemModel
        Dim MarketingListItemModel As New MarketingListItemModel
        ' The item copies the current key. If MarketingList is changed later, items added earlier
        ' keep the old value.
        MarketingListItemModel.MarketingList = Me.MarketingList
        MarketingListItemModels.Add(MarketingListItemModel)
        AddMarketingListItem = MarketingListItemModel
    End Function

End Class
