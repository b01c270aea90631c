Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKLearningDurationViewModel
	Inherits ILKBaseViewModel

	Property LKLearningDurationModel As LKLearningDurationModel
       ReadOnly Property LearningDurationDsc As String
       ''' <summary>
       ''' Position is an Integer, and this contract puts no range on it, so zero or negative
       ''' values are not excluded.
       ''' </summary>
       ReadOnly Property Position As Integer
End Interface
