' Describes one purchase of a service: its dates, linked pupil, resource, booker, debtor, pricing
' and VAT fields, a status code and six per-term invoice line links. Every property is marked
' DataMember for data-contract serialization and has a default, so a new instance is complete
' before any value is assigned. The shared GetCreateSQLite returns, in order, the CREATE TABLE
' statement, one CREATE INDEX per reference column and two tblSyncTables statements. The table
' statement must run first because every later statement names that table.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class PurchaseModel
    Inherits ListBaseModel

    <DataMember()>
    Public Property PurchaseID As System.Guid = System.Guid.NewGuid

    <DataMember()>
    Public Property ApplicationDateTime As System.DateTime = System.DateTime.Now

    <DataMember()>
    Public Property OfferDate As System.Nullable(Of System.DateTime) = Nothing

    <DataMember()>
    Public Property StartDate As System.Nullable(Of System.DateTime) = Nothing

    <DataMember()>
    Public Property FinishDate As System.Nullable(Of System.DateTime) = Nothing

    <DataMember()>
    Public Property ServiceType As System.Guid = System.Guid.Empty

    <DataMember()>
    Public Property Notes As System.String = ""

    <DataMember()>
    Public Property PupilID As System.Nullable(Of System.Guid) = Nothing

    <DataMember()>
    Public Property AdditionalInformationForm As System.Nullable(Of System.Guid) = Nothing

    <DataMember()>
    Public Property AdditionalInformationXML As System.String = ""

    <DataMember()>
    Public Property ResourceGroup As System.Guid = System.Guid.Empty

    <DataMember()>
    Public Property ResourceType As System.Nullable(Of System.Guid) = Nothing

    ''' <summary>
    ''' Quantity and Discount default to zero and fill NOT NULL int and money columns, so a purchase
    ''' saved without them still satisfies the schema.
    ''' </summary>
    <DataMember()>
    Public Property Quantity As System.Int32 = 0

    <DataMember()>
    Public Property Booker As System.Nullable(Of System.Guid) = Nothing

    <DataMember()>
    Public Property Debtor As System.Nullable(Of System.Guid) = Nothing

    <DataMember()>
    Public Property ActivityRate As System.Nullable(Of System.Guid) = Nothing

    <DataMember()>
    Public Property DiscountDsc As System.String = ""

    <DataMember()>
    Public Property Discount As System.Decimal = 0D

    <DataMember()>
    Public Property VATCode As System.Guid = System.Guid.Empty

    <DataMember()>
    Public Property Narrative As System.String = ""

    ''' <summary>
    ''' Defaults to the one code defined in StatusEnum, "A", which suits the single-character nchar
    ''' Status column.
    ''' </summary>
    <DataMember()>
    Public Property Status As System.String = StatusEnum.Active

    <DataMember()>
    Public Property Tags As System.String = ""

    <DataMember()>
    Public Property AcademicYear As System.Nullable(Of System.Guid) = Nothing

    ''' <summary>
    ''' Each of the six term links is Nothing until an invoice line is recorded for that term, and
    ''' each has its own index in the schema below.
    ''' </summary>
    <DataMember()>
    Public Property Term1InvoiceLineID As System.Nullable(Of System.Guid) = Nothing

    <DataMember()>
    Public Property Term2InvoiceLineID As System.Nullable(Of System.Guid) = Nothing

    <DataMember()>
    Public Property Term3InvoiceLineID As System.Nullable(Of System.Guid) = Nothing

    <DataMember()>
    Public Property Term4InvoiceLineID As System.Nullable(Of System.Guid) = Nothing

    <DataMember()>
    Public Property Term5InvoiceLineID As System.Nullable(Of System.Guid) = Nothing

    <DataMember()>
    Public Property Term6InvoiceLineID As System.Nullable(Of System.Guid) = Nothing

    ''' <summary>
    ''' Both flags default to False and fill NOT NULL bit columns, so they always need a value when
    ''' stored.
    ''' </summary>
    <DataMember()>
    Public Property DeliveryOffered As Boolean = False

    <DataMember()>
    Public Property DeliveryRequired As Boolean = False

    ''' <summary>
    ''' String constants are used rather than an Enum so a status can serve directly as the String
    ''' default and column value. Only "A" is declared here.
    ''' </summary>
    Public Class StatusEnum
        Public Const Active As System.String = "A"
    End Class

    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)

        ' With UseMasterDatabase True this becomes "tblPurchaseMaster", and every index name below
        ' uses it as a prefix, e.g. "tblPurchaseMaster_VATCode".
        Dim Tablename As String = "tblPurchase"
        If UseMasterDatabase Then
            Tablename &= "Master"
        End If

        Dim MyList As New List(Of String)
        Dim sb As New System.Text.StringBuilder
        ' Columns follow the property order. Each non-nullable property maps to a NOT NULL column
        ' and each Nullable property to a NULL one, so the defaults above ("", Guid.Empty, 0,
        ' False) are valid rows. SQLite accepts these bracketed type names as given and assigns
        ' column affinity from them.
        sb.AppendLine("CREATE TABLE " & Tablename & "(")
        sb.AppendLine("  [PurchaseID] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [ApplicationDateTime] [datetime]  Not NULL, ")
        sb.AppendLine("  [OfferDate] [datetime]  NULL, ")
        sb.AppendLine("  [StartDate] [datetime]  NULL, ")
        sb.AppendLine("  [FinishDate] [datetime]  NULL, ")
        sb.AppendLine("  [ServiceType] [text]  Not NULL, ")
        sb.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [PupilID] [text]  NULL, ")
        sb.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
        sb.AppendLine("  [AdditionalInformationXML] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ResourceGroup] [text]  Not NULL, ")
        sb.AppendLine("  [ResourceType] [text]  NULL, ")
        sb.AppendLine("  [Quantity] [int]  Not NULL, ")
        sb.AppendLine("  [Booker] [text]  NULL, ")
        sb.AppendLine("  [Debtor] [text]  NULL, ")
        sb.AppendLine("  [ActivityRate] [text]  NULL, ")
        sb.AppendLine("  [DiscountDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Discount] [money]  Not NULL, ")
        sb.AppendLine("  [VATCode] [text]  Not NULL, ")
        sb.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Status] [nchar]  Not NULL, ")
        sb.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [AcademicYear] [text]  NULL, ")
        sb.AppendLine("  [Term1InvoiceLineID] [text]  NULL, ")
        sb.AppendLine("  [Term2InvoiceLineID] [text]  NULL, ")
        sb.AppendLine("  [Term3InvoiceLineID] [text]  NULL, ")
        sb.AppendLine("  [Term4InvoiceLineID] [text]  NULL, ")
        sb.AppendLine("  [Term5InvoiceLineID] [text]  NULL, ")
        sb.AppendLine("  [Term6InvoiceLineID] [text]  NULL, ")
        sb.AppendLine("  [DeliveryOffered] [bit]  Not NULL, ")
        sb.AppendLine("  [DeliveryRequired] [bit]  Not NULL, ")
        ' The three trailing columns have no property in this class, and none has a DEFAULT
        ' clause. An insert must therefore supply RecordDeleted explicitly or violate NOT NULL.
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        MyList.Add(sb.ToString)

        ' A fresh StringBuilder per statement keeps each index as its own list entry, since each
        ' entry holds one statement. AppendLine's trailing newline is harmless to SQLite.
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_AcademicYear On " & Tablename & " (AcademicYear)")
        MyList.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_ActivityRate On " & Tablename & " (ActivityRate)")
        MyList.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_Booker On " & Tablename & " (Booker)")
        MyList.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_Debtor On " & Tablename & " (Debtor)")
        MyList.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        ' The six term invoice columns are indexed one by one, so looking up a purchase from any
        ' term's invoice line can use an index.
        sb.AppendLine("CREATE INDEX " & Tablename & "_Term1InvoiceLineID On " & Tablename & " (Term1InvoiceLineID)")
        MyList.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_Term2InvoiceLineID On " & Tablename & " (Term2InvoiceLineID)")
        MyList.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_Term3InvoiceLineID On " & Tablename & " (Term3InvoiceLineID)")
        MyList.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_Term4InvoiceLineID On " & Tablename & " (Term4InvoiceLineID)")
        MyList.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_Term5InvoiceLineID On " & Tablename & " (Term5InvoiceLineID)")
        MyList.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_Term6InvoiceLineID On " & Tablename & " (Term6InvoiceLineID)")
        MyList.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_AdditionalInformationForm On " & Tablename & " (AdditionalInformationForm)")
        MyList.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        ' PupilID is nullable, so rows with NULL still go into this index but match no equality
        ' lookup on a pupil.
        sb.AppendLine("CREATE INDEX " & Tablename & "_PupilID On " & Tablename & " (PupilID)")
        MyList.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_ResourceGroup On " & Tablename & " (ResourceGroup)")
        MyList.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_ResourceType On " & Tablename & " (ResourceType)")
        MyList.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_ServiceType On " & Tablename & " (ServiceType)")
        MyList.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_VATCode On " & Tablename & " (VATCode)")
        MyList.Add(sb.ToString)

        ' Delete-then-insert keeps exactly one tblSyncTables row for this table name when the list
        ' is replayed. The second value here is 3, while PupilSchoolModel registers 2.
        MyList.Add("delete from tblSyncTables where TableName='" & Tablename & "'")
        MyList.Add("Insert into tblSyncTables values ('" & Tablename & "',3)")

        ' The caller receives the statements unexecuted and must run them in list order so the
        ' table exists before its indexes.
        Return MyList

    End Function

End Class
