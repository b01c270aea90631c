' Declares a resource type view-model: a settable LKResourceTypeModel, its description and a
' ResourceGroup Guid.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

Public Interface ILKResourceTypeViewModel
	Inherits ILKBaseViewModel

       Property LKResourceTypeModel As LKResourceTypeModel
       ReadOnly Property ResourceTypeDsc As String
	ReadOnly Property ResourceGroup As Guid
End Interface
