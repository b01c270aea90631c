Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKProspectusViewModel
	Inherits ILKBaseViewModel

	Property LKProspectusModel As LKProspectusModel
	ReadOnly Property ProspectusDsc As String
	''' <summary>
	''' ServiceType is a plain Guid, so it is never Nothing; only Publish is a flag.
	''' </summary>
	ReadOnly Property ServiceType As Guid
	ReadOnly Property Publish() As Boolean

End Interface
