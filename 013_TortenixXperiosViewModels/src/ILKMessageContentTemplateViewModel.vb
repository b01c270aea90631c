' Exposes a message content template over a settable LKMessageContentTemplateModel. Its category,
' type and override values are Integer codes, and ServiceType is optional.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the MessageContentTemplate View Model
''' </summary>
Public Interface ILKMessageContentTemplateViewModel
    Inherits ILKBaseViewModel

    Property LKMessageContentTemplateModel As LKMessageContentTemplateModel

    ReadOnly Property MessageContentTemplateDsc As String

    ReadOnly Property MessageContentTemplateFullDsc As String

    ReadOnly Property Share As Boolean

    ReadOnly Property OverrideType As Integer

    ReadOnly Property MessageContentCategory As Integer

    ReadOnly Property MessageContentType As Integer

    ReadOnly Property ServiceType As Guid?

    ReadOnly Property MessageContentTemplate As String

    ''' <summary>
    ''' SubstitutionTags and SubstitutionValues are each one string, so any pairing between them is
    ''' left to the code that reads them.
    ''' </summary>
    ReadOnly Property SubstitutionTags As String

    ReadOnly Property SubstitutionValues As String

End Interface
