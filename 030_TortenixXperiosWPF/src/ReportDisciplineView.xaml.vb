''' <summary>
''' Declares the report discipline view class, which adds no members or logic.
''' </summary>
Public Class ReportDisciplineView

End Class
