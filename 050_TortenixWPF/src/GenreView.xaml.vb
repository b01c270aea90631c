' Code-behind for a XAML-defined view adding nothing beyond construction of its markup.
Imports Tortenix.Core
Imports Tortenix.Core.DB
Imports Tortenix.Core.Contract
Imports Tortenix.Core.WPF
Imports Tortenix.DataProxy
Imports Tortenix.ViewModels

Partial Public Class GenreView : Inherits UserControlBaseView
    Public Sub New()
        ' Base setup runs first, then InitializeComponent builds the XAML-declared element tree
        ' for this view.
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
