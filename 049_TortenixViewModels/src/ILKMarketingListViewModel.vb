Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKMarketingListViewModel
	Inherits ILKBaseViewModel

	Property LKMarketingListModel As LKMarketingListModel
       ReadOnly Property MarketingListDsc As String
       ''' <summary>
       ''' Query is a plain String; this contract places no restriction on its content.
       ''' </summary>
       ReadOnly Property Query As String
   End Interface
