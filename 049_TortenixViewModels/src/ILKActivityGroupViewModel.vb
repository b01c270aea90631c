' Activity group lookup contract: backing model and read-only description, extending
' ILKBaseViewModel.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Interface ILKActivityGroupViewModel
	Inherits ILKBaseViewModel

	Property LKActivityGroupModel As LKActivityGroupModel

	ReadOnly Property ActivityGroupDsc As String

End Interface
