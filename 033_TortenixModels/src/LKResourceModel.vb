Imports Tortenix.Core

''' <summary>
''' Lookup row of Resource as the data proxy's local table holds it; the field names match
''' syncResourceModel.
''' </summary>
Public Class LKResourceModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ResourceID As Guid

    Public Property ResourceDsc As String

    Public Property RefID As String

    Public Property Barcode As String

    Public Property PurchaseDate As Date?

    Public Property Model As String

    Public Property Make As String

    Public Property CurrentValue As Decimal

    Public Property DisposedOfReason As String

    Public Property DisposedOfDate As Date?

    Public Property Notes As String

    Public Property ResourceStatus As Integer

    Public Property OriginalValue As Decimal

    Public Property Supplier As String

    Public Property OrderNo As String

    Public Property SuppliersInvoiceNo As String

    Public Property InsuranceValue As Decimal

    Public Property InsuranceRef As String

    Public Property Owner As String

    Public Property Variation As String

    Public Property DateLastTested As Date?

    Public Property DateLastStockTake As Date?

    Public Property ResourceGroup As Guid

    Public Property ResourceType As Guid?

    Public Property ResourceLocation As Guid?

    Public Property LocationSection As String

    Public Property TeacherID As Guid?

    Public Property SchoolID As Guid?

    Public Property Quantity As Integer

    Public Property QuantityOut As Integer

    Public Property Accessories As String

    Public Property ActivityRate As Guid?

    Public Property AvailableForHire As Boolean

    Public Property AvailableForSale As Boolean

    Public Property ResourceTypeDsc As String

    Public Property ResourceGroupDsc As String

    Public Property ResourceCategoryDsc As String

    Public Property ResourceCategoryType As String

    Public Property FirstName As String

    Public Property LastName As String

    Public Property ResourceFunction As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ResourceID
        End Get
    End Property

End Class
