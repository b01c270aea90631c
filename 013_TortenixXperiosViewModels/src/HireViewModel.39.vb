' Declares an empty view model that adds nothing to PupilActivityViewModel.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class HireViewModel
  Inherits PupilActivityViewModel

  End Class
