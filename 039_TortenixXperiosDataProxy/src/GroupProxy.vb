' Gives a partial proxy class for group records two jobs: keeping a local SQLite group table at
' the expected schema version, and fetching group lists from remote endpoints. ValidateLocalTable
' checks the table's stored version and whether it exists, drops and recreates it from
' GroupModel's create statements when either check fails, and reports whether the table was
' already current. LookupSQL builds a query joining groups to their service type, and ReadLookup
' maps one row of that query into an LKGroupModel, so both must use the same column names. Each
' remote call passes an endpoint path and query string to the inherited GetModelListAsync. The
' master flag set by the constructors picks the local table name and is also passed to
' TransformLookupSQL.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupProxy
	Inherits TortenixBaseProxy

#Region "Constructors"
	Public Sub New()

	End Sub

	''' <summary>
	''' UseUnauthorisedAPIService defaults to True here, while the other overload defaults it to
	''' False.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' APIKey is left unset by this overload.
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub


#End Region

#Region "Base Functions"


	''' <summary>
	''' ReplyObject stays True only when the table existed at the required version and nothing
	''' changed. It becomes False after a rebuild, or on a failed check. Success is False when any
	''' step fails, and the failing step's error context is carried back.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim value As New ServerObjectReplyContext(Of Boolean)
		value.ReplyObject = True

		Dim tblName = "tblGroup"
		' The master database keeps its own table, so the name becomes "tblGroupMaster".
		If (UseMasterDatabase) Then
			tblName = tblName & "Master"
		End If

		Using conLocal = New DatabaseConnection()
			' Raising this number makes every local copy be dropped and rebuilt on its next
			' validation, which discards its local rows.
			Dim requiredVersion As Integer = 2

			'Ensure the group table exists.
			Dim tableVersion = LocalDatabase.GetLocalObjectVersionNo(tblName, conLocal.Connection)
			If Not tableVersion.Success Then
				value = tableVersion.AsServerObjectReplyContext(Of Boolean)(False)
				Return value
			End If
			Dim tableExists = LocalDatabase.TableExists(tblName, conLocal.Connection)
			If Not tableExists.Success Then
				' This reply is already typed as Boolean, so it is returned unchanged with its
				' error context.
				Return tableExists
			End If

			' Rebuild when the version differs or the table is missing. For example, stored
			' version 1 with the table present gives a drop then a create, while a missing table
			' gives only the create.
			If (tableVersion.ReplyObject <> requiredVersion OrElse Not tableExists.ReplyObject) Then
				If (tableExists.ReplyObject) Then
					Dim SQL As String = "Drop table " & tblName & ""
					Dim dropTableReply = LocalDatabase.ExecuteLocalSQL(SQL, conLocal.Connection)
					If Not dropTableReply.Success Then
						value.Success = False
						value.ErrorContext = dropTableReply.ErrorContext
						Return value
					End If
				End If

				' The statements run in order, and the first failure returns at once. Statements
				' that already ran are not undone here.
				Dim createSQL = Models.GroupModel.GetCreateSQLite(UseMasterDatabase)

				For Each strSQL In createSQL
					Dim createReply = LocalDatabase.ExecuteLocalSQL(strSQL, conLocal.Connection)
					If Not createReply.Success Then
						value.Success = False
						value.ErrorContext = createReply.ErrorContext
						Return value
					End If
				Next

				' Tells the caller that the table was rebuilt rather than found current.
				value.ReplyObject = False
			End If
		End Using

		Return value
	End Function

	''' <summary>
	''' Expects a row shaped like LookupSQL's output. Required GUID columns use Guid.Parse, which
	''' throws on null or malformed text. Optional GUID columns go through ReadSQLiteNullable. All
	''' other columns are assigned straight from the reader value.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As Models.LKGroupModel
		Dim dto As New Models.LKGroupModel With {
			.GroupID = Guid.Parse(sdr("GroupID")),
			.GroupDsc = sdr("GroupDsc"),
			.ServiceType = Guid.Parse(sdr("ServiceType")),
			.CentreID = Guid.Parse(sdr("CentreID")),
			.Genre = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Genre"), "Guid"),
			.UsePart = sdr("UsePart"),
			.UseMemberNo = sdr("UseMemberNo"),
			.ActivityRate = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate"), "Guid"),
			.VATCode = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("VATCode"), "Guid"),
			.GAEnabled = sdr("GAEnabled"),
			.TeacherID = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TeacherID"), "Guid"),
			.Department = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Department"), "Guid"),
			.LedgerCode = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("LedgerCode"), "Guid"),
			.ActivitySection = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivitySection"), "Guid"),
			.ActivityLevel = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityLevel"), "Guid"),
			.AgeFrom = sdr("AgeFrom"),
			.AgeTo = sdr("AgeTo"),
			.FullDsc = sdr("FullDsc"),
			.Audience = sdr("Audience"),
			.MinimumRequirements = sdr("MinimumRequirements"),
			.Instructions = sdr("Instructions"),
			.ReportDiscipline = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ReportDiscipline"), "Guid"),
			.Tags = sdr("Tags"),
			.EvidenceRequired = sdr("EvidenceRequired"),
			.EvidenceDsc = sdr("EvidenceDsc"),
			.RequestExperience = sdr("RequestExperience"),
			.RequestReason = sdr("RequestReason"),
			.Archive = sdr("Archive"),
			.RequestShareContactInfo = sdr("RequestShareContactInfo"),
			.UsePartLevel = sdr("UsePartLevel"),
			.AdditionalInformationForm = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid"),
			.Capacity = sdr("Capacity"),
			.OverCapacityOption = sdr("OverCapacityOption"),
			.ServiceTypeDsc = sdr("ServiceTypeDsc"),
			.InvoiceFrequency = sdr("InvoiceFrequency")
		}
		Return dto
	End Function

	''' <summary>
	''' Because of the inner join, a group whose ServiceType has no match in tblServiceType is left
	''' out of the lookup.
	''' </summary>
	Public Function LookupSQL() As String
		Dim SQL As String = "select tblGroup.GroupID,
			tblGroup.GroupDsc,
			tblGroup.ServiceType,
			tblGroup.CentreID,
			tblGroup.Genre,
			tblGroup.UsePart,
			tblGroup.UseMemberNo,
			tblGroup.ActivityRate,
			tblGroup.VATCode,
			tblGroup.GAEnabled,
			tblGroup.TeacherID,
			tblGroup.Department,
			tblGroup.LedgerCode,
			tblGroup.ActivitySection,
			tblGroup.ActivityLevel,
			tblGroup.AgeFrom,
			tblGroup.AgeTo,
			tblGroup.FullDsc,
			tblGroup.Audience,
			tblGroup.MinimumRequirements,
			tblGroup.Instructions,
			tblGroup.ReportDiscipline,
			tblGroup.Tags,
			tblGroup.EvidenceRequired,
			tblGroup.EvidenceDsc,
			tblGroup.RequestExperience,
			tblGroup.RequestReason,
			tblGroup.Archive,
			tblGroup.RequestShareContactInfo,
			tblGroup.UsePartLevel,
			tblGroup.AdditionalInformationForm,
			tblGroup.Capacity,
			tblGroup.OverCapacityOption,
			tblServiceType.ServiceTypeDsc,
			tblServiceType.InvoiceFrequency
			from tblGroup
			inner join tblServiceType on tblServiceType.ServiceType=tblGroup.ServiceType
		"


		Return TransformLookupSQL(SQL, Me.UseMasterDatabase)
	End Function

#End Region

#Region " Remote Calls "

	''' <summary>
	''' This endpoint takes no arguments, so the query string is empty.
	''' </summary>
	Public Async Function ProgressGroupMembersAsync() As Task(Of ServerModelListReplyContext(Of Group_ProgressGroupMembersModel))
		Dim getArguments As String = $""
		Return Await GetModelListAsync(Of Group_ProgressGroupMembersModel)("Group/ProgressGroupMembers", getArguments).ConfigureAwait(False)
	End Function

	''' <summary>
	''' The GUID is written in its default hyphenated form, and the mask is sent as a plain integer.
	''' </summary>
	Public Async Function GetGroupModelListByActivitySectionAsync(ActivitySection As Guid, GroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of GroupModel))
		Dim getArguments As String = $"ActivitySection={ActivitySection}&GroupDependantsMask={GroupDependantsMask}"
		Return Await GetModelListAsync(Of GroupModel)("Group/GetGroupModelListByActivitySection", getArguments).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Works like the activity-section query but filters on CentreID.
	''' </summary>
	Public Async Function GetGroupModelListByCentreIDAsync(CentreID As Guid, GroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of GroupModel))
		Dim getArguments As String = $"CentreID={CentreID}&GroupDependantsMask={GroupDependantsMask}"
		Return Await GetModelListAsync(Of GroupModel)("Group/GetGroupModelListByCentreID", getArguments).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Works like the activity-section query but filters on Department.
	''' </summary>
	Public Async Function GetGroupModelListByDepartmentAsync(Department As Guid, GroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of GroupModel))
		Dim getArguments As String = $"Department={Department}&GroupDependantsMask={GroupDependantsMask}"
		Return Await GetModelListAsync(Of GroupModel)("Group/GetGroupModelListByDepartment", getArguments).ConfigureAwait(False)
	End Function

#End Region

End Class
