' Debtor data access for two paths: SQL text for lookups against a local SQLite database, and
' calls to server operations under the "Debtor/" routes. The UseMasterDatabase flag, set by the
' constructors, selects the "Master" local table name in ValidateLocalTable and is passed to
' TransformLookupSQL by both lookup queries. ReadLookup turns each row of the LookupSQL query into
' an LKDebtorModel, so the two must keep matching column names. The async methods send their
' arguments to GetModelListAsync as form-style strings.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy
    Private Const sql_Debtor_SelectFinancialSummary As String = "Select	ifnull((Select SUM(transValue) from vw_Debtor_Ledger where vw_Debtor_Ledger.Debtor=@Debtor and Status<>'P'),0) As DebtorBalance,		ifnull((Select SUM(Amount) from tblPaymentScheduleLine											inner join tblPaymentSchedule On tblPaymentSchedule.PaymentSchedule=tblPaymentScheduleLine.PaymentSchedule											where tblPaymentSchedule.Debtor=@Debtor											And tblPaymentScheduleLine.Status<>'S'											And tblPaymentSchedule.Status in ('A','H')),0) as ScheduledPayments,		ifnull((Select tblPaymentScheduleLine.Status from tblPaymentScheduleLine											inner join tblPaymentSchedule On tblPaymentSchedule.PaymentSchedule=tblPaymentScheduleLine.PaymentSchedule											where tblPaymentSchedule.Debtor=@Debtor											And tblPaymentScheduleLine.Status<>'P'											order by DueDate Desc Limit 1) ,'') as LastCardPaymentStatus, 		(Select TransDate from vw_Debtor_Ledger where vw_Debtor_Ledger.Debtor=@Debtor And TransType in (520,560) order by TransDate desc Limit 1) as LastPayment, 		(Select TransDate from vw_Debtor_Ledger where vw_Debtor_Ledger.Debtor=@Debtor And TransType in (110,115) order by TransDate desc Limit 1) as LastInvoice"
    ''' <summary>
    ''' Lists only debtors set up for direct debit: not on manual payments, with a positive amount
    ''' and a start date. ContactName holds the surname for individuals and the organisation name
    ''' otherwise, the same rule GetLookupListSortOrder sorts by.
    ''' </summary>
    Public Function DDLookupSQL() As String
        Return TransformLookupSQL("select 
	tblDebtor.Debtor,
	tblContact.Individual,
	tblContact.Title,
	tblContact.FirstName,
	case Individual	
		when 1 then tblContact.LastName
		else tblContact.ContactName
	end as ContactName,
	tblContact.Email,
	tblContact.Mobile1,
	tblContact.AddressLine1,
	DDStartDate,
	DDSortCode,
	DDAccountNo,
	DDAccountName,
	DDRef,
	DDAmount
	from tblDebtor
	inner join tblContact on ContactID=tblDebtor.Debtor
	where ManualPayments=0
	and DDAmount>0
	and DDStartDate is not Null", UseMasterDatabase)
    End Function
    Public Sub New()
        MyBase.New()

    End Sub
    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the UseMaster-only overload,
    ''' so picking an overload changes that flag unless it is passed.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' ReplyObject is True when the local table already existed at the current version and False
    ''' when it had to be created or rebuilt, so callers can tell whether local data was lost. A
    ''' failure in the version or existence check returns at once, before anything is dropped.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim res As New ServerObjectReplyContext(Of Boolean)
        res.ReplyObject = True
        Dim name As String = "tblDebtor"
        ' Master and non-master data are kept in separate local tables, each versioned under its
        ' own name.
        If UseMasterDatabase Then name = name & "Master"
        Using ldc As New DatabaseConnection()
            'Ensure ObjectVersion table is updated so that code changes are reflected in local databases.
            '1 = New table
            '2 = Major Changes that require the local table to be recreated.
            Const CurrentLocalTableVersion As Integer = 2
            Dim vres = LocalDatabase.GetLocalObjectVersionNo(name, ldc.Connection)
            If vres.Success = False Then Return vres.AsServerObjectReplyContext(False)
            Dim tres = LocalDatabase.TableExists(name, ldc.Connection)
            If tres.Success = False Then Return tres
            ' Rebuild when the stored version differs or the table is missing. Example: stored
            ' version 1 with the table present drops it and recreates it, while version 2 with no
            ' table only creates it; both give ReplyObject False.
            If vres.ReplyObject <> CurrentLocalTableVersion OrElse tres.ReplyObject = False Then
                If tres.ReplyObject Then
                    ' The drop must succeed before creating, otherwise the CREATE statements would
                    ' meet the old table, so a failure is returned with its ErrorContext.
                    Dim dres = LocalDatabase.ExecuteLocalSQL("Drop table " & name & "", ldc.Connection)
                    If dres.Success = False Then
                        res.Success = False
                        res.ErrorContext = dres.ErrorContext
                        Return res
                    End If
                End If
                Dim cres As List(Of String) = DebtorModel.GetCreateSQLite(UseMasterDatabase)
                ' Each statement from GetCreateSQLite runs in order on the same connection, so any
                ' later statements can rely on the table made by the first.
                For Each sql As String In cres
                    LocalDatabase.ExecuteLocalSQL(sql, ldc.Connection)
                Next
                res.ReplyObject = False
            End If
        End Using
        Return res
    End Function

    ''' <summary>
    ''' A plain container for a reply: modellist is an auto-property and every other property just
    ''' reads and writes its private backing field.
    ''' </summary>
    Public Class ResponseObjectModel
        Public Property modellist() As List(Of Object)
        Public Property tag() As Object
            Get
                Return m_tag
            End Get
            Set(ByVal value As Object)
                m_tag = value
            End Set
        End Property
        Private m_tag As Object
        Public Property nextlink() As Object
            Get
                Return m_nextlink
            End Get
            Set(ByVal value As Object)
                m_nextlink = value
            End Set
        End Property
        Private m_nextlink As Object
        Public Property success() As Boolean
            Get
                Return m_success
            End Get
            Set(ByVal value As Boolean)
                m_success = value
            End Set
        End Property
        Private m_success As Boolean
        Public Property errorContext() As ErrorContext
            Get
                Return m_errorContext
            End Get
            Set(ByVal value As ErrorContext)
                m_errorContext = value
            End Set
        End Property
        Private m_errorContext As ErrorContext
        Public Property resultInformation() As String
            Get
                Return m_resultInformation
            End Get
            Set(ByVal value As String)
                m_resultInformation = value
            End Set
        End Property
        Private m_resultInformation As String
        Public Property internetConnection() As Boolean
            Get
                Return m_internetConnection
            End Get
            Set(ByVal value As Boolean)
                m_internetConnection = value
            End Set
        End Property
        Private m_internetConnection As Boolean
    End Class
    ''' <summary>
    ''' Each column read here must appear in LookupSQL under the same name. Guid.Parse throws if
    ''' Debtor is not a valid GUID string. Dates and ZendevioContactID go through
    ''' ReadSQLiteNullable so that a null column gives an empty value.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDebtorModel
        ' Columns not passed through ReadSQLiteNullable are assigned by implicit conversion, so a
        ' null in one of them fails the conversion instead of giving an empty value.
        Dim mdl As New LKDebtorModel With {
           .Debtor = Guid.Parse(sdr("Debtor")),
           .AccountNo = sdr("AccountNo"),
           .DebtorStatus = sdr("DebtorStatus"),
           .DebtAllowanceDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DebtAllowanceDate"), "DateTime"),
           .DebtAllowanceNotes = sdr("DebtAllowanceNotes"),
           .InstallmentOption = sdr("InstallmentOption"),
           .DDSortCode = sdr("DDSortCode"),
           .DDAccountNo = sdr("DDAccountNo"),
           .DDAccountName = sdr("DDAccountName"),
           .DDAmount = sdr("DDAmount"),
           .DDRef = sdr("DDRef"),
           .DDStartDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DDStartDate"), "DateTime"),
           .DDNextPaymentDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DDNextPaymentDate"), "DateTime"),
           .DDSubmittedAmount = sdr("DDSubmittedAmount"),
           .DDSubmittedDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DDSubmittedDate"), "DateTime"),
           .GiftAidAgreementDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("GiftAidAgreementDate"), "DateTime"),
           .LastPaymentReminder = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("LastPaymentReminder"), "DateTime"),
           .OutstandingBalance = sdr("OutstandingBalance"),
           .ScheduledPayments = sdr("ScheduledPayments"),
           .LastInvoiceDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("LastInvoiceDate"), "DateTime"),
           .LastPaymentDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("LastPaymentDate"), "DateTime"),
           .LastCardPaymentStatus = (sdr("LastCardPaymentStatus")),
           .ContactName = sdr("ContactName"),
         .Individual = sdr("Individual"),
         .ContactCategory = sdr("ContactCategory"),
         .Title = sdr("Title"),
         .FirstName = sdr("FirstName"),
         .LastName = sdr("LastName"),
         .AddressLine1 = sdr("AddressLine1"),
         .AddressLine2 = sdr("AddressLine2"),
         .Town = sdr("Town"),
         .County = sdr("County"),
         .PostCode = sdr("PostCode"),
         .Email = sdr("Email"),
         .FinanceEmail = sdr("FinanceEmail"),
         .Mobile1 = sdr("Mobile1"),
         .LandLine1 = sdr("LandLine1"),
         .ZendevioContactID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ZendevioContactID"), "Guid"),
         .BlockAllCommunication = sdr("BlockAllCommunication"),
         .Archive = sdr("Archive")
        }
        Return mdl
    End Function
    ''' <summary>
    ''' Debtor joins to tblContact through ContactID, so each debtor row carries its contact's name,
    ''' address and contact details. Archive is qualified so it is read from tblDebtor.
    ''' </summary>
    Public Function LookupSQL() As String
        Return TransformLookupSQL("select  Debtor,
			AccountNo,
			DebtorStatus,
			DebtAllowanceDate,
			DebtAllowanceNotes,
			InstallmentOption,
			DDSortCode,
			DDAccountNo,
			DDAccountName,
			DDAmount,
			DDRef,
			DDStartDate,
			DDNextPaymentDate,
			DDSubmittedAmount,
			DDSubmittedDate,
			GiftAidAgreementDate,
			LastPaymentReminder,
			OutstandingBalance,
			ScheduledPayments,
			LastInvoiceDate,
			LastPaymentDate,
			LastCardPaymentStatus,
			ContactName,
			Individual,
			ContactCategory,
			Title,
			FirstName,
			LastName,
			AddressLine1,
			AddressLine2,
			Town,
			County,
			PostCode,
			Email,
			FinanceEmail,
			Mobile1,
			LandLine1,
			ZendevioContactID,
			BlockAllCommunication,
			tblDebtor.Archive
			from
			tblDebtor
			inner join tblContact on tblContact.ContactID=Debtor
		", UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Individuals sort by surname and others by organisation name in one alphabetical list, e.g.
    ''' an individual with LastName "Brook" falls between organisations named "Acme" and "Carter".
    ''' </summary>
    Protected Overrides Function GetLookupListSortOrder() As String
        Return "order by case when Individual=1 then LastName else ContactName end"
    End Function
    'Debtor_GenerateCreditsFromMissingLessons
    Public Async Function GenerateCreditsFromMissingLessonsAsync(HTML As String, WebLink As String) As Task(Of ServerModelListReplyContext(Of Debtor_GenerateCreditsFromMissingLessonsModel))
        ' Both values are URL-encoded so characters such as '&' or '=' inside the HTML cannot
        ' split the form fields; "a&b" is sent as "a%26b".
        Dim data As String = String.Format("HTML={0}&WebLink={1}", System.Net.WebUtility.UrlEncode(HTML), System.Net.WebUtility.UrlEncode(WebLink))
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronisation context.
        Return Await GetModelListAsync(Of Debtor_GenerateCreditsFromMissingLessonsModel)("Debtor/GenerateCreditsFromMissingLessons", data).ConfigureAwait(False)
    End Function
    'Debtor_SelectIndividualInvoicesToRaise
    Public Async Function SelectIndividualInvoicesToRaiseAsync(AcademicYear As Guid, AcademicYearTerm As Guid, CalculateOnly As Boolean) As Task(Of ServerModelListReplyContext(Of Debtor_SelectIndividualInvoicesToRaiseModel))
        ' Guids and the Boolean are formatted without encoding; default Guid text uses only hex
        ' digits and hyphens, and the Boolean gives "True" or "False", so neither contains a field
        ' separator.
        Dim data As String = String.Format("AcademicYear={0}&AcademicYearTerm={1}&CalculateOnly={2}", AcademicYear, AcademicYearTerm, CalculateOnly)
        Return Await GetModelListAsync(Of Debtor_SelectIndividualInvoicesToRaiseModel)("Debtor/SelectIndividualInvoicesToRaise", data).ConfigureAwait(False)
    End Function
    'Debtor_SelectLapsedPupilConsents
    Public Async Function SelectLapsedPupilConsentsAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of Debtor_SelectLapsedPupilConsentsModel))
        ' The Guid is sent in its default hyphenated form as the only field.
        Dim data As String = String.Format("Debtor={0}", Debtor)
        Return Await GetModelListAsync(Of Debtor_SelectLapsedPupilConsentsModel)("Debtor/SelectLapsedPupilConsents", data).ConfigureAwait(False)
    End Function
End Class
