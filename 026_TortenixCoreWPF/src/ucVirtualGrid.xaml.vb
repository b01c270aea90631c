Imports Infragistics.Windows.DataPresenter

''' <summary>
''' Its grid sets its own QuoteToOrderViewModel DataContext in XAML.
''' </summary>
Public Class ucVirtualGrid
End Class
