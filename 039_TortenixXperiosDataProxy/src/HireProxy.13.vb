' Queries and actions for hire records. The lookups read tblHire, or tblHireMaster when
' UseMasterDatabase is set. Three of them only build a WHERE filter and pass it to
' HireLookupAsync. HireLookupAwaitingProvidedAsync builds its full SQL itself, runs it over SQLite
' and converts each row with ReadLookup. On a failure it returns the reply with Success set to
' False and the error details, instead of throwing. The two progression methods post an InTestMode
' flag to server endpoints, and the last method counts hires with status 'R'.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Imports System.Net.Http
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports System.Data.Common

Partial Public Class HireProxy
	Inherits TortenixBaseProxy


#Region "Hire Lookup Functions"

	''' <summary>
	''' This returns a list of Hires that are 'waiting' i.e. Hire Status of W or L
	''' </summary>
	Public Async Function HireLookupWaitingAsync() As Task(Of ServerLKModelListReplyContext(Of LKHireModel))

		' The filter qualifies every column with this table name so that it still holds once the
		' lookup SQL joins other tables.
		Dim TableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")
		' With UseMasterDatabase set, this yields "tblHireMaster.Status in ('W','L') and
		' tblHireMaster.FinishDate is Null ...". A hire counts as waiting only while it is
		' unfinished, unaccepted and not deleted.
		Dim FilterString As String = $"{TableName}.Status in ('W','L') and {TableName}.FinishDate is Null and {TableName}.AcceptedDate is Null and {TableName}.RecordDeleted=0"
		Return Await HireLookupAsync(FilterString)
	End Function

	''' <summary>
	''' This returns a list of accepted Hires that require assignment but have no resources assigned
	''' </summary>
	Public Async Function HireLookupRequiredAssignmentAsync(ByVal ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))

		Dim FilterString As String
		Dim ctx As ServerLKModelListReplyContext(Of LKHireModel)
		Dim TableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")

		' Pupil adds the clause ServiceTypeCategory = 8 and School adds ServiceTypeCategory = 6.
		' Any other category gets no category clause at all. ServiceTypeCategory and ProgressedTo
		' are left unqualified by table name.
		If ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Pupil Then

			FilterString = $"ServiceTypeCategory = 8 and {TableName}.Status = 'A' and {TableName}.ResourcesAssigned=0 and {TableName}.FinishDate is Null and " &
						   $"{TableName}.RecordDeleted=0 and ProgressedTo is null"
			ctx = Await HireLookupAsync(FilterString)

		ElseIf ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.School Then

			FilterString = $"ServiceTypeCategory = 6 and {TableName}.Status = 'A' and {TableName}.ResourcesAssigned=0 and {TableName}.FinishDate is Null and " &
						   $"{TableName}.RecordDeleted=0 and ProgressedTo is null"
			ctx = Await HireLookupAsync(FilterString)

		Else
			FilterString = $"{TableName}.Status = 'A' and {TableName}.ResourcesAssigned=0 and {TableName}.FinishDate is Null and {TableName}.RecordDeleted=0 and ProgressedTo is null"
			ctx = Await HireLookupAsync(FilterString)

		End If

		Return ctx
	End Function


	''' <summary>
	''' This returns a list of accepted Hires whose assignments have been assigned but not yet provided or returned
	''' </summary>
	Public Async Function HireLookupAwaitingProvidedAsync(ByVal ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum) As Task(Of ServerModelListReplyContext(Of LKHireModel))

		' This reply is returned even when the query fails, and any rows read before the error
		' stay in ModelList.
		Dim ctx As New ServerModelListReplyContext(Of LKHireModel)
		' This table name is sent through so that we can add the master database name if it
		' is specified in the (proxy) call
		Dim TableName As String = "tblHire"
		If UseMasterDatabase Then TableName &= "Master"
		Dim OrderBy As String = GetLookupListSortOrder()
		' If no sort order comes back (an empty string), the list falls back to ordering by
		' application time on the chosen hire table.
		If OrderBy = "" Then OrderBy = "order by " & TableName & ".ApplicationDateTime"

		' Obtains the basic SQL for the lookup
		Dim SqlCmd = LookupSQL()

		Dim HireAssignmentName As String = "tblHireAssignment"
		If UseMasterDatabase Then HireAssignmentName &= "Master"

		' Because this is an inner join, a hire with several matching assignment rows may appear
		' once for each of those rows.
		SqlCmd &= " inner join " & HireAssignmentName & " on " & HireAssignmentName & ".HireID = " & TableName & ".HireID"

		' Each clause appended after this one begins with "and", so the where keyword must come
		' first. The trailing spaces keep the clauses apart.
		SqlCmd &= " where " & TableName & ".Status = 'A' and " & TableName & ".FinishDate is Null and " & TableName & ".RecordDeleted=0 "

		If ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Pupil Then
			SqlCmd &= "and ServiceTypeCategory = 8 "
		ElseIf ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.School Then
			SqlCmd &= "and ServiceTypeCategory = 6 "
		End If

		' An assignment qualifies only when it has been assigned but is neither provided nor
		' returned.
		SqlCmd &= " and " & HireAssignmentName & ".DateAssigned is Not Null and " & HireAssignmentName & ".DateProvided is Null and " & HireAssignmentName & ".DateReturned is Null and ProgressedTo is null "
		' The ORDER BY must be appended last so that it follows every where clause.
		SqlCmd &= OrderBy


		Using db As New DatabaseConnection
			Using cmd As New SqliteCommand(SqlCmd, db.Connection)
				Try
					cmd.CommandType = CommandType.Text
					' Only the command execution is awaited; each Rdr.Read call after it runs
					' synchronously.
					Using Rdr = Await cmd.ExecuteReaderAsync
						Do While Rdr.Read
							ctx.ModelList.Add(ReadLookup(Rdr))
						Loop
					End Using
				Catch ex As Exception
					ctx.Success = False
					' The error context keeps the method signature, and the next line adds the
					' full command text for diagnosis.
					ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
					ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using
		End Using
		Return ctx
	End Function

	Public Async Function ProcessPupilHireProgressionAsync(ByVal InTestMode As Boolean) As Task(Of ServerReplyContext)

		' Interpolating the Boolean gives a body of "InTestMode=True" or "InTestMode=False".
		Dim PostContent As String = $"InTestMode={InTestMode}"

		Return Await PostAsync($"Hire/ProcessPupilHireProgression", PostContent).ConfigureAwait(False)
	End Function

	Public Async Function ProcessSchoolHireProgressionAsync(ByVal InTestMode As Boolean) As Task(Of ServerReplyContext)

		Dim PostContent As String = $"InTestMode={InTestMode}"

		Return Await PostAsync($"Hire/ProcessSchoolHireProgression", PostContent).ConfigureAwait(False)
	End Function

	Public Async Function SelectWithdrawalRequestsCountAsync() As Task(Of ServerObjectReplyContext(Of Integer))
		Dim ctx As New ServerObjectReplyContext(Of Integer)
		' This count always reads tblHire, even when UseMasterDatabase is set.
		Dim SqlCmd As String = "Select	Count(*) 	from tblHire 	where Status = 'R' and tblHire.RecordDeleted = 0"

		Using db As New DatabaseConnection
			Using cmd As New SqliteCommand(SqlCmd, db.Connection)
				Try
					cmd.CommandType = CommandType.Text
					Dim Result = Await cmd.ExecuteScalarAsync
					' Count(*) always returns a single number, 0 when no rows match, and CType
					' converts it to Integer.
					ctx.ReplyObject = CType(Result, Integer)
				Catch ex As Exception
					ctx.Success = False
					ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using
		End Using
		Return ctx
	End Function

#End Region
End Class
