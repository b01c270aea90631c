' Holds one process-wide lookup from database table name to a TableOptions value, which records a
' column name and three flags for that table. The first read of the Shared TableList property
' finds m_TableList still Nothing and calls loadTableList. That method creates the Hashtable and
' fills it with one literal entry per table, and every later read returns that same object without
' rebuilding it. Callers fetch an entry by its exact key and, under Option Strict On, must
' DirectCast the Object value back to TableOptions before reading a field. Nothing in the class
' clears or reloads the table, so its contents last for the life of the process unless a caller
' edits them through TableList.
Option Explicit On
Option Strict On

''' <summary>
''' Shared catalogue of per-table options, keyed by table name. All state is Shared, so every
''' form in the process reads the same catalogue.
''' </summary>
Public Class EducationCommonSharedData

	''' <summary>
	''' This is a Structure, so each value in TableList is a boxed copy. Casting an entry out
	''' gives another copy, and setting a field on that copy leaves the catalogue unchanged. To
	''' change a table's options, replace the entry under its key. A field left out of a New
	''' TableOptions With initializer keeps its default: the Booleans are False and
	''' PrimaryKeyColumn is Nothing.
	''' </summary>
	Public Structure TableOptions
		''' <summary>
		''' PrimaryKeyColumn - The name of the column/field that is used as the primary key field for 
		''' listing the table, this can be used to determine the column/field that any custom 
		''' ordering/sorting may be applied to, prior to RecordId being applied.
		''' </summary>
		Public PrimaryKeyColumn As String
		''' <summary>
		''' RecordCard - Can the record be represented as a Record Card
		''' </summary>
		Public RecordCard As Boolean
		''' <summary>
		''' Export - Will the table's data be available for export
		''' </summary>
		Public [Export] As Boolean
		''' <summary>
		''' Log - Will the table be logged. (mytblName_log)
		''' </summary>
		Public Log As Boolean
	End Structure

	''' <summary>
	''' Keys are table names as String and values are boxed TableOptions. Under Option Strict a
	''' caller must cast each value, for example DirectCast(TableList("tblPupil"),
	''' TableOptions). The Hashtable uses its default comparer, which is case-sensitive for
	''' strings, so "tblpupil" does not find "tblPupil". A name with no entry gives Nothing from
	''' the indexer rather than throwing.
	''' </summary>
	Public Shared ReadOnly Property TableList() As Hashtable
		Get
			' The table is built on the first read only, and every later read returns the same
			' Hashtable instance. ReadOnly fixes the reference, not the contents, so an entry
			' added or removed through this property is seen by all later callers.
			If m_TableList Is Nothing Then loadTableList()
			' The caller gets the Hashtable object itself, not a snapshot. Writing TableList(key)
			' = value replaces an existing entry for every reader. For a key not yet present, that
			' same assignment adds the entry without throwing, unlike the Add calls in
			' loadTableList.
			Return m_TableList
		End Get
	End Property
	''' <summary>
	''' Backing store for TableList. The getter treats Nothing here as its only sign that
	''' loadTableList has not run, and no code in this class sets the field back to Nothing.
	''' </summary>
	Private Shared m_TableList As Hashtable
	''' <summary>
	''' As a Shared Byte it starts at 0 before any assignment and can only hold whole numbers from 0
	''' through 255.
	''' </summary>
	Private Shared m_startAcademicYearMonth As Byte
	''' <summary>
	''' Called only from the TableList getter, and only while m_TableList is Nothing.
	''' </summary>
	Private Shared Sub loadTableList()
		' m_TableList is assigned before any entry is added. Hashtable.Add throws
		' ArgumentException when the key is already present, so a repeated table name below
		' makes the first read of TableList throw. After that, TableList is no longer Nothing,
		' and later reads return only the entries added before the repeat, without loading
		' again.
		m_TableList = New Hashtable
		' A Hashtable keeps no order, so enumerating TableList does not follow the order
		' written here. Anything that needs the tables sorted has to sort the keys itself.
		' There are 151 entries: 92 up to tblParameterFinance and 59 from tblPayScale on.
		With m_TableList
			' Every entry sets Export and Log to True. Only PrimaryKeyColumn and RecordCard
			' differ from one table to the next.
			.Add( _
			 "tblAccountType", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			' Reading this entry back gives PrimaryKeyColumn "Activity" and RecordCard True.
			' tblAccountType just above gives a zero-length column name and RecordCard False.
			.Add( _
			 "tblActivity", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Activity", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblActivityClassification", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "ActivityClassification", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblActivityGroup", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "ActivityGroup", _
			 .RecordCard = True _
			 } _
			)
			' ActivityClassification, ActivityGroup and ActivityRate set RecordCard True, while
			' ActivityPlan here and ActivityRateCharge below set it False, so tables with a shared
			' prefix do not share the flag.
			.Add( _
			 "tblActivityPlan", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "ActivityPlan", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblActivityRate", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "ActivityRate", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblActivityRateCharge", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "ActivityRateCharge", _
			 .RecordCard = False _
			 } _
			)
			' A zero-length PrimaryKeyColumn is not Nothing, so opts.PrimaryKeyColumn Is Nothing
			' is False for this entry. The VB = operator treats Nothing and "" as equal, so
			' opts.PrimaryKeyColumn = Nothing is True. Choose between the two tests with care.
			.Add( _
			 "tblActivityType", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			' The sort column is not always the table name without its prefix. Here it is
			' AllocHoursPlan, and other entries give HireID, MessageID and PaymentID, so read
			' the column from this catalogue rather than building it from the table name. This
			' entry uses implicit line continuation instead of trailing underscores; both
			' forms build the same value.
			.Add(
			 "tblAllocHours",
			 New TableOptions With {
			 .Export = True,
			 .Log = True,
			 .PrimaryKeyColumn = "AllocHoursPlan",
			 .RecordCard = True
			 }
			)
			' To change an option, copy it out, edit the copy and store it back. For example: Dim
			' o = DirectCast(TableList("tblArea"), TableOptions), then o.RecordCard = False, then
			' TableList("tblArea") = o. Without the last step the catalogue still holds True for
			' tblArea.
			.Add(
			 "tblArea",
			 New TableOptions With {
			 .Export = True,
			 .Log = True,
			 .PrimaryKeyColumn = "Area",
			 .RecordCard = True
			 }
			)
			.Add( _
			 "tblAssessment", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Assessment", _
			 .RecordCard = True _
			 } _
			)
			' A column name and a record card vary independently. tblAsset and tblBank both name a
			' column but set RecordCard False.
			.Add( _
			 "tblAsset", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Asset", _
			 .RecordCard = False _
			 } _
			)
			' Each table here whose name ends in Ledger, from tblAssetLedger through tblVATLedger,
			' gives a zero-length column name and RecordCard False.
			.Add( _
			 "tblAssetLedger", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblBank", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Bank", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblBankCharge", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblBankLedger", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			' BatchJobID and BatchJobLogID keep the table name and add an ID suffix, instead of
			' using the bare name as tblActivity does.
			.Add( _
			 "tblBatchJob", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "BatchJobID", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblBatchJobLog", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "BatchJobLogID", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblCalendarExcludeDate", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "CalendarExcludeDate", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblCash", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Cash", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblCashLedger", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblCashPaid", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblCashReceived", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			' CentreId ends in a lowercase d, unlike BatchJobID above. The spelling is stored as
			' typed and reaches callers unchanged.
			.Add( _
			 "tblCentre", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "CentreId", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblCheque", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			' The CL transaction tables (CLCredit, CLCreditLine, CLInvoice, CLInvoiceLine) give a
			' zero-length column. Their DL counterparts further down give TransID for headers and
			' TransLineID or TransLineId for lines.
			.Add( _
			 "tblCLCredit", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblCLCreditLine", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblCLInvoice", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblCLInvoiceLine", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblConfiguration", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblContractRate", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "ContractRate", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblContractRateDetail", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "ContractRateDetail", _
			 .RecordCard = False _
			 } _
			)
			' tblCorrespondence and tblCorrespondenceAttachment each name their own ID column
			' rather than sharing one.
			.Add( _
			 "tblCorrespondence", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "CorrespondenceID", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblCorrespondenceAttachment", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "CorrespondenceAttachmentID", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblCreditor", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Creditor", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblCreditorsLedger", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblCreditReason", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "CreditReason", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblCreditTransfer", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			' The key ends in the plural Users. A lookup must match it character for character, so
			' "tblCurrentUser" returns Nothing from the indexer.
			.Add( _
			 "tblCurrentUsers", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblDebitTransfer", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			' tblDebtor and tblCreditor both use the bare name as the column. They differ only in
			' RecordCard: True for Debtor and False for Creditor.
			.Add( _
			 "tblDebtor", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Debtor", _
			 .RecordCard = True _
			 } _
			)
			' TransID and TransLineId appear on several transaction tables, and the casing is
			' not consistent between entries. Each value is stored exactly as written, so a
			' case-sensitive comparison of column names treats TransID and TransId as
			' different.
			.Add( _
			 "tblDebtorPaymentInterface", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TransID", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblDebtorPaymentInterfaceLine", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TransLineId", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblDebtorsLedger", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			' The key is plural, DebtorsLetters, but the column is the singular DebtorsLetter.
			.Add( _
			 "tblDebtorsLetters", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "DebtorsLetter", _
			 .RecordCard = False _
			 } _
			)
			' DiaryUserId and DiaryVenueId end in Id. DirectDebitID, just below, ends in ID.
			.Add( _
			 "tblDiaryUser", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "DiaryUserId", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblDiaryVenue", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "DiaryVenueId", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblDirectDebit", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "DirectDebitID", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblDLCredit", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TransID", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblDLCreditLine", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TransLineID", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblDLInvoice", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TransID", _
			 .RecordCard = False _
			 } _
			)
			' This entry spells TransLineId, while tblDLCreditLine spells TransLineID. An ordinal
			' string comparison tells the two apart.
			.Add( _
			 "tblDLInvoiceLine", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TransLineId", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblEthnicGroup", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "EthnicGroup", _
			 .RecordCard = False _
			 } _
			)
			' Record cards are also set on tables whose column ends in ID, as here. tblInstrument,
			' tblSchool, tblTeacher and tblUser do the same.
			.Add( _
			 "tblExam", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "ExamID", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblExamBoard", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "ExamBoard", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblExpense", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Expense", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblExpenseLedger", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			' tblExternalSyncBatch and tblExternalSyncBatchItems both give a zero-length column,
			' unlike the correspondence pair above.
			.Add( _
			 "tblExternalSyncBatch", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblExternalSyncBatchItems", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblFaculty", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Faculty", _
			 .RecordCard = True _
			 } _
			)
			' The keys tblFinancialPeriods and tblFinancialYears are plural and must be looked up
			' with the trailing s.
			.Add( _
			 "tblFinancialPeriods", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblFinancialYears", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			' The column FunctionLog is the table name without tbl. tblBatchJobLog instead adds
			' ID.
			.Add( _
			 "tblFunctionLog", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "FunctionLog", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblFunding", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Funding", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblGenre", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Genre", _
			 .RecordCard = True _
			 } _
			)
			' GroupId and GroupMemberId end in Id, but tblGroupMemberProvision in the same family
			' uses the bare name with no suffix.
			.Add( _
			 "tblGroup", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "GroupId", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblGroupMember", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "GroupMemberId", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblGroupMemberProvision", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "GroupMemberProvision", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblInstrument", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "InstrumentID", _
			 .RecordCard = True _
			 } _
			)
			' The column here is Category alone, not InstrumentCategory.
			.Add( _
			 "tblInstrumentCategory", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Category", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblInstrumentGroup", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "InstrumentGroup", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblInstrumentHireLoan", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "HireID", _
			 .RecordCard = False _
			 } _
			)
			' Unlike tblInstrumentHireLoan just above, this entry's column is the full table name
			' without tbl.
			.Add( _
			 "tblInstrumentHireLoanProvision", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "InstrumentHireLoanProvision", _
			 .RecordCard = False _
			 } _
			)
			.Add(
			 "tblInstrumentLocation",
			 New TableOptions With {
			 .Export = True,
			 .Log = True,
			 .PrimaryKeyColumn = "InstrumentLocation",
			 .RecordCard = True
			 }
			)
			.Add( _
			 "tblInstrumentRepair", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "InstrumentRepairID", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblInstrumentType", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "InstrumentType", _
			 .RecordCard = True _
			 } _
			)
			' tblInterestPaid and tblInterestReceived match tblCashPaid and tblCashReceived: each
			' gives a zero-length column and RecordCard False.
			.Add( _
			 "tblInterestPaid", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblInterestReceived", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			' Written as TransId, while tblJournal, tblPayslip, tblDLCredit and tblDLInvoice
			' give TransID.
			.Add( _
			 "tblInternalBilling", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TransId", _
			 .RecordCard = False _
			 } _
			)
			' The column TransLineId uses the same Id casing as its header tblInternalBilling,
			' which gives TransId.
			.Add( _
			 "tblInternalBillingLine", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TransLineId", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblJournal", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TransID", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblJournalLine", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TransLineID", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblLeaveReason", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "LeaveReason", _
			 .RecordCard = True _
			 } _
			)
			' tblLoan, tblNTC, tblNTD and tblShare each name a column equal to the bare table
			' name. The matching Ledger table for each gives none.
			.Add( _
			 "tblLoan", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Loan", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblLoanLedger", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblNTC", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "NTC", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblNTCLedger", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblNTD", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "NTD", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblNTDLedger", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			' The RecordCard line in this entry has no trailing underscore. Implicit line
			' continuation is allowed before the closing brace, so the entry compiles the same as
			' its neighbours.
			.Add( _
			 "tblParameterAccounting", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False
			 } _
			)
			.Add(
			 "tblParameterEducation",
			 New TableOptions With {
			 .Export = True,
			 .Log = True,
			 .PrimaryKeyColumn = "",
			 .RecordCard = False
			 }
			)
			' tblParameterAccounting, tblParameterEducation and tblParameterFinance all give a
			' zero-length column and RecordCard False, as tblConfiguration does.
			.Add( _
			 "tblParameterFinance", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)

			.Add( _
			 "tblPayScale", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "PayScale", _
			 .RecordCard = True _
			 } _
			)
			' tblPayScale sets RecordCard True, but tblPayScalePoint here and tblTeacherPayScale
			' further down set it False.
			.Add( _
			 "tblPayScalePoint", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "PayScalePoint", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblPayslip", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TransID", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblPayslipLine", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TransLineID", _
			 .RecordCard = False _
			 } _
			)
			' The key capitalises Code but the column PostcodeID does not. Because the Hashtable
			' compares keys case-sensitively, looking up "tblPostcode" returns Nothing.
			.Add( _
			 "tblPostCode", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "PostcodeID", _
			 .RecordCard = False _
			 } _
			)
			' tblProvision, tblProvisionPeriod and tblProvisionType share a prefix, but only
			' tblProvisionType has RecordCard True.
			.Add( _
			 "tblProvision", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Provision", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblProvisionPeriod", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "ProvisionPeriod", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblProvisionType", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "ProvisionType", _
			 .RecordCard = True _
			 } _
			)
			' Of the tables whose names begin with tblPupil, only tblPupil itself has RecordCard
			' True. Its column PupilId ends in Id, while tblPupilTuition gives PupilTuitionID.
			.Add( _
			 "tblPupil", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "PupilId", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblPupilApplication", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "PupilApplication", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblPupilAttendance", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "PupilAttendanceId", _
			 .RecordCard = False _
			 } _
			)
			' This is the one table in the Pupil run with a zero-length column.
			.Add( _
			 "tblPupilImport", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblPupilProvision", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "PupilProvision", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblPupilSchool", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "PupilSchool", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblPupilTuition", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "PupilTuitionID", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblPupilTuitionDetail", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "PupilTuitionDetail", _
			 .RecordCard = False _
			 } _
			)
			' The column PupilWaitingID drops the List part of the table name.
			.Add( _
			 "tblPupilWaitingList", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "PupilWaitingID", _
			 .RecordCard = False _
			 } _
			)
			' tblRegisterKey names a column, while tblRegisterType just below gives a zero-length
			' one.
			.Add( _
			 "tblRegisterKey", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "RegisterKey", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblRegisterType", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblRemission", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Remission", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblRemissionScale", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "RemissionScale", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblReturnedReceipt", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblSalesLedger", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblSchedule", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Schedule", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblSchool", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "SchoolID", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblSchoolBilling", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "SchoolBilling", _
			 .RecordCard = False _
			 } _
			)
			' The column AdjustmentId keeps only the last word of the table name and ends in Id.
			.Add( _
			 "tblSchoolBillingAdjustment", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "AdjustmentId", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblSchoolType", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "SchoolType", _
			 .RecordCard = False _
			 } _
			)
			' This entry sits out of alphabetical order. That has no effect on lookup or on
			' enumeration order, since the Hashtable decides where each key goes.
			.Add( _
			 "tblDepartment", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Department", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblShare", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Share", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblShareLedger", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblSMSLog", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "MessageID", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblSponsor", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Sponsor", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblSubject", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Subject", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblSubsidy", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "Subsidy", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblTaskResult", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TaskResult", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblTeacher", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TeacherID", _
			 .RecordCard = True _
			 } _
			)
			' The key is plural but the column is the singular TeacherActivity.
			' tblTeacherContractAllowances below does the same with TeacherContractAllowance.
			.Add( _
			 "tblTeacherActivities", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TeacherActivity", _
			 .RecordCard = False _
			 } _
			)
			' Among the TeacherContract tables, only this one has RecordCard True. The Allowances,
			' Line and LineDetail tables are False.
			.Add( _
			 "tblTeacherContract", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TeacherContract", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblTeacherContractAllowances", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TeacherContractAllowance", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblTeacherContractLine", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TeacherContractLine", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblTeacherContractLineDetail", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TeacherContractLineDetail", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblTeacherFTE", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TeacherFTE", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblTeacherPayClaim", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TeacherPayClaim", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblTeacherPayment", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "PaymentID", _
			 .RecordCard = False _
			} _
			)
			.Add( _
			 "tblTeacherPayScale", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "TeacherPayScale", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblUser", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "UserID", _
			 .RecordCard = True _
			 } _
			)
			' The five UserData tables (Bit, Int, Real, SmallDateTime and Text) each use the table
			' name without tbl as the column, and none has RecordCard True.
			.Add( _
			 "tblUserDataBit", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "UserDataBit", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblUserDataInt", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "UserDataInt", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblUserDataReal", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "UserDataReal", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblUserDataSmallDateTime", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "UserDataSmallDateTime", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblUserDataText", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "UserDataText", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblUserField", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "UserField", _
			 .RecordCard = False _
			 } _
			)
			' Of the tables whose names begin with tblUser, only tblUser and tblUserGroup have
			' RecordCard True.
			.Add( _
			 "tblUserGroup", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "UserGroup", _
			 .RecordCard = True _
			 } _
			)
			.Add( _
			 "tblUserGroupRight", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "UserGroupRight", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblUserRight", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "UserRight", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblUserTab", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "UserTab", _
			 .RecordCard = False _
			 } _
			)
			' After the final Add below, loadTableList returns and the TableList getter hands the
			' filled table to the caller whose read started the load.
			.Add( _
			 "tblVATCode", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "VATCode", _
			 .RecordCard = False _
			 } _
			)
			.Add( _
			 "tblVATLedger", _
			 New TableOptions With { _
			 .Export = True, _
			 .Log = True, _
			 .PrimaryKeyColumn = "", _
			 .RecordCard = False _
			 } _
			)
		End With
	End Sub
End Class
