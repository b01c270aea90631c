' Declares a prospectus item view-model: a settable LKProspectusItemModel, the Prospectus Guid and
' read-only options, where the two form references and TeacherID are Guid? and may be Nothing.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "one-to-many" LK model.
''' </summary>
Public Interface ILKProspectusItemViewModel
    Inherits ILKBaseViewModel

    Property LKProspectusItemModel As LKProspectusItemModel
    ReadOnly Property Prospectus As Guid
    ReadOnly Property StartDateOption As Byte
    ReadOnly Property HireAvailable As Boolean
    ReadOnly Property AdditionalInformationForm As Guid?
    ReadOnly Property InstrumentInformationForm As Guid?
    ReadOnly Property RequestCurrentLevel As Boolean
    ReadOnly Property TeacherID As Guid?
End Interface
