' Reads a spreadsheet's first worksheet in two passes, validating it and then importing it, for
' the one import type chosen at construction. The constructor creates the matching type-specific
' helper, asks it for the field list and builds a DataTable with one column per field.
' ValidateSpreadsheet must run first on the same instance. It fills ValidationResult, whose
' ValidHeaders map sheet columns to fields, and m_ValidationData, which holds the header rows and
' the row lists. ImportSpreadsheet then copies data rows into the DataTable and hands it to the
' helper's import method, while CreateValidData and CreateInvalidData rebuild workbooks from
' m_ValidationData.
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports Tortenix.Manager.DataObject
Imports System.IO
Imports Infragistics.Documents.Excel

Public Class DataImport
	''' <summary>
	''' Field definitions for the chosen import type; their order is the column order of the
	''' template workbook and of the DataTable.
	''' </summary>
	Public ImportFields As List(Of DataImportField)
	Public listOfIDFields As List(Of String)
	''' <summary>
	''' Staging table with one column per import field, filled by ImportSpreadsheet and read by the
	''' helper import methods and by ImportCentre and ImportResourceHireFromScanner.
	''' </summary>
	Public DTDataImport As DataTable

	''' <summary>
	''' Fixed at construction and used by every Select Case to route validation, import and template
	''' naming to the same helper.
	''' </summary>
	Public m_ImportType As DataImportCommon.ImportType



	''' <summary>
	''' Replaced on each ValidateSpreadsheet call; ImportSpreadsheet reads its ValidHeaders and
	''' passes it to the import methods, so it is Nothing until validation has run.
	''' </summary>
	Public ValidationResult As DataImportValidationResult

	''' <summary>
	''' The main reporter is created on first use by ValidateSpreadsheet or ImportSpreadsheet if
	''' none was passed in; the minor reporter is only passed on to the payer import.
	''' </summary>
	Private processProgressReporter As ProcessProgessReporter
	Private processProgressReporterMinor As ProcessProgessReporter
	Private m_useSerialNo As Boolean = False
	Private m_isHire As Boolean = False
	Private m_useUPID As Boolean = False
	Private m_dateOfTransfer As Date = Nothing
	Private m_IDColumnString As String = ""
	Private ConnectionKey As Tortenix.DataObject.ConnectionContext
	'private dataimport objects
	Private Pupil As DataImportPupil
	''' <summary>
	''' Only the helper that matches the import type is created in the constructor; the others stay
	''' Nothing, so each Select Case must reach only the helper of its own type.
	''' </summary>
	Private School As DataImportSchools
	Private Schedule As DataImportSchedule
	Private Payer As DataImportDebtors
	Private Teacher As DataImportTeacher
	Private Resource As DataImportResources
	Private Hire As DataImportResourceHires
	Private Group As DataImportGroups
	Private GroupMember As DataImportGroupMembers
	Private ResourceType As DataImportResourceType
	Private Tuition As DataImportTuition
	Private PupilSchool As DataImportPupilSchoolTransfer
	Private WaitingList As DataImportWaitingList
	Private DataImportCommon As DataImportCommon

	''' <summary>
	''' Header row, subheader row and row lists from the last validation, which CreateValidData and
	''' CreateInvalidData copy into new workbooks.
	''' </summary>
	Private m_ValidationData As New ValidationData


	''' <summary>
	''' The optional flags are stored and some are passed to the helpers: useSerialNo goes to the
	''' resource and hire helpers, isHire to the hire helper, and useUPID and dateOfTransfer to the
	''' bulk pupil school transfer.
	''' </summary>
	Public Sub New(ByVal ConnectionKey As ConnectionContext, ByVal ImportType As DataImportCommon.ImportType,
		Optional ByVal useSerialNo As Boolean = False,
		Optional ByVal isHire As Boolean = False, Optional ByVal includeTeacher As Boolean = False,
		Optional ByVal dateOfTransfer As Date = Nothing, Optional ByVal useUPID As Boolean = False,
		Optional ByVal processProgressReporter As ProcessProgessReporter = Nothing, Optional ByVal processProgressReporterMinor As ProcessProgessReporter = Nothing)
		Me.processProgressReporter = processProgressReporter
		Me.processProgressReporterMinor = processProgressReporterMinor
		' DataImportCommon is created for every import type because the generic header and cell
		' validation and cell import go through it.
		Me.DataImportCommon = New DataImportCommon(ConnectionKey, ImportType)
		Me.ConnectionKey = ConnectionKey
		Me.DTDataImport = New DataTable
		Me.m_ImportType = ImportType
		Me.m_useSerialNo = useSerialNo
		Me.m_isHire = isHire
		Me.m_useUPID = useUPID
		Me.m_dateOfTransfer = dateOfTransfer
		Me.ImportFields = New List(Of DataImportField)

		' Each case creates its helper and lets it append its fields to ImportFields; several
		' schedule and tuition types share one helper class and differ only in the ImportType they
		' are given.
		Select Case ImportType
			Case DataImportCommon.ImportType.PupilOnly
				Me.Pupil = New DataImportPupil(ConnectionKey)
				Me.Pupil.AddPupilImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.PayerOnly
				Me.Payer = New DataImportDebtors(ConnectionKey, ImportType)
				Me.Payer.AddDebtorImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.PayerOrganisationsOnly
				Me.Payer = New DataImportDebtors(ConnectionKey, ImportType)
				Me.Payer.AddDebtorOrganisationImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.Teacher
				Me.Teacher = New DataImportTeacher(ConnectionKey)
				Me.Teacher.AddTeacherImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.Group
				Me.Group = New DataImportGroups(ConnectionKey)
				Me.Group.AddGroupImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.School
				Me.School = New DataImportSchools(ConnectionKey, ImportType)
				Me.School.AddSchoolImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.Centre
				' Centres and scanner hires have no helper object; their fields, validation and
				' import are handled by methods of this class.
				AddCentreImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.Resource
				Me.Resource = New DataImportResources(ConnectionKey, useSerialNo)
				Me.Resource.AddResourceImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.ResourceType
				Me.ResourceType = New DataImportResourceType(ConnectionKey)
				Me.ResourceType.AddResourceTypeImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.SchoolBilledSchedulesByTeacherTime
				Me.Schedule = New DataImportSchedule(ConnectionKey, ImportType)
				Me.Schedule.AddScheduleImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.SchoolBilledTuitionByTeachTime
				Me.Tuition = New DataImportTuition(ConnectionKey, ImportType)
				Me.Tuition.AddSchoolBilledTeacherTimeTuitionFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.SchoolBilledSchedulesPerPupil
				Me.Schedule = New DataImportSchedule(ConnectionKey, ImportType)
				Me.Schedule.AddScheduleImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.SchoolBilledTuitionPerPupil
				Me.Tuition = New DataImportTuition(ConnectionKey, ImportType)
				Me.Tuition.AddSchoolBilledPerPupilTuitionFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.SchoolSchedulesPayerBilled
				Me.Schedule = New DataImportSchedule(ConnectionKey, ImportType)
				Me.Schedule.AddScheduleImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.SchoolTuitionParentalBilled
				Me.Tuition = New DataImportTuition(ConnectionKey, ImportType)
				Me.Tuition.AddScholTuitionParentBilledPerPupilFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.AllowanceActivitySchool
				Me.Schedule = New DataImportSchedule(ConnectionKey, ImportType)
				Me.Schedule.AddScheduleImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.AllowanceActivityCentre
				Me.Schedule = New DataImportSchedule(ConnectionKey, ImportType)
				Me.Schedule.AddScheduleImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.CentreSchedules
				Me.Schedule = New DataImportSchedule(ConnectionKey, ImportType)
				Me.Schedule.AddScheduleImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.CentreTuition
				Me.Tuition = New DataImportTuition(ConnectionKey, ImportType)
				Me.Tuition.AddCentreTuitionParentBilledPerPupilFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.GroupSchedules
				Me.Schedule = New DataImportSchedule(ConnectionKey, ImportType)
				Me.Schedule.AddScheduleImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.GroupMembers
				Me.GroupMember = New DataImportGroupMembers(ConnectionKey)
				Me.GroupMember.AddGroupMemberImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.PupilResourceHire
				Me.Hire = New DataImportResourceHires(ConnectionKey, ImportType, useSerialNo, isHire)
				Me.Hire.AddPupilResourceHireImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.SchoolResourceHire
				Me.Hire = New DataImportResourceHires(ConnectionKey, ImportType, useSerialNo, isHire)
				Me.Hire.AddSchoolResourceHireImportFields(ImportType, Me.ImportFields)
			' This case creates no helper and adds no fields, so the DataTable gets no columns for
			' this type.
			Case DataImportCommon.ImportType.SchoolPupilResourceHire
			Case DataImportCommon.ImportType.CentreResourceHire
				Me.Hire = New DataImportResourceHires(ConnectionKey, ImportType, useSerialNo, isHire)
				Me.Hire.AddCentreResourceLoanImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.GroupResourceHire
				Me.Hire = New DataImportResourceHires(ConnectionKey, ImportType, useSerialNo, isHire)
				Me.Hire.AddGroupResourceLoanImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.TeacherResourceHire
				Me.Hire = New DataImportResourceHires(ConnectionKey, ImportType, useSerialNo, isHire)
				Me.Hire.AddTeacherResourceLoanImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.ResourceHireFromScanner
				AddResourceHireFromScannerImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.BulkPupilSchoolTransfer
				Me.PupilSchool = New DataImportPupilSchoolTransfer(ConnectionKey, ImportType)
				Me.PupilSchool.AddBulkPupilSchoolTransferImportFields(ImportType, Me.ImportFields, useUPID)
			Case DataImportCommon.ImportType.UpdateSchoolContactInfo
				Me.School = New DataImportSchools(ConnectionKey, ImportType)
				Me.School.AddUpdateSchoolContactInfoImportFields(ImportType, Me.ImportFields)
			Case DataImportCommon.ImportType.WaitingList
				Me.WaitingList = New DataImportWaitingList(ConnectionKey, ImportType)
				Me.WaitingList.AddWaitingListFields(ImportType, Me.ImportFields)
		End Select

		' Columns are built only after the field list is complete, so the DataTable matches
		' ImportFields exactly.
		AddImportColumnsToDataTable(Me.DTDataImport, Me.ImportFields)

	End Sub

	''' <summary>
	''' Returns a failed result if the file cannot be opened or has no worksheets; otherwise it
	''' returns success with State set to ValidationResult, even when ValidationResult holds error
	''' messages. Only the first worksheet is read. Its first row is treated as the header row, the
	''' second as subheaders (type hints), and every later non-empty row as data.
	''' </summary>
	Public Function ValidateSpreadsheet(ByVal filePath As String) As TortenixProcessResult

		' A reporter passed to the constructor is kept; a new one is only created when none
		' exists, so progress calls below never see Nothing.
		If processProgressReporter Is Nothing Then
			processProgressReporter = New ProcessProgessReporter
		End If

		Me.ValidationResult = New DataImportValidationResult


		Dim validateProcess As New TortenixProcessResult("ValidateData")

		'Load the workbook
		Dim wb As Workbook
		' The file is opened read-only with FileShare.Read, so a workbook still open elsewhere for
		' reading can be loaded; any load error becomes the ErrorMessage of a failed result.
		Try
			Using fs As New FileStream(filePath, FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
				wb = Infragistics.Documents.Excel.Workbook.Load(fs)

			End Using
		Catch ex As Exception
			With validateProcess
				.ProcessSuccessful = False
				.ErrorMessage = ex.Message
			End With
			processProgressReporter.ReportProcessResult(validateProcess)

			Return validateProcess
		End Try

		'Make sure wbcontains some worksheets
		If wb.Worksheets.Count = 0 Then
			' A workbook with no sheets cannot supply a header row, so validation stops here with
			' a failed result.
			With validateProcess
				.ProcessSuccessful = False
				.ErrorMessage = "The workbook does not contain any worksheets"
			End With
			processProgressReporter.ReportProcessResult(validateProcess)
			Return validateProcess
		End If

		' firstRow picks out the header row and rowCount the subheader row; rowCount also counts
		' every enumerated row for the progress display.
		Dim firstRow As Boolean = True
		Dim rowCount As Integer = 0

		' Cleared per call so headers and row lists from an earlier validation do not leak into
		' the exported workbooks.
		Me.m_ValidationData = New ValidationData

		With Me.ValidationResult
			For Each wRow As WorksheetRow In wb.Worksheets(0).Rows
				' The header check fills ValidationResult.ValidHeaders, which decides which
				' columns every later row is validated and imported from.
				If firstRow Then
					'compare spreadsheet cols with required cols

					Me.DataImportCommon.validateHeaderColumns(wRow, Me.ValidationResult, Me.ImportFields)

					firstRow = False

					Me.m_ValidationData.Headers = wRow
					rowCount += 1
				ElseIf rowCount = 1 Then
					'get subheaders
					Me.m_ValidationData.SubHeaders = wRow
					' The subheader row holds type hints such as "Text(50)" and is kept only so
					' CreateValidData and CreateInvalidData can copy it back out.
					rowCount += 1
				Else
					rowCount += 1
					' rowContainsData looks only at the first 31 columns, so a row whose only
					' value lies beyond that is skipped without validation.
					If rowContainsData(wRow) Then
						m_IDColumnString = ""
						' Only columns matched to a field in ValidHeaders are checked; extra
						' spreadsheet columns are ignored.
						For Each dr As KeyValuePair(Of Integer, DataImportField) In Me.ValidationResult.ValidHeaders

							If wRow.Cells(dr.Key) IsNot Nothing Then

								If Not wRow.Cells(dr.Key).Value Is Nothing Then
									If dr.Value.DataType Is GetType(String) Then
										' String cells are trimmed in the loaded workbook itself,
										' so the later checks and any row kept in m_ValidationData
										' see the trimmed text; for example "  Smith " becomes
										' "Smith". A value of exactly one space is left untouched.
										If wRow.Cells(dr.Key).Value.ToString <> " " Then
											wRow.Cells(dr.Key).Value = wRow.Cells(dr.Key).Value.ToString().Trim()
										End If
									End If

								End If
							End If

							' Lookup fields are validated against existing records and the others
							' by value; either way the findings go into ValidationResult.
							If dr.Value.LookupRequired Then
								Me.DataImportCommon.validateLookupDataCell(wRow.Cells(dr.Key), dr.Value, Me.ValidationResult)
							Else
								Me.DataImportCommon.validateSimpleDataCell(wRow.Cells(dr.Key), dr.Value, Me.ValidationResult)
							End If

							' Length is checked after trimming, so surrounding spaces do not count
							' towards the limit.
							If dr.Value.DataType Is GetType(String) Then
								ValidateTextFieldLengths(wRow.Cells(dr.Key), dr.Value, Me.ValidationResult)
							End If
						Next


						' Row-level rules that span several cells run after the per-cell checks.
						' PayerOrganisationsOnly and ResourceHireFromScanner have no case here, so
						' only the generic cell checks run for them.
						Select Case m_ImportType
							Case DataImportCommon.ImportType.PupilOnly
								Me.Pupil.ValidatePupils(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.PayerOnly
								Me.Payer.ValidatePayers(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.Group
								Me.Group.ValidateGroups(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.GroupMembers
								Me.GroupMember.ValidateGroupMembers(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.School
								Me.School.ValidateSchools(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.Resource
								Me.Resource.ValidateResource(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.ResourceType
								Me.ResourceType.ValidateResourceType(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.Teacher
								Me.Teacher.ValidateTeacher(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.SchoolBilledSchedulesByTeacherTime, DataImportCommon.ImportType.SchoolBilledSchedulesPerPupil, DataImportCommon.ImportType.SchoolSchedulesPayerBilled, DataImportCommon.ImportType.CentreSchedules, DataImportCommon.ImportType.AllowanceActivitySchool, DataImportCommon.ImportType.GroupSchedules, DataImportCommon.ImportType.AllowanceActivityCentre
								Me.Schedule.ValidateSchedule(wRow, Me.ValidationResult, Me.m_ValidationData)

							Case DataImportCommon.ImportType.CentreTuition, DataImportCommon.ImportType.SchoolTuitionParentalBilled, DataImportCommon.ImportType.SchoolBilledTuitionPerPupil, DataImportCommon.ImportType.SchoolBilledTuitionByTeachTime
								Me.Tuition.ValidateTuition(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.PupilResourceHire
								Me.Hire.ValidatePupilResourceHire(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.SchoolResourceHire
								Me.Hire.ValidateSchoolResourceHire(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.CentreResourceHire
								Me.Hire.ValidateCentreResourceHire(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.GroupResourceHire
								Me.Hire.ValidateGroupResourceHire(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.TeacherResourceHire
								Me.Hire.ValidateTeacherResourceHire(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.BulkPupilSchoolTransfer
								Me.PupilSchool.ValidateBulkPupilSchoolTransfers(wRow, Me.ValidationResult, Me.m_useUPID)
							Case DataImportCommon.ImportType.UpdateSchoolContactInfo
								Me.School.ValidateUpdateSchoolContactInfo(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.WaitingList
								Me.WaitingList.ValidateWaitingList(wRow, Me.ValidationResult, Me.m_ValidationData)
							Case DataImportCommon.ImportType.Centre
								ValidateCentre(wRow, Me.ValidationResult, Me.m_ValidationData)
						End Select

					End If
				End If
				' Progress is reported for every enumerated row, including the header, subheader
				' and empty rows, so the count reaches the sheet's row count.
				processProgressReporter.SetProgress("Validating", rowCount, wb.Worksheets(0).Rows.Count)
			Next

		End With


		' Success means the sheet was read; whether the data is acceptable has to be read from
		' ValidationResult in State.
		With validateProcess
			.ProcessSuccessful = True
			.ErrorMessage = ""
			.State = Me.ValidationResult
		End With
		processProgressReporter.ReportProcessResult(validateProcess)

		Return validateProcess
	End Function

	''' <summary>
	''' Adds a message when a non-empty value is longer than the field's TextLength; a TextLength of
	''' zero or less skips the check, and the template shows zero as unlimited text.
	''' </summary>
	Private Sub ValidateTextFieldLengths(ByVal cell As WorksheetCell, dataimportfield As DataImportField, ValidationResult As DataImportValidationResult)

		If dataimportfield.TextLength > 0 Then
			If Not cell.Value Is Nothing Then
				' RowIndex is zero-based, so the message adds one to give the row number seen in
				' the spreadsheet; for example a 12-character value in the second data row
				' (RowIndex 3) of a 9-character field reports row 4, 12 characters and a limit of
				' 9.
				If cell.Value.ToString.Length > dataimportfield.TextLength Then
					ValidationResult.InvalidData.Add(String.Format("Data in row {0}, column {1} is {2} characters when it can't be longer than {3} characters.", cell.RowIndex + 1, dataimportfield.FieldName, cell.Value.ToString().Length, dataimportfield.TextLength))
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Rereads the file, stages the data rows in DTDataImport and calls the import method for the
	''' import type. Column mapping comes from ValidationResult.ValidHeaders, so ValidateSpreadsheet
	''' must have run on this instance first. Any exception during staging or import is caught and
	''' returned as a failed result with its message. On success State holds the DataImportResult
	''' filled by the import method.
	''' </summary>
	Public Function ImportSpreadsheet(ByVal FunctionKey As String, ByVal filePath As String) As TortenixProcessResult
		' Every save made by the import methods receives this context, built from the current
		' user's ID and the caller's function key.
		Dim UpdateContext As New Tortenix.DataObject.UpdateContext(CurrenttblUser.UserID, FunctionKey)
		' ImportSpreadsheet may be called without a prior reporter, so one is created here for the
		' same reason as in ValidateSpreadsheet.
		If processProgressReporter Is Nothing Then
			processProgressReporter = New ProcessProgessReporter
		End If
		Dim importProcess As New TortenixProcessResult("ImportData")

		'Load the workbook
		Dim wb As Workbook
		Try
			Using fs As New FileStream(filePath, FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
				wb = Infragistics.Documents.Excel.Workbook.Load(fs)

			End Using
		Catch ex As Exception
			With importProcess
				.ProcessSuccessful = False
				.ErrorMessage = ex.Message
			End With
			processProgressReporter.ReportProcessResult(importProcess)

			Return importProcess
		End Try

		'Make sure wbcontains some worksheets
		If wb.Worksheets.Count = 0 Then
			With importProcess
				.ProcessSuccessful = False
				.ErrorMessage = "The workbook does not contain any worksheets"
			End With
			processProgressReporter.ReportProcessResult(importProcess)

			Return importProcess
		End If

		Dim firstRow As Boolean = True
		Dim rowCount As Integer = 0
		Dim dataimportResult As New DataImportResult

		Try
			With dataimportResult
				For Each wRow As WorksheetRow In wb.Worksheets(0).Rows
					' rowCount is only increased for the first two rows, so it stops at 2 and
					' every later row is taken as data; the header and subheader rows are never
					' staged.
					If rowCount >= 2 Then


						'we perform the validation before attempting to import the data
						If rowContainsData(wRow) Then
							'We should only import valid data
							Dim dr As DataRow
							' NewRow starts with each column's default value, so a field whose
							' column is not in ValidHeaders keeps its default ("" for the text
							' fields here, Nothing for lookup columns).
							dr = DTDataImport.NewRow
							' Every non-empty row is staged, whatever messages validation recorded
							' for it; the import methods receive ValidationResult alongside the
							' table.
							For Each varImport As KeyValuePair(Of Integer, DataImportField) In Me.ValidationResult.ValidHeaders
								If wRow.Cells(varImport.Key) IsNot Nothing Then
									If Not wRow.Cells(varImport.Key).Value Is Nothing Then
										If varImport.Value.DataType Is GetType(System.String) Then
											If wRow.Cells(varImport.Key).Value.ToString() <> " " Then
												wRow.Cells(varImport.Key).Value = wRow.Cells(varImport.Key).Value.ToString().Trim()
											End If
										End If

									End If

								End If

								' Lookup fields are stored in Guid columns (see
								' AddImportColumnsToDataTable), so they are filled by
								' ImportLookupDataCell rather than by value.
								If varImport.Value.LookupRequired = False Then
									Me.DataImportCommon.ImportSimpleDataCell(wRow.Cells(varImport.Key), dr, varImport.Value)
								Else
									Me.DataImportCommon.ImportLookupDataCell(wRow.Cells(varImport.Key), dr, varImport.Value)
								End If
							Next

							' DTDataImport is not cleared in this method, so rows staged by an
							' earlier call on this instance are still in the table.
							DTDataImport.Rows.Add(dr)


						End If
					Else
						rowCount += 1
					End If
				Next

			End With

			'call class specific function

			Select Case m_ImportType
				' All schedule types share DataImportSchedule.ImportSchedules; the helper was
				' created with the import type, so it already knows which variant it handles.
				Case DataImportCommon.ImportType.SchoolBilledSchedulesByTeacherTime, DataImportCommon.ImportType.SchoolBilledSchedulesPerPupil, DataImportCommon.ImportType.SchoolSchedulesPayerBilled, DataImportCommon.ImportType.CentreSchedules
					Me.Schedule.ImportSchedules(dataimportResult, Me.DTDataImport, Me.processProgressReporter, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.CentreTuition
					' The tuition import takes a single character: "C" for centre tuition and "S"
					' for every school tuition type.
					Me.Tuition.ImportTuition(Me.DTDataImport, Me.processProgressReporter, dataimportResult, Me.ValidationResult, UpdateContext, "C"c)
				Case DataImportCommon.ImportType.PayerOnly
					Me.Payer.ImportDebtor(dataimportResult, Me.DTDataImport, Me.processProgressReporter, Me.processProgressReporterMinor, Me.ValidationResult, UpdateContext, True)
				Case DataImportCommon.ImportType.PayerOrganisationsOnly
					Me.Payer.ImportDebtor(dataimportResult, Me.DTDataImport, Me.processProgressReporter, Me.processProgressReporterMinor, Me.ValidationResult, UpdateContext, False)
				Case DataImportCommon.ImportType.PupilOnly
					Me.Pupil.ImportPupil(Me.DTDataImport, Me.processProgressReporter, dataimportResult, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.SchoolBilledTuitionByTeachTime
					Me.Tuition.ImportTuition(Me.DTDataImport, Me.processProgressReporter, dataimportResult, Me.ValidationResult, UpdateContext, "S"c)
				Case DataImportCommon.ImportType.SchoolBilledTuitionPerPupil
					Me.Tuition.ImportTuition(Me.DTDataImport, Me.processProgressReporter, dataimportResult, Me.ValidationResult, UpdateContext, "S"c)
				Case DataImportCommon.ImportType.SchoolTuitionParentalBilled
					Me.Tuition.ImportTuition(Me.DTDataImport, Me.processProgressReporter, dataimportResult, Me.ValidationResult, UpdateContext, "S"c)
				Case DataImportCommon.ImportType.Centre
					ImportCentre(dataimportResult, Me.ValidationResult, UpdateContext)

				Case DataImportCommon.ImportType.School
					Me.School.ImportSchool(dataimportResult, Me.DTDataImport, Me.processProgressReporter, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.ResourceType
					Me.ResourceType.ImportResourceType(Me.DTDataImport, Me.processProgressReporter, dataimportResult, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.Resource
					Me.Resource.ImportResource(dataimportResult, Me.DTDataImport, Me.processProgressReporter, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.Teacher
					Me.Teacher.ImportTeacher(dataimportResult, Me.DTDataImport, Me.processProgressReporter, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.PupilResourceHire
					Me.Hire.ImportPupilResourceHire(dataimportResult, Me.DTDataImport, Me.processProgressReporter, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.SchoolResourceHire
					Me.Hire.ImportSchoolResourceHire(dataimportResult, Me.DTDataImport, Me.processProgressReporter, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.CentreResourceHire
					Me.Hire.ImportCentreResourceHire(dataimportResult, Me.DTDataImport, Me.processProgressReporter, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.GroupResourceHire
					Me.Hire.ImportGroupResourceHire(dataimportResult, Me.DTDataImport, Me.processProgressReporter, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.TeacherResourceHire
					Me.Hire.ImportTeacherResourceHire(dataimportResult, Me.DTDataImport, Me.processProgressReporter, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.GroupSchedules
					Me.Schedule.ImportSchedules(dataimportResult, Me.DTDataImport, Me.processProgressReporter, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.Group
					Me.Group.ImportGroup(Me.DTDataImport, Me.processProgressReporter, dataimportResult, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.GroupMembers
					Me.GroupMember.ImportGroupMembers(Me.DTDataImport, Me.processProgressReporter, dataimportResult, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.ResourceHireFromScanner
					ImportResourceHireFromScanner(UpdateContext, dataimportResult, Me.ValidationResult)
				Case DataImportCommon.ImportType.AllowanceActivitySchool, DataImportCommon.ImportType.AllowanceActivityCentre
					Me.Schedule.ImportSchedules(dataimportResult, Me.DTDataImport, Me.processProgressReporter, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.BulkPupilSchoolTransfer
					Me.PupilSchool.ImportBulkPupilSchoolTransfers(dataimportResult, Me.m_useUPID, Me.m_dateOfTransfer, Me.DTDataImport, Me.processProgressReporter, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.UpdateSchoolContactInfo
					Me.School.ImportUpdateSchoolContactInfo(dataimportResult, Me.DTDataImport, Me.processProgressReporter, Me.ValidationResult, UpdateContext)
				Case DataImportCommon.ImportType.WaitingList
					Me.WaitingList.ImportWaitingList(Me.DTDataImport, Me.processProgressReporter, dataimportResult, Me.ValidationResult, UpdateContext)

			End Select
		Catch ex As Exception
			' A failure in any single row ends the whole import here; records saved before the
			' exception are not undone in this method.
			With importProcess
				.ProcessSuccessful = False
				.ErrorMessage = ex.Message
			End With
			processProgressReporter.ReportProcessResult(importProcess)
			Return importProcess
		End Try


		' Success only means no exception escaped; counts and skipped-record messages are in the
		' DataImportResult stored in State.
		With importProcess
			.ProcessSuccessful = True
			.ErrorMessage = ""
			.State = dataimportResult
		End With
		processProgressReporter.ReportProcessResult(importProcess)

		Return importProcess
	End Function
	''' <summary>
	''' Builds an unsaved contact from a staged row whose column names are the contact type followed
	''' by the field, for example "Pupil" and "LastName" give "PupilLastName". A cell value of "0"
	''' is treated as empty and stored as "". Each branch reads only the columns that type has, and
	''' the address and email columns after the branches are read for every type, so the row must
	''' have them.
	''' </summary>
	Private Function setContactDetails(contactDataRow As DataRow, contactType As String, individualDebtor As Boolean) As Object

		Dim contactDetail As New Tortenix.DataObject.Models.tblContact



		' Pupil and teacher contacts are always individuals; payers follow individualDebtor and
		' schools are never individuals.
		If contactType = "Pupil" Then

			contactDetail.Individual = True
			' IIf evaluates both arguments, so the column is always read even when it is replaced
			' by "".
			contactDetail.LastName = IIf(contactDataRow(contactType & "LastName").ToString <> "0", contactDataRow(contactType & "LastName"), "")
			contactDetail.MiddleName = IIf(contactDataRow(contactType & "MiddleName").ToString <> "0", contactDataRow(contactType & "MiddleName"), "")
			contactDetail.FirstName = IIf(contactDataRow(contactType & "FirstName").ToString <> "0", contactDataRow(contactType & "FirstName"), "")
			contactDetail.Mobile1 = IIf(contactDataRow(contactType & "MobTelNo").ToString <> "0", contactDataRow(contactType & "MobTelNo"), "")
			' The date of birth is only set when the cell is neither "0" nor empty, so DOB keeps
			' its default otherwise.
			If contactDataRow(contactType & "DateOfBirth").ToString <> "0" AndAlso contactDataRow(contactType & "DateOfBirth").ToString <> "" Then
				contactDetail.DOB = contactDataRow(contactType & "DateOfBirth")
			End If

		ElseIf contactType = "Teacher" Then

			contactDetail.Individual = True
			contactDetail.LastName = IIf(contactDataRow(contactType & "LastName").ToString <> "0", contactDataRow(contactType & "LastName"), "")
			contactDetail.MiddleName = IIf(contactDataRow(contactType & "MiddleName").ToString <> "0", contactDataRow(contactType & "MiddleName"), "")
			contactDetail.FirstName = IIf(contactDataRow(contactType & "FirstName").ToString <> "0", contactDataRow(contactType & "FirstName"), "")
			contactDetail.Mobile1 = IIf(contactDataRow(contactType & "MobTelNo").ToString <> "0", contactDataRow(contactType & "MobTelNo"), "")
			contactDetail.LandLine1 = IIf(contactDataRow(contactType & "HomeTelNo").ToString <> "0", contactDataRow(contactType & "HomeTelNo"), "")
			contactDetail.KnownAs = IIf(contactDataRow(contactType & "KnownAs").ToString <> "0", contactDataRow(contactType & "KnownAs"), "")
			contactDetail.Notes = IIf(contactDataRow(contactType & "Notes").ToString <> "0", contactDataRow(contactType & "Notes"), "")
			If contactDataRow(contactType & "DateOfBirth").ToString <> "0" AndAlso contactDataRow(contactType & "DateOfBirth").ToString <> "" Then
				contactDetail.DOB = contactDataRow(contactType & "DateOfBirth")
			End If

		ElseIf contactType = "Payer" Then
			' Individual payers get a home and a business number and personal name parts;
			' organisation payers get one number and a contact name.
			contactDetail.Individual = individualDebtor
			If individualDebtor Then
				contactDetail.LandLine1 = IIf(contactDataRow(contactType & "HomeTelNo").ToString <> "0", contactDataRow(contactType & "HomeTelNo"), "")
				contactDetail.LandLine2 = IIf(contactDataRow(contactType & "BusinessTelNo").ToString <> "0", contactDataRow(contactType & "BusinessTelNo"), "")
			Else
				contactDetail.LandLine1 = IIf(contactDataRow(contactType & "TelNo").ToString <> "0", contactDataRow(contactType & "TelNo"), "")
			End If
			' A DataRow indexer returns DBNull rather than Nothing for an empty cell, so these
			' checks pass whenever the column exists.
			If Not contactDataRow(contactType & "MobTelNo") Is Nothing Then
				contactDetail.Mobile1 = IIf(contactDataRow(contactType & "MobTelNo").ToString <> "0", contactDataRow(contactType & "MobTelNo"), "")
			End If

			If Not contactDataRow(contactType & "FaxNo") Is Nothing Then
				contactDetail.FaxNo = IIf(contactDataRow(contactType & "FaxNo").ToString <> "0", contactDataRow(contactType & "FaxNo"), "")
			End If
			If Not contactDataRow(contactType & "EmailAddress") Is Nothing Then
				contactDetail.Email = IIf(contactDataRow(contactType & "EmailAddress").ToString <> "0", contactDataRow(contactType & "EmailAddress"), "")
			End If
			' Name fields come after the phone numbers but depend on the same individualDebtor
			' flag.
			If individualDebtor Then
				contactDetail.Title = IIf(contactDataRow(contactType & "Title").ToString <> "0", contactDataRow(contactType & "Title"), "")
				contactDetail.LastName = IIf(contactDataRow(contactType & "LastName").ToString <> "0", contactDataRow(contactType & "LastName"), "")
				contactDetail.MiddleName = IIf(contactDataRow(contactType & "MiddleName").ToString <> "0", contactDataRow(contactType & "MiddleName"), "")
				contactDetail.FirstName = IIf(contactDataRow(contactType & "FirstName").ToString <> "0", contactDataRow(contactType & "FirstName"), "")
			Else
				contactDetail.ContactName = IIf(contactDataRow(contactType & "Name").ToString <> "0", contactDataRow(contactType & "Name"), "")
			End If


			contactDetail.Notes = IIf(contactDataRow(contactType & "Notes").ToString <> "0", contactDataRow(contactType & "Notes"), "")


		ElseIf contactType = "School" Then

			contactDetail.Individual = False
			contactDetail.ContactName = IIf(contactDataRow(contactType & "Name").ToString <> "0", contactDataRow(contactType & "Name"), "")
			contactDetail.Notes = IIf(contactDataRow(contactType & "Notes").ToString <> "0", contactDataRow(contactType & "Notes"), "")
			contactDetail.LandLine1 = IIf(contactDataRow(contactType & "TelNo").ToString <> "0", contactDataRow(contactType & "TelNo"), "")
			contactDetail.FaxNo = IIf(contactDataRow(contactType & "FaxNo").ToString <> "0", contactDataRow(contactType & "FaxNo"), "")

		End If

		' These shared fields overwrite any Email set in the payer branch with the same column's
		' value.
		contactDetail.AddressLine1 = IIf(contactDataRow(contactType & "AddressLine1").ToString <> "0", contactDataRow(contactType & "AddressLine1"), "")
		contactDetail.AddressLine2 = IIf(contactDataRow(contactType & "AddressLine2").ToString <> "0", contactDataRow(contactType & "AddressLine2"), "")
		contactDetail.Town = IIf(contactDataRow(contactType & "Town").ToString <> "0", contactDataRow(contactType & "Town"), "")
		contactDetail.County = IIf(contactDataRow(contactType & "County").ToString <> "0", contactDataRow(contactType & "County"), "")
		contactDetail.Country = IIf(contactDataRow(contactType & "Country").ToString <> "0", contactDataRow(contactType & "Country"), "")
		contactDetail.PostCode = IIf(contactDataRow(contactType & "PostCode").ToString <> "0", contactDataRow(contactType & "PostCode"), "")
		contactDetail.Email = IIf(contactDataRow(contactType & "EmailAddress").ToString <> "0", contactDataRow(contactType & "EmailAddress"), "")

		Return contactDetail
	End Function

	''' <summary>
	''' Returns one contact per prefix whose LastName cell is neither "0" nor empty, reusing an
	''' existing contact where one matches. The prefixes are column-name prefixes, so
	''' ContactsArray(n) plus "LastName" must name a column. intCount tracks the position of
	''' contactPrefix, and contactPrefix itself is not read.
	''' </summary>
	Private Function setContactsDetails(ContactsDataRow As DataRow, ContactsArray As Array) As Object
		Dim intCount As Integer = 0
		Dim contactsArrayList As New List(Of Tortenix.DataObject.Models.tblContact)
		For Each contactPrefix In ContactsArray

			' Rows with no last name for a prefix add nothing, so the returned list can be shorter
			' than ContactsArray.
			If ContactsDataRow(ContactsArray(intCount) + "LastName").ToString <> "0" AndAlso ContactsDataRow(ContactsArray(intCount) + "LastName") <> "" Then
				Dim blnIsContactFound As Boolean = False
				Dim varExistingContact As DataObject.dtoContactLookup = Nothing

				' Existing contacts are found by last name and then matched on first name and
				' title; if several match, the last one in the lookup wins.
				Using Contact As New Contact(Me.ConnectionKey)
					For Each v As Tortenix.DataObject.dtoContactLookup In Contact.ContactLookup(False, "LastName", ContactsDataRow(ContactsArray(intCount) + "LastName"))
						If v.FirstName = ContactsDataRow(ContactsArray(intCount) + "FirstName") AndAlso v.Title = ContactsDataRow(ContactsArray(intCount) + "Title") Then
							blnIsContactFound = True
							varExistingContact = v
						End If
					Next
				End Using

				' An unmatched contact is returned new and unsaved, while a matched one is fetched
				' in full by its ID.
				If Not blnIsContactFound Then
					Dim newContact As New Tortenix.DataObject.Models.tblContact
					newContact.Title = ContactsDataRow(ContactsArray(intCount) + "Title")
					newContact.FirstName = ContactsDataRow(ContactsArray(intCount) + "FirstName")
					newContact.MiddleName = IIf(ContactsDataRow(ContactsArray(intCount) + "MiddleName").ToString <> "0", ContactsDataRow(ContactsArray(intCount) + "MiddleName"), "")
					newContact.LastName = ContactsDataRow(ContactsArray(intCount) + "LastName")
					newContact.Email = IIf(ContactsDataRow(ContactsArray(intCount) + "EmailAddress").ToString <> "0", ContactsDataRow(ContactsArray(intCount) + "EmailAddress"), "")
					' The phone numbers are copied only when the first prefix is "PupilParent",
					' and then for every prefix in the array, not only the first.
					If ContactsArray(0) = "PupilParent" Then
						newContact.LandLine1 = IIf(ContactsDataRow(ContactsArray(intCount) + "HomeTelNo").ToString <> "0", ContactsDataRow(ContactsArray(intCount) + "HomeTelNo"), "")
						newContact.LandLine2 = IIf(ContactsDataRow(ContactsArray(intCount) + "BusinessTelNo").ToString <> "0", ContactsDataRow(ContactsArray(intCount) + "BusinessTelNo"), "")
						newContact.Mobile1 = IIf(ContactsDataRow(ContactsArray(intCount) + "MobileTelNo").ToString <> "0", ContactsDataRow(ContactsArray(intCount) + "MobileTelNo"), "")
					End If
					contactsArrayList.Add(newContact)
				Else
					Using Contact As New Contact(Me.ConnectionKey)
						contactsArrayList.Add(Contact.GetContact(varExistingContact.ID))
					End Using
				End If
			End If
			' The counter advances for every prefix, including those skipped for having no last
			' name, so it stays aligned with the loop.
			intCount += 1

		Next
		Return contactsArrayList
	End Function

	Private Sub ImportBulkPupilSchoolTransfers(ByVal importResult As DataImportResult, ByVal validationResult As DataImportValidationResult)


	End Sub

	''' <summary>
	''' Checks one centre row: the name must be present, the manager title, first name and last name
	''' must be all given or all left out, and at least one area must exist. Errors go to
	''' ValidationResult.InvalidData with one-based row numbers.
	''' </summary>
	Public Sub ValidateCentre(wRow As WorksheetRow, ValidationResult As DataImportValidationResult, ValidationData As ValidationData)
		Dim i As Integer = 0
		Dim CentreName As String = ""
		Dim hasManagerTitle As Boolean = False
		Dim hasManagerFirstName As Boolean = False
		Dim hasManagerLastName As Boolean = False
		Dim ManagerTitle As String = ""
		Dim ManagerFirstName As String = ""
		Dim ManagerLastName As String = ""

		Dim existingAreas As New List(Of DataObject.dtoAreaLookup)

		' Field names are compared in lower case, so header case does not matter; only columns
		' that matched a field are read.
		For Each dr As KeyValuePair(Of Integer, DataImportField) In ValidationResult.ValidHeaders
			i = dr.Key
			Select Case dr.Value.FieldName.ToLower
				Case "centrename"
					' An empty name records an error and leaves CentreName as "".
					If wRow.Cells(i).Value Is Nothing OrElse wRow.Cells(i).Value.ToString() = "" Then
						ValidationResult.InvalidData.Add(String.Format("ERROR - School at Row {0} does not have a Name and this is required", wRow.Index + 1))
					Else
						CentreName = wRow.Cells(i).Value
					End If
				Case "centremanagertitle"
					If Not wRow.Cells(i).Value Is Nothing AndAlso wRow.Cells(i).Value.ToString() <> "" Then
						hasManagerTitle = True
						ManagerTitle = wRow.Cells(i).Value
					End If

				Case "centremanagerfirstname"
					If Not wRow.Cells(i).Value Is Nothing AndAlso wRow.Cells(i).Value.ToString() <> "" Then
						hasManagerFirstName = True
						ManagerFirstName = wRow.Cells(i).Value
					End If

				Case "centremanagerlastname"
					If Not wRow.Cells(i).Value Is Nothing AndAlso wRow.Cells(i).Value.ToString() <> "" Then
						hasManagerLastName = True
						ManagerLastName = wRow.Cells(i).Value
					End If
			End Select
		Next

		' The three flags must all be equal; for example a title and first name with no last name
		' give True against False and record the error. The manager middle name is not part of
		' this rule.
		If Not hasManagerTitle = hasManagerFirstName OrElse Not hasManagerTitle = hasManagerLastName Then
			ValidationResult.InvalidData.Add(String.Format("ERROR - Manager contact details are incomplete at row {0}, title, first name and last name are required.", wRow.Index + 1))
		End If


		' This lookup uses Common.ConnectionKey rather than the instance's ConnectionKey.
		Using Area As New Area(Common.ConnectionKey)
			existingAreas = Area.AreaLookup(False)
		End Using

		' The check runs for every data row, so an empty area table adds this message once per
		' row.
		If existingAreas.Count = 0 Then
			ValidationResult.InvalidData.Add("Please enter at least 1 Area before importing Centres.")
		End If
	End Sub
	''' <summary>
	''' Saves one centre per staged row unless a centre with the same name exists. Funding,
	''' department and billing type come from the existing reference data. The area comes from the
	''' row or falls back to the first existing one. A manager contact is saved first when the row
	''' has manager names. Rows with an existing name are skipped with an information message.
	''' </summary>
	Private Sub ImportCentre(ByVal importResult As DataImportResult, ByVal validationResult As DataImportValidationResult, ByVal updateContext As Tortenix.DataObject.UpdateContext)
		Dim intCentreCount As Integer = 0
		Dim centreExists As Boolean = False
		Dim centresArrayList As List(Of Tortenix.DataObject.dtoCentreLookup)

		' The existing centre names are loaded once, and names saved during this run are added
		' below, so a name repeated later in the same sheet is also skipped.
		Using Centre As New Centre(ConnectionKey)
			centresArrayList = Centre.CentreLookup(False)
		End Using

		Dim fundingArrayList As New List(Of Tortenix.DataObject.dtoFundingLookup)

		Using Funding As New Funding(ConnectionKey)
			fundingArrayList = Funding.FundingLookup(False)
		End Using

		Dim departmentArrayList As New List(Of Tortenix.DataObject.dtoDepartmentLookup)

		Using Department As New Department(ConnectionKey)
			departmentArrayList = Department.DepartmentLookup(False)
		End Using
		Dim billingTypeArrayList As List(Of Tortenix.DataObject.dtoBillingTypeLookup)
		Using BillingType As New BillingType(ConnectionKey)
			billingTypeArrayList = BillingType.BillingTypeLookup(False, "", False)
		End Using
		' Progress is set before the counter increases, so it shows rows finished, from 0 up to
		' one less than the row count.
		For Each row As DataRow In Me.DTDataImport.Rows
			Me.processProgressReporter.SetProgress("Importing Centres", intCentreCount, Me.DTDataImport.Rows.Count)
			intCentreCount += 1
			centreExists = False

			'Save the tblcontact information
			Dim Contact As Tortenix.DataObject.Models.tblContact
			' The centre contact is built by DataImportCommon from the "Centre" prefixed columns,
			' not by this class's own setContactDetails.
			Contact = Me.DataImportCommon.setContactDetails(row, "Centre", False)

			'Add the tblcontact information to the Centre

			Dim Centre As New Tortenix.DataObject.Models.tblCentre
			Centre.tblContactByCentreID = Contact

			' Names are compared exactly, case and spacing included; a row with an empty name
			' never matches and is imported.
			If Not row("CentreName") Is Nothing AndAlso row("CentreName").ToString() <> "" Then
				For Each varCentre In centresArrayList
					If row("CentreName").ToString() = varCentre.Name Then
						centreExists = True
					End If
				Next




			End If

			' Funding is always the first entry of the funding lookup; that lookup must return at
			' least one entry or indexing (0) throws and ends the whole import.
			If Not centreExists Then

				'Centre Funding Type
				Using fund As New Funding(Me.ConnectionKey)
					Centre.Funding = fund.FundingLookup(False)(0).ID
				End Using


				'Centre Area
				Dim blnLookForArea As Boolean = False
				Dim stringCentreArea As String = row("CentreArea").ToString()

				'Does the Centre Area already exist
				If row("CentreArea") IsNot Nothing AndAlso row("CentreArea").ToString() <> "" Then
					' CentreArea is a lookup field, so its column holds the Guid resolved during
					' staging; when it is empty, the first area from the area lookup is used
					' instead.
					Centre.Area = row("CentreArea")
					blnLookForArea = True
				End If

				'we need to look for the area or create it
				If Not blnLookForArea Then
					Using Area As New Area(ConnectionKey)
						Centre.Area = Area.AreaLookup(False)(0).ID
					End Using
				End If

				'Department
				Using Department As New Department(ConnectionKey)
					Centre.Department = Department.DepartmentLookup(False)(0).ID
				End Using

				'Centre BillingTypeID
				Using BillingType As New BillingType(ConnectionKey)
					' "Academic Terms" is preferred and the first billing type is used when it is
					' absent, so at least one billing type must exist.
					Dim v = billingTypeArrayList.Where(Function(O) O.BillingTypeDsc = "Academic Terms").FirstOrDefault
					If v Is Nothing Then
						v = billingTypeArrayList(0)
					End If

					Centre.BillingType = v.ID
				End Using


				'Check if manager details exist
				Dim hasManagerDetails As Boolean = False
				' Manager details count as present when the title differs from either name. Empty
				' defaults are all "" and equal, so a row with no manager names creates no
				' contact; a row whose three values are identical non-empty text also creates
				' none.
				If row("CentreManagerTitle") <> row("CentreManagerFirstName") OrElse row("CentreManagerTitle") <> row("CentreManagerLastName") Then
					hasManagerDetails = True
				End If
				If hasManagerDetails Then
					'Create the manager contact
					Dim managerContact As New Tortenix.DataObject.Models.tblContact
					managerContact.Individual = True
					managerContact.Title = row("CentreManagerTitle").ToString()
					managerContact.FirstName = row("CentreManagerFirstName").ToString()
					managerContact.LastName = row("CentreManagerLastName").ToString()


					' The manager contact is saved before the centre, and its ContactID is read
					' after this save call to link it as the centre's manager.
					Using Contact2 As New Contact(ConnectionKey)
						Contact2.UpdateContact(updateContext, managerContact)
					End Using


					Centre.Manager = managerContact.ContactID
				End If

				'Save the Centre
				Using Centre2 As New Centre(ConnectionKey)
					Centre2.UpdateCentre(updateContext, Centre)
					' Only the name is added to the cached list, which is all the duplicate check
					' above reads.
					centresArrayList.Add(New Tortenix.DataObject.dtoCentreLookup With {.Name = row("CentreName").ToString()})
				End Using
			Else
				' Existing centres are neither updated nor counted as imported; the sheet name is
				' reported back as information.
				importResult.Information.Add(String.Format("Centre {0} already exists in the database and has not been imported", row("CentreName")))
			End If
		Next

		' The progress bar is cleared once all rows are handled, so the next stage starts from
		' zero.
		Me.processProgressReporter.ResetProgress()
	End Sub

	''' <summary>
	''' Creates one hire or loan per staged row from scanned resource, teacher and location IDs. It
	''' skips resources whose status is not 0, reporting them as already out. The hire type comes
	''' from the location contact's category. Each hire is saved on its own as it is built.
	''' </summary>
	Private Sub ImportResourceHireFromScanner(ByVal UpdateContext As UpdateContext, ByVal importResult As DataImportResult, ByVal validationResult As DataImportValidationResult)
		Dim hireCount As Integer = 0
		Dim resource As New Tortenix.DataObject.Models.tblResource
		Dim resourceExists As Boolean = False
		Dim hireRequirementList As New List(Of Tortenix.DataObject.Models.tblResourceHireLoan)

		Dim InstrumentId As New Guid
		Dim TeacherId As New Guid
		Dim LocationId As New Guid
		Dim LocationContactCategory As New Integer
		For Each row As DataRow In Me.DTDataImport.Rows
			Me.processProgressReporter.SetProgress("Importing Resource Hires", hireCount, Me.DTDataImport.Rows.Count)
			hireCount += 1


			resourceExists = False
			' The list is cleared for every row so each save call receives only the current row's
			' hire.
			hireRequirementList.Clear()

			'get IDs for Resource, teacher and location

			InstrumentId = Guid.Parse(row("Instrument"))
			' The three staged values are turned into Guids; a value that does not parse throws
			' and ends the whole import through the catch in ImportSpreadsheet.
			TeacherId = Guid.Parse(row("AssignedTo"))
			LocationId = Guid.Parse(row("Location"))

			'get the LocationCategory to determine location type
			Using Contact As New Contact(Me.ConnectionKey)
				' The location's contact category decides the hire type below.
				LocationContactCategory = Contact.GetContactCategory(LocationId)
			End Using

			'get the resource to make sure there are no quanity issues
			Using resourceProxy As New Resource(Me.ConnectionKey)
				' The resource is loaded to read its status, type and reference numbers, and its
				' resource type is attached to it.
				resource = resourceProxy.GetResource(InstrumentId)
			End Using
			Using ResourceType As New ResourceType(Me.ConnectionKey)
				resource.tblResourceType = ResourceType.GetResourceType(resource.ResourceType)
			End Using

			'Create the Hire Requirement
			Dim hireRequirement As New Tortenix.DataObject.Models.tblResourceHireLoan
			' Each scanned row asks for exactly one item of the resource's type.
			Dim hireLoanRequirement As New Tortenix.DataObject.Models.tblResourceHireLoanRequirement
			hireLoanRequirement.ResourceType = resource.ResourceType
			hireLoanRequirement.Quantity = 1
			hireRequirement.tblResourceHireLoanRequirements.Add(hireLoanRequirement)

			'Create the Hire Requirement Assignment
			Dim hireLoanAssign As New Tortenix.DataObject.Models.tblResourceHireLoanAssignment
			' The assignment is linked to the requirement's ID here and is added to the
			' requirement's assignment list further down, only when the resource is free.
			hireLoanAssign.ResourceHireLoanRequirement = hireLoanRequirement.ResourceHireLoanRequirement



			'create the assigment
			If resource.ResourceStatus <> 0 Then
				' The message names the resource by RefID, or by SerialNo when RefID is empty.
				importResult.Information.Add(String.Format("Resource: {0} is already out on hire/loan and has not been imported.", IIf(resource.RefID = "", resource.SerialNo, resource.RefID)))
				resourceExists = True
			Else
			End If
			If Not resourceExists Then
				hireLoanAssign.DateProvided = Now
				hireLoanAssign.ResourceID = InstrumentId
				'Create the hire record first
				If LocationContactCategory = 8 Then
					' Category 8 gives hire type "S" and category 16 gives "C"; any other category
					' leaves HireType unset.
					hireRequirement.HireType = "S"
				ElseIf LocationContactCategory = 16 Then
					hireRequirement.HireType = "C"
				End If

				Using Contact As New Contact(Me.ConnectionKey)
					hireRequirement.tblContact = Contact.GetContact(LocationId)
				End Using

				' The location contact is both attached as an object and set as ContactID, and the
				' teacher is attached the same way below.
				hireRequirement.ContactID = LocationId

				hireRequirement.DateOfAgreement = Now
				hireRequirement.TeacherID = TeacherId

				Using Teacher As New Teacher(Me.ConnectionKey)
					hireRequirement.tblTeacher = Teacher.GetTeacher(TeacherId)
				End Using
				' The count goes up before the save call, so a save that throws has already been
				' counted, although the failed result then replaces the whole report.
				importResult.RecordsImported += 1
				hireLoanRequirement.tblResourceHireLoanAssignments.Add(hireLoanAssign)

				hireRequirementList.Add(hireRequirement)

				' One save call per row means hires saved for earlier rows stay saved if a later
				' row fails.
				Using hire As New ResourceHireLoan(Me.ConnectionKey)
					'Update resource hire requirement
					hire.UpdateResourceHireLoans(UpdateContext, hireRequirementList)
				End Using
			End If
		Next
		' The progress bar is cleared once all rows are handled.
		Me.processProgressReporter.ResetProgress()
	End Sub

	''' <summary>
	''' Defines the centre template columns. CentreName, CentreArea and the three manager name
	''' columns defined here are the names ValidateCentre and ImportCentre read, and the contact
	''' columns carry the "Centre" prefix that DataImportCommon.setContactDetails is given, so a
	''' renamed field here must be renamed there too.
	''' </summary>
	Private Sub AddCentreImportFields(ByVal ImportType As DataImportCommon.ImportType, ByVal importFields As List(Of DataImportField))
		With importFields
			'Add contacts fields
			.Add(New DataImportField(ImportType, "tblContact", "Name", "CentreName", GetType(String), False, "", True, 100, False, True, False))
			.Add(New DataImportField(ImportType, "tblContact", "LandLine1", "CentreTelNo", GetType(String), False, "", False, 20, False, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "FaxNo", "CentreFaxNo", GetType(String), False, "", False, 20, False, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "ManagerTitle", "CentreManagerTitle", GetType(String), False, "", False, 10, True, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "ManagerFirstName", "CentreManagerFirstName", GetType(String), False, "", False, 30, True, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "ManagerMiddleName", "CentreManagerMiddleName", GetType(String), False, "", False, 30, True, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "ManagerLastName", "CentreManagerLastName", GetType(String), False, "", False, 30, True, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "AddressLine1", "CentreAddressLine1", GetType(String), False, "", False, 50, False, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "AddressLine2", "CentreAddressLine2", GetType(String), False, "", False, 50, False, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "Town", "CentreTown", GetType(String), False, "", False, 50, False, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "County", "CentreCounty", GetType(String), False, "", False, 50, False, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "Country", "CentreCountry", GetType(String), False, "", False, 50, False, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "PostCode", "CentrePostCode", GetType(String), False, "", False, 9, False, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "EmailAddress", "CentreEmailAddress", GetType(String), False, "", False, 100, False, False, False))
			.Add(New DataImportField(ImportType, "tblContact", "Notes", "CentreNotes", GetType(String), False, "", False, 0, False, False, False))


			'Add Centre Fields
			.Add(New DataImportField(ImportType, "tblCentre", "Area", "CentreArea", GetType(String), True, "", False, 30, False, False, False))
		End With
	End Sub

	''' <summary>
	''' Defines the three columns ImportResourceHireFromScanner reads by name: Instrument, Location
	''' and AssignedTo.
	''' </summary>
	Private Sub AddResourceHireFromScannerImportFields(ByVal ImportType As DataImportCommon.ImportType, ByVal importFields As List(Of DataImportField))
		With importFields
			'Add resource fields
			.Add(New DataImportField(ImportType, "tblResource", "ResourceID", "Instrument", GetType(String), True, "", True, -1, False, False, False))

			.Add(New DataImportField(ImportType, "tblResourceLocation", "ResourceLocation", "Location", GetType(String), True, "", True, 0, False, False, False))

			.Add(New DataImportField(ImportType, "tblTeacher", "TeacherID", "AssignedTo", GetType(String), True, "", True, 0, False, False, False))

		End With
	End Sub

	''' <summary>
	''' Adds one DataTable column per field, named by FieldName, so two fields with the same name
	''' cannot both get a column.
	''' </summary>
	Private Sub AddImportColumnsToDataTable(ByVal DTDataImport As DataTable, ByVal importFields As List(Of DataImportField))
		For Each varImport As DataImportField In importFields
			Try
				' Plain fields get their own data type and default value, which NewRow then copies
				' into every staged row.
				If Not varImport.LookupRequired Then
					DTDataImport.Columns.Add(varImport.FieldName, varImport.DataType)
					DTDataImport.Columns(varImport.FieldName).DefaultValue = varImport.DefaultValue

				Else
					' Lookup fields are stored as Guids with no default, since they hold the ID
					' found for the cell's text.
					DTDataImport.Columns.Add(varImport.FieldName, GetType(Guid))
					DTDataImport.Columns(varImport.FieldName).DefaultValue = Nothing
				End If
			Catch ex As Exception
				' A failure on one column, such as a duplicate name, breaks into the debugger, and
				' the loop goes on to add the remaining columns.
				Debugger.Break()
			End Try
		Next
	End Sub

	''' <summary>
	''' Returns True as soon as any of cells 0 to 30 (31 columns) holds a value whose text is not
	''' empty; for example a row with a value only in column 40 returns False.
	''' </summary>
	Private Function rowContainsData(row As WorksheetRow) As Boolean
		Dim colCount As Integer = 0
		Do
			' Whitespace counts as data here, so a row with a single space in one cell is treated
			' as a data row.
			If Not row.Cells(colCount).Value Is Nothing AndAlso row.Cells(colCount).Value.ToString() <> "" Then
				Return True
			End If
			colCount += 1
		Loop While colCount <= 30
		Return False
	End Function


	''' <summary>
	''' Builds an empty template: row 0 holds the field names and row 1 a type hint, in ImportFields
	''' order. Bold marks required fields, italic fields that must exist or need a lookup, and
	''' underline fields that are conditionally required.
	''' </summary>
	Public Function CreateTemplateFile() As Workbook
		Dim wb As New Workbook
		' Excel limits sheet names to 31 characters, so a longer import type name is cut to its
		' first 31 characters.
		wb.Worksheets.Add(m_ImportType.ToString().Substring(0, IIf(m_ImportType.ToString().Length > 31, 31, m_ImportType.ToString().Length)))
		With wb.Worksheets(0)


			'add column names
			Dim colCount As Integer = 0
			For Each field As DataImportField In Me.ImportFields
				' The header text is the field name itself, the same text header validation later
				' matches against.
				.Rows(0).Cells(colCount).Value = field.FieldName
				' The hint follows the .NET type name; types not listed here, such as Guid, get no
				' hint in row 1.
				Select Case field.DataType.Name
					Case "String"
						' A TextLength of 0 is shown as unlimited, matching
						' ValidateTextFieldLengths, which skips the check for 0.
						If field.TextLength = 0 Then
							.Rows(1).Cells(colCount).Value = "Text (unlimited)"
						Else
							.Rows(1).Cells(colCount).Value = "Text(" & field.TextLength.ToString() & ")"
						End If


					Case "Boolean"
						.Rows(1).Cells(colCount).Value = "Y or N"
					Case "DateTime"
						.Rows(1).Cells(colCount).Value = "Date (dd/mm/yyyy)"
					Case "Int32"
						.Rows(1).Cells(colCount).Value = "Number"
					Case "Char"
						.Rows(1).Cells(colCount).Value = "Character"
					Case "Decimal"
						.Rows(1).Cells(colCount).Value = "Money"
				End Select
				If field.Required Then
					.Rows(0).Cells(colCount).CellFormat.Font.Bold = ExcelDefaultableBoolean.True
				End If

				If field.LookupRequired OrElse field.MustExist Then
					.Rows(0).Cells(colCount).CellFormat.Font.Italic = ExcelDefaultableBoolean.True
				End If

				If field.ConditionallyRequired Then
					.Rows(0).Cells(colCount).CellFormat.Font.UnderlineStyle = FontUnderlineStyle.Single
				End If

				' Excel column width is in 1/256 of a character width, so this gives one character
				' per letter of the field name; for example a 10-letter name gives 2560.
				.Columns(colCount).Width = field.FieldName.Length * 256
				colCount += 1
			Next

		End With

		Return wb
	End Function

	''' <summary>
	''' Rebuilds a workbook from m_ValidationData, so it reflects the last ValidateSpreadsheet call
	''' and needs its header and subheader rows. Headers are copied as they appeared in the source
	''' sheet and formatted like the template where they match a field. The rows of ValidData follow
	''' from row 2.
	''' </summary>
	Public Function CreateValidData() As Workbook
		Dim wb As New Workbook
		wb.Worksheets.Add(m_ImportType.ToString().Substring(0, IIf(m_ImportType.ToString().Length > 31, 31, m_ImportType.ToString().Length)))
		With wb.Worksheets(0)

			'Add headers
			Dim rowcount = 0
			Dim colCount As Integer = 0
			' Headers are matched to fields without regard to case; a header that matches no field
			' is copied with no formatting or width.
			For Each hcell In Me.m_ValidationData.Headers.Cells
				.Rows(0).Cells(colCount).Value = hcell.Value.ToString()
				For Each field As DataImportField In Me.ImportFields
					If hcell.Value.ToString.ToLower = field.FieldName.ToLower Then
						If field.Required Then
							.Rows(0).Cells(colCount).CellFormat.Font.Bold = ExcelDefaultableBoolean.True
						End If
						If field.LookupRequired OrElse field.MustExist Then
							.Rows(0).Cells(colCount).CellFormat.Font.Italic = ExcelDefaultableBoolean.True
						End If
						If field.ConditionallyRequired Then
							.Rows(0).Cells(colCount).CellFormat.Font.UnderlineStyle = FontUnderlineStyle.Single
						End If
						.Columns(colCount).Width = field.FieldName.Length() * 256
					End If
				Next
				colCount += 1

			Next

			'add subheaders
			colCount = 0
			' The subheaders are copied as text in the same column positions as the headers.
			For Each cell In Me.m_ValidationData.SubHeaders.Cells
				.Rows(1).Cells(colCount).Value = cell.Value.ToString()
				colCount += 1
			Next


			'Add the data
			rowcount = 2
			colCount = 0
			' Each kept row is written across as many columns as the header row has, with text
			' values and "" for empty cells.
			For Each row In Me.m_ValidationData.ValidData
				colCount = 0
				For Each hcell In Me.m_ValidationData.Headers.Cells
					' Cells past a row's last value are written as "" so every data row fills the
					' same width as the headers.
					If row.Cells(colCount).Value Is Nothing Then
						.Rows(rowcount).Cells(colCount).Value = ""
					Else
						.Rows(rowcount).Cells(colCount).Value = row.Cells(colCount).Value.ToString()
					End If

					colCount += 1
				Next
				rowcount += 1
			Next
		End With
		Return wb
	End Function

	''' <summary>
	''' Built the same way as CreateValidData, but the data rows come from
	''' m_ValidationData.InvalidData.
	''' </summary>
	Public Function CreateInvalidData() As Workbook
		Dim wb As New Workbook
		wb.Worksheets.Add(m_ImportType.ToString().Substring(0, IIf(m_ImportType.ToString().Length > 31, 31, m_ImportType.ToString().Length)))
		With wb.Worksheets(0)
			'Add headers
			Dim rowcount = 0
			Dim colCount As Integer = 0
			For Each hcell In Me.m_ValidationData.Headers.Cells
				.Rows(0).Cells(colCount).Value = hcell.Value.ToString()
				For Each field As DataImportField In Me.ImportFields
					If hcell.Value.ToString.ToLower = field.FieldName.ToLower Then
						If field.Required Then
							.Rows(0).Cells(colCount).CellFormat.Font.Bold = ExcelDefaultableBoolean.True
						End If
						If field.LookupRequired OrElse field.MustExist Then
							.Rows(0).Cells(colCount).CellFormat.Font.Italic = ExcelDefaultableBoolean.True
						End If
						If field.ConditionallyRequired Then
							.Rows(0).Cells(colCount).CellFormat.Font.UnderlineStyle = FontUnderlineStyle.Single
						End If
						.Columns(colCount).Width = field.FieldName.Length() * 256
					End If
				Next
				colCount += 1

			Next

			'add subheaders
			colCount = 0
			For Each cell In Me.m_ValidationData.SubHeaders.Cells
				.Rows(1).Cells(colCount).Value = cell.Value.ToString()
				colCount += 1
			Next


			'Add the data
			rowcount = 2
			colCount = 0
			' Invalid rows are written from row 2 with the same column layout as the header row.
			For Each row In Me.m_ValidationData.InvalidData
				colCount = 0
				For Each hcell In Me.m_ValidationData.Headers.Cells
					If row.Cells(colCount).Value Is Nothing Then
						.Rows(rowcount).Cells(colCount).Value = ""
					Else
						.Rows(rowcount).Cells(colCount).Value = row.Cells(colCount).Value.ToString()
					End If
					colCount += 1
				Next
				rowcount += 1
			Next
		End With
		Return wb
	End Function

	Public ReadOnly Property tblActivityPlans As List(Of DataObject.Models.tblActivityPlan)
		Get
			Return m_dsActivityPlans
		End Get
	End Property

	Public Function getActivityPlanByCentreAndActivityPlanDsc(ByVal CentreId As Integer, ByVal ActivityPlanDsc As String) As Guid

	End Function

	Public Function getActivityPlanBySchoolAndActivityPlanDsc(ByVal SchoolId As Integer, ByVal ActivityPlanDsc As String) As Integer


	End Function

	Private m_dsActivityPlans As List(Of DataObject.Models.tblActivityPlan)

End Class
