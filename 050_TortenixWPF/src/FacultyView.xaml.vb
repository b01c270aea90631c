' Code-behind for a XAML-defined view whose constructor just builds the declared markup.
Imports Tortenix.Core
Imports Tortenix.Core.DB
Imports Tortenix.Core.Contract
Imports Tortenix.Core.WPF
Imports Tortenix.DataProxy
Imports Tortenix.ViewModels

Partial Public Class FacultyView : Inherits UserControlBaseView
    Public Sub New()
        ' Base initialization precedes InitializeComponent, which loads and connects the elements
        ' from the XAML file.
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
