' Declares HireViewModel with no members here, so its behaviour here is inherited from
' PupilActivityViewModel.
Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels

Public Class HireViewModel
    Inherits PupilActivityViewModel

End Class
