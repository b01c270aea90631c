Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKQnADocumentViewModel
	Inherits ILKBaseViewModel

	Property LKQnADocumentModel As LKQnADocumentModel
       ReadOnly Property QnADocumentDsc As String
       ''' <summary>
       ''' Type and audience are Bytes, each limited to 0 through 255.
       ''' </summary>
       ReadOnly Property QnADocumentType As Byte
       ReadOnly Property QnADocumentFileName As String
       ReadOnly Property QnADocumentAudience As Byte
End Interface
