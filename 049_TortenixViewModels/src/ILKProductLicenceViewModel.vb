Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "one-to-many" LK model.
''' </summary>
Public Interface ILKProductLicenceViewModel
	Inherits ILKBaseViewModel

	Property LKProductLicenceModel As LKProductLicenceModel
       ReadOnly Property CustomerID As Guid
       ReadOnly Property ProductID As Guid
       ''' <summary>
       ''' NoOfLicences is an Integer; this contract does not exclude zero or negative counts.
       ''' </summary>
       ReadOnly Property NoOfLicences As Integer
End Interface
