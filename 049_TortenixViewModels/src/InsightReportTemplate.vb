''' <summary>
''' Adds no members; it is InsightReportShared under its own type.
''' </summary>
Public Class InsightReportTemplate
    Inherits InsightReportShared

End Class
