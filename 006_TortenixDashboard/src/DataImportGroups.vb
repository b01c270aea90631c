' Builds the list of group import fields, checks each worksheet row against group rules, and
' writes the rows as group records. AddGroupImportFields sets the header names that ValidateGroups
' and ImportGroup later look up. ValidateGroups sorts each worksheet row into a valid or an
' invalid list. ImportGroup takes a DataTable of rows and creates groups through the Group data
' class. The same connection context reaches every lookup and data class. The education parameter
' flags for genre, funding, area and department decide which fields exist and how ImportGroup
' fills those properties.
Option Explicit On

Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Public Class DataImportGroups
#Region " Declarations "
	''' <summary>
	''' Connection context for every parameter read, lookup and data class created in this class.
	''' </summary>
	Private m_ConnectionKey As DataObject.ConnectionContext
	''' <summary>
	''' Built for the group import type; ValidateGroups uses it only for the required column count.
	''' </summary>
	Dim DataImportCommon As DataImportCommon
#End Region

#Region " New "
	Public Sub New(ByVal ConnectionKey As DataObject.ConnectionContext)
		m_ConnectionKey = ConnectionKey
		DataImportCommon = New DataImportCommon(ConnectionKey, DataImportCommon.ImportType.Group)
	End Sub
#End Region

