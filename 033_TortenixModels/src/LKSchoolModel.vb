Imports Tortenix.Core

''' <summary>
''' Lookup row of School as the data proxy's local table holds it; the field names match
''' syncSchoolModel.
''' </summary>
Public Class LKSchoolModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property SchoolID As Guid

    Public Property ContactName As String

    Public Property DFENumber As String

    Public Property BillingMethod As String

    Public Property Area As Guid?

    Public Property SchoolType As Guid

    Public Property Funding As Guid?

    Public Property LocalAuthority As Guid?

    Public Property Ward As Guid?

    Public Property SchoolCategory As Guid?

    Public Property AlternativeTermBreak As Byte

    Public Property AddressLine1 As String

    Public Property AddressLine2 As String

    Public Property Town As String

    Public Property County As String

    Public Property PostCode As String

    Public Property Email As String

    Public Property LandLine1 As String

    Public Property WebSiteURL As String

    Public Property SchoolTypeDsc As String

    Public Property SchoolCategoryDsc As String

    Public Property FundingDsc As String

    Public Property WardDsc As String

    Public Property LocalAuthorityDsc As String

    Public Property ZendevioContactID As Guid?

    Public Property FinancialCode As String

    Public Property ConstitutionDate As Date?

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return SchoolID
        End Get
    End Property

End Class
