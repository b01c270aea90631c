Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKRelationshipTypeViewModel
	Inherits ILKBaseViewModel

	Property LKRelationshipTypeModel As LKRelationshipTypeModel
       ReadOnly Property RelationshipTypeDsc As String
       ReadOnly Property Position As Integer
       ''' <summary>
       ''' Two independent Booleans, so a type can be both, either or neither.
       ''' </summary>
       ReadOnly Property ParentGuardianCarer As Boolean
       ReadOnly Property IncludeInCorrespondence As Boolean
   End Interface
