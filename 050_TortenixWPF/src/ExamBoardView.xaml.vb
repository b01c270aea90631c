' Code-behind for a XAML-defined view whose only job is building its markup on construction.
Imports Tortenix.Core
Imports Tortenix.Core.DB
Imports Tortenix.Core.Contract
Imports Tortenix.Core.WPF
Imports Tortenix.DataProxy
Imports Tortenix.ViewModels

Partial Public Class ExamBoardView : Inherits UserControlBaseView
    Public Sub New()
        ' Base constructor must run before InitializeComponent creates and wires up the XAML
        ' elements.
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
