' Declares a read-only view of a single resource over an LKResourceModel. It covers
' identification, purchase and insurance values, disposal, testing, location, quantities and hire
' or sale availability. It also carries joined descriptions and names for display. Only the model
' property is settable through the interface.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKResourceViewModel
    Inherits ILKBaseViewModel

    Property LKResourceModel As LKResourceModel

    ReadOnly Property ResourceDsc As String
    ReadOnly Property RefID As String
    ReadOnly Property Barcode As String
    ReadOnly Property PurchaseDate As DateTime?
    ReadOnly Property Model As String
    ReadOnly Property Make As String
    ''' <summary>
    ''' CurrentValue, OriginalValue and InsuranceValue are Decimals, so they avoid binary
    ''' floating-point rounding and cannot be Nothing.
    ''' </summary>
    ReadOnly Property CurrentValue As Decimal
    ReadOnly Property DisposedOfReason As String
    ''' <summary>
    ''' Nullable, and the interface does not tie it to DisposedOfReason being filled.
    ''' </summary>
    ReadOnly Property DisposedOfDate As DateTime?
    ReadOnly Property Notes As String
    ''' <summary>
    ''' A plain Integer, and the interface gives its values no meaning.
    ''' </summary>
    ReadOnly Property ResourceStatus As Integer
    ReadOnly Property OriginalValue As Decimal
    ReadOnly Property Supplier As String
    ReadOnly Property OrderNo As String
    ReadOnly Property SuppliersInvoiceNo As String
    ReadOnly Property InsuranceValue As Decimal
    ReadOnly Property InsuranceRef As String
    ReadOnly Property Owner As String
    ReadOnly Property Variation As String
    ReadOnly Property DateLastTested As DateTime?
    ReadOnly Property DateLastStockTake As DateTime?
    ReadOnly Property ResourceGroup As Guid
    ReadOnly Property ResourceType As Guid?
    ReadOnly Property ResourceLocation As Guid?
    ReadOnly Property LocationSection As String
    ''' <summary>
    ''' TeacherID and SchoolID are both nullable, so a resource can have neither, either or both
    ''' set.
    ''' </summary>
    ReadOnly Property TeacherID As Guid?
    ReadOnly Property SchoolID As Guid?
    ''' <summary>
    ''' Quantity and QuantityOut are plain Integers, and nothing here keeps QuantityOut at or below
    ''' Quantity or above zero.
    ''' </summary>
    ReadOnly Property Quantity As Integer
    ReadOnly Property QuantityOut As Integer
    ReadOnly Property Accessories As String
    ReadOnly Property ActivityRate As Guid?
    ReadOnly Property AvailableForHire As Boolean
    ReadOnly Property AvailableForSale As Boolean
    ReadOnly Property ResourceTypeDsc As String
    ReadOnly Property ResourceGroupDsc As String
    ReadOnly Property ResourceCategoryDsc As String
    ReadOnly Property ResourceCategoryType As String
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String

End Interface
