Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text

''' <summary>
''' Model represents a DLInvoice record within the database
''' </summary>
Public Class DLInvoiceModel
    Inherits Core.ListBaseModel

    ''' <summary>
    ''' These options have no column in the table built below.
    ''' </summary>
    Public Enum InvoiceOptionEnum
        All = 0
        Outstanding = 1
        Disputed = 2
        Inreview = 3
        ' The invoice lookup's names: None filters nothing, Unpaid is what is outstanding.
        None = All
        Unpaid = Outstanding
        Draft = 4
        Release = 5
    End Enum

    Public Sub New()
    End Sub

#Region "Properties"
    '''<Summary>
    ''' Gets or sets the TransID
    '''</Summary>
    <DataMember()>
    Public Property TransID As Guid = Guid.NewGuid
    '''<Summary>
    ''' Gets or sets the TransNo
    '''</Summary>
    <DataMember()>
    Public Property TransNo As Integer = 0
    '''<Summary>
    ''' Gets or sets the TransDate
    '''</Summary>
    <DataMember()>
    Public Property TransDate As Date = Date.Now
    '''<Summary>
    ''' Gets or sets the Debtor
    '''</Summary>
    <DataMember()>
    Public Property Debtor As Guid = Guid.Empty
    '''<Summary>
    ''' Gets or sets the TransValue
    '''</Summary>
    <DataMember()>
    Public Property TransValue As Decimal = 0.0
    '''<Summary>
    ''' Gets or sets the PaidValue
    '''</Summary>
    <DataMember()>
    Public Property PaidValue As Decimal = 0.0
    '''<Summary>
    ''' Gets or sets the Status
    '''</Summary>
    <DataMember()>
    Public Property Status As String = "D"
    '''<Summary>
    ''' Gets or sets the OrderNo
    '''</Summary>
    <DataMember()>
    Public Property OrderNo As String = ""
    '''<Summary>
    ''' Gets or sets the InvoiceHeading
    '''</Summary>
    <DataMember()>
    Public Property InvoiceHeading As String = ""
    '''<Summary>
    ''' Gets or sets the AcademicYear
    '''</Summary>
    <DataMember()>
    Public Property AcademicYear As Guid = Guid.Empty
    '''<Summary>
    ''' Gets or sets the AcademicYearTerm
    '''</Summary>
    <DataMember()>
    Public Property AcademicYearTerm As Guid? = Nothing
    '''<Summary>
    ''' Gets or sets the InvoiceType
    '''</Summary>
    <DataMember()>
    Public Property InvoiceType As Byte = InvoiceTypeEnum.YearlyInvoice
    '''<Summary>
    ''' Gets or sets the PaymentSchedule
    '''</Summary>
    <DataMember()>
    Public Property PaymentSchedule As Guid? = Nothing
    '''<Summary>
    ''' Gets or sets the CreatedBy
    '''</Summary>
    <DataMember()>
    Public Property CreatedBy As Guid = Guid.Empty
    '''<Summary>
    ''' Gets or sets the Tags
    '''</Summary>
    <DataMember()>
    Public Property Tags As String = ""
    '''<Summary>
    ''' Gets or sets the ExportedDate
    '''</Summary>
    <DataMember()>
    Public Property ExportedDate As Date? = Nothing
    ''' <summary>
    ''' The invoice lines are serialised with the invoice but have no column in tblDLInvoice.
    ''' AddDLInvoiceLine is the method that fills this list with lines linked to this invoice.
    ''' </summary>
    <DataMember()>
    Public Property DLInvoiceLineModels As List(Of DLInvoiceLineModel) = New List(Of DLInvoiceLineModel)
#End Region

