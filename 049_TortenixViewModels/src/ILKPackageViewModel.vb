Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKPackageViewModel
	Inherits ILKBaseViewModel

	Property LKPackageModel As LKPackageModel
       ReadOnly Property PackageDsc As String
       ReadOnly Property Debtor As Guid
       ReadOnly Property PupilID As Guid
       ReadOnly Property AcademicYear As Guid
       ''' <summary>
       ''' Only InvoiceTransID is nullable; Debtor, PupilID and AcademicYear are plain Guids and
       ''' never Nothing.
       ''' </summary>
       ReadOnly Property InvoiceTransID As Guid?

   End Interface
