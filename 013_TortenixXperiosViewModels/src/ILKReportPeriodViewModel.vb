' Declares a read-only view of a report period over an LKReportPeriodModel, with a reporting date
' range, an attendance date range and two open flags.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKReportPeriodViewModel
    Inherits ILKBaseViewModel

    Property LKReportPeriodModel As LKReportPeriodModel

    ReadOnly Property ReportPeriodDsc As String
    ReadOnly Property ServiceType As Guid
    ''' <summary>
    ''' None of the four dates is nullable. The interface sets no order within the reporting range
    ''' or within the attendance range.
    ''' </summary>
    ReadOnly Property FromDate As DateTime
    ReadOnly Property ToDate As DateTime
    ReadOnly Property OpenReporting As Boolean
    ReadOnly Property OpenPublish As Boolean
    ReadOnly Property AttendanceFromDate As DateTime
    ReadOnly Property AttendanceToDate As DateTime

End Interface