#Region "Types"
    ''' <summary>
    ''' These values are stored in the tinyint InvoiceType column, so the numbers count, not the
    ''' order of declaration. TermlyInvoice is 2 even though it is listed last, and new invoices
    ''' default to YearlyInvoice (1).
    ''' </summary>
    Public Enum InvoiceTypeEnum
        <Description("Yearly Invoice")> YearlyInvoice = 1
        <Description("Audition")> AuditionInvoice = 11
        <Description("Event")> EventInvoice = 12
        <Description("Study")> StudyInvoice = 13
        <Description("Exams Sessions")> ExamSessionInvoice = 15
        <Description("Resource Purchase")> ResourcePurchase = 16
        <Description("Termly Invoice")> TermlyInvoice = 2
    End Enum

    ''' <summary>
    ''' New invoices start with Status "D", which is Disputed in this list. "R" here means
    ''' Review, unlike Rejected in DLReceiptModel.StatusEnum.
    ''' </summary>
    Public Class StatusEnum
        Public Const Disputed As String = "D"
        Public Const Normal As String = "N"
        Public Const Pending As String = "P"
        Public Const Review As String = "R"
    End Class
#End Region

    ''' <summary>
    ''' Gets the SQLite table creation command
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        ' The table name is "tblDLInvoice", or "tblDLInvoiceMaster" when UseMasterDatabase is
        ' True. The indexes and the sync row use the same name.
        Dim TableName As String = "tblDLInvoice"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim Response As New List(Of String)

        Dim S As StringBuilder = New StringBuilder()
        S.AppendLine("CREATE TABLE " & TableName & "(")
        S.AppendLine("  [TransID] [text]  Not NULL Primary Key, ")
        S.AppendLine("  [TransNo] [int]  Not NULL, ")
        S.AppendLine("  [TransDate] [datetime]  Not NULL, ")
        S.AppendLine("  [Debtor] [text]  Not NULL, ")
        S.AppendLine("  [TransValue] [money]  Not NULL, ")
        S.AppendLine("  [PaidValue] [money]  Not NULL, ")
        S.AppendLine("  [Status] [nvarchar]  Not NULL, ")
        S.AppendLine("  [OrderNo] [nvarchar]  Not NULL, ")
        S.AppendLine("  [InvoiceHeading] [nvarchar]  Not NULL, ")
        ' AcademicYear is Not NULL here, while the journal and receipt tables allow NULL. The
        ' property is a non-nullable Guid, so Guid.Empty is written when no year is set.
        S.AppendLine("  [AcademicYear] [text]  Not NULL, ")
        S.AppendLine("  [AcademicYearTerm] [text]  NULL, ")
        S.AppendLine("  [InvoiceType] [tinyint]  Not NULL, ")
        S.AppendLine("  [PaymentSchedule] [text]  NULL, ")
        S.AppendLine("  [CreatedBy] [text]  Not NULL, ")
        S.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        S.AppendLine("  [ExportedDate] [datetime]  NULL, ")
        S.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        S.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        S.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_AcademicYearTerm On " & TableName & " (AcademicYearTerm)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_PaymentSchedule On " & TableName & " (PaymentSchedule)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_CreatedBy On " & TableName & " (CreatedBy)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_TransIDDebtor On " & TableName & " (TransID,Debtor)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_Status On " & TableName & " (Status)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        ' Debtor leads this index, so it serves lookups on Debtor, on Debtor and AcademicYear,
        ' or on all three columns.
        S.AppendLine("CREATE INDEX " & TableName & "_DebtorAcademicYearInvoiceType On " & TableName & " (Debtor,AcademicYear,InvoiceType)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_DebtorInvoiceType On " & TableName & " (Debtor,InvoiceType)")
        Response.Add(S.ToString())

        Response.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' This table registers with 3, while the journal, receipt and refund-line tables
        ' register with 1.
        Response.Add("Insert into tblSyncTables values ('" & TableName & "',3)")

        Return Response
    End Function

    ''' <summary>
    ''' The new line gets this invoice's TransID, which is set to a new Guid on construction, so
    ''' the line links to its invoice before anything is saved. If TransID is changed later,
    ''' lines already added keep the old value.
    ''' </summary>
    Public Function AddDLInvoiceLine() As DLInvoiceLineModel
        Dim Response As New DLInvoiceLineModel
        Response.TransID = Me.TransID
        DLInvoiceLineModels.Add(Response)
        Return Response
    End Function

End Class
