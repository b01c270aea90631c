' Exposes one note of interest over a settable LKNoteOfInterestModel, linking a required ContactID
' to a required NoteOfInterestArea and holding TortenixFormXML as a string.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the NoteOfInterest View Model
''' </summary>
Public Interface ILKNoteOfInterestViewModel
    Inherits ILKBaseViewModel

    Property LKNoteOfInterestModel As LKNoteOfInterestModel

    ReadOnly Property NoteOfInterestArea As Guid

    ReadOnly Property DateOfInterest As Date

    ReadOnly Property ContactID As Guid

    ReadOnly Property TortenixFormXML As String
    ''' <summary>
    ''' The acknowledgement and closing times are nullable DateTime values, so Nothing means no time
    ''' is set.
    ''' </summary>
    ReadOnly Property LastAcknowledged As DateTime?
    ReadOnly Property NextAcknowledgmentDue As DateTime?
    ReadOnly Property Closed As DateTime?

End Interface
