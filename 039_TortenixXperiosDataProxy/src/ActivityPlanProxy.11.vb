' Reads which activity plans and academic years a teacher has diary entries in from the local
' SQLite store, creates a pending one-to-one plan by saving the plan and then its year, and
' fetches activity plan models from the server. The two server methods build a query string and
' hand it, with an endpoint path, to the base class list or single-model helper.
Imports System.IO.Compression
Imports System.Net.Http
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanProxy
	Inherits TortenixBaseProxy

#Region "Lookup Load"

	''' <summary>
	''' Returns distinct (ActivityPlan, AcademicYear) pairs, the key being the plan and the value
	''' the year, so one plan can appear once per year it spans.
	''' </summary>
	Public Async Function ActivityPlanLookupTeacherYearsAsync(TeacherID As System.Guid) As Task(Of ServerObjectListReplyContext(Of System.Collections.Generic.KeyValuePair(Of System.Guid, System.Guid)))

		Dim oReply As New ServerObjectListReplyContext(Of System.Collections.Generic.KeyValuePair(Of System.Guid, System.Guid))
		Dim StrSQL As String = "Select Distinct ActivityPlan,tblActivityPlanYear.AcademicYear 
						from tblDiary
						inner join tblActivityPlanYear on tblActivityPlanYear.ActivityPlanYear=tblDiary.ActivityPlanYear
						Where Owner=@Owner"

		Using oConnection As New DatabaseConnection
			Using oCMD As New SqliteCommand(StrSQL, oConnection.Connection)

				Try
					oCMD.CommandType = CommandType.Text
					' The owner is bound as Guid text, so only rows whose Owner column holds the
					' same textual form will match.
					oCMD.Parameters.AddWithValue("@Owner", TeacherID.ToString)

					Using oDR = Await oCMD.ExecuteReaderAsync
						While oDR.Read
							Dim kvp As System.Collections.Generic.KeyValuePair(Of System.Guid, System.Guid)
							' A null column or malformed GUID throws here, which jumps to the
							' Catch, so one bad row fails the whole reply even though earlier rows
							' were already added.
							kvp = New KeyValuePair(Of Guid, Guid)(Guid.Parse(CType(oDR("ActivityPlan"), String)), Guid.Parse(CType(oDR("AcademicYear"), String)))
							oReply.ObjectList.Add(kvp)
						End While
					End Using

					Return oReply

				Catch ex As Exception
					' Errors are returned rather than thrown, with the method name and a
					' description of the command attached for diagnosis.
					oReply.Success = False
					oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCMD)
					Return oReply
				End Try
			End Using
		End Using

	End Function


#End Region

	''' <summary>
	''' Creates a Pending One to One Activity Plan by saving the plan and its year
	''' </summary>
	''' <param name="ActivityPlanModel">The activity plan to save</param>
	''' <param name="ActivityPlanYearModel">The activity plan year to save</param>
	''' <returns>The reply of the last save, or of the first that failed</returns>
	Public Async Function CreatePending1to1ActivityPlan(ActivityPlanModel As Models.ActivityPlanModel, ActivityPlanYearModel As Models.ActivityPlanYearModel) As Task(Of ServerReplyContext)

		Dim oReply As New ServerReplyContext
		' A blank key stops before any save is attempted.
		If Me.APIKey = "" Then
			oReply.SetError("Create Pending 1to1 ActivityPlan", "API Key not provided", "")
			Return oReply
		End If


		' The plan is saved before its year; if the plan save fails the year is skipped, and a
		' failed year save leaves the saved plan in place.
		Using oActivtyPlanProxy As New ActivityPlanProxy(Me.APIKey, False, True)
			oReply = Await oActivtyPlanProxy.UpdateActivityPlanModelAsync(ActivityPlanModel)
			If oReply.Success = False Then Return oReply
		End Using

		Using oActivityPlanYearProxy As New ActivityPlanYearProxy(Me.APIKey, False, True)
			oReply = Await oActivityPlanYearProxy.UpdateActivityPlanYearModelAsync(ActivityPlanYearModel)
			If oReply.Success = False Then Return oReply
		End Using

		Return oReply
	End Function

#Region "GetModels"
	Public Async Function GetActivityPlanModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))

		Dim strArgs As String
		' With defaults this yields "IncludeArchive=False&Offset=0&Take=10000".
		strArgs = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await Me.GetModelListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanModelList", strArgs).ConfigureAwait(False)
	End Function


	Public Async Function GetActivityPlanModelAsync(ActivityPlan As System.Guid, ActivityPlanDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of ActivityPlanModel))
		Dim strArgs As String
		' The Guid interpolates in its hyphenated form and the mask is passed through unchanged.
		strArgs = $"ActivityPlan={ActivityPlan}&ActivityPlanDependantsMask={ActivityPlanDependantsMask}"
		Return Await Me.GetModelAsync(Of ActivityPlanModel)("ActivityPlan", strArgs).ConfigureAwait(False)
	End Function


	Public Async Function GetActivityPlanModelListByCentreIDAsync(CentreID As System.Guid, ActivityPlanDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
		Dim strArgs As String
		strArgs = $"CentreID={CentreID}&ActivityPlanDependantsMask={ActivityPlanDependantsMask}"
		' Same argument pattern as the single-plan fetch, but scoped to a centre and returning a
		' list.
		Return Await Me.GetModelListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanModelListByCentreID", strArgs).ConfigureAwait(False)
	End Function


#End Region

End Class
