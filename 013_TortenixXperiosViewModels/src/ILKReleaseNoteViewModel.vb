' Declares a read-only view of a release note over an LKReleaseNoteModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKReleaseNoteViewModel
    Inherits ILKBaseViewModel

    Property LKReleaseNoteModel As LKReleaseNoteModel

    ReadOnly Property ReleaseNoteDsc As String
    ''' <summary>
    ''' Non-nullable, so every note exposes a date.
    ''' </summary>
    ReadOnly Property ReleaseNoteDate As DateTime

End Interface