#Region " Functions "

	''' <summary>
	''' Adds group import fields to importFields List,
	''' including the group's Teacher 
	''' </summary>
	''' <param name="importFields"></param>
	''' <remarks></remarks>
	Public Sub AddGroupImportFields(ImportType As DataImportCommon.ImportType, ByVal importFields As List(Of DataImportField))
		' Fields are added in this order. The four lookup fields sit between notes and billing
		' type, and each is added only when its education parameter flag is on, so two sites can
		' get different field sets. The Boolean fields pass 0 where the string fields pass an
		' empty string.
		With importFields
			.Add(New DataImportField(ImportType, "tblGroup", "Name", "GroupName", GetType(System.String), False, "", False, 50, False, True, False))
			.Add(New DataImportField(ImportType, "tblContact", "Title", "GroupTeacherTitle", GetType(System.String), False, "", False, 10, False, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "FirstName", "GroupTeacherFirstName", GetType(System.String), False, "", False, 30, False, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "MiddleName", "GroupTeacherMiddleName", GetType(System.String), False, "", False, 30, False, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "LastName", "GroupTeacherLastName", GetType(System.String), False, "", False, 30, False, False, False))
			.Add(New DataImportField(ImportType, "tblGroup", "Notes", "GroupNotes", GetType(System.String), False, "", False, 0, False, False, False))
			' The parameter record is read again for each flag here, and again in ImportGroup.
			If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseGenres Then
				.Add(New DataImportField(ImportType, "tblGroup", "Genre", "GroupGenre", GetType(System.String), True, "", False, 30, False, True, False))
			End If
			If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseFunding Then
				.Add(New DataImportField(ImportType, "tblGroup", "Funding", "GroupFunding", GetType(System.String), True, "", False, 30, False, True, False))
			End If
			If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseArea Then
				.Add(New DataImportField(ImportType, "tblGroup", "Area", "GroupArea", GetType(System.String), True, "", False, 30, False, True, False))
			End If
			If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseDepartment Then
				.Add(New DataImportField(ImportType, "tblGroup", "Department", "GroupDepartment", GetType(System.String), True, "", False, 30, False, True, False))
			End If
			.Add(New DataImportField(ImportType, "tblGroup", "BillingType", "GroupBillingType", GetType(System.String), True, "", False, 30, False, False, False))
			.Add(New DataImportField(ImportType, "tblGroup", "Chargeable", "GroupChargeable", GetType(System.Boolean), False, 0, False, 0, False, False, False))
			.Add(New DataImportField(ImportType, "tblGroup", "GAEnabled", "GroupGiftAidEnabled", GetType(System.Boolean), False, 0, False, 0, False, False, False))
		End With
	End Sub

	''' <summary>
	''' validates the business logic for each Group record imported
	''' </summary>
	''' <param name="wRow">Excel worksheet Row stuff</param>
	''' <param name="validationResult">potential changes made happens in this object</param>
	''' <remarks></remarks>
	Public Sub ValidateGroups(ByVal wRow As Infragistics.Documents.Excel.WorksheetRow, ByVal validationResult As DataImportValidationResult, ByVal validationData As ValidationData)

		Dim ColumnCount As Integer = 0
		Dim HasTitle As Boolean = False
		Dim HasFirstName As Boolean = False
		Dim HasLastName As Boolean = False
		Dim TempTitle As String = ""
		Dim TempFirstName As String = ""
		Dim TempLastName As String = ""


		' Holds the number of errors in the shared list before this row is checked. Comparing
		' against it at the end shows whether this row added any errors.
		Dim ErrorCount As Integer = validationResult.InvalidData.Count


		' h is the cell index and advances once per header. The headers must enumerate in
		' worksheet column order for wRow.Cells(h) to be the cell under that header.
		Dim h As Integer = 0

		For Each validHeader As KeyValuePair(Of Integer, DataImportField) In validationResult.ValidHeaders
			' Matching is by name fragment, so every header containing "Name" counts. For example,
			' GroupName, GroupTeacherFirstName and GroupTeacherLastName together give 3 before any
			' lookup column is seen.
			If validHeader.Value.FieldName.Contains("Name") OrElse validHeader.Value.FieldName.Contains("Genre") OrElse validHeader.Value.FieldName.Contains("Funding") OrElse validHeader.Value.FieldName.Contains("Area") OrElse validHeader.Value.FieldName.Contains("Department") Then
				ColumnCount += 1
			End If


			''Validate 1. Group Name - Not null
			If validHeader.Value.FieldName.ToLower = "groupname" Then
				' A missing cell and an empty text both count as blank. The same test guards each
				' lookup column below, and those columns exist only when the matching parameter
				' flag added them.
				If wRow.Cells(h).Value Is Nothing OrElse wRow.Cells(h).Value.ToString = "" Then
					'Add Invalid Data
					validationResult.InvalidData.Add(String.Format("ERROR - Group at Row {0} does not have a Name and this is required", wRow.Index + 1))
				End If

			End If


			''Validate 2. Group Genre - Not null IF parameter is used
			If validHeader.Value.FieldName.ToLower = "groupgenre" Then
				If wRow.Cells(h).Value Is Nothing OrElse wRow.Cells(h).Value.ToString = "" Then
					'Add Invalid Data
					validationResult.InvalidData.Add(String.Format("ERROR - Group at Row {0} does not have a Genre and this is required", wRow.Index + 1))
				End If

			End If

			''Validate 3. Group Funding - Not null IF parameter is used
			If validHeader.Value.FieldName.ToLower = "groupfunding" Then
				If wRow.Cells(h).Value Is Nothing OrElse wRow.Cells(h).Value.ToString = "" Then
					'Add Invalid Data
					validationResult.InvalidData.Add(String.Format("ERROR - Group at Row {0} does not have a Funding and this is required", wRow.Index + 1))
				End If

			End If

			''Validate 4. Group Area - Not null IF parameter is used
			If validHeader.Value.FieldName.ToLower = "grouparea" Then
				If wRow.Cells(h).Value Is Nothing OrElse wRow.Cells(h).Value.ToString = "" Then
					'Add Invalid Data
					validationResult.InvalidData.Add(String.Format("ERROR - Group at Row {0} does not have a Area and this is required", wRow.Index + 1))
				End If

			End If

			''Validate 5. Group Department - Not null IF parameter is used
			If validHeader.Value.FieldName.ToLower = "groupdepartment" Then
				If wRow.Cells(h).Value Is Nothing OrElse wRow.Cells(h).Value.ToString = "" Then
					'Add Invalid Data
					validationResult.InvalidData.Add(String.Format("ERROR - Group at Row {0} does not have a Department and this is required", wRow.Index + 1))
				End If

			End If


			''Validate 6. Contact Details should exist on the file
			If validHeader.Value.FieldName.ToLower = "groupteachertitle" Then
				' Teacher parts are recorded only when they are non-blank; the middle name is
				' never checked.
				If (Not wRow.Cells(h).Value Is Nothing AndAlso wRow.Cells(h).Value.ToString <> "") Then
					HasTitle = True
					TempTitle = wRow.Cells(h).Value.ToString
				End If
			End If
			If validHeader.Value.FieldName.ToLower = "groupteacherfirstname" Then
				If Not wRow.Cells(h).Value Is Nothing AndAlso wRow.Cells(h).Value.ToString <> "" Then
					HasFirstName = True
					TempFirstName = wRow.Cells(h).Value.ToString
				End If
			End If
			If validHeader.Value.FieldName.ToLower = "groupteacherlastname" Then
				If Not wRow.Cells(h).Value Is Nothing AndAlso wRow.Cells(h).Value.ToString <> "" Then
					HasLastName = True
					TempLastName = wRow.Cells(h).Value.ToString
				End If
			End If


			h += 1
		Next

		''Checks for incorrect teacher details entries in the file
		If HasTitle <> HasFirstName OrElse HasTitle <> HasLastName Then
			' Title, first name and last name must be all present or all absent. For example, a
			' title and first name with a blank last name leave HasLastName False, so the details
			' are reported as incomplete.
			validationResult.InvalidData.Add(String.Format("ERROR - teacher details are incomplete at row {0}", wRow.Index + 1))
		Else
			' Reached only when all three agree. If all three are blank, no teacher is looked up
			' and the row can still be valid.
			If HasTitle AndAlso HasFirstName AndAlso HasLastName Then
				Using teachers As New Teacher(m_ConnectionKey)
					' The teacher must already exist; ImportGroup later reads TeacherID from the
					' same lookup.
					If teachers.GetTeacherByName(TempTitle, TempFirstName, TempLastName) Is Nothing Then
						validationResult.InvalidData.Add(String.Format("ERROR - A Teacher record for details at row {0} does not exist in the database", wRow.Index + 1))
					End If
				End Using
			End If
		End If

		''Gives the total number of columns on the file that are required, 
		If ColumnCount < DataImportCommon.GetNoOfRequiredColumns Then
			' The check runs once per row, so this message is added for every row that falls
			' short.
			validationResult.InvalidData.Add("ERROR - column headers Group Name, Genre (if used), Funding (if used), Area (if used) & Department (if used) are Required.")
		End If

		' Each row goes to exactly one of the two lists.
		If validationResult.InvalidData.Count = ErrorCount Then
			validationData.ValidData.Add(wRow)
		Else
			validationData.InvalidData.Add(wRow)
		End If
	End Sub

	''' <summary>
	''' Creates a group for each DataTable row whose name is not yet in the database and fills unset
	''' lookups with defaults. It then passes each row's record to UpdateGroup under the given
	''' update context. Rows are expected to have passed ValidateGroups first.
	''' </summary>
	Public Sub ImportGroup(ByVal DTDataImport As DataTable, ByVal processProgressReporter As ProcessProgessReporter, ByVal importResult As DataImportResult, ByVal validationResult As DataImportValidationResult, ByVal updateContext As DataObject.UpdateContext)
		Using groups As New Group(m_ConnectionKey)


			Dim RowCount As Integer = 0

			For Each dRow As DataRow In DTDataImport.Rows
				'report progress
				processProgressReporter.SetProgress("Importing Groups", RowCount, DTDataImport.Rows.Count)
				' Progress is reported before the count rises, so the reports run from 0 to N-1
				' out of N rows.
				RowCount += 1


				' Does the group record already exist in database
				Dim groupRecord As DataObject.Models.tblGroup = groups.GetGroupByName(dRow.Item("GroupName").ToString)

				' Groups are matched by name only. A group that already exists is not rebuilt from
				' the row, and an information message is recorded instead.
				If groupRecord Is Nothing Then
					' Create New Group instance
					groupRecord = New DataObject.Models.tblGroup
					' The new group's contact takes the group name as its contact name.
					groupRecord.tblContact = New DataObject.Models.tblContact
					groupRecord.tblContact.ContactName = dRow.Item("GroupName").ToString


					'Checks that area is used by site. Checks to see if group area has a value
					If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseArea AndAlso dRow.Item("GroupArea").ToString <> "0" AndAlso dRow.Item("GroupArea").ToString <> "" Then ' Area has value of 0, then we add the default area which is the first value in the 'dtoAreaLookup'
						' AndAlso stops before GroupArea is read when areas are off, because that
						' field is added only when UseArea is set. CType needs the cell to already
						' hold a Guid. A blank or "0" falls back to the first area in the lookup.
						groupRecord.Area = CType(dRow.Item("GroupArea"), System.Guid)
					Else
						' Find the default area
						Dim x As List(Of dtoAreaLookup)
						Using areas As New Area(m_ConnectionKey)
							x = areas.AreaLookup(False)
						End Using
						' The default area is the first lookup entry; an empty lookup list throws
						' here.
						groupRecord.Area = x(0).ID.Value
					End If


					' Picks the first ledger code whose description is exactly "Default Ledger
					' Code", or otherwise the first entry of the lookup.
					Dim ledgerCodes As List(Of dtoLedgerCodeLookup)
					Using ledger As New LedgerCode(m_ConnectionKey)
						ledgerCodes = ledger.LedgerCodeLookup(False)
					End Using

					For Each ledger As dtoLedgerCodeLookup In ledgerCodes
						If ledger.LedgerCodeDsc = "Default Ledger Code" Then
							groupRecord.LedgerCodeID = ledger.ID.Value
							Exit For
						End If
					Next

					' LedgerCodeID still equals Guid.Empty only when no description matched. For
					' example, with three codes and none named "Default Ledger Code", the group
					' takes the ID of the first code.
					If groupRecord.LedgerCodeID = Guid.Empty Then groupRecord.LedgerCodeID = ledgerCodes(0).ID.Value

					Dim VATCodes As List(Of dtoVatCodeLookup)
					Using Vatlookup As New VATCode(m_ConnectionKey)
						VATCodes = Vatlookup.VatCodeLookup(False, "")
					End Using

					For Each vatlook As dtoVatCodeLookup In VATCodes
						If vatlook.VatCodeDsc = "Default VATCode" Then
							groupRecord.VATCode = vatlook.ID.Value
							Exit For
						End If
					Next

					' Uses the same fallback as the ledger code, keyed on the description "Default
					' VATCode".
					If groupRecord.VATCode = Guid.Empty Then groupRecord.VATCode = VATCodes(0).ID.Value

					' Notes, Chargeable and GAEnabled are set only when the cell text is
					' non-empty; otherwise the new record keeps its own default.
					If dRow.Item("GroupNotes").ToString <> "" Then
						groupRecord.Notes = CType(dRow.Item("GroupNotes"), String)
					End If

					If dRow.Item("GroupChargeable").ToString <> "" Then
						groupRecord.Chargeable = CType(dRow.Item("GroupChargeable"), Boolean)
					End If

					If dRow.Item("GroupGiftAidEnabled").ToString <> "" Then
						groupRecord.GAEnabled = CType(dRow.Item("GroupGiftAidEnabled"), Boolean)
					End If

					If dRow.Item("GroupBillingType").ToString <> "" Then
						' A non-empty billing type must already hold a Guid. A blank one takes the
						' first entry of the billing type lookup.
						groupRecord.BillingType = CType(dRow.Item("GroupBillingType"), System.Guid)
					Else
						Dim x As List(Of dtoBillingTypeLookup)
						Using billingTypes As New BillingType(m_ConnectionKey)
							x = billingTypes.BillingTypeLookup(False, "T", False)
						End Using
						groupRecord.BillingType = x(0).ID.Value
					End If

					' Unlike area, Department is not set at all when departments are used but the
					' cell is blank or "0". The lookup default applies only when the site does not
					' use departments. Funding and genre below follow the same pattern.
					If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseDepartment Then
						If dRow.Item("GroupDepartment").ToString <> "0" AndAlso dRow.Item("GroupDepartment").ToString <> "" Then ' Checks that department is used by site. Checks to see if group department has a value
							groupRecord.Department = CType(dRow.Item("GroupDepartment"), System.Guid)
						End If
					Else
						' Find the default Department
						Dim x As List(Of dtoDepartmentLookup)
						Using departments As New Department(m_ConnectionKey)
							x = departments.DepartmentLookup(False)
						End Using
						groupRecord.Department = x(0).ID.Value
					End If

					If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseFunding Then
						If dRow.Item("GroupFunding").ToString <> "0" AndAlso dRow.Item("GroupFunding").ToString <> "" Then ' Checks that funding is used by site. Checks to see if group funding has a value
							groupRecord.Funding = CType(dRow.Item("GroupFunding"), System.Guid)
						End If
					Else
						' Find the default Funding
						Dim x As List(Of dtoFundingLookup)
						Using fundings As New Funding(m_ConnectionKey)
							x = fundings.FundingLookup(False)
						End Using
						groupRecord.Funding = x(0).ID.Value
					End If
					If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseGenres Then
						If dRow.Item("GroupGenre").ToString <> "0" AndAlso dRow.Item("GroupGenre").ToString <> "" Then ' Checks that genre is used by site. Checks to see if group genre has a value
							groupRecord.Genre = CType(dRow.Item("GroupGenre"), System.Guid)
						End If
					Else
						' Find the default Genre
						Dim x As List(Of dtoGenreLookup)
						Using genres As New Genre(m_ConnectionKey)
							x = genres.GenreLookup(False)
						End Using
						groupRecord.Genre = x(0).ID.Value
					End If


					If dRow.Item("GroupTeacherTitle").ToString <> ("") Then
						' The teacher is linked only when title, first name and last name are all
						' non-empty. A Nothing from GetTeacherByName would throw when TeacherID is
						' read, which ValidateGroups checks against for the rows it accepted.
						If dRow.Item("GroupTeacherFirstName") <> "" AndAlso dRow.Item("GroupTeacherLastName") <> "" Then
							Using teachers As New Teacher(m_ConnectionKey)
								groupRecord.TeacherID = teachers.GetTeacherByName(dRow.Item("GroupTeacherTitle").ToString, dRow.Item("GroupTeacherFirstName").ToString, dRow.Item("GroupTeacherLastName").ToString).TeacherID
							End Using
						End If

					End If

				Else
					importResult.Information.Add(String.Format("Group: {0} already exists in the database and has not been imported.", dRow.Item("GroupName").ToString))
				End If

				' Called for every row, including rows whose group already existed, and each call
				' adds one to RecordsImported.
				groups.UpdateGroup(updateContext, groupRecord)
				importResult.RecordsImported += 1

			Next
		End Using

		' Progress Complete
		processProgressReporter.ResetProgress()

	End Sub

#End Region

End Class
