Imports System.Windows
Imports System.Windows.Controls
Imports Tortenix.Xperios.ViewModels.ViewModel
Imports System.Text.Json
imports Infragistics.Windows.DataPresenter
Partial Public Class ucExamSessionApplicantTimeSlots : Inherits UserControlBaseView



End Class
