' Holds one hire record for serialization and builds the SQLite statements that create the table
' it is stored in. The class extends PupilActivityModel and adds hire fields marked as data
' members. It keeps its HireAssignmentModel children in a list, and AddHireAssignment fills that
' list with records that already point back at this hire. GetCreateSQLite is shared and needs no
' instance. It returns the CREATE TABLE statement, then one CREATE INDEX per lookup column, then
' two statements that register the table in tblSyncTables. StatusEnum supplies the
' single-character codes compared against the Status column.
Imports System.Text

''' <summary>
''' Each property marked DataMember is part of the serialized shape, and its default suits the
''' nullability of the matching column in the table built by GetCreateSQLite.
''' </summary>
Public Class HireModel
    Inherits PupilActivityModel

    ''' <summary>
    ''' Runs the base constructor only; the hire fields get their starting values from the property
    ''' initializers below.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Primary key of the hire, set to a new GUID each time an instance is built. AddHireAssignment
    ''' copies it into each assignment.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property HireID As Guid = Guid.NewGuid
    ''' <summary>
    ''' Starts as an empty string rather than Nothing because the Notes column is declared Not NULL.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property Notes As String = ""
    ''' <summary>
    ''' Nullable, matching the ResourceType column, which accepts NULL and is indexed.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property ResourceType As Guid? = Nothing
    ''' <summary>
    ''' Zero by default, so the Not NULL Quantity column has a number even when the caller never
    ''' sets one.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property Quantity As Integer = 0
    ''' <summary>
    ''' Empty by default for the same reason as Notes: the Narrative column is Not NULL.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property Narrative As String = ""
    ''' <summary>
    ''' This flag and ResourcesAssigned default to False, matching their Not NULL bit columns.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property LinkedHire As Boolean = False
    <Runtime.Serialization.DataMember()> Public Property ResourcesAssigned As Boolean = False
    ''' <summary>
    ''' TransferedFrom through ProgressedNotification are nullable, as are their columns.
    ''' TransferedFrom, AcademicYear and ProgressedFrom also get indexes in GetCreateSQLite.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property TransferedFrom As Guid? = Nothing
    <Runtime.Serialization.DataMember()> Public Property AcademicYear As Guid? = Nothing
    <Runtime.Serialization.DataMember()> Public Property AcceptedDate As DateTime? = Nothing
    <Runtime.Serialization.DataMember()> Public Property ProgressedFrom As Guid? = Nothing
    <Runtime.Serialization.DataMember()> Public Property ProgressedNotification As DateTime? = Nothing
    ''' <summary>
    ''' Both flags default to False to suit their Not NULL bit columns.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property DeliveryOffered As Boolean = False
    <Runtime.Serialization.DataMember()> Public Property DepositRequired As Boolean = False
    ''' <summary>
    ''' Unlike the properties above it, LedgerCode has no column in the table built by
    ''' GetCreateSQLite.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property LedgerCode As Guid? = Nothing
    ''' <summary>
    ''' The list is created with the object, so AddHireAssignment can append to it straight away. It
    ''' has no column in tblHire.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property HireAssignmentModels As List(Of HireAssignmentModel) = New List(Of HireAssignmentModel)

    ''' <summary>
    ''' Adds to the HireAssignmentModels collection.
    ''' </summary>
    Public Function AddHireAssignment() As HireAssignmentModel
        ' Builds a new assignment, stamps it with this hire's ID, appends it and returns it so the
        ' caller can fill in the rest.
        Dim NewHireAssignment As New HireAssignmentModel
        ' The ID is copied at this moment. If HireID is changed afterwards, assignments added
        ' earlier keep the old value.
        NewHireAssignment.HireID = HireID
        ' Each call adds a separate assignment; nothing checks for duplicates.
        HireAssignmentModels.Add(NewHireAssignment)
        Return NewHireAssignment
    End Function

    ''' <summary>
    ''' Returns the statements in the order they must run: the table first, because each CREATE
    ''' INDEX needs it to exist, and the sync registration last. The method only builds strings and
    ''' does not touch a database.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim sTableName As String = "tblHire"
        ' With UseMasterDatabase set, the name gains a Master suffix. True gives tblHireMaster and
        ' index names such as tblHireMaster_AcademicYear; False keeps tblHire and
        ' tblHire_AcademicYear.
        If UseMasterDatabase Then
            sTableName = sTableName & "Master"
        End If

        Dim lst As New List(Of String)

        Dim sqlCreate As New StringBuilder

        ' The bracketed type names are accepted by SQLite and mapped to its own type affinities,
        ' so the declared types guide storage rather than enforce it.
        sqlCreate.AppendLine("CREATE TABLE " + sTableName + "(")
        ' HireID is the primary key, so inserting a row whose GUID already exists in the table
        ' fails.
        sqlCreate.AppendLine("  [HireID] [text]  Not NULL Primary Key, ") 'uniqueidentifier  Not NULL,
        sqlCreate.AppendLine("  [ApplicationDateTime] [datetime]  Not NULL, ") 'datetime  Not NULL,
        sqlCreate.AppendLine("  [OfferDate] [datetime]  NULL, ") 'datetime  NULL,
        sqlCreate.AppendLine("  [StartDate] [datetime]  NULL, ") 'datetime  NULL,
        sqlCreate.AppendLine("  [FinishDate] [datetime]  NULL, ") 'datetime  NULL,
        sqlCreate.AppendLine("  [ServiceType] [text]  Not NULL, ") 'uniqueidentifier  Not NULL,
        sqlCreate.AppendLine("  [Notes] [nvarchar]  Not NULL, ") 'nvarchar  Not NULL,
        sqlCreate.AppendLine("  [PupilID] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [AdditionalInformationForm] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [AdditionalInformationXML] [nvarchar]  Not NULL, ") 'nvarchar  Not NULL,
        sqlCreate.AppendLine("  [ResourceGroup] [text]  Not NULL, ") 'uniqueidentifier  Not NULL,
        sqlCreate.AppendLine("  [ResourceType] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [Quantity] [int]  Not NULL, ") 'int  Not NULL,
        sqlCreate.AppendLine("  [Booker] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [Debtor] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [ActivityRate] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [DiscountCodeID] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [Remission] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [Bursary1] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [Bursary2] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [Bursary1Amt] [money]  Not NULL, ") 'money  Not NULL,
        sqlCreate.AppendLine("  [Bursary2Amt] [money]  Not NULL, ") 'money  Not NULL,
        sqlCreate.AppendLine("  [Subsidy] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [DiscountDsc] [nvarchar]  Not NULL, ") 'nvarchar  Not NULL,
        sqlCreate.AppendLine("  [Discount] [money]  Not NULL, ") 'money  Not NULL,
        sqlCreate.AppendLine("  [VATCode] [text]  Not NULL, ") 'uniqueidentifier  Not NULL,
        sqlCreate.AppendLine("  [Narrative] [nvarchar]  Not NULL, ") 'nvarchar  Not NULL,
        ' Holds one of the StatusEnum codes and is indexed near the end of this method.
        sqlCreate.AppendLine("  [Status] [nchar]  Not NULL, ") 'nchar  Not NULL,
        sqlCreate.AppendLine("  [Tags] [nvarchar]  Not NULL, ") 'nvarchar  Not NULL,
        sqlCreate.AppendLine("  [LinkedHire] [bit]  Not NULL, ") 'bit  Not NULL,
        sqlCreate.AppendLine("  [ResourcesAssigned] [bit]  Not NULL, ") 'bit  Not NULL,
        sqlCreate.AppendLine("  [TransferedFrom] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [AcademicYear] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [AcceptedDate] [datetime]  NULL, ") 'datetime  NULL,
        sqlCreate.AppendLine("  [ProgressedFrom] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [ProgressedNotification] [datetime]  NULL, ") 'datetime  NULL,
        sqlCreate.AppendLine("  [LeaveRequestNotificationDate] [datetime]  NULL, ") 'datetime  NULL,
        sqlCreate.AppendLine("  [LeaveRequestDate] [datetime]  NULL, ") 'datetime  NULL,
        sqlCreate.AppendLine("  [LeaveRequestInfo] [nvarchar]  Not NULL, ") 'nvarchar  Not NULL,
        sqlCreate.AppendLine("  [LeaveReasonInfo] [nvarchar]  Not NULL, ") 'nvarchar  Not NULL,
        sqlCreate.AppendLine("  [LeaveReason] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [Term1InvoiceLineID] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [Term2InvoiceLineID] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [Term3InvoiceLineID] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [Term4InvoiceLineID] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [Term5InvoiceLineID] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [Term6InvoiceLineID] [text]  NULL, ") 'uniqueidentifier  NULL,
        sqlCreate.AppendLine("  [DeliveryOffered] [bit]  Not NULL, ") 'bit  Not NULL,
        sqlCreate.AppendLine("  [DeliveryRequired] [bit]  Not NULL, ") 'bit  Not NULL,
        sqlCreate.AppendLine("  [DepositRequired] [bit]  Not NULL, ") 'bit  Not NULL,
        ' The last three columns close every table built in this document.
        sqlCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sqlCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        ' The closing parenthesis ends the statement on this line, so a new column must be added
        ' above it, with its own trailing comma.
        sqlCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        lst.Add(sqlCreate.ToString)

        ' A fresh StringBuilder for each index keeps every CREATE INDEX in its own list entry, one
        ' statement per string.
        sqlCreate = New StringBuilder

        ' Indexes are named table_column, so the master and non-master sets have distinct names
        ' and can sit in the same database.
        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_AcademicYear On " + sTableName + " (AcademicYear)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_ActivityRate On " + sTableName + " (ActivityRate)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_Booker On " + sTableName + " (Booker)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_Bursary1 On " + sTableName + " (Bursary1)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_Bursary2 On " + sTableName + " (Bursary2)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_Debtor On " + sTableName + " (Debtor)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_DiscountCodeID On " + sTableName + " (DiscountCodeID)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        ' Each of the six term invoice-line columns gets its own index, from Term1 here to Term6
        ' below.
        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_Term1InvoiceLineID On " + sTableName + " (Term1InvoiceLineID)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_Term2InvoiceLineID On " + sTableName + " (Term2InvoiceLineID)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_Term3InvoiceLineID On " + sTableName + " (Term3InvoiceLineID)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_Term4InvoiceLineID On " + sTableName + " (Term4InvoiceLineID)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_Term5InvoiceLineID On " + sTableName + " (Term5InvoiceLineID)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_Term6InvoiceLineID On " + sTableName + " (Term6InvoiceLineID)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_ProgressedFrom On " + sTableName + " (ProgressedFrom)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_LeaveReason On " + sTableName + " (LeaveReason)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_AdditionalInformationForm On " + sTableName + " (AdditionalInformationForm)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_PupilID On " + sTableName + " (PupilID)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_Remission On " + sTableName + " (Remission)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        ' ResourceGroup is indexed alongside ResourceType, although only ResourceType has a
        ' property in this class.
        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_ResourceGroup On " + sTableName + " (ResourceGroup)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_ResourceType On " + sTableName + " (ResourceType)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_ServiceType On " + sTableName + " (ServiceType)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_Subsidy On " + sTableName + " (Subsidy)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_VATCode On " + sTableName + " (VATCode)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_TransferedFrom On " + sTableName + " (TransferedFrom)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        ' Status is indexed too, so filtering rows by a StatusEnum code can use the index.
        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_Status On " + sTableName + " (Status)")
        lst.Add(sqlCreate.ToString)

        ' Deleting before inserting leaves one tblSyncTables row for this table name, so running
        ' the list again does not add a second one.
        lst.Add("delete from tblSyncTables where TableName='" + sTableName + "'")
        ' The insert gives no column names, so it relies on tblSyncTables having exactly these two
        ' columns in this order. The second value is 5 here, while the other tables in this
        ' document register 1.
        lst.Add("Insert into tblSyncTables values ('" + sTableName + "',5)")

        Return lst

    End Function

    ''' <summary>
    ''' The codes are String constants rather than an Enum, so a value read from the Status column
    ''' is compared as text against them.
    ''' </summary>
    Public Class StatusEnum
        Public Const Active As String = "A"
        Public Const Cancelled As String = "C"
        Public Const OfferDeclined As String = "D"
        Public Const Evaluating As String = "E"
        ''' <summary>
        ''' Codes do not always match the first letter of the name: Considering is L. Compare
        ''' against these constants rather than deriving a code from a name.
        ''' </summary>
        Public Const Considering As String = "L"
        Public Const ModificationRequested As String = "M"
        Public Const Offered As String = "O"
        Public Const RequestedCancellation As String = "R"
        Public Const ValidationRequired As String = "V"
        Public Const Waiting As String = "W"
    End Class

End Class
