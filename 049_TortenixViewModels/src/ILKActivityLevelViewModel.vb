' Activity level lookup contract: backing model and read-only description, extending
' ILKBaseViewModel.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Interface ILKActivityLevelViewModel
	Inherits ILKBaseViewModel

	Property LKActivityLevelModel As LKActivityLevelModel
	ReadOnly Property ActivityLevelDsc As String

End Interface
