Imports System.Windows.Controls
Imports Tortenix.ViewModels
''' <summary>
''' Band control whose markup holds txtBandName. It has no code beyond InitializeComponent.
''' </summary>
Public Class DesignUIMapBand
    Inherits UserControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
