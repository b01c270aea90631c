Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKSMSPriceViewModel
	Inherits ILKBaseViewModel

	Property LKSMSPriceModel As LKSMSPriceModel
       ReadOnly Property SMSPriceDsc As String
       ReadOnly Property NoOfTexts As Integer
       ''' <summary>
       ''' Price is a Decimal, held exactly; NoOfTexts is a separate Integer.
       ''' </summary>
       ReadOnly Property Price As Decimal
End Interface
