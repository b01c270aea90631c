' Exposes a note-of-interest area over a settable LKNoteOfInterestAreaModel. Each area needs a
' TortenixForm Guid, and three Boolean flags sit beside its short text, full text and progress
' text.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the NoteOfInterestArea View Model
''' </summary>
Public Interface ILKNoteOfInterestAreaViewModel
    Inherits ILKBaseViewModel

    Property LKNoteOfInterestAreaModel As LKNoteOfInterestAreaModel

    ReadOnly Property NoteOfInterestDsc As String

    ReadOnly Property NoteOfInterestFullDsc As String

    ReadOnly Property TortenixForm As Guid

    ReadOnly Property NoteOfInterestProgressInfo As String

    ReadOnly Property ServiceTypeNoteOfInterest As Boolean

    ReadOnly Property ShowInCatalog As Boolean

    ReadOnly Property AllowOrganisation As Boolean

End Interface
