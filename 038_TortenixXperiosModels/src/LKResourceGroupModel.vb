' Data model for one resource group row. It holds Guid references to the group itself, its
' category, VAT code and ledger code, along with the hire and sale flags and description strings.
' ID reads straight from ResourceGroup, so the key and ID cannot drift apart.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKResourceGroupModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property ResourceGroup As Guid
    <DataMember()>
    Public Property ResourceGroupDsc As String
    <DataMember()>
    Public Property ResourceCategory As Guid
    <DataMember()>
    Public Property VATCode As Guid
    <DataMember()>
    Public Property LedgerCode As Guid
    ''' <summary>
    ''' ActivityRate and AdditionalInformationForm are Guid? and may be Nothing, unlike the plain
    ''' Guid references above, which always carry a value.
    ''' </summary>
    <DataMember()>
    Public Property ActivityRate As Guid?
    <DataMember()>
    Public Property OfferForHire As Boolean
    <DataMember()>
    Public Property OfferForSale As Boolean
    <DataMember()>
    Public Property AdditionalInformationForm As Guid?
    <DataMember()>
    Public Property ResourceCategoryDsc As String
    <DataMember()>
    Public Property ResourceCategoryType As String

    Public Overloads Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public Overloads ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ResourceGroup
        End Get
    End Property
End Class
