Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Shapes

Namespace Controls

    ''' <summary>
    ''' A small toolbar button that runs its Command with its CommandParameter (the button is
    ''' enabled while the command can execute). Without content of its own it shows a page outline
    ''' as its icon; the icon art is not in the tree.
    ''' </summary>
    Public Class RelayCommandSvgButtonControl
        Inherits Button

        Public Sub New()
            Content = New Path With {
                .Data = Geometry.Parse("M0,0 L7,0 L10,3 L10,12 L0,12 Z M7,0 L7,3 L10,3"),
                .Stroke = Brushes.DimGray,
                .StrokeThickness = 1,
                .Stretch = Stretch.None
            }
            Padding = New Thickness(2)
        End Sub

    End Class

End Namespace
