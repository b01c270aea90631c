Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "one-to-many" LK model.
''' </summary>
Public Interface ILKMarketingListItemViewModel
    Inherits ILKBaseViewModel

    Property LKMarketingListItemModel As LKMarketingListItemModel
    ''' <summary>
    ''' Both Guids are non-nullable, so an item always carries a list value and a contact value.
    ''' </summary>
    ReadOnly Property MarketingList As Guid
    ReadOnly Property ContactID As Guid
End Interface
