Imports System.Runtime.Serialization
Imports System.Text
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Record card for one register item, stored in tblResource (or tblResourceMaster). Every
''' string property defaults to "" and matches a Not NULL column. Every nullable property
''' matches a NULL column, so a property's type and its column's nullability must be changed
''' together.
''' </summary>
Public Class ResourceModel
    Inherits RecordCardBaseModel


    ''' <summary>
    ''' The ID of the record
    ''' </summary>
    <DataMember()>
    Public Property ResourceID As Guid
    ''' <summary>
    ''' Description of the resource
    ''' </summary>
    <DataMember()>
    Public Property ResourceDsc As String
    ''' <summary>
    ''' What the resource is used for (V5's field, as in its syncResourceModel)
    ''' </summary>
    <DataMember()>
    Public Property ResourceFunction As String = ""
    ''' <summary>
    ''' Reference ID of the resource
    ''' </summary>
    <DataMember()>
    Public Property RefID As String
    ''' <summary>
    ''' Barcode for resources
    ''' </summary>
    <DataMember()>
    Public Property Barcode As String
    ''' <summary>
    ''' The date the item was purchased
    ''' </summary>
    <DataMember()>
    Public Property PurchaseDate As Date?
    ''' <summary>
    ''' Model number
    ''' </summary>
    <DataMember()>
    Public Property Model As String
    ''' <summary>
    ''' Make of resource
    ''' </summary>
    <DataMember()>
    Public Property Make As String
    ''' <summary>
    ''' Current value of resource
    ''' </summary>
    <DataMember()>
    Public Property CurrentValue As Decimal
    ''' <summary>
    ''' Reason for disposal
    ''' </summary>
    <DataMember()>
    Public Property DisposedOfReason As String
    ''' <summary>
    ''' Date resource was disposed
    ''' </summary>
    <DataMember()>
    Public Property DisposedOfDate As Date?
    ''' <summary>
    ''' Notes for resource
    ''' </summary>
    <DataMember()>
    Public Property Notes As String
    ''' <summary>
    ''' status of resource
    ''' </summary>
    <DataMember()>
    Public Property ResourceStatus As Integer
    ''' <summary>
    ''' Original value of resource
    ''' </summary>
    <DataMember()>
    Public Property OriginalValue As Decimal
    ''' <summary>
    ''' The supplier of the resource
    ''' </summary>
    <DataMember()>
    Public Property Supplier As String
    ''' <summary>
    ''' Order number
    ''' </summary>
    <DataMember()>
    Public Property OrderNo As String
    ''' <summary>
    ''' suppliers invoice number
    ''' </summary>
    <DataMember()>
    Public Property SuppliersInvoiceNo As String
    ''' <summary>
    ''' Insurance value of resource
    ''' </summary>
    <DataMember()>
    Public Property InsuranceValue As Decimal
    ''' <summary>
    ''' Insurance reference number
    ''' </summary>
    <DataMember()>
    Public Property InsuranceRef As String
    ''' <summary>
    ''' Owner of resource
    ''' </summary>
    <DataMember()>
    Public Property Owner As String
    ''' <summary>
    ''' Variation of resource
    ''' </summary>
    <DataMember()>
    Public Property Variation As String
    ''' <summary>
    ''' The date this resource was last tested for PAT 
    ''' </summary>
    <DataMember()>
    Public Property DateLastTested As Date?
    ''' <summary>
    ''' The date this resource was last stock taken
    ''' </summary>
    <DataMember()>
    Public Property DateLastStockTake As Date?
    ''' <summary>
    ''' The resource group this resource belongs to
    ''' </summary>
    <DataMember()>
    Public Property ResourceGroup As Guid
    ''' <summary>
    ''' The resource type of this resource
    ''' </summary>
    <DataMember()>
    Public Property ResourceType As Guid?
    ''' <summary>
    ''' The location of this resource
    ''' </summary>
    <DataMember()>
    Public Property ResourceLocation As Guid?
    ''' <summary>
    ''' A text field to store information on the resource section
    ''' </summary>
    <DataMember()>
    Public Property LocationSection As String
    ''' <summary>
    ''' The teacher associated with this resource
    ''' </summary>
    <DataMember()>
    Public Property TeacherID As Guid?
    ''' <summary>
    ''' The school associated with this resource
    ''' </summary>
    <DataMember()>
    Public Property SchoolID As Guid?
    ''' <summary>
    ''' Total number of items for this resource
    ''' </summary>
    <DataMember()>
    Public Property Quantity As Integer
    ''' <summary>
    ''' The number of items currently on loan
    ''' </summary>
    <DataMember()>
    Public Property QuantityOut As Integer
    ''' <summary>
    ''' Accessories of this resource
    ''' </summary>
    <DataMember()>
    Public Property Accessories As String
    ''' <summary>
    ''' Activity rate for this resource
    ''' </summary>
    <DataMember()>
    Public Property ActivityRate As Guid?
    ''' <summary>
    ''' Available for hire (resource by itself not in a booking element)
    ''' </summary>
    <DataMember()>
    Public Property AvailableForHire As Boolean
    ''' <summary>
    ''' Available for sale (resource not booked)
    ''' </summary>
    <DataMember()>
    Public Property AvailableForSale As Boolean

    ''' <summary>
    ''' This is the item's own description rather than a fixed type label, so it is empty until
    ''' ResourceDsc is filled in.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return ResourceDsc
        End Get
    End Property

    ''' <summary>
    ''' This must stay equal to the non-Master table name built in GetCreateSQLite.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblResource"
        End Get
    End Property

    ''' <summary>
    ''' This is the value held in the ResourceID primary key column.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.ResourceID
        End Get
    End Property

    ''' <summary>
    ''' Strings start as "" rather than Nothing because their columns are Not NULL. Nullable
    ''' dates and Guids start as Nothing to match their NULL columns.
    ''' </summary>
    Public Sub New()
        ResourceID = Guid.NewGuid
        ResourceDsc = ""
        RefID = ""
        Barcode = ""
        PurchaseDate = Nothing
        Model = ""
        Make = ""
        CurrentValue = 0
        ' "E" is DisposedOfReasonEnum.Exchanged. The column is Not NULL, so a new, undisposed
        ' record still carries this code; read it together with ResourceStatus.
        DisposedOfReason = "E"
        DisposedOfDate = Nothing
        Notes = ""
        ' 0 is ResourceStatusEnum.Available. The status is persisted as the enum's integer, so
        ' the enum values must not be renumbered.
        ResourceStatus = 0
        OriginalValue = 0
        Supplier = ""
        OrderNo = ""
        SuppliersInvoiceNo = ""
        InsuranceValue = 0
        InsuranceRef = ""
        Owner = ""
        Variation = ""
        DateLastTested = Nothing
        DateLastStockTake = Nothing
        ' ResourceGroup is not nullable and its column is Not NULL, so Guid.Empty is what gets
        ' stored until a group is assigned.
        ResourceGroup = Guid.Empty
        ResourceType = Nothing
        ResourceLocation = Nothing
        LocationSection = ""
        TeacherID = Nothing
        SchoolID = Nothing
        ' Nothing in this class keeps QuantityOut within 0..Quantity.
        Quantity = 0
        QuantityOut = 0
        Accessories = ""
        ActivityRate = Nothing
        AvailableForHire = False
        AvailableForSale = False
        ' Archive is not declared in this class, but it has its own Not NULL column in the
        ' table script.
        Archive = False

    End Sub
    ''' <summary>
    ''' An enumeration of disposed of Reasons
    ''' </summary>
    Public Class DisposedOfReasonEnum
        ''' <summary>
        ''' The resource was exchanged
        ''' </summary>
        Public Const Exchanged As String = "E"
        ''' <summary>
        ''' The resource was lost
        ''' </summary>
        Public Const Lost As String = "L"
        ''' <summary>
        ''' The resource was Sold
        ''' </summary>
        Public Const Sold As String = "S"
        ''' <summary>
        ''' The resource was stolen
        ''' </summary>
        Public Const Stolen As String = "T"
        ''' <summary>
        ''' The resource was held
        ''' </summary>
        Public Const Held As String = "U"
        ''' <summary>
        ''' The resource was written off
        ''' </summary>
        Public Const WrittenOff As String = "W"
    End Class
    ''' <summary>
    ''' An enumeration of resource status'
    ''' </summary>
    Public Enum ResourceStatusEnum
        ''' <summary>
        ''' The resource is currently available
        ''' </summary>
        <System.ComponentModel.Description("Available")> Available = 0
        ''' <summary>
        ''' The resource is in repair
        ''' </summary>
        <System.ComponentModel.Description("InRepair")> InRepair = 1
        ''' <summary>
        ''' The resource is disposed (thrown away or sold off)
        ''' </summary>
        <System.ComponentModel.Description("Disposed")> Disposed = 2
        ''' <summary>
        ''' The resource has been assigned
        ''' </summary>
        <System.ComponentModel.Description("Assigned")> Assigned = 3
        ''' <summary>
        ''' The resource has been sent to the teacher
        ''' </summary>
        <System.ComponentModel.Description("With Teacher")> WithTeacher = 4
        ' The resource screen's names: back from repair, and sent for repair.
        Ready = Available
        Repairing = InRepair
    End Enum
    ''' <summary>
    ''' Returns the statements in the order they must run: the table first, then its indexes,
    ''' then the tblSyncTables registration. For example, with UseMasterDatabase = True every
    ''' statement targets tblResourceMaster. SQLite accepts type names such as [nvarchar],
    ''' [money] and [bit] through type affinity. Guid values go into [text] columns.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim lTable = "tblResource"
        If UseMasterDatabase Then
            lTable += "Master"
        End If
        Dim lReturn As New List(Of String)
        Dim lSB As New StringBuilder()
        ' The column names must match the property names. The last three columns are not
        ' declared as properties in this class.
        lSB.AppendLine("CREATE TABLE " & lTable & "(")
        lSB.AppendLine("  [ResourceID] [text]  Not NULL Primary Key, ")
        lSB.AppendLine("  [ResourceDsc] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [RefID] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [Barcode] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [PurchaseDate] [datetime]  NULL, ")
        lSB.AppendLine("  [Model] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [Make] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [CurrentValue] [money]  Not NULL, ")
        lSB.AppendLine("  [DisposedOfReason] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [DisposedOfDate] [datetime]  NULL, ")
        lSB.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [ResourceStatus] [int]  Not NULL, ")
        lSB.AppendLine("  [OriginalValue] [money]  Not NULL, ")
        lSB.AppendLine("  [Supplier] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [OrderNo] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [SuppliersInvoiceNo] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [InsuranceValue] [money]  Not NULL, ")
        lSB.AppendLine("  [InsuranceRef] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [Owner] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [Variation] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [DateLastTested] [datetime]  NULL, ")
        lSB.AppendLine("  [DateLastStockTake] [datetime]  NULL, ")
        lSB.AppendLine("  [ResourceGroup] [text]  Not NULL, ")
        lSB.AppendLine("  [ResourceType] [text]  NULL, ")
        lSB.AppendLine("  [ResourceLocation] [text]  NULL, ")
        lSB.AppendLine("  [LocationSection] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [TeacherID] [text]  NULL, ")
        lSB.AppendLine("  [SchoolID] [text]  NULL, ")
        lSB.AppendLine("  [Quantity] [int]  Not NULL, ")
        lSB.AppendLine("  [QuantityOut] [int]  Not NULL, ")
        lSB.AppendLine("  [Accessories] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [ActivityRate] [text]  NULL, ")
        lSB.AppendLine("  [AvailableForHire] [bit]  Not NULL, ")
        lSB.AppendLine("  [AvailableForSale] [bit]  Not NULL, ")
        lSB.AppendLine("  [Archive] [bit]  Not NULL, ")
        lSB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        lSB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        lSB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ' This statement must be executed before the CREATE INDEX statements that reference
        ' the table.
        lReturn.Add(lSB.ToString())

        lSB = New StringBuilder()
        ' SQLite index names are unique per database, so the table-name prefix keeps the
        ' Master and non-Master copies from clashing.
        lSB.AppendLine("CREATE INDEX " & lTable & "_ResourceLocation On " & lTable & " (ResourceLocation)")
        lReturn.Add(lSB.ToString())
        lSB = New StringBuilder()
        lSB.AppendLine("CREATE INDEX " & lTable & "_ActivityRate On " & lTable & " (ActivityRate)")
        lReturn.Add(lSB.ToString())
        lSB = New StringBuilder()
        lSB.AppendLine("CREATE INDEX " & lTable & "_ResourceGroup On " & lTable & " (ResourceGroup)")
        lReturn.Add(lSB.ToString())
        lSB = New StringBuilder()
        lSB.AppendLine("CREATE INDEX " & lTable & "_ResourceType On " & lTable & " (ResourceType)")
        lReturn.Add(lSB.ToString())
        lSB = New StringBuilder()
        lSB.AppendLine("CREATE INDEX " & lTable & "_SchoolID On " & lTable & " (SchoolID)")
        lReturn.Add(lSB.ToString())
        lSB = New StringBuilder()
        lSB.AppendLine("CREATE INDEX " & lTable & "_TeacherID On " & lTable & " (TeacherID)")
        lReturn.Add(lSB.ToString())
        lSB = New StringBuilder()
        lSB.AppendLine("CREATE INDEX " & lTable & "_RefID On " & lTable & " (RefID)")
        lReturn.Add(lSB.ToString())
        lSB = New StringBuilder()
        lSB.AppendLine("CREATE INDEX " & lTable & "_ResourceDsc On " & lTable & " (ResourceDsc)")
        lReturn.Add(lSB.ToString())


        ' Deleting before inserting leaves one registration row per table, even when the
        ' script is run again. The Insert has no column list, so it depends on tblSyncTables
        ' having exactly two columns in this order. This table registers with 4, whereas the
        ' other tables here use 1.
        lReturn.Add("delete from tblSyncTables where TableName='" & lTable & "'")
        lReturn.Add("Insert into tblSyncTables values ('" & lTable & "',4)")


        ' Callers must execute the statements in list order.
        Return lReturn

    End Function

End Class
