Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKQueryViewModel
    Inherits ILKBaseViewModel
    Property LKQueryModel As LKQueryModel
    ReadOnly Property QueryDsc As String
    ReadOnly Property QueryFullDsc As String
    ReadOnly Property Locked As Boolean
    ''' <summary>
    ''' QuerySQL is exposed only as text; this contract has no member that runs it.
    ''' </summary>
    ReadOnly Property QuerySQL As String
End Interface
