''' <summary>
''' Interaction logic for InsightReportView.xaml
''' </summary>
Public Class InsightReportView
End Class
