' Holds one school record as a serializable model: its key, contact and address text, Guid links
' to related records, and description strings for those links. It inherits Core.BaseModel and
' meets Core.ILKRowBaseModel by exposing SchoolID as the row ID, next to an Archive flag.
Imports System.Runtime.Serialization

Public Class LKSchoolModel
    Inherits Core.BaseModel
    Implements Core.ILKRowBaseModel

#Region "const"

#End Region

#Region "var"

#End Region

#Region "prop"

    <DataMember>
    Public Property SchoolID As Guid

    <DataMember>
    Public Property ContactName As String
    <DataMember>
    Public Property DFENumber As String
    <DataMember>
    Public Property BillingMethod As String
    ''' <summary>
    ''' The nullable Guid links can be Nothing when no related record is set, while SchoolType is a
    ''' plain Guid that reads as Guid.Empty if never assigned.
    ''' </summary>
    <DataMember>
    Public Property Area As Guid?
    <DataMember>
    Public Property SchoolType As Guid
    <DataMember>
    Public Property Funding As Guid?
    <DataMember>
    Public Property LocalAuthority As Guid?
    <DataMember>
    Public Property Ward As Guid?
    <DataMember>
    Public Property SchoolCategory As Guid?
    <DataMember>
    Public Property AlternativeTermBreak As Byte
    <DataMember>
    Public Property AddressLine1 As String
    <DataMember>
    Public Property AddressLine2 As String
    <DataMember>
    Public Property Town As String
    <DataMember>
    Public Property County As String
    <DataMember>
    Public Property PostCode As String
    <DataMember>
    Public Property Email As String
    <DataMember>
    Public Property LandLine1 As String
    <DataMember>
    Public Property WebSiteURL As String

    'Lookups
    <DataMember>
    Public Property SchoolTypeDsc As String
    ''' <summary>
    ''' Each description string is stored on its own, and nothing in this class updates it when the
    ''' matching Guid key changes.
    ''' </summary>
    <DataMember>
    Public Property SchoolCategoryDsc As String
    <DataMember>
    Public Property FundingDsc As String
    <DataMember>
    Public Property WardDsc As String
    <DataMember>
    Public Property LocalAuthorityDsc As String

    <DataMember>
    Public Property ZendevioContactID As Guid?

#End Region

#Region "ILKRowBaseModel"
    Public Property Archive As Boolean Implements Core.ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID keeps no value of its own and returns SchoolID, so the two always agree.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements Core.ILKRowBaseModel.ID
        Get
            Return SchoolID
        End Get
    End Property
#End Region

End Class
