Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the Issue Classification View Model
''' </summary>
Public Interface ILKIssueClassificationViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' A lookup with one read-only description; the model property alone is settable.
    ''' </summary>
    Property LKIssueClassificationModel As LKIssueClassificationModel

    ReadOnly Property IssueClassificationDsc As String

End Interface
