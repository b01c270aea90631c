' Links one contact to one marketing list by Guid, with the row's own Guid key and an archive flag
' exposed through ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKMarketingListItemModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Properties"
    Public Property MarketingListItem As Guid
    Public Property MarketingList As Guid
    Public Property ContactID As Guid
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
#End Region

#Region "ByPass Properties"
    ''' <summary>
    ''' ID is the item's own key, not MarketingList or ContactID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return MarketingListItem
        End Get
    End Property
#End Region

End Class
