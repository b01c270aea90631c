Imports Tortenix.Xperios.Core

''' <summary>
''' One chart series: its type, the source collection, and the X and Y paths read from each item.
''' </summary>
Partial Public Class SeriesViewModel
    Inherits BaseViewModel

End Class
