Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentProxy
	Inherits TortenixBaseProxy

    '=========================================================================================================
    '   +++    Cannonical API ++++

#Region "Base"
	''' <summary>
	''' Create a new DLAdjustmentProxy
	''' </summary>
	Public Sub New()
	End Sub
		''' <summary>
	''' Create a new DLAdjustmentProxy with a private user key and optionally set it to sue the master database
	''' </summary>
	''' <param name="APIKey"></param>
	''' <param name="UseMaster"></param>
	''' <param name="UseUnauthorisedAPIService"></param>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		' The unauthorised service defaults to True here but to False in the master-only
		' constructor.
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub
		''' <summary>
	''' Create a new DLAdjustmentProxy and optionally set it to use the master database
	''' </summary>
	''' <param name="UseMaster"></param>
	''' <param name="UseUnauthorisedAPIService"></param>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub
		''' <summary>
	''' Validate the structure of a local DLAdjustment table, creating or updating it if necessary
	''' </summary>
	''' <returns>ServerObjectReplyContext(Of Boolean)</returns>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		' True means the table was already at the target version. It is set to False below once a
		' rebuild happens.
		Dim ReturnValue = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim TableName As String = "tblDLAdjustment"
		' Master mode uses a separate table, tblDLAdjustmentMaster, so the two caches never share
		' rows.
		If Me.UseMasterDatabase Then TableName &= "Master"
		Using con As New DatabaseConnection()
			' Raise this number whenever the table definition changes, so existing local caches
			' are dropped and recreated.
			Dim TargetVersion As Integer = 4
			Dim CurrentVersionResult As ServerObjectReplyContext(Of Integer)
			Dim TableExistsResult As ServerObjectReplyContext(Of Boolean)
			CurrentVersionResult = LocalDatabase.GetLocalObjectVersionNo(TableName, con.Connection)
			' If the version lookup fails, return before touching the table.
			If CurrentVersionResult.Success = False Then Return CurrentVersionResult.AsServerObjectReplyContext(Of Boolean)(False)
			TableExistsResult = LocalDatabase.TableExists(TableName, con.Connection)
			If TableExistsResult.Success = False Then Return TableExistsResult
			' Rebuild when the stored version is not 4 or the table is missing. A matching version
			' number alone does not prove the table still exists.
			If (CurrentVersionResult.ReplyObject <> TargetVersion) OrElse (TableExistsResult.ReplyObject = False) Then
				Dim UpdateSQL As List(Of String)
				Dim CmdResult As ServerReplyContext
				'Remove the existing table
				If TableExistsResult.ReplyObject = True Then
					' Dropping the table discards every cached row. The rows are not carried over
					' into the new structure.
					CmdResult = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", con.Connection)
					If CmdResult.Success = False Then
						ReturnValue.Success = False
						ReturnValue.ErrorContext = CmdResult.ErrorContext
						Return ReturnValue
					End If
				End If
				' The create statements are requested with the same master flag that chose the
				' table name.
				UpdateSQL = DLAdjustmentModel.GetCreateSQLite(Me.UseMasterDatabase)
				For Each sql In UpdateSQL
					CmdResult = LocalDatabase.ExecuteLocalSQL(sql, con.Connection)
					If CmdResult.Success = False Then
						ReturnValue.Success = False
						ReturnValue.ErrorContext = CmdResult.ErrorContext
						Return ReturnValue
					End If
				Next
				'Indicate that this operation has resulted in a table update
				ReturnValue.ReplyObject = False
			End If
		End Using
		' Success with True means no change was made. Success with False means the table was
		' created or rebuilt.
		Return ReturnValue
	End Function
		''' <summary>
	''' Read a LKDLAdjustmentModel from an SqliteDataReader
	''' </summary>
	''' <param name="sdr"></param>
	''' <returns>LKDLAdjustmentModel</returns>
	Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKDLAdjustmentModel
		Dim mAns As New LKDLAdjustmentModel
		' Non-nullable Guid columns are parsed from the column value. A NULL or malformed value
		' throws and aborts the whole read.
		mAns.TransID = System.Guid.Parse(sdr!TransID)
		mAns.TransNo = CInt(sdr!TransNo)
		mAns.TransType = CInt(sdr!TransType)
		mAns.TransDate = CDate(sdr!TransDate)
		mAns.Debtor = System.Guid.Parse(sdr!Debtor)
		mAns.Status = CStr(sdr!Status)
		mAns.AcademicYear = System.Guid.Parse(sdr!AcademicYear)
		mAns.AcademicYearTerm = CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr!AcademicYearTerm, "Guid")
		mAns.InvoiceTransID = System.Guid.Parse(sdr!InvoiceTransID)
		mAns.Tags = CStr(sdr!Tags)
		mAns.CreatedBy = System.Guid.Parse(sdr!CreatedBy)
		mAns.AuthorisedDate = CoreFunctions.ReadSQLiteNullable(Of System.DateTime)(sdr!AuthorisedDate, "DateTime")
		mAns.AuthorisedBy = CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr!AuthorisedBy, "Guid")
		mAns.CreditReason = CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr!CreditReason, "Guid")
		mAns.VATCode = System.Guid.Parse(sdr!VATCode)
		mAns.VATRate = CDec(sdr!VATRate)
		mAns.Cost = CDec(sdr!Cost)
		mAns.Subsidy = CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr!Subsidy, "Guid")
		mAns.SubsidyAmt = CDec(sdr!SubsidyAmt)
		mAns.SubsidyTransLineID = CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr!SubsidyTransLineID, "Guid")
		mAns.Bursary1 = CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr!Bursary1, "Guid")
		mAns.Bursary2 = CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr!Bursary2, "Guid")
		mAns.Bursary1Amt = CDec(sdr!Bursary1Amt)
		mAns.Bursary2Amt = CDec(sdr!Bursary2Amt)
		mAns.Remission = CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr!Remission, "Guid")
		mAns.RemissionAmt = CDec(sdr!RemissionAmt)
		mAns.DiscountCodeID = CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr!DiscountCodeID, "Guid")
		mAns.DiscountCodeAmt = CDec(sdr!DiscountCodeAmt)
		mAns.DiscountDsc = CStr(sdr!DiscountDsc)
		mAns.SiblingDiscount = CDec(sdr!SiblingDiscount)
		mAns.MultiDiscount = CDec(sdr!MultiDiscount)
		mAns.Discount = CDec(sdr!Discount)
		mAns.GoodsValue = CDec(sdr!GoodsValue)
		mAns.VATValue = CDec(sdr!VATValue)
		mAns.Narrative = CStr(sdr!Narrative)
		mAns.LedgerCode = System.Guid.Parse(sdr!LedgerCode)
		mAns.AdjReason = CStr(sdr!AdjReason)
		mAns.ServiceType = System.Guid.Parse(sdr!ServiceType)
		' CByte throws OverflowException for stored values outside 0 to 255.
		mAns.SourceType = CByte(sdr!SourceType)
		mAns.SourceID = CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr!SourceID, "Guid")
		mAns.ActivityRate = CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr!ActivityRate, "Guid")
		mAns.PupilID = CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr!PupilID, "Guid")
		mAns.Reference = CStr(sdr!Reference)
		mAns.ExportedDate = CoreFunctions.ReadSQLiteNullable(Of System.DateTime)(sdr!ExportedDate, "DateTime")

		Return mAns
	End Function
				''' <summary>
	''' Returns the SQL needed to retrieve all data for a lookup list from the local cache
	''' </summary>
	Public Function LookupSQL() As String
		Dim TableName As String = "tblDLAdjustment"
		If Me.UseMasterDatabase Then TableName &= "Master"

		' Select * is enough because ReadLookup reads columns by name, so column order does not
		' matter.
		Return "Select * from " & TableName & ""
	End Function
