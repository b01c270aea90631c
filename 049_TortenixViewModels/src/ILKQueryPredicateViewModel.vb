Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKQueryPredicateViewModel
    Inherits ILKBaseViewModel
    Property LKQueryPredicateModel As LKQueryPredicateModel
    ReadOnly Property QueryPredicateDsc As String
    ReadOnly Property QueryPredicate As String
    ''' <summary>
    ''' QueryID is a plain Guid, so every predicate carries a query value.
    ''' </summary>
    ReadOnly Property QueryID As Guid
End Interface
