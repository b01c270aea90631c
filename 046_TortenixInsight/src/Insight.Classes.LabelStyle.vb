''' <summary>
''' Holds one named label layout style: a page size key, page margins, horizontal and vertical
''' pitch, and label margins, with every number defaulting to zero.
''' </summary>
Public Class LabelStyle
    Public Property StyleName As String = ""
    Public Property PageSize As String = "PageSize_A4"

    Public Property PageLeftMargin As Double = 0
    Public Property PageTopMargin As Double = 0

    Public Property HorizontalPitch As Double = 0
    Public Property VirticalPitch As Double = 0

    Public Property LeftMargin As Double = 0
    Public Property TopMargin As Double = 0
End Class
