Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKResourceGroupModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncResourceGroupModel
    Inherits BaseModel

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

    <DataMember()>
    Public Property ActivityRate As Guid?

    <DataMember()>
    Public Property AdditionalInformationForm As Guid?

    <DataMember()>
    Public Property Archive As Boolean


End Class
