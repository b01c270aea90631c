Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKRemissionViewModel
	Inherits ILKBaseViewModel

	Property LKRemissionModel As LKRemissionModel
       ReadOnly Property RemissionDsc As String
       ReadOnly Property RemissionType As String
       ''' <summary>
       ''' RemissionValue is a Decimal, held exactly; RemissionType is a free String here.
       ''' </summary>
       ReadOnly Property RemissionValue As Decimal
   End Interface
