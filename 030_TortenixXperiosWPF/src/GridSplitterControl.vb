Imports System.Windows
Imports System.Windows.Controls

Namespace Controls

    ''' <summary>
    ''' The splitter between a view's list column and its record column: it fills the narrow column
    ''' it stands in and resizes the columns on either side.
    ''' </summary>
    Public Class GridSplitterControl
        Inherits GridSplitter

        Public Sub New()
            HorizontalAlignment = HorizontalAlignment.Stretch
            VerticalAlignment = VerticalAlignment.Stretch
            ResizeDirection = GridResizeDirection.Columns
            ResizeBehavior = GridResizeBehavior.PreviousAndNext
            ShowsPreview = False
            Background = Brushes.Transparent
        End Sub

    End Class

End Namespace
