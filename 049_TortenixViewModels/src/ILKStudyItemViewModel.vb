Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "one-to-many" LK model.
''' </summary>
Public Interface ILKStudyItemViewModel
    Inherits ILKBaseViewModel

    Property LKStudyItemModel As LKStudyItemModel
    ReadOnly Property StudyItemDsc As String
    ReadOnly Property Study As Guid
    ''' <summary>
    ''' Cost is a Decimal, held exactly; LedgerCode is a plain Guid and never Nothing.
    ''' </summary>
    ReadOnly Property Cost As Decimal
    ReadOnly Property StudyItemType As String
    ReadOnly Property LedgerCode As Guid
End Interface
