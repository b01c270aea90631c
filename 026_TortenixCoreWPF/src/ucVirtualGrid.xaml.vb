Imports Infragistics.Windows.DataPresenter

Public Class ucVirtualGrid
End Class
