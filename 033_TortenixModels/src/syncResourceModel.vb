Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKResourceModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncResourceModel
    Inherits BaseModel

    <DataMember()>
    Public Property ResourceID As Guid

    <DataMember()>
    Public Property ResourceDsc As String

    <DataMember()>
    Public Property RefID As String

    <DataMember()>
    Public Property Barcode As String

    <DataMember()>
    Public Property PurchaseDate As Date?

    <DataMember()>
    Public Property Model As String

    <DataMember()>
    Public Property Make As String

    <DataMember()>
    Public Property CurrentValue As Decimal

    <DataMember()>
    Public Property DisposedOfReason As String

    <DataMember()>
    Public Property DisposedOfDate As Date?

    <DataMember()>
    Public Property Notes As String

    <DataMember()>
    Public Property ResourceStatus As Integer

    <DataMember()>
    Public Property OriginalValue As Decimal

    <DataMember()>
    Public Property Supplier As String

    <DataMember()>
    Public Property OrderNo As String

    <DataMember()>
    Public Property SuppliersInvoiceNo As String

    <DataMember()>
    Public Property ResourceFunction As String

    <DataMember()>
    Public Property InsuranceValue As Decimal

    <DataMember()>
    Public Property InsuranceRef As String

    <DataMember()>
    Public Property Owner As String

    <DataMember()>
    Public Property Variation As String

    <DataMember()>
    Public Property LocationSection As String

    <DataMember()>
    Public Property DateLastTested As Date?

    <DataMember()>
    Public Property DateLastStockTake As Date?

    <DataMember()>
    Public Property ResourceGroup As Guid

    <DataMember()>
    Public Property ResourceType As Guid?

    <DataMember()>
    Public Property ResourceLocation As Guid?

    <DataMember()>
    Public Property Quantity As Integer

    <DataMember()>
    Public Property QuantityOut As Integer

    <DataMember()>
    Public Property Accessories As String

    <DataMember()>
    Public Property Archive As Boolean


End Class
