' Code-behind for a XAML-defined view that adds no behaviour beyond building its markup.
Imports Tortenix.Core
Imports Tortenix.Core.DB
Imports Tortenix.Core.Contract
Imports Tortenix.Core.WPF
Imports Tortenix.DataProxy
Imports Tortenix.ViewModels

Partial Public Class EventView : Inherits UserControlBaseView
    Public Sub New()
        ' Base class setup runs first; InitializeComponent then loads the elements declared in the
        ' XAML.
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