#End Region

#Region "Query API"
#Region "SelectBreakdownByTransID"
	''' <summary>
	''' Is used to return the adjustment breakdown against a given transaction line.
	''' </summary>
	''' <param name="TransID"></param>
	''' <returns>List(DLAdjustment_SelectBreakdownByTransIDModel)</returns>
	Public Async Function SelectBreakdownByTransIDAsync(TransID As System.Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustment_SelectBreakdownByTransIDModel))
		' The Guid is written in its default hyphenated form, for example
		' 00000000-0000-0000-0000-000000000000.
		Dim Params As String = String.Format("TransID={0}", TransID)

		Return Await Me.GetModelListAsync(Of DLAdjustment_SelectBreakdownByTransIDModel)("DLAdjustment/SelectBreakdownByTransID", Params).ConfigureAwait(False)
	End Function
#End Region

#End Region

#Region "Get/List API"
#Region "GetDLAdjustmentModelListByBursary2"
	''' <summary>
	''' Select a set of DLAdjustmentModel from the remote repository by searching on  the Bursary2 key
	''' </summary>
	''' <param name="Bursary2"></param>
	''' <returns>ServerModelListReplyContext(Of DLAdjustmentModel)</returns>
	Public Async Function GetDLAdjustmentModelListByBursary2Async(Bursary2 As System.Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
		Dim Params As String = String.Format("Bursary2={0}", Bursary2)

		Return Await Me.GetModelListAsync(Of DLAdjustmentModel)("DLAdjustment/GetDLAdjustmentModelListByBursary2", Params).ConfigureAwait(False)
	End Function
#End Region
#Region "GetDLAdjustmentModelListByCreditReason"
	''' <summary>
	''' Select a set of DLAdjustmentModel from the remote repository by searching on the CreditReason key
	''' </summary>
	''' <param name="CreditReason"></param>
	''' <returns>ServerModelListReplyContext(Of DLAdjustmentModel)</returns>
	Public Async Function GetDLAdjustmentModelListByCreditReasonAsync(CreditReason As System.Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
		Dim Params As String = String.Format("CreditReason={0}", CreditReason)

		Return Await Me.GetModelListAsync(Of DLAdjustmentModel)("DLAdjustment/GetDLAdjustmentModelListByCreditReason", Params).ConfigureAwait(False)
	End Function
#End Region
#Region "GetDLAdjustmentModelListByDebtor"
	''' <summary>
	''' Select a set of DLAdjustmentModel from the remote repository by searching on  the Debtor key
	''' </summary>
	''' <param name="Debtor"></param>
	''' <returns>ServerModelListReplyContext(Of DLAdjustmentModel)</returns>
	Public Async Function GetDLAdjustmentModelListByDebtorAsync(Debtor As System.Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
		Dim Params As String = String.Format("Debtor={0}", Debtor)

		Return Await Me.GetModelListAsync(Of DLAdjustmentModel)("DLAdjustment/GetDLAdjustmentModelListByDebtor", Params).ConfigureAwait(False)
	End Function
#End Region
#End Region


End Class
