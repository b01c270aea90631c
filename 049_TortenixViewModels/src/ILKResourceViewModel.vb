' Declares a resource view-model with a settable LKResourceModel and read-only members covering
' purchase, valuation, disposal, insurance and stock details. It also carries description text for
' the type, group and category above the resource, so the text for that chain is available on the
' view-model itself.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports System.Reflection
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKResourceViewModel
    Inherits ILKBaseViewModel

    Property LKResourceModel As LKResourceModel
    ReadOnly Property ResourceDsc As String
    ReadOnly Property RefID As String
    ReadOnly Property PurchaseDate As Date?
    ReadOnly Property Model As String
    ReadOnly Property Make As String
    ''' <summary>
    ''' CurrentValue, OriginalValue and InsuranceValue are Decimal money fields.
    ''' </summary>
    ReadOnly Property CurrentValue As Decimal
    ReadOnly Property DisposedOfReason As String
    ReadOnly Property DisposedOfDate As Date?
    ReadOnly Property Notes As String
    ReadOnly Property ResourceStatus As Integer
    ReadOnly Property OriginalValue As Decimal
    ReadOnly Property Supplier As String
    ReadOnly Property OrderNo As String
    ReadOnly Property SuppliersInvoiceNo As String
    ReadOnly Property ResourceFunction As String
    ReadOnly Property InsuranceValue As Decimal
    ReadOnly Property InsuranceRef As String
    ReadOnly Property Owner As String
    ReadOnly Property Variation As String
    ReadOnly Property LocationSection As String
    ReadOnly Property DateLastTested As Date?
    ReadOnly Property DateLastStockTake As Date?
    ''' <summary>
    ''' ResourceType and ResourceLocation are Guid? and can be Nothing.
    ''' </summary>
    ReadOnly Property ResourceType As Guid?
    ReadOnly Property ResourceLocation As Guid?
    ReadOnly Property Barcode As String
    ReadOnly Property Accessories As String
    ''' <summary>
    ''' Quantity and QuantityOut are separate Integers, and the interface does not tie one to the
    ''' other.
    ''' </summary>
    ReadOnly Property Quantity As Integer
    ReadOnly Property QuantityOut As Integer
    ReadOnly Property ResourceTypeDsc As String
    ReadOnly Property ResourceGroupDsc As String
    ReadOnly Property ResourceCategoryDsc As String
    ReadOnly Property ResourceCategoryType As String
End Interface
