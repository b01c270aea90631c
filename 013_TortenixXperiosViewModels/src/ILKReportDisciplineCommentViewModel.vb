' Declares a read-only view linking a report discipline to a comment, backed by an
' LKReportDisciplineCommentModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKReportDisciplineCommentViewModel
    Inherits ILKBaseViewModel

    Property LKReportDisciplineCommentModel As LKReportDisciplineCommentModel

    ReadOnly Property ReportDiscipline As Guid
    ''' <summary>
    ''' Nullable while ReportDiscipline is required, so a row may have no comment.
    ''' </summary>
    ReadOnly Property ReportComment As Guid?

End Interface
