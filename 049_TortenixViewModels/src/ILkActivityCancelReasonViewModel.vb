' Activity cancel reason lookup contract: backing model and read-only description, extending
' ILKBaseViewModel.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Interface ILKActivityCancelReasonViewModel
	Inherits ILKBaseViewModel

	Property LKActivityCancelReasonModel As LKActivityCancelReasonModel

	ReadOnly Property ActivityCancelReasonDsc As String

End Interface
