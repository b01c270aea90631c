Imports System.Windows.Controls
Partial Public Class InsightDocumentReportView : Inherits System.Windows.Controls.UserControl


End Class
