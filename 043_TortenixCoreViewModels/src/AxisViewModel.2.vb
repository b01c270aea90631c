''' <summary>
''' Axis model with the same Source, XPath and YPath shape as SeriesViewModel, but without a type or
''' title.
''' </summary>
Partial Public Class AxisViewModel
    Inherits BaseViewModel

End Class
