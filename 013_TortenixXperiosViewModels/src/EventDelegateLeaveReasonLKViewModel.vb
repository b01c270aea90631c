Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class EventDelegateLeaveReasonLKViewModel
End Class 'EventDelegateLeaveReasonLKViewModel
