' Reads debtor records from a SQLite database. Each lookup method builds a filter fragment and
' passes it to DebtorLookupAsync, choosing the table name from UseMasterDatabase.
' GetLookupDDPayments builds its query from DDLookupSQL, runs it and maps each row to a
' Debtor_SelectDDPaymentsModel. Errors are returned inside the reply object rather than thrown.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Reflection
Imports System.Text.Json
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class DebtorProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' The Guid is written in its default hyphenated form between single quotes. That text can't
	''' contain a quote, so no escaping is needed.
	''' </summary>
	Public Async Function DebtorLookupByDebtorAsync(Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDebtorModel))

		Dim TableName As String = If(UseMasterDatabase, "tblDebtorMaster", "tblDebtor")
		Return Await DebtorLookupAsync($"{TableName}.Debtor = '{Debtor}'")

	End Function

	Public Async Function DebtorLookupByDDStartDateAsync(DDStartDate As Date) As Task(Of ServerLKModelListReplyContext(Of LKDebtorModel))

		Dim TableName As String = If(UseMasterDatabase, "tblDebtorMaster", "tblDebtor")

		' The date is formatted down to milliseconds, so an equality test only matches stored text
		' written in exactly this layout.
		Return Await DebtorLookupAsync($"{TableName}.DDStartDate = '{DDStartDate:yyyy-MM-dd HH:mm:ss.fff}'")

	End Function

	Public Async Function DebtorLookupByContactNameContactIDAsync(ContactName As String, ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDebtorModel))

		Dim TableName As String = If(UseMasterDatabase, "tblDebtorMaster", "tblDebtor")

		' A null name becomes an empty string. Each single quote is doubled, so a value like it's
		' becomes it''s and stays inside the SQL string literal.
		Return Await DebtorLookupAsync($"ContactName = '{If(ContactName, "").Replace("'", "''")}' And ContactID = '{ContactID}'")

	End Function

	Public Async Function DebtorLookupByLastNameContactIDAsync(LastName As String, ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDebtorModel))

		Dim TableName As String = If(UseMasterDatabase, "tblDebtorMaster", "tblDebtor")

		Return Await DebtorLookupAsync($"LastName = '{If(LastName, "").Replace("'", "''")}' And ContactID = '{ContactID}'")

	End Function

	Public Async Function DebtorLookupByPostCodeAsync(PostCode As String) As Task(Of ServerLKModelListReplyContext(Of LKDebtorModel))

		Dim TableName As String = If(UseMasterDatabase, "tblDebtorMaster", "tblDebtor")

		Return Await DebtorLookupAsync($"PostCode = '{If(PostCode, "").Replace("'", "''")}'")

	End Function


	Public Async Function GetLookupDDPayments(ReturnJustNewAccounts As Boolean) As Task(Of ServerModelListReplyContext(Of Debtor_SelectDDPaymentsModel))

		Dim Result = New ServerModelListReplyContext(Of Debtor_SelectDDPaymentsModel)()

		Dim SQL As String = DDLookupSQL()

		If ReturnJustNewAccounts Then
			' The fragment starts with "and", so the text from DDLookupSQL must already end inside
			' a WHERE clause. The cutoff compares DDStartDate as text against a fixed value.
			SQL += " and DDStartDate>'2021-07-01' "
		End If

		' Sorting by start date first groups mandates that begin together, with contacts in name
		' order within each group.
		SQL += vbCrLf & " Order by DDStartDate,tblContact.LastName,tblContact.FirstName"

		Using DBConnection As New DatabaseConnection()
			Using Command = New SqliteCommand(SQL, DBConnection.Connection)

				Try

					Command.CommandType = CommandType.Text

					Using Reader As SqliteDataReader = Await Command.ExecuteReaderAsync()
						Do While Reader.Read()
							Dim DDPaymentModel As New Debtor_SelectDDPaymentsModel

							' Debtor is stored as text. A malformed value makes Guid.Parse throw,
							' which ends in the Catch block.
							DDPaymentModel.Debtor = Guid.Parse(CType(Reader.Item("Debtor"), String))
							DDPaymentModel.Individual = CType(Reader.Item("Individual"), Boolean)
							DDPaymentModel.Title = CType(Reader.Item("Title"), String)
							DDPaymentModel.FirstName = CType(Reader.Item("FirstName"), String)
							DDPaymentModel.ContactName = CType(Reader.Item("ContactName"), String)
							DDPaymentModel.Email = CType(Reader.Item("Email"), String)
							DDPaymentModel.Mobile1 = CType(Reader.Item("Mobile1"), String)
							DDPaymentModel.AddressLine1 = CType(Reader.Item("AddressLine1"), String)
							' Only DDStartDate is tested for DBNull. A NULL in any other column
							' fails its CType and ends the read through the Catch block.
							If Reader.Item("DDStartDate") Is DBNull.Value Then
								DDPaymentModel.DDStartDate = Nothing
							Else
								DDPaymentModel.DDStartDate = CType(Reader.Item("DDStartDate"), Date)
							End If
							DDPaymentModel.DDSortCode = CType(Reader.Item("DDSortCode"), String)
							DDPaymentModel.DDAccountNo = CType(Reader.Item("DDAccountNo"), String)
							DDPaymentModel.DDAccountName = CType(Reader.Item("DDAccountName"), String)
							DDPaymentModel.DDRef = CType(Reader.Item("DDRef"), String)
							DDPaymentModel.DDAmount = CType(Reader.Item("DDAmount"), Decimal)

							Result.ModelList.Add(DDPaymentModel)

						Loop
					End Using

					Return Result


				Catch ex As Exception
					' Rows added before the failure stay in ModelList, so callers should check
					' Success before using the list.
					Result.Success = False
					Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
					' The command text is attached so the failing SQL can be reproduced.
					Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
					Return Result
				End Try

			End Using
		End Using


	End Function


End Class
