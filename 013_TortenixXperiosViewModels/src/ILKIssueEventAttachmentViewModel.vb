Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the IssueEvent Attachment View Model
''' </summary>
Public Interface ILKIssueEventAttachmentViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' The model is the only writable member; the attachment columns below have no setter in
    ''' this contract.
    ''' </summary>
    Property LKIssueEventAttachmentModel As LKIssueEventAttachmentModel

    ReadOnly Property IssueEventID As Guid

    ReadOnly Property AttachmentName As String

    ReadOnly Property MediaType As String


End Interface
