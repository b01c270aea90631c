' Code-behind for a XAML-defined view that only constructs its markup and base class state.
Imports Tortenix.Core
Imports Tortenix.Core.DB
Imports Tortenix.Core.Contract
Imports Tortenix.Core.WPF
Imports Tortenix.DataProxy
Imports Tortenix.ViewModels

Partial Public Class ExamSessionView : Inherits UserControlBaseView
    Public Sub New()
        ' InitializeComponent comes after base construction so the XAML content is built on an
        ' initialized base.
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
