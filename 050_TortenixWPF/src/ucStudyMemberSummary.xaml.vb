Imports Tortenix.Core.WPF
Imports Tortenix.ViewModels
Imports Infragistics.Windows.DataPresenter
Imports Infragistics.Windows.DataPresenter.Events

Partial Public Class ucStudyMemberSummary
    Inherits UserControlBaseView


End Class
