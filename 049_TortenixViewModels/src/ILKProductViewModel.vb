Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKProductViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' Only the model is settable; the name is exposed read-only.
    ''' </summary>
    Property LKProductModel As LKProductModel
    ReadOnly Property ProductName As String
End Interface
