' Declares a read-only view of a report comment over an LKReportCommentModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKReportCommentViewModel
    Inherits ILKBaseViewModel

    Property LKReportCommentModel As LKReportCommentModel

    ReadOnly Property ReportCommentCategory As Guid
    ReadOnly Property CommentText As String
    ReadOnly Property Position As Integer
    ''' <summary>
    ''' A description carried beside the required ReportCommentCategory identifier.
    ''' </summary>
    ReadOnly Property CategoryDsc As String

End Interface
