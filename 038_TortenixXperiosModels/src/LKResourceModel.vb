' Data model for one resource row, carrying identity, purchase and disposal details, values,
' insurance, stock counts, placement, and hire or sale flags. It also holds description and name
' strings for its type, group, category and person. ID returns ResourceID, so the key is stored
' once and ILKRowBaseModel callers read it through ID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKResourceModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property ResourceID As Guid
    <DataMember()>
    Public Property ResourceDsc As String
    <DataMember()>
    Public Property RefID As String
    <DataMember()>
    Public Property Barcode As String
    ''' <summary>
    ''' Dates are Date? so an unknown purchase, disposal, test or stock-take date can be Nothing
    ''' rather than a default date.
    ''' </summary>
    <DataMember()>
    Public Property PurchaseDate As Date?
    <DataMember()>
    Public Property Model As String
    <DataMember()>
    Public Property Make As String
    ''' <summary>
    ''' CurrentValue, OriginalValue and InsuranceValue are non-nullable Decimal, so an unset value
    ''' reads as zero and cannot be told apart from a real zero.
    ''' </summary>
    <DataMember()>
    Public Property CurrentValue As Decimal
    <DataMember()>
    Public Property DisposedOfReason As String
    <DataMember()>
    Public Property DisposedOfDate As Date?
    <DataMember()>
    Public Property Notes As String
    ''' <summary>
    ''' ResourceStatus is a bare Integer; this class gives its values no meaning.
    ''' </summary>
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
    Public Property InsuranceValue As Decimal
    <DataMember()>
    Public Property InsuranceRef As String
    <DataMember()>
    Public Property Owner As String
    <DataMember()>
    Public Property Variation As String
    <DataMember()>
    Public Property DateLastTested As Date?
    <DataMember()>
    Public Property DateLastStockTake As Date?
    ''' <summary>
    ''' ResourceGroup is a required Guid, while ResourceType, ResourceLocation, TeacherID and
    ''' SchoolID are Guid? and may be Nothing.
    ''' </summary>
    <DataMember()>
    Public Property ResourceGroup As Guid
    <DataMember()>
    Public Property ResourceType As Guid?
    <DataMember()>
    Public Property ResourceLocation As Guid?
    <DataMember()>
    Public Property LocationSection As String
    <DataMember()>
    Public Property TeacherID As Guid?
    <DataMember()>
    Public Property SchoolID As Guid?
    <DataMember()>
    Public Property Quantity As Integer
    <DataMember()>
    Public Property QuantityOut As Integer
    <DataMember()>
    Public Property Accessories As String
    <DataMember()>
    Public Property ActivityRate As Guid?
    <DataMember()>
    Public Property AvailableForHire As Boolean
    <DataMember()>
    Public Property AvailableForSale As Boolean
    <DataMember()>
    Public Property ResourceTypeDsc As String
    <DataMember()>
    Public Property ResourceGroupDsc As String
    <DataMember()>
    Public Property ResourceCategoryDsc As String
    <DataMember()>
    Public Property ResourceCategoryType As String
    <DataMember()>
    Public Property FirstName As String
    <DataMember()>
    Public Property LastName As String

    ''' <summary>
    ''' Archive and ID carry no DataMember attribute, unlike the properties above.
    ''' </summary>
    Public Overloads Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public Overloads ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ResourceID
        End Get
    End Property
End Class
