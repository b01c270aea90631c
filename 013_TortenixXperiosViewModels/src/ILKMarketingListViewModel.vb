Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the MarketingList View Model
''' </summary>
Public Interface ILKMarketingListViewModel
    Inherits ILKBaseViewModel

    Property LKMarketingListModel As LKMarketingListModel

    ReadOnly Property MarketingListDsc As String

    ''' <summary>
    ''' Nullable, so a list may have no query while still naming a contact ID column.
    ''' </summary>
    ReadOnly Property QueryID As Guid?

    ReadOnly Property ContactIDColumn As String

End Interface
