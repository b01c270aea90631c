' Declares a read-only view of a school over an LKSchoolModel. It exposes contact and address
' details, classification identifiers and their joined descriptions.
Imports System
Imports Tortenix.Xperios.Models

Public Interface ILKSchoolViewModel
    Inherits ILKBaseViewModel

    Property LKSchoolModel As LKSchoolModel

    ReadOnly Property ContactName As String
    ReadOnly Property DFENumber As String
    ReadOnly Property BillingMethod As String
    ReadOnly Property Area As Guid?
    ''' <summary>
    ''' The only required classification. Area, funding, authority, ward and category can each be
    ''' Nothing.
    ''' </summary>
    ReadOnly Property SchoolType As Guid
    ReadOnly Property Funding As Guid?
    ReadOnly Property LocalAuthority As Guid?
    ReadOnly Property Ward As Guid?
    ReadOnly Property SchoolCategory As Guid?
    ''' <summary>
    ''' A Byte, so the value lies between 0 and 255.
    ''' </summary>
    ReadOnly Property AlternativeTermBreak As Byte
    ReadOnly Property AddressLine1 As String
    ReadOnly Property AddressLine2 As String
    ReadOnly Property Town As String
    ReadOnly Property County As String
    ReadOnly Property PostCode As String
    ReadOnly Property Email As String
    ReadOnly Property LandLine1 As String
    ReadOnly Property WebSiteURL As String
    ''' <summary>
    ''' The description properties from here down are carried beside the matching identifiers above.
    ''' </summary>
    ReadOnly Property SchoolTypeDsc As String
    ReadOnly Property SchoolCategoryDsc As String
    ReadOnly Property FundingDsc As String
    ReadOnly Property WardDsc As String
    ReadOnly Property LocalAuthorityDsc As String
    ReadOnly Property ZendevioContactID As Guid?

End Interface
