' Describes a resource group: a description, links to a resource category, VAT code and ledger
' code, optional links to an activity rate and an additional-information form, and the list of
' resource types it owns. AddResourceType grows that list and stamps each child with this group's
' key, and the overrides give the base record card its table, key and display text.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Dictionaries

''' <summary>
''' The model that makes up a Resource Group.
''' </summary>
Public Class ResourceGroupModel
    Inherits RecordCardBaseModel

#Region "Properties"
    ''' <summary>
    ''' Unique reference to this record.
    ''' </summary>
    <DataMember()> Public Property ResourceGroup() As Guid
    ''' <summary>
    ''' Description of this Resource Group.
    ''' </summary>
    <DataMember()> Public Property ResourceGroupDsc() As String
    <DataMember()> Public Property ResourceCategory() As Guid
    <DataMember()> Public Property VATCode() As Guid
    <DataMember()> Public Property LedgerCode() As Guid
    ''' <summary>
    ''' These two links are nullable, so Nothing marks an unset link here, while the three links
    ''' above start as Guid.Empty.
    ''' </summary>
    <DataMember()> Public Property ActivityRate() As Guid?
    <DataMember()> Public Property AdditionalInformationForm() As Guid?
    <DataMember()> Public Property ResourceTypeModels() As List(Of ResourceTypeModel)

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return ResourceGroupDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblResourceGroup"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ResourceGroup
        End Get
    End Property

#End Region

#Region "Construction"
    ''' <summary>
    ''' Create a new Resource Group.
    ''' </summary>
    Public Sub New()
        ResourceGroup = System.Guid.NewGuid
        ResourceGroupDsc = ""
        ResourceCategory = System.Guid.Empty
        VATCode = System.Guid.Empty
        LedgerCode = System.Guid.Empty
        ActivityRate = Nothing
        AdditionalInformationForm = Nothing
        Archive = False
        ' The list is created empty here, so AddResourceType can add to it on a new object without
        ' a null check.
        ResourceTypeModels = New List(Of ResourceTypeModel)
    End Sub
#End Region

#Region "Methods"
    Public Function AddResourceType() As ResourceTypeModel
        Dim oResourceTypeModel As New ResourceTypeModel
        ' The key is copied as a value, so changing ResourceGroup afterwards does not update
        ' resource types already added.
        oResourceTypeModel.ResourceGroup = ResourceGroup
        ResourceTypeModels.Add(oResourceTypeModel)
        Return oResourceTypeModel
    End Function
#End Region

End Class
