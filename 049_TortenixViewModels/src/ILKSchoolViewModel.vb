Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKSchoolViewModel
    Inherits ILKBaseViewModel

    Property LKSchoolModel As LKSchoolModel

    'LKSchool properties
    ReadOnly Property ContactName As String
''' <summary>
''' DFENumber is a String, so this contract does not limit it to digits.
''' </summary>
ReadOnly Property DFENumber As String
ReadOnly Property FinancialCode As String
    ReadOnly Property BillingMethod As String
    ''' <summary>
    ''' SchoolType is a plain Guid and never Nothing; Area, LocalAuthority, Ward and
    ''' SchoolCategory are nullable.
    ''' </summary>
    ReadOnly Property Area As Guid?
    ReadOnly Property SchoolType As Guid
    ReadOnly Property LocalAuthority As Guid?
    ReadOnly Property Ward As Guid?
    ReadOnly Property SchoolCategory As Guid?
''' <summary>
''' ConstitutionDate is nullable and may be Nothing.
''' </summary>
ReadOnly Property ConstitutionDate As Date?

'ViewLKContact properties
ReadOnly Property AddressLine1 As String
    ReadOnly Property AddressLine2 As String
ReadOnly Property Town As String
ReadOnly Property County As String
ReadOnly Property PostCode As String
ReadOnly Property Email As String
ReadOnly Property LandLine1 As String
    ReadOnly Property WebSiteURL As String

    'ViewLKSchool properties
    ReadOnly Property SchoolTypeDsc As String
ReadOnly Property SchoolCategoryDsc As String

''' <summary>
''' ZendevioContactID is nullable and may be Nothing.
''' </summary>
ReadOnly Property ZendevioContactID As Guid?
End Interface
