' Turns the cells of an uploaded spreadsheet into database-ready values and unsaved entity
' objects, for the many import kinds listed in ImportType. Header checking maps each column index
' to a DataImportField. The validate methods then report cells that would not convert or match,
' and the import methods write converted values or looked-up IDs into a DataRow. The set...
' builders read such DataRows by column name and return new tblContact, tblPupil, tblResource and
' similar objects. Validation and import share lookup tables keyed by lower-cased names, so a name
' that passes validation resolves to the same ID on import.
Imports Infragistics.Documents.Excel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.Manager.DataObject
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models

''' <summary>
''' Shared helpers for every spreadsheet import. The import type fixed at construction decides which
''' charge table and column count apply. Lookup tables are read lazily from the database and cached
''' per instance. Validate methods record problems in a DataImportValidationResult, and import
''' methods write converted values into a DataRow.
''' </summary>
Public Class DataImportCommon

#Region "Private Members"
	''' <summary>
	''' Passed to ParameterEducation and to most of the data objects created here.
	''' setCurrentPupilSchool and setNewPupilSchool use their own ConnectionKey argument instead.
	''' setContactsDetails takes one too but opens its Contact object with this field.
	''' </summary>
	Private m_ConnectionKey As ConnectionContext
	''' <summary>
	''' Read by GetNoOfRequiredColumns and by the charge branches of both lookup methods. The
	''' resourcetype branches also read it and are skipped when it is ImportType.ResourceType.
	''' </summary>
	Private m_ImportType As ImportType
	''' <summary>
	''' Assigned by each validate call. The lookup properties report duplicate database names into
	''' it.
	''' </summary>
	Private ValidationResult As DataImportValidationResult

	''' <summary>
	''' Each table stays Nothing until its matching property is first read.
	''' </summary>
	Private m_HRelationshipType As Hashtable
	''' <summary>
	''' HWeekDays fills this table with seven fixed names rather than from the database, so it has
	''' no duplicate check.
	''' </summary>
	Private m_WeekDays As Hashtable
	Private m_HRemissions As Hashtable
	Private m_HGenre As Hashtable
	Private m_HGroup As Hashtable
	Private m_HSubsidy As Hashtable
	Private m_HLeaveReasons As Hashtable
	Private m_Area As Hashtable
	Private m_department As Hashtable
	Private m_ProvisionType As Hashtable
	Private m_BillingType As Hashtable
	Private m_Funding As Hashtable
	Private m_SchoolType As Hashtable
	''' <summary>
	''' The four charge tables are all read from ActivityRate, each with a different rate code. The
	''' import type decides which one a charge column is checked and resolved against.
	''' </summary>
	Private m_HTuitionPerPupilCharges As Hashtable
	Private m_HTuitionTeacherTimeCharges As Hashtable
	Private m_HResourceCharges As Hashtable
	Private m_HGroupCharges As Hashtable
	Private m_HSubjects As Hashtable
	Private m_HAssessments As Hashtable
	Private m_HCentres As Hashtable
	Private m_HSchools As Hashtable
	Private m_HActivities As Hashtable
	Private m_ResourceType As Hashtable
	Private m_ResourceLocation As Hashtable
	Private m_Faculty As Hashtable
	Private m_TeacherContract As Hashtable

#End Region

#Region "Enums"

	''' <summary>
	''' Explicit values keep each member's number fixed. In this class only some members change
	''' behaviour: the ones with a Case in GetNoOfRequiredColumns, the tuition, hire, WaitingList
	''' and GroupMembers types in the charge lookups, and ResourceType in the resource-type
	''' branches.
	''' </summary>
	Public Enum ImportType As Integer
		PupilOnly = 0
		PayerOnly = 1
		PayerOrganisationsOnly = 2
		SchoolBilledSchedulesByTeacherTime = 3
		SchoolBilledSchedulesPerPupil = 4
		SchoolSchedulesPayerBilled = 5
		CentreSchedules = 6
		CentreTuition = 7
		SchoolTuitionParentalBilled = 8
		SchoolBilledTuitionPerPupil = 9
		SchoolBilledTuitionByTeachTime = 10
		Centre = 11
		School = 12
		Resource = 13
		PupilResourceHire = 14
		SchoolResourceHire = 15
		SchoolPupilResourceHire = 16
		CentreResourceHire = 17
		TeacherResourceHire = 18
		GroupResourceHire = 19
		Teacher = 20
		Group = 21
		GroupMembers = 22
		BulkPupilSchoolTransfer = 23
		ResourceType = 24
		ResourceHireFromScanner = 25
		AllowanceActivitySchool = 26
		GroupSchedules = 27
		UpdateSchoolContactInfo = 28
		WaitingList = 29
		AllowanceActivityCentre = 30
	End Enum

#End Region

#Region "Public Constructors"

	''' <summary>
	''' The import type cannot change afterwards. Charge lookups and required-column counts depend
	''' on it.
	''' </summary>
	Sub New(ConnectionKey As ConnectionContext, ImportType As ImportType)
		' Nothing is read from the database here. Each lookup table waits until its property is
		' first read, so a constructed instance costs no queries until a cell needs one.
		m_ConnectionKey = ConnectionKey
		m_ImportType = ImportType
	End Sub

#End Region

#Region "Public Functions"

	''' <summary>
	''' Returns the number of required columns for the import type; types not listed return 0. For
	''' Group the count is 1 plus one for each of area, department, funding and genre that is
	''' switched on. Example: with area and funding enabled the result is 3.
	''' </summary>
	Public Function GetNoOfRequiredColumns() As Integer
		Dim cellCount = 0

		' Only the Group case reads system parameters. Every other listed case returns a fixed
		' number, whatever the sheet holds.
		Select Case m_ImportType
			Case ImportType.Group
				cellCount = 1
				' Each flag is read through its own call to
				' ParameterEducation.tblParameterEducation with the same connection key. The four
				' tests are independent, so Group can yield any count from 1, with no flag set, to
				' 5, with all four set.
				If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseArea = True Then cellCount = cellCount + 1
				If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseDepartment = True Then cellCount = cellCount + 1
				If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseFunding = True Then cellCount = cellCount + 1
				If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseGenres = True Then cellCount = cellCount + 1


			Case ImportType.PayerOnly
				cellCount = 4

			' A Case listing several members matches any one of them, so these four schedule
			' imports share the count of 4. PayerOnly and PupilResourceHire also give 4, each in
			' its own Case.
			Case ImportType.SchoolBilledSchedulesByTeacherTime,
				 ImportType.SchoolBilledSchedulesPerPupil,
				 ImportType.SchoolSchedulesPayerBilled,
				 ImportType.CentreSchedules

				cellCount = 4

			Case ImportType.GroupMembers
				cellCount = 7

			Case ImportType.Resource
				cellCount = 2

			Case ImportType.PupilResourceHire
				cellCount = 4

		End Select

		Return cellCount

	End Function

	''' <summary>
	''' Returns True at the first of the 31 cells whose value is set, differs from its type's
	''' default and has non-empty text. Scanning stops there. Example: columns A to C blank and D
	''' holding "x" returns True after four cells.
	''' </summary>
	Public Function rowContainsData(row As Infragistics.Documents.Excel.WorksheetRow) As Boolean
		Dim colCount = 0
		' Only columns 0 to 30, 31 in all, are examined. A row whose only data lies further right
		' is treated as blank.
		Do
			If row.Cells(colCount).Value IsNot Nothing Then
				' In VB a comparison with Nothing uses the default value of the other operand's
				' type. A cell holding numeric 0 or an empty string therefore counts as empty
				' here, just like a missing value.
				If row.Cells(colCount).Value <> Nothing Then
					If row.Cells(colCount).Value.ToString <> "" Then
						Return True
					End If
				End If
			End If
			colCount = colCount + 1
		Loop While colCount <= 30

		' Reached only when every one of the 31 cells failed one of the three tests, including a
		' row whose cells all hold 0 or empty text.
		Return False

	End Function

	''' <summary>
	''' Classification 3 marks an individual payer and 4 a corporate one. AccountNo is copied only
	''' when the cell is non-empty.
	''' </summary>
	Public Function setDebtorDetails(debtorDataRow As DataRow, arrDebtor As Array, debtorID As Guid, Individual As Boolean)

		' arrDebtor and debtorID are not read. The function has no declared return type, so
		' callers receive the new tblDebtor as Object.
		Dim debtor As New tblDebtor

		Dim count As Integer = 0

		' ToString turns a DBNull value into an empty string, so a missing account number leaves
		' AccountNo at the default of the new tblDebtor.
		If debtorDataRow("PayerAccountNo").ToString <> "" Then
			debtor.AccountNo = debtorDataRow("PayerAccountNo")
		End If

		If Individual = True Then
			debtor.Classification = 3 ' individauls
		Else
			debtor.Classification = 4 'corporate
		End If

		' Only AccountNo and Classification are set on the returned debtor, and nothing is saved
		' here.
		Return debtor

	End Function

	Public Function setTeacherDetails(teacherDataRow As DataRow, teacherID As Guid)

		Dim teacher As New tblTeacher

		' These columns are copied without any blank check, so the DataRow must hold a value in
		' each that the target property accepts. Only the two dates and the two police-check dates
		' are guarded.
		teacher.NINumber = teacherDataRow("TeacherNINumber")
		teacher.PayReference = teacherDataRow("TeacherPayReference")
		teacher.Gender = teacherDataRow("TeacherGender")
		' Start and finish dates are assigned only when non-empty; the other columns are copied as
		' they are.
		If teacherDataRow("TeacherDateStarted").ToString <> "" Then
			teacher.DateStarted = teacherDataRow("TeacherDateStarted")
		End If
		If teacherDataRow("TeacherDateFinished").ToString <> "" Then
			teacher.DateFinished = teacherDataRow("TeacherDateFinished")
		End If
		teacher.QualifiedTeacher = teacherDataRow("TeacherQualifiedTeacher")

		' Police check fields are written to the teacher's linked tblContact, not to the teacher
		' itself.
		If teacherDataRow("TeacherPoliceCheckDate").ToString <> "" Then
			teacher.tblContact.DBSCheck = teacherDataRow("TeacherPoliceCheckDate")
		End If
		If teacherDataRow("TeacherPoliceCheckSubmitDate").ToString <> "" Then
			teacher.tblContact.DBSCheckSubmit = teacherDataRow("TeacherPoliceCheckSubmitDate")
		End If
		' The police-check reference is copied as it is, even when the two check dates above were
		' skipped as empty.
		teacher.tblContact.DBSCheckRef = teacherDataRow("TeacherPoliceCheckReference")

		' Travel base and the four pay codes go onto the teacher itself, not the linked contact,
		' and are copied without a blank check.
		teacher.TravelBase = teacherDataRow("TeacherTravelBase")
		teacher.StdPayCode = teacherDataRow("TeacherStdPayCode")
		teacher.BackPayCode = teacherDataRow("TeacherBackPayCode")
		teacher.SickPayCode = teacherDataRow("TeacherSickPayCode")
		teacher.ExpensesCode = teacherDataRow("TeacherExpensesCode")

		' Returned unsaved. No qualifications are set here, because setTeacherQualifications adds
		' those to a tblTeacher in a separate call.
		Return teacher

	End Function

	''' <summary>
	''' arrQual holds column names. Each non-empty column becomes one qualification linked to the
	''' teacher's ID; empty cells are skipped.
	''' </summary>
	Public Sub setTeacherQualifications(teacherQualificationDataRow As DataRow, tblTeacher As tblTeacher, arrQual As Array)

		' i keeps the position so that arrQual(i) is the same entry as q on each pass. The loop
		' reads through the index rather than the loop variable.
		Dim i As Integer = 0
		For Each q In arrQual
			Dim qual = teacherQualificationDataRow(arrQual(i))
			If qual <> "" Then
				Dim tblTeacherQualification As New tblTeacherQualification
				' TeacherID is read from the passed teacher when the qualification is built, so
				' the teacher's ID must already be set for the link to be right.
				tblTeacherQualification.TeacherID = tblTeacher.TeacherID
				tblTeacherQualification.QualificationDsc = teacherQualificationDataRow(arrQual(i))
				' Each qualification is added to the teacher's own collection, so the results
				' travel with the tblTeacher that was passed in. The Sub returns nothing.
				tblTeacher.tblTeacherQualifications.Add(tblTeacherQualification)

			End If
			i = i + 1
		Next

	End Sub

	''' <summary>
	''' Copies two columns into a new, unsaved tblResourceCategory with no blank or "0" handling.
	''' The result is returned as Object.
	''' </summary>
	Public Function setResoureCategory(resourceCategoryDataRow As DataRow)

		Dim resoureCategory As New tblResourceCategory

		resoureCategory.ResourceCategoryDsc = resourceCategoryDataRow("ResourceCategoryDescription")
		resoureCategory.ResourceCategoryType = resourceCategoryDataRow("ResourceCategoryType")

		Return resoureCategory

	End Function

	''' <summary>
	''' Copies the group description and accessories as they are into a new, unsaved
	''' tblResourceGroup.
	''' </summary>
	Public Function setResoureGroup(resourceGroupDataRow As DataRow)

		Dim resoureGroup As New tblResourceGroup

		resoureGroup.ResourceGroupDsc = resourceGroupDataRow("ResourceGroupDescription")
		resoureGroup.Accessories = resourceGroupDataRow("ResourceGroupAccessories")

		Return resoureGroup

	End Function

	''' <summary>
	''' Only the description is set. Whether the name already exists is not checked here, and the
	''' lookup methods skip resource-type resolving for this import type.
	''' </summary>
	Public Function setResourceType(resourceTypeDataRow As DataRow)

		Dim resoureType As New tblResourceType

		resoureType.ResourceTypeDsc = resourceTypeDataRow("ResourceTypeDescription")

		Return resoureType

	End Function

	''' <summary>
	''' contactID is not read. The school's name, phones, website and address are not set here,
	''' because setContactDetails has a "School" branch that reads those columns.
	''' </summary>
	Public Function setSchoolDetails(schoolDataRow As DataRow, contactID As Guid)

		Dim school As New tblSchool

		school.DFENumber = schoolDataRow("SchoolDFENumber")
		school.FinancialCode = schoolDataRow("SchoolFinancialCode")
		school.BillingMethod = schoolDataRow("SchoolBillingMethod")
		school.PupilCount = schoolDataRow("SchoolPupilCount")

		Return school

	End Function

	''' <summary>
	''' Blank dates become Nothing, blank amounts 0, and a blank disposal reason "U". The other
	''' columns are copied as they are. IIf evaluates both branches, which here means reading one
	''' column twice.
	''' </summary>
	Public Function setResoureDetails(resourceDataRow As DataRow)

		Dim resoure As New tblResource

		resoure.SerialNo = resourceDataRow("ResourceSerialNo")
		resoure.RefID = resourceDataRow("ResourceRefID")
		' A DBNull cell gives "" from ToString and so takes the blank branch. Example: an empty
		' ResourcePurchaseDate stores Nothing, while a filled one stores the row value unchanged.
		resoure.PurchaseDate = IIf(resourceDataRow("ResourcePurchaseDate").ToString = "", Nothing, resourceDataRow("ResourcePurchaseDate"))
		resoure.Model = resourceDataRow("ResourceModel")
		resoure.Make = resourceDataRow("ResourceMake")
		' Example: an empty ResourceCurrentValue stores 0, and a cell holding 125.50 stores that
		' value as the row holds it. OriginalValue and InsuranceValue follow the same rule.
		resoure.CurrentValue = IIf(resourceDataRow("ResourceCurrentValue").ToString = "", 0, resourceDataRow("ResourceCurrentValue"))
		resoure.DisposedOfReason = IIf(resourceDataRow("ResourceDisposedOfReason").ToString = "", "U", resourceDataRow("ResourceDisposedOfReason"))
		resoure.DisposedOfDate = IIf(resourceDataRow("ResourceDisposedOfDate").ToString = "", Nothing, resourceDataRow("ResourceDisposedOfDate"))
		' Notes, supplier, order and insurance reference, owner and variation are copied without a
		' blank check, so each column must exist in the row.
		resoure.Notes = resourceDataRow("ResourceNotes")
		resoure.OriginalValue = IIf(resourceDataRow("ResourceOriginalValue").ToString = "", 0, resourceDataRow("ResourceOriginalValue"))
		resoure.Supplier = resourceDataRow("ResourceSupplier")
		resoure.OrderNo = resourceDataRow("ResourceOrderNo")
		resoure.SuppliersInvoiceNo = resourceDataRow("ResourceSuppliersInvoiceNo")
		resoure.InsuranceValue = IIf(resourceDataRow("ResourceInsuranceValue").ToString = "", 0, resourceDataRow("ResourceInsuranceValue"))
		resoure.InsuranceRef = resourceDataRow("ResourceInsuranceRef")
		resoure.Owner = resourceDataRow("ResourceOwner")
		resoure.Variation = resourceDataRow("ResourceVariation")
		resoure.DateLastTested = IIf(resourceDataRow("ResourceDateLastTested").ToString = "", Nothing, resourceDataRow("ResourceDateLastTested"))

		Return resoure

	End Function

	Public Function setResourceLocationDetails(resourceLocationDataRow As DataRow)

		Dim resoureLocation As New tblResourceLocation

		resoureLocation.ResourceLocationDsc = resourceLocationDataRow("ResourceLocation")
		' Archive is set to False explicitly, so each location built here starts unarchived
		' whatever the entity's default is.
		resoureLocation.Archive = False

		Return resoureLocation

	End Function

	''' <summary>
	''' contactsArray holds column-name prefixes, and each prefix's LastName, FirstName and related
	''' columns are read from the row. A prefix whose last name is "0" or empty is skipped. Returns
	''' one ID per contact kept, whether matched or new.
	''' </summary>
	Public Function setContactsDetails(ConnectionKey As ConnectionContext, contactsDataRow As DataRow, contactsArray As Array, listContacts As List(Of tblContact)) As List(Of Guid)

		Dim listContactIDs As New List(Of Guid)
		' count advances with each pass of the For Each and indexes contactsArray, so count always
		' points at the prefix being processed.
		Dim count As Integer = 0

		' One Contact data object serves all database lookups for this row and is disposed at the
		' end.
		Using tContact As New Contact(m_ConnectionKey)

			' i itself is unused. The prefix is read as contactsArray(count), which builds column
			' names such as the prefix followed by "LastName".
			For Each i In contactsArray
				' Throughout these builders, a cell whose text is exactly "0" is treated as having
				' no value.
				If contactsDataRow.Item(contactsArray(count) & "LastName").ToString <> "0" Then
					' The "0" test works on text. This second test compares the raw value with "",
					' so an empty last name also skips the prefix and adds no ID.
					If contactsDataRow.Item(contactsArray(count) & "LastName") <> "" Then
						Dim contactID As Nullable(Of Guid) = Nothing

						'check if this pupil contact already exists in listContacts
						If contactsArray(0) = "PupilParent" Then
							For Each pc In listContacts.Where(Function(O) O.LastName.ToLower = contactsDataRow.Item(contactsArray(count) & "LastName").ToString.ToLower)
								If pc.FirstName.ToLower = contactsDataRow.Item(contactsArray(count) & "FirstName").ToString.ToLower Then
									If pc.AddressLine1.ToLower = contactsDataRow("PupilAddressLine1").ToString.ToLower Then
										If pc.PostCode.ToLower = contactsDataRow("PupilPostcode").ToString.ToLower Then
											If pc.Title.ToLower = contactsDataRow.Item(contactsArray(count) & "Title").ToString.ToLower Then
												contactID = pc.ContactID
												Exit For
											End If
										End If
									End If
								End If
							Next

							'check if this pupil already exists in the database
							If contactID Is Nothing Then
								' ContactLookup gets the lower-cased last name; the remaining
								' fields are compared here.
								For Each objContact In tContact.ContactLookup(False, "LastName", contactsDataRow.Item(contactsArray(count) & "LastName").ToString.ToLower)
									If objContact.FirstName.ToLower = contactsDataRow.Item(contactsArray(count) & "FirstName").ToString.ToLower Then
										If objContact.AddressLine1.ToLower = contactsDataRow("PupilAddressLine1").ToString.ToLower Then
											If objContact.Postcode.ToLower = contactsDataRow("PupilPostcode").ToString.ToLower Then
												If objContact.Title.ToLower = contactsDataRow.Item(contactsArray(count) & "Title").ToString.ToLower Then
													' The database result exposes Postcode and ID, and
													' the in-memory entity exposes PostCode and
													' ContactID, so the two loops differ in property
													' names.
													contactID = objContact.ID
													Exit For
												End If
											End If
										End If
									End If
								Next
							End If
						End If

						' A matched contact contributes its existing ID, and no new record is
						' built for it.
						If contactID IsNot Nothing Then
							listContactIDs.Add(contactID)
						Else
							'Create a tblContact to save
							Dim listContact As New tblContact
							' Title, middle name, email and phone numbers become "" when their
							' text is "0". First and last name are copied as they are, and the
							' last name is known to be non-empty by now.
							listContact.Title = IIf(contactsDataRow.Item(contactsArray(count) & "Title").ToString <> "0", contactsDataRow.Item(contactsArray(count) & "Title"), "")
							listContact.FirstName = contactsDataRow.Item(contactsArray(count) & "FirstName")
							listContact.MiddleName = IIf(contactsDataRow.Item(contactsArray(count) & "MiddleName").ToString <> "0", contactsDataRow.Item(contactsArray(count) & "MiddleName"), "")
							listContact.LastName = contactsDataRow.Item(contactsArray(count) & "LastName")
							listContact.Email = IIf(contactsDataRow.Item(contactsArray(count) & "EmailAddress").ToString <> "0", contactsDataRow.Item(contactsArray(count) & "EmailAddress"), "")
							' Phone numbers are read only for PupilParent prefixes; other prefixes
							' get name and email only.
							If contactsArray(0) = "PupilParent" Then
								listContact.LandLine1 = IIf(contactsDataRow.Item(contactsArray(count) & "HomeTelNo").ToString <> "0", contactsDataRow.Item(contactsArray(count) & "HomeTelNo"), "")
								listContact.LandLine2 = IIf(contactsDataRow.Item(contactsArray(count) & "BusinessTelNo").ToString <> "0", contactsDataRow.Item(contactsArray(count) & "BusinessTelNo"), "")
								listContact.Mobile1 = IIf(contactsDataRow.Item(contactsArray(count) & "MobileTelNo").ToString <> "0", contactsDataRow.Item(contactsArray(count) & "MobileTelNo"), "")
							End If
							' listContacts is shared across rows, and new contacts are appended to
							' it so later rows can match them.
							listContacts.Add(listContact)
							' The ID is read from the new object right after it is built. This
							' method never assigns ContactID itself, so the value is whatever
							' tblContact holds on construction.
							listContactIDs.Add(listContact.ContactID)
						End If

					End If
				End If
				count = count + 1
			Next
		End Using

		Return listContactIDs

	End Function

	''' <summary>
	''' Builds an unsaved tblContact from columns named contactType plus field, such as
	''' "PupilLastName". Type-specific fields come first. Address fields and email are read for
	''' every type at the end, so the row must carry those columns whatever the type. An unknown
	''' contactType gets only those fields.
	''' </summary>
	Public Function setContactDetails(contactDataRow As DataRow, contactType As String, individualDebtor As Boolean)

		Dim contact As New tblContact

		' contactType both picks the branch and forms the column prefix, so it must match the
		' start of the sheet's header names exactly, for example "Pupil" for "PupilLastName".
		If contactType = "Pupil" Then

			' Pupil and Teacher contacts are always individuals. Payer takes the flag from the
			' caller, and School and Centre are always set False.
			contact.Individual = True

			contact.LastName = If(contactDataRow(contactType & "LastName").ToString <> "0", contactDataRow(contactType & "LastName"), "")
			contact.MiddleName = If(contactDataRow(contactType & "MiddleName").ToString <> "0", contactDataRow(contactType & "MiddleName"), "")
			contact.FirstName = If(contactDataRow(contactType & "FirstName").ToString <> "0", contactDataRow(contactType & "FirstName"), "")
			contact.Mobile1 = If(contactDataRow(contactType & "MobTelNo").ToString <> "0", contactDataRow(contactType & "MobTelNo"), "")

			' DOB is assigned only when the text is neither "0" nor empty. Otherwise it keeps the
			' default of the new tblContact.
			If contactDataRow(contactType & "DateOfBirth").ToString <> "0" Then
				If contactDataRow(contactType & "DateOfBirth").ToString <> "" Then
					contact.DOB = contactDataRow(contactType & "DateOfBirth")
				End If
			End If

		ElseIf contactType = "Teacher" Then
			contact.Individual = True

			contact.LastName = If(contactDataRow(contactType & "LastName").ToString <> "0", contactDataRow(contactType & "LastName"), "")
			contact.MiddleName = If(contactDataRow(contactType & "MiddleName").ToString <> "0", contactDataRow(contactType & "MiddleName"), "")
			contact.FirstName = If(contactDataRow(contactType & "FirstName").ToString <> "0", contactDataRow(contactType & "FirstName"), "")
			' Teachers also get a title, home phone and notes, which the Pupil branch does not
			' read.
			contact.Title = If(contactDataRow(contactType & "Title").ToString <> "0", contactDataRow(contactType & "Title"), "")
			contact.Mobile1 = If(contactDataRow(contactType & "MobTelNo").ToString <> "0", contactDataRow(contactType & "MobTelNo"), "")
			contact.LandLine1 = If(contactDataRow(contactType & "HomeTelNo").ToString <> "0", contactDataRow(contactType & "HomeTelNo"), "")
			contact.Notes = If(contactDataRow(contactType & "Notes").ToString <> "0", contactDataRow(contactType & "Notes"), "")

			If contactDataRow(contactType & "DateOfBirth").ToString <> "0" Then
				If contactDataRow(contactType & "DateOfBirth").ToString <> "" Then
					contact.DOB = contactDataRow(contactType & "DateOfBirth")
				End If
			End If
		ElseIf contactType = "Payer" Then

			contact.Individual = individualDebtor

			' DataRow values are DBNull rather than Nothing when empty, so these guards pass
			' whenever the column exists. Email set here is assigned again from the same column in
			' the shared block at the end.
			If contactDataRow(contactType & "MobTelNo") IsNot Nothing Then contact.Mobile1 = If(contactDataRow(contactType & "MobTelNo").ToString <> "0", contactDataRow(contactType & "MobTelNo"), "")
			If contactDataRow(contactType & "FaxNo") IsNot Nothing Then contact.FaxNo = If(contactDataRow(contactType & "FaxNo").ToString <> "0", contactDataRow(contactType & "FaxNo"), "")
			If contactDataRow(contactType & "EmailAddress") IsNot Nothing Then contact.Email = If(contactDataRow(contactType & "EmailAddress").ToString <> "0", contactDataRow(contactType & "EmailAddress"), "")

			' Individual payers carry personal names and home and business phones. Organisations
			' use Name and TelNo instead.
			If individualDebtor = True Then
				contact.Title = If(contactDataRow(contactType & "Title").ToString <> "0", contactDataRow(contactType & "Title"), "")
				contact.LastName = If(contactDataRow(contactType & "LastName").ToString <> "0", contactDataRow(contactType & "LastName"), "")
				contact.MiddleName = If(contactDataRow(contactType & "MiddleName").ToString <> "0", contactDataRow(contactType & "MiddleName"), "")
				contact.FirstName = If(contactDataRow(contactType & "FirstName").ToString <> "0", contactDataRow(contactType & "FirstName"), "")
				contact.LandLine1 = If(contactDataRow(contactType & "HomeTelNo").ToString <> "0", contactDataRow(contactType & "HomeTelNo"), "")

				contact.LandLine2 = If(contactDataRow(contactType & "BusinessTelNo").ToString <> "0", contactDataRow(contactType & "BusinessTelNo"), "")
			Else

				' Organisation payers keep their name in ContactName and their phone in LandLine1,
				' and first and last names stay unset.
				contact.ContactName = If(contactDataRow(contactType & "Name").ToString <> "0", contactDataRow(contactType & "Name"), "")
				contact.LandLine1 = If(contactDataRow(contactType & "TelNo").ToString <> "0", contactDataRow(contactType & "TelNo"), "")

			End If

			' Notes are read for both individual and organisation payers.
			contact.Notes = If(contactDataRow(contactType & "Notes").ToString <> "0", contactDataRow(contactType & "Notes"), "")
		ElseIf contactType = "School" Then

			contact.Individual = False

			contact.ContactName = If(contactDataRow(contactType & "Name").ToString <> "0", contactDataRow(contactType & "Name"), "")
			contact.Notes = If(contactDataRow(contactType & "Notes").ToString <> "0", contactDataRow(contactType & "Notes"), "")
			contact.LandLine1 = If(contactDataRow(contactType & "TelNo").ToString <> "0", contactDataRow(contactType & "TelNo"), "")
			contact.FaxNo = If(contactDataRow(contactType & "FaxNo").ToString <> "0", contactDataRow(contactType & "FaxNo"), "")
			' Only School contacts carry a website. Centre contacts do not read a Website column.
			contact.WebSiteURL = If(contactDataRow(contactType & "Website").ToString <> "0", contactDataRow(contactType & "Website"), "")

		ElseIf contactType = "Centre" Then

			contact.Individual = False

			contact.ContactName = If(contactDataRow(contactType & "Name").ToString <> "0", contactDataRow(contactType & "Name"), "")
			contact.Notes = If(contactDataRow(contactType & "Notes").ToString <> "0", contactDataRow(contactType & "Notes"), "")
			contact.LandLine1 = If(contactDataRow(contactType & "TelNo").ToString <> "0", contactDataRow(contactType & "TelNo"), "")
			contact.FaxNo = If(contactDataRow(contactType & "FaxNo").ToString <> "0", contactDataRow(contactType & "FaxNo"), "")

			contact.FaxNo = If(contactDataRow(contactType & "FaxNo").ToString <> "0", contactDataRow(contactType & "FaxNo"), "")

			' The centre's manager is stored on the centre's own contact, so the returned object
			' carries the centre name in ContactName and the manager's title and names in the
			' personal-name fields.
			contact.Title = If(contactDataRow(contactType & "ManagerTitle").ToString <> "0", contactDataRow(contactType & "ManagerTitle"), "")
			contact.FirstName = If(contactDataRow(contactType & "ManagerFirstName").ToString <> "0", contactDataRow(contactType & "ManagerFirstName"), "")
			contact.MiddleName = If(contactDataRow(contactType & "ManagerMiddleName").ToString <> "0", contactDataRow(contactType & "ManagerMiddleName"), "")
			contact.LastName = If(contactDataRow(contactType & "ManagerLastName").ToString <> "0", contactDataRow(contactType & "ManagerLastName"), "")

		End If

		' The shared address block runs for every contactType. Example: a Town cell holding "0"
		' stores "", and any other text is stored as read.
		contact.AddressLine1 = If(contactDataRow(contactType & "AddressLine1").ToString <> "0", contactDataRow(contactType & "AddressLine1"), "")
		contact.AddressLine2 = If(contactDataRow(contactType & "AddressLine2").ToString <> "0", contactDataRow(contactType & "AddressLine2"), "")
		contact.Town = If(contactDataRow(contactType & "Town").ToString <> "0", contactDataRow(contactType & "Town"), "")
		contact.County = If(contactDataRow(contactType & "County").ToString <> "0", contactDataRow(contactType & "County"), "")
		contact.Country = If(contactDataRow(contactType & "Country").ToString <> "0", contactDataRow(contactType & "Country"), "")
		contact.PostCode = If(contactDataRow(contactType & "PostCode").ToString <> "0", contactDataRow(contactType & "PostCode"), "")
		contact.Email = If(contactDataRow(contactType & "EmailAddress").ToString <> "0", contactDataRow(contactType & "EmailAddress"), "")

		Return contact

	End Function

	''' <summary>
	''' PupilID is the contact's ID, so pupil and contact share one key.
	''' </summary>
	Public Function setPupilDetails(pupilDataRow As DataRow, contactID As Guid)

		Dim pupil As New tblPupil

		' Because the IDs are shared, the contact must be built and its ID known before this is
		' called.
		pupil.PupilID = contactID

		' When the cell text is "0", Gender becomes "F" and the flags become False.
		pupil.Gender = If(pupilDataRow("PupilGender").ToString <> "0", pupilDataRow("PupilGender"), "F")
		pupil.DietaryNeeds = If(pupilDataRow("PupilDietaryNeeds").ToString <> "0", pupilDataRow("PupilDietaryNeeds"), "")
		pupil.UPID = If(pupilDataRow("PupilUPID").ToString <> "0", pupilDataRow("PupilUPID"), "")
		pupil.SEN = If(pupilDataRow("PupilSEN").ToString <> "0", pupilDataRow("PupilSEN"), "")
		' For the Boolean fields, any text other than "0" is passed through to the property as the
		' row holds it, such as the True or False that ImportSimpleDataCell writes from "y" or
		' "n".
		pupil.Adult = If(pupilDataRow("PupilAdult").ToString <> "0", pupilDataRow("PupilAdult"), False)
		pupil.MedicalNotes = If(pupilDataRow("PupilMedicalNotes").ToString <> "0", pupilDataRow("PupilMedicalNotes"), "")
		pupil.FreeSchoolMeals = If(pupilDataRow("PupilFreeSchoolMeals").ToString <> "0", pupilDataRow("PupilFreeSchoolMeals"), False)
		pupil.LookedAfterChild = If(pupilDataRow("PupilLookedAfterChild").ToString <> "0", pupilDataRow("PupilLookedAfterChild"), False)
		pupil.EmergencyContactNo = If(pupilDataRow("PupilEmergencyContactNo").ToString <> "0", pupilDataRow("PupilEmergencyContactNo"), "")
		pupil.PeepRequired = If(pupilDataRow("PupilPeepRequired").ToString <> "0", pupilDataRow("PupilPeepRequired"), False)

		' A consent date is set only when its text is neither "0" nor empty; otherwise it stays
		' unset.
		If pupilDataRow("PupilConsentDate1").ToString <> "0" Then
			If pupilDataRow("PupilConsentDate1").ToString <> "" Then
				pupil.ConsentDate1 = pupilDataRow("PupilConsentDate1")
			End If
		End If
		If pupilDataRow("PupilConsentDate2").ToString <> "0" Then
			If pupilDataRow("PupilConsentDate2").ToString <> "" Then
				pupil.ConsentDate2 = pupilDataRow("PupilConsentDate2")
			End If
		End If
		If pupilDataRow("PupilConsentDate3").ToString <> "0" Then
			If pupilDataRow("PupilConsentDate3").ToString <> "" Then
				pupil.ConsentDate3 = pupilDataRow("PupilConsentDate3")
			End If
		End If
		If pupilDataRow("PupilConsentDate4").ToString <> "0" Then
			If pupilDataRow("PupilConsentDate4").ToString <> "" Then
				pupil.ConsentDate4 = pupilDataRow("PupilConsentDate4")
			End If
		End If

		Return pupil

	End Function

	''' <summary>
	''' A school link is added only when the DFES number is non-empty and matches a school.
	''' Otherwise the pupil gets no school, and nothing is reported.
	''' </summary>
	Public Sub setCurrentPupilSchool(ConnectionKey As ConnectionContext, pupilSchoolDataRow As DataRow, pupilID As Guid, tblPupil As tblPupil)
		' The DFES number is compared with "" directly rather than through ToString, so the row
		' must hold a string-comparable value in this column.
		If pupilSchoolDataRow("PupilCurrentSchoolDFESNo") <> "" Then
			Dim objSchool As New tblSchool
			' A School data object is opened only for this one lookup and disposed as soon as the
			' result is back.
			Using tblSchool As New School(ConnectionKey)
				objSchool = tblSchool.GetSchoolByDFESNo(pupilSchoolDataRow("PupilCurrentSchoolDFESNo"))
			End Using
			If objSchool IsNot Nothing Then
				Dim tblPupilSchool As New tblPupilSchool
				tblPupilSchool.SchoolID = objSchool.SchoolID
				tblPupilSchool.PupilID = pupilID
				' StartDate is copied without a blank check, so a row whose school is found must
				' also carry a start date.
				tblPupilSchool.StartDate = pupilSchoolDataRow("PupilCurrentSchoolStartDate")

				' The link is added to the passed pupil's collection, and its PupilID comes from
				' the pupilID argument. The caller keeps the two in agreement.
				tblPupil.tblPupilSchools.Add(tblPupilSchool)
			End If
		End If

	End Sub

	''' <summary>
	''' Always returns a tblPupilSchool. When the DFES number is blank or unknown, its SchoolID,
	''' PupilID and StartDate stay unset, so callers need to check it before use.
	''' </summary>
	Public Function setNewPupilSchool(ConnectionKey As ConnectionContext, pupilSchoolDataRow As DataRow, dateOfTransfer As Date)

		Dim pupilSchool As New tblPupilSchool

		' With a blank DFES number no lookup is made, and the returned link is empty.
		If pupilSchoolDataRow("PupilNewSchoolDFESNo") <> "" Then
			Dim objSchool As New tblSchool
			Using tblSchool As New School(ConnectionKey)
				objSchool = tblSchool.GetSchoolByDFESNo(pupilSchoolDataRow("PupilNewSchoolDFESNo"))
			End Using
			If objSchool IsNot Nothing Then
				pupilSchool.SchoolID = objSchool.SchoolID
				' PupilID comes from the row's PupilID column, not from an argument, so the row
				' must already carry the ID of an existing pupil.
				pupilSchool.PupilID = pupilSchoolDataRow("PupilID")
				' The start date is the dateOfTransfer argument, not a sheet column, so each row
				' passed with the same date starts at the new school on that day.
				pupilSchool.StartDate = dateOfTransfer
			End If
		End If

		Return pupilSchool

	End Function

	''' <summary>
	''' Lower-cases the cell text, looks it up in the table chosen by the field name and writes the
	''' stored ID into drImport, so any mix of case finds the same record. Example: a "remission"
	''' column holding "Sibling" writes the ID stored under "sibling".
	''' </summary>
	Public Sub ImportLookupDataCell(cell As Infragistics.Documents.Excel.WorksheetCell, drImport As DataRow, importDataField As DataImportField)

		If cell.Value IsNot Nothing Then

			' Fields are routed by a substring of the lower-cased name, and the first matching
			' branch wins, so the order of these tests decides which table is used. A name holding
			' two keywords, for example both "centre" and "charge", goes to the earlier branch. A
			' value not found in its table leaves the column unset; validateLookupDataCell is
			' where that gets reported.
			If importDataField.FieldName.ToLower.Contains("remission") Then

				' Blank text is skipped, so an empty cell never overwrites a value already in the
				' column.
				If cell.Value.ToString <> "" Then
					If HRemissions.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HRemissions(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("subsidy") Then

				If cell.Value.ToString <> "" Then
					If HSubsidy.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HSubsidy(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("location") Then

				If cell.Value.ToString <> "" Then
					If HResourceLocation.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HResourceLocation(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("area") Then

				If cell.Value.ToString <> "" Then
					If HArea.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HArea(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("centre") Then

				If cell.Value.ToString <> "" Then
					If HCentres.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HCentres(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower = "group" OrElse importDataField.FieldName.ToLower = "groupname" Then

				If cell.Value.ToString <> "" Then
					If HGroups.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HGroups(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("schoolname") Then

				If cell.Value.ToString <> "" Then
					If HSchools.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HSchools(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf (importDataField.FieldName.ToLower.Contains("activity")) Then

				If cell.Value.ToString <> "" Then
					If HActivity.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HActivity(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf (importDataField.FieldName.ToLower.Contains("day")) Then

				If cell.Value.ToString <> "" Then
					If HWeekDays.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HWeekDays(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("lesson") Then

				If cell.Value.ToString <> "" Then

					Dim nLocation As Integer = 0

					If m_ImportType = ImportType.CentreTuition Then
					End If
					If m_ImportType = ImportType.SchoolTuitionParentalBilled Then
					End If
					If m_ImportType = ImportType.SchoolBilledTuitionPerPupil Then
					End If
					If m_ImportType = ImportType.SchoolBilledTuitionByTeachTime Then
					End If
				End If


			ElseIf importDataField.FieldName.ToLower.Contains("subject") Then

				If cell.Value.ToString <> "" Then
					If HSubjects.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HSubjects(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("charge") Then

				' The import type selects one of four charge tables. Import types not listed leave
				' charge columns unset.
				Select Case m_ImportType
					Case ImportType.CentreTuition,
						 ImportType.SchoolTuitionParentalBilled,
						 ImportType.SchoolBilledTuitionPerPupil,
						 ImportType.WaitingList

						If cell.Value.ToString <> "" Then
							If HTuitionPerPupilCharges.Contains(cell.Value.ToString.ToLower) Then
								' The Contains test goes through the property, which loads the
								' table if needed. The value is then read from the field, which is
								' filled by that point.
								drImport(importDataField.FieldName) = m_HTuitionPerPupilCharges(cell.Value.ToString.ToLower)
							End If
						End If

					Case ImportType.PupilResourceHire,
						 ImportType.SchoolResourceHire,
						 ImportType.SchoolPupilResourceHire,
						 ImportType.CentreResourceHire,
						 ImportType.TeacherResourceHire,
						 ImportType.GroupResourceHire

						If cell.Value.ToString <> "" Then

							If HResourceCharges.Contains(cell.Value.ToString.ToLower) Then
								drImport(importDataField.FieldName) = m_HResourceCharges(cell.Value.ToString.ToLower)
							End If

						End If

					Case ImportType.SchoolBilledTuitionByTeachTime

						If cell.Value.ToString <> "" Then
							If HTuitionTeacherTimeCharges.Contains(cell.Value.ToString.ToLower) Then
								drImport(importDataField.FieldName) = m_HTuitionTeacherTimeCharges(cell.Value.ToString.ToLower)
							End If
						End If

					Case ImportType.GroupMembers

						If cell.Value.ToString <> "" Then
							If HGroupCharges.Contains(cell.Value.ToString.ToLower) Then
								drImport(importDataField.FieldName) = m_HGroupCharges(cell.Value.ToString.ToLower)
							End If
						End If

				End Select

			ElseIf importDataField.FieldName.ToLower.Contains("assessment") Then

				If cell.Value.ToString <> "" Then
					If HAssessments.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HAssessments(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("leavereason") Then

				If cell.Value.ToString <> "" Then
					If HLeaveReasons.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HLeaveReasons(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("department") Then

				If cell.Value.ToString <> "" Then
					If HDepartment.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HDepartment(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("schooltype") Then

				If cell.Value.ToString <> "" Then
					If HSchoolType.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HSchoolType(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("funding") Then

				If cell.Value.ToString <> "" Then
					If HFunding.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HFunding(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("provisiontype") Then

				If cell.Value.ToString <> "" Then
					If HProvisionType.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HProvisionType(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("billingtype") Then

				If cell.Value.ToString <> "" Then
					If HBillingType.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HBillingType(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("resourcetype") AndAlso m_ImportType <> ImportType.ResourceType Then

				If cell.Value.ToString <> "" Then
					If HResourceType.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HResourceType(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("resourcelocation") Then

				If cell.Value.ToString <> "" Then
					If HResourceLocation.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HResourceLocation(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("faculty") Then

				If cell.Value.ToString <> "" Then
					If HFaculty.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HFaculty(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("teachercontract") Then

				If cell.Value.ToString <> "" Then
					If HTeacherContract.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HTeacherContract(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("genre") Then

				If cell.Value.ToString <> "" Then
					If HGenre.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HGenre(cell.Value.ToString.ToLower)
					End If
				End If

			ElseIf importDataField.FieldName.ToLower.Contains("relationshiptype") Then

				If cell.Value.ToString <> "" Then
					If HRelationshipType.Contains(cell.Value.ToString.ToLower) Then
						drImport(importDataField.FieldName) = HRelationshipType(cell.Value.ToString.ToLower)
					End If
				End If

			End If

		End If

	End Sub

	''' <summary>
	''' Converts by the field's DataType. Types other than String, Date, Integer, Boolean and
	''' Decimal are ignored, and a value that does not convert leaves the column untouched without
	''' raising an error.
	''' </summary>
	Public Sub ImportSimpleDataCell(cell As Infragistics.Documents.Excel.WorksheetCell, drImport As DataRow, importDataField As DataImportField)

		If cell.Value IsNot Nothing Then

			If importDataField.DataType Is GetType(String) Then
				' Single-character text is upper-cased, so "f" and "F" are stored alike. Longer
				' text is stored as entered.
				If cell.Value.ToString.Length = 1 Then
					' Example: "m" is stored as "M", while "mx" keeps its case.
					drImport(importDataField.FieldName) = cell.Value.ToString.ToUpper
				Else
					drImport(importDataField.FieldName) = cell.Value
				End If


			ElseIf importDataField.DataType Is GetType(Date) Then

				Dim nDate As Integer
				Dim dDate As Date
				' With Option Strict off, cell.Value is converted to text for TryParse. A serial
				' with a fraction, such as 43831.5, fails this parse and falls to Date.TryParse.
				If Integer.TryParse(cell.Value, nDate) Then
					' A whole number is read as an Excel serial date. Serial 1 is 1 January 1900,
					' and Excel also counts a 29 February 1900 that never existed, so 2 is
					' subtracted. Example: 43831 gives 1 January 1900 plus 43829 days, which is 1
					' January 2020. The offset is exact from serial 61 (1 March 1900) on. Any
					' whole-number text, such as "5", is taken as a serial as well. This branch
					' stores the Date, while the next branch stores the raw cell value.
					drImport(importDataField.FieldName) = New Date(1900, 1, 1).AddDays(nDate - 2)
				ElseIf Date.TryParse(cell.Value, dDate) Then
					' Text that parses as a date is stored unchanged, and the DataRow column does
					' the conversion to its own type.
					drImport(importDataField.FieldName) = cell.Value
				End If

			ElseIf importDataField.DataType Is GetType(Integer) Then

				Dim nInteger As Integer
				' Parsing only gates the value: the raw cell value is stored, not nInteger. Text
				' that fails to parse leaves the column unset. Decimal works the same way.
				If Integer.TryParse(cell.Value, nInteger) Then
					drImport(importDataField.FieldName) = cell.Value
				End If

			ElseIf importDataField.DataType Is GetType(Boolean) Then

				' Only "y" or "n", in any case, is accepted; anything else leaves the column at
				' its default.
				If cell.Value.ToString.ToLower = "y" OrElse cell.Value.ToString.ToLower = "n" Then
					' By now the text is known to be "y" or "n", so anything that is not "y"
					' stores False.
					If cell.Value.ToString.ToLower = "y" Then
						drImport(importDataField.FieldName) = True
					Else
						drImport(importDataField.FieldName) = False
					End If
				End If

			ElseIf importDataField.DataType Is GetType(Decimal) Then
				Dim nDecimal As Decimal
				' As with Integer, the parsed nDecimal is only a gate, and the raw cell value goes
				' into the column.
				If Decimal.TryParse(cell.Value, nDecimal) Then
					drImport(importDataField.FieldName) = cell.Value
				End If

			End If

		End If

	End Sub

	''' <summary>
	''' Each problem adds one message to the given result and sets Valid to False. A cell gets at
	''' most one message: blank text can only fail the required check, and non-blank text can only
	''' fail its lookup.
	''' </summary>
	Public Sub validateLookupDataCell(cell As Infragistics.Documents.Excel.WorksheetCell, dataimportfield As DataImportField, ValidationResult As DataImportValidationResult)

		' The result is stored first because the lookup properties used below report duplicate
		' database names into this field. A table loaded during this call therefore adds those
		' messages to this same result.
		Me.ValidationResult = ValidationResult

		' Only an empty-string value triggers the required message. A cell whose Value is Nothing
		' is not reported here.
		If cell.Value IsNot Nothing Then
			If cell.Value.ToString = "" Then
				If dataimportfield.Required Then
					ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This field is required."))
					ValidationResult.Valid = False
				End If
			End If
		End If

		' Branch order and matching differ from ImportLookupDataCell. Here "centre", "group" and
		' "groupname" must equal the field name exactly, "area" is tested only after "charge" and
		' "assessment", and location, schoolname and activity fields get no lookup check. Keep the
		' two methods in step when adding a lookup.
		If dataimportfield.FieldName.ToLower.Contains("remission") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HRemissions.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This remission could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("subsidy") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HSubsidy.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This subisdy could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower = "centre" Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HCentres.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This centre could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower = "group" OrElse dataimportfield.FieldName.ToLower = "groupname" Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HGroups.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This group could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("subject") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HSubjects.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This subject could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("charge") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					' WaitingList charges are checked against the per-pupil table, matching
					' ImportLookupDataCell. Other import types skip the charge check
					' entirely.
					Select Case m_ImportType
						' These four types use the same table as in ImportLookupDataCell, so a
						' charge that passes here resolves to an ID on import.
						Case ImportType.CentreTuition,
							 ImportType.SchoolTuitionParentalBilled,
							 ImportType.SchoolBilledTuitionPerPupil,
							 ImportType.WaitingList

							If HTuitionPerPupilCharges.Contains(cell.Value.ToString.ToLower) = False Then
								ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This per pupil tuition charge could not be found in the database"))
								ValidationResult.Valid = False
							End If

						Case ImportType.PupilResourceHire,
							 ImportType.SchoolResourceHire,
							 ImportType.SchoolPupilResourceHire,
							 ImportType.CentreResourceHire,
							 ImportType.TeacherResourceHire,
							 ImportType.GroupResourceHire

							If HResourceCharges.Contains(cell.Value.ToString.ToLower) = False Then
								ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This Resource hire charge could not be found in the database"))
								ValidationResult.Valid = False
							End If

						Case ImportType.SchoolBilledTuitionByTeachTime

							If HTuitionTeacherTimeCharges.Contains(cell.Value.ToString.ToLower) = False Then
								ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This time billed tuition charge could not be found in the database"))
								ValidationResult.Valid = False
							End If

						Case ImportType.GroupMembers

							If HGroupCharges.Contains(cell.Value.ToString.ToLower) = False Then
								ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This group membership charge could not be found in the database"))
								ValidationResult.Valid = False
							End If

					End Select
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("assessment") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HAssessments.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This assessment could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("leavereason") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HLeaveReasons.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This leave reason could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("area") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HArea.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This area could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("department") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HDepartment.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This department could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("schooltype") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HSchoolType.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This school type could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("funding") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HFunding.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This funding could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("provisiontype") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HProvisionType.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This provision type could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("billingtype") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HBillingType.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This provision type could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("resourcetype") AndAlso m_ImportType <> ImportType.ResourceType Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HResourceType.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This Resource type could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("resourcelocation") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HResourceLocation.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This Resource location could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("faculty") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HFaculty.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This faculty could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("teachercontract") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HTeacherContract.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This teacher contract could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("genre") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HGenre.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This genre could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("relationshiptype") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HRelationshipType.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This relationship type could not be found in the database"))
						ValidationResult.Valid = False
					End If
				End If
			End If

		ElseIf dataimportfield.FieldName.ToLower.Contains("day") Then

			If cell.Value IsNot Nothing Then
				If cell.Value.ToString <> "" Then
					If HWeekDays.Contains(cell.Value.ToString.ToLower) = False Then
						ValidationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "This day is not valid"))
						ValidationResult.Valid = False
					End If
				End If
			End If
		End If

	End Sub

	''' <summary>
	''' Checks that a cell would convert under ImportSimpleDataCell's rules and reports those that
	''' would not. A cell whose Value is Nothing is never reported here.
	''' </summary>
	Public Sub validateSimpleDataCell(cell As Infragistics.Documents.Excel.WorksheetCell, dataimportfield As DataImportField, validationResult As DataImportValidationResult)

		Me.ValidationResult = validationResult

		If cell.Value IsNot Nothing Then

			' Decimal fields, and strings other than the DFES number, get no check here.
			If dataimportfield.DataType Is GetType(String) Then

				' The school is looked up in the database once per cell. When no school is found,
				' a message is added but Valid is left as it was.
				If dataimportfield.FieldName.ToLower.Contains("pupilcurrentschooldfesno") Then

					If cell.Value IsNot Nothing Then
						If cell.Value.ToString <> "" Then
							Dim objSchool As New tblSchool
							Using tblSchool As New School(m_ConnectionKey)
								' Uses m_ConnectionKey, whereas the pupil school builders take
								' their connection as an argument.
								objSchool = tblSchool.GetSchoolByDFESNo(cell.Value.ToString)
							End Using

							If objSchool Is Nothing Then
								validationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield, "A school with this DFES No could not be found in the database"))
							End If
						End If
					End If
				End If

			ElseIf dataimportfield.DataType Is GetType(Date) Then

				If cell.Value IsNot Nothing Then
					If cell.Value.ToString <> "" Then
						Dim nDate As Integer
						Dim dDate As Date
						If cell.Value IsNot Nothing Then
							If Integer.TryParse(cell.Value.ToString, nDate) Then
								' Serials are converted the same way as in ImportSimpleDataCell,
								' so validation and import read numbers as the same date.
								dDate = New Date(1900, 1, 1).AddDays(nDate - 2)
							Else
								' The TryParse result is not kept. On failure dDate is set to
								' Date.MinValue, which the range test below then reports.
								Date.TryParse(cell.Value.ToString, dDate)
							End If
						End If

						' dDate still equals Nothing (Date.MinValue) when neither parse succeeded.
						' The accepted range runs from 1 January 1930 to 1 January a hundred years
						' after the current year: a run in year Y accepts dates up to 1 January of
						' Y+100. Anything outside that range is reported and makes the result
						' invalid.
						If dDate = Nothing OrElse dDate < New Date(1930, 1, 1) OrElse dDate > New Date(Date.Now.Year + 100, 1, 1) Then
							' Example: serial 10959 converts to 1 January 1930 and passes, while
							' 10958 gives 31 December 1929 and is reported with the two-argument
							' message that names the expected type.
							validationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield))
							validationResult.Valid = False
						End If
					End If
				End If

			ElseIf dataimportfield.DataType Is GetType(Integer) Then

				If cell.Value IsNot Nothing Then
					Dim nInteger As Integer
					' An empty string fails Integer.TryParse, so a blank integer cell is reported
					' as invalid.
					If Integer.TryParse(cell.Value, nInteger) Then
					Else
						validationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield))
						validationResult.Valid = False
					End If
				End If

			ElseIf dataimportfield.DataType Is GetType(Boolean) Then

				If cell.Value IsNot Nothing Then
					' An empty string is neither "y" nor "n", so a blank Boolean cell is reported.
					If cell.Value.ToString.ToLower = "y" OrElse cell.Value.ToString.ToLower = "n" Then
					Else
						validationResult.InvalidData.Add(getInvalidDataString(cell, dataimportfield))
						validationResult.Valid = False
					End If
				End If

			End If

		End If

	End Sub

#End Region

#Region "Public Properties"

	''' <summary>
	''' Each lookup table is built on first use and cached for the life of this instance, so records
	''' added to the database during the run are not seen. Keys are lower-cased names, to match the
	''' lower-cased cell text, and values are record IDs. When two records share a name only the
	''' first is kept, and the clash goes into ValidationResult. That field is set only by the
	''' validate methods and is Nothing until one of them has run.
	''' </summary>
	Public ReadOnly Property HRelationshipType As Hashtable
		Get

			If m_HRelationshipType Is Nothing Then
				m_HRelationshipType = New Hashtable

				Dim lookupList As List(Of dtoRelationshipTypeLookup)
				Using tblRelationshipType As New Pupil(m_ConnectionKey)
					lookupList = tblRelationshipType.RelationshipTypeLookup(False, True)
				End Using
				For Each objlookup In lookupList
					' Names are compared after lower-casing, so two records whose names differ
					' only in case count as a clash. The first one read keeps its ID, and later
					' ones are only reported.
					If m_HRelationshipType.ContainsKey(objlookup.RecordDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Relationship Types named {0} in the database. Please ensure all Relationship Types names are unique", objlookup.RecordDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_HRelationshipType.Add(objlookup.RecordDsc.ToString.ToLower, objlookup.ID)
					End If
				Next objlookup

			End If

			Return m_HRelationshipType

		End Get

	End Property

	''' <summary>
	''' Sunday is 1 through Saturday 7, the Visual Basic Weekday numbering. .NET DayOfWeek counts
	''' from Sunday = 0, so the two differ by one.
	''' </summary>
	Public ReadOnly Property HWeekDays As Hashtable
		Get

			' Keys are lower case, and both lookup methods lower-case the cell text, so "Monday"
			' and "MONDAY" both give 2.
			If m_WeekDays Is Nothing Then
				m_WeekDays = New Hashtable

				m_WeekDays.Add("sunday", 1)
				m_WeekDays.Add("monday", 2)
				m_WeekDays.Add("tuesday", 3)
				m_WeekDays.Add("wednesday", 4)
				m_WeekDays.Add("thursday", 5)
				m_WeekDays.Add("friday", 6)
				m_WeekDays.Add("saturday", 7)
			End If

			Return m_WeekDays

		End Get

	End Property

	Public ReadOnly Property HRemissions As Hashtable
		Get

			If m_HRemissions Is Nothing Then
				m_HRemissions = New Hashtable

				Dim lookupList As List(Of dtoRemissionLookup)
				Using tblRemission As New Remission(m_ConnectionKey)
					' Each property opens its own data object inside Using and disposes it before
					' the list is walked, so each table is read from the database once per
					' instance.
					lookupList = tblRemission.RemissionLookup(False)
				End Using
				For Each objlookup In lookupList
					If m_HRemissions.ContainsKey(objlookup.RemissionDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Remissions named {0} in the database. Please ensure all Remission names are unique", objlookup.RemissionDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_HRemissions.Add(objlookup.RemissionDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_HRemissions

		End Get

	End Property

	Public ReadOnly Property HGenre As Hashtable
		Get

			If m_HGenre Is Nothing Then
				m_HGenre = New Hashtable

				Dim lookupList As List(Of dtoGenreLookup)
				Using tblGenre As New Genre(m_ConnectionKey)
					lookupList = tblGenre.GenreLookup(False)
				End Using
				For Each objlookup In lookupList
					If m_HGenre.ContainsKey(objlookup.RecordDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Genres named {0} in the database. Please ensure all Genre names are unique", objlookup.RecordDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_HGenre.Add(objlookup.RecordDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_HGenre

		End Get

	End Property

	Public ReadOnly Property HGroups As Hashtable
		Get

			If m_HGroup Is Nothing Then
				m_HGroup = New Hashtable

				Dim lookupList As List(Of dtoGroupLookup)
				Using tblGroup As New Group(m_ConnectionKey)
					lookupList = tblGroup.GroupLookup(False)
				End Using
				For Each objlookup In lookupList
					' Groups are keyed by Name. Only exact "group" and "groupname" fields read
					' this table, in both lookup methods.
					If m_HGroup.ContainsKey(objlookup.Name.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Groups named {0} in the database. Please ensure all Group names are unique", objlookup.Name.ToString))
						ValidationResult.Valid = False
					Else
						m_HGroup.Add(objlookup.Name.ToString.ToLower, objlookup.ID)
					End If
				Next objlookup

			End If

			Return m_HGroup

		End Get

	End Property

	Public ReadOnly Property HSubsidy As Hashtable
		Get

			If m_HSubsidy Is Nothing Then
				m_HSubsidy = New Hashtable

				Dim lookupList As New List(Of dtoSubsidyLookup)
				Using tblSubsidy As New Subsidy(m_ConnectionKey)
					lookupList = tblSubsidy.SubsidyLookup(False)
				End Using
				For Each objlookup In lookupList
					If m_HSubsidy.ContainsKey(objlookup.SubsidyDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Subsidies named {0} in the database. Please ensure all Subsidies names are unique", objlookup.SubsidyDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_HSubsidy.Add(objlookup.SubsidyDsc.ToString.ToLower, objlookup.ID)
					End If
				Next objlookup

			End If

			Return m_HSubsidy

		End Get

	End Property

	Public ReadOnly Property HLeaveReasons As Hashtable
		Get

			If m_HLeaveReasons Is Nothing Then
				m_HLeaveReasons = New Hashtable

				Dim lookupList As List(Of dtoLeaveReasonLookup)
				Using tblLeaveReason As New LeaveReason(m_ConnectionKey)
					lookupList = tblLeaveReason.LeaveReasonLookup(False)
				End Using
				For Each objlookup In lookupList
					If m_HLeaveReasons.ContainsKey(objlookup.LeaveReasonDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Leave Reasons named {0} in the database. Please ensure all Leave Reason names are unique", objlookup.LeaveReasonDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_HLeaveReasons.Add(objlookup.LeaveReasonDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_HLeaveReasons

		End Get

	End Property

	Public ReadOnly Property HArea As Hashtable
		Get

			If m_Area Is Nothing Then
				m_Area = New Hashtable

				Dim lookupList As List(Of dtoAreaLookup)
				Using tblArea As New Area(m_ConnectionKey)
					lookupList = tblArea.AreaLookup(False)
				End Using
				For Each objlookup In lookupList
					If m_Area.ContainsKey(objlookup.AreaDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Areas named {0} in the database. Please ensure all Areas names are unique", objlookup.AreaDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_Area.Add(objlookup.AreaDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_Area

		End Get

	End Property

	Public ReadOnly Property HDepartment As Hashtable
		Get

			If m_department Is Nothing Then
				m_department = New Hashtable

				Dim lookupList As List(Of dtoDepartmentLookup)
				Using tblDepartment As New Department(m_ConnectionKey)
					lookupList = tblDepartment.DepartmentLookup(False)
				End Using
				For Each objlookup In lookupList
					If m_department.ContainsKey(objlookup.DepartmentDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Sectors named {0} in the database. Please ensure all Departments names are unique", objlookup.DepartmentDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_department.Add(objlookup.DepartmentDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_department

		End Get

	End Property

	Public ReadOnly Property HProvisionType As Hashtable
		Get

			If m_ProvisionType Is Nothing Then
				m_ProvisionType = New Hashtable

				Dim lookupList As List(Of dtoProvisionTypeLookup)
				Using tblProvisionType As New ProvisionType(m_ConnectionKey)
					' ProvisionTypeLookup is called with the code "TAU", so only provision types
					' returned for that code can be matched.
					lookupList = tblProvisionType.ProvisionTypeLookup(False, False, "TAU")
				End Using
				For Each objlookup In lookupList
					If m_ProvisionType.ContainsKey(objlookup.ProvisionTypeDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Provision Types named {0} in the database. Please ensure all Provision Types names are unique", objlookup.ProvisionTypeDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_ProvisionType.Add(objlookup.ProvisionTypeDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_ProvisionType

		End Get

	End Property

	Public ReadOnly Property HBillingType As Hashtable
		Get

			If m_BillingType Is Nothing Then
				m_BillingType = New Hashtable

				Dim lookupList As List(Of dtoBillingTypeLookup)
				Using tBillingType As New BillingType(m_ConnectionKey)
					' BillingTypeLookup is called with the code "TAUSM". A billing type it does
					' not return fails validation and stays unset on import.
					lookupList = tBillingType.BillingTypeLookup(False, "TAUSM", False)
				End Using
				For Each objlookup In lookupList
					If m_BillingType.ContainsKey(objlookup.BillingTypeDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Provision Types named {0} in the database. Please ensure all Provision Types names are unique", objlookup.BillingTypeDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_BillingType.Add(objlookup.BillingTypeDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_BillingType

		End Get

	End Property

	Public ReadOnly Property HFunding As Hashtable
		Get

			If m_Funding Is Nothing Then
				m_Funding = New Hashtable

				Dim lookupList As List(Of dtoFundingLookup)
				Using tblFunding As New Funding(m_ConnectionKey)
					' Funding is one of the four Group columns that GetNoOfRequiredColumns counts
					' when its parameter flag is on.
					lookupList = tblFunding.FundingLookup(False)
				End Using
				For Each objlookup In lookupList
					If m_Funding.ContainsKey(objlookup.FundingDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Fundings named {0} in the database. Please ensure all Fundings names are unique", objlookup.FundingDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_Funding.Add(objlookup.FundingDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_Funding

		End Get

	End Property

	Public ReadOnly Property HSchoolType As Hashtable
		Get

			If m_SchoolType Is Nothing Then
				m_SchoolType = New Hashtable
				Dim lookupList As New List(Of dtoSchoolTypeLookup)

				Using tblSchoolType As New SchoolType(m_ConnectionKey)
					lookupList = tblSchoolType.SchoolTypeLookup(False)
				End Using
				For Each objlookup In lookupList
					If m_SchoolType.ContainsKey(objlookup.SchoolTypeDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more School Types named {0} in the database. Please ensure all School Types names are unique", objlookup.SchoolTypeDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_SchoolType.Add(objlookup.SchoolTypeDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_SchoolType

		End Get

	End Property

	Public ReadOnly Property HTuitionPerPupilCharges As Hashtable
		Get

			If m_HTuitionPerPupilCharges Is Nothing Then
				m_HTuitionPerPupilCharges = New Hashtable

				Dim lookupList As List(Of dtoActivityRateLookup)
				Using tblTuitionCharge As New ActivityRate(m_ConnectionKey)
					' Each charge table is filtered by a different rate code passed to
					' ActivityRateLookup, so the same name may exist in several tables with
					' different IDs. Duplicates are checked only within one table.
					lookupList = tblTuitionCharge.ActivityRateLookup(False, "P", False)
				End Using
				For Each objlookup In lookupList
					If m_HTuitionPerPupilCharges.ContainsKey(objlookup.ActivityRateDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Charges named {0} in the database. Please ensure all Charge names are unique", objlookup.ActivityRateDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_HTuitionPerPupilCharges.Add(objlookup.ActivityRateDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_HTuitionPerPupilCharges

		End Get

	End Property

	Public ReadOnly Property HTuitionTeacherTimeCharges As Hashtable
		Get

			If m_HTuitionTeacherTimeCharges Is Nothing Then
				m_HTuitionTeacherTimeCharges = New Hashtable

				Dim lookupList As List(Of dtoActivityRateLookup)
				Using tblTuitionCharge As New ActivityRate(m_ConnectionKey)
					' Teacher-time charges use the code "T". A name present only in the per-pupil
					' table fails validation for SchoolBilledTuitionByTeachTime.
					lookupList = tblTuitionCharge.ActivityRateLookup(False, "T", False)
				End Using
				For Each objlookup In lookupList
					If m_HTuitionTeacherTimeCharges.ContainsKey(objlookup.ActivityRateDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Charges named {0} in the database. Please ensure all Charge names are unique", objlookup.ActivityRateDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_HTuitionTeacherTimeCharges.Add(objlookup.ActivityRateDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_HTuitionTeacherTimeCharges

		End Get

	End Property

	Public ReadOnly Property HResourceCharges As Hashtable
		Get

			If m_HResourceCharges Is Nothing Then
				m_HResourceCharges = New Hashtable

				Dim lookupList As List(Of dtoActivityRateLookup)
				Using tblResourceCharge As New ActivityRate(m_ConnectionKey)
					' Hire charges use the code "H" and serve all six resource hire import types.
					lookupList = tblResourceCharge.ActivityRateLookup(False, "H", False)
				End Using
				For Each objlookup In lookupList
					If m_HResourceCharges.ContainsKey(objlookup.ActivityRateDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Charges named {0} in the database. Please ensure all Charge names are unique", objlookup.ActivityRateDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_HResourceCharges.Add(objlookup.ActivityRateDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_HResourceCharges

		End Get

	End Property

	Public ReadOnly Property HGroupCharges As Hashtable
		Get

			If m_HGroupCharges Is Nothing Then
				m_HGroupCharges = New Hashtable

				Dim lookupList As List(Of dtoActivityRateLookup)
				Using tblResourceCharge As New ActivityRate(m_ConnectionKey)
					' Group membership charges use the code "G" and are read only for the
					' GroupMembers import.
					lookupList = tblResourceCharge.ActivityRateLookup(False, "G", False)
				End Using
				For Each objlookup In lookupList
					If m_HGroupCharges.ContainsKey(objlookup.ActivityRateDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Charges named {0} in the database. Please ensure all Charge names are unique", objlookup.ActivityRateDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_HGroupCharges.Add(objlookup.ActivityRateDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_HGroupCharges

		End Get

	End Property

	Public ReadOnly Property HSubjects As Hashtable
		Get

			If m_HSubjects Is Nothing Then
				m_HSubjects = New Hashtable

				Dim lookupList As List(Of dtoSubjectLookup)
				Using tblSubject As New Subject(m_ConnectionKey)
					lookupList = tblSubject.SubjectLookup(False)
				End Using
				For Each objlookup In lookupList
					If m_HSubjects.ContainsKey(objlookup.SubjectDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Subjects named {0} in the database. Please ensure all Subject names are unique", objlookup.SubjectDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_HSubjects.Add(objlookup.SubjectDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_HSubjects

		End Get

	End Property

	Public ReadOnly Property HAssessments As Hashtable
		Get

			If m_HAssessments Is Nothing Then
				m_HAssessments = New Hashtable

				Dim lookupList As List(Of dtoAssessmentLookup)
				Using tblAssessment As New Assessment(m_ConnectionKey)
					lookupList = tblAssessment.AssessmentLookup(False)
				End Using
				' Assessments are keyed by AssessmentCode, not by a description, so the sheet must
				' hold the code. The duplicate message still says "named".
				For Each objlookup In lookupList
					If m_HAssessments.ContainsKey(objlookup.AssessmentCode.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Assessments named {0} in the database. Please ensure all Assessment names are unique", objlookup.AssessmentCode.ToString))
						ValidationResult.Valid = False
					Else
						m_HAssessments.Add(objlookup.AssessmentCode.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_HAssessments

		End Get

	End Property

	Public ReadOnly Property HCentres As Hashtable
		Get

			If m_HCentres Is Nothing Then
				m_HCentres = New Hashtable

				Dim lookupList As List(Of dtoCentreLookup)
				Using tblCentre As New Centre(m_ConnectionKey)
					' Centres are keyed by Name, and the stored ID is what ImportLookupDataCell
					' writes for any field containing "centre".
					lookupList = tblCentre.CentreLookup(False, Guid.Empty)
				End Using
				For Each objlookup In lookupList
					If m_HCentres.ContainsKey(objlookup.Name.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Centres named {0} in the database. Please ensure all Centre names are unique", objlookup.Name.ToString))
						ValidationResult.Valid = False
					Else
						m_HCentres.Add(objlookup.Name.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_HCentres

		End Get

	End Property

	Public ReadOnly Property HSchools As Hashtable
		Get

			If m_HSchools Is Nothing Then
				m_HSchools = New Hashtable

				Dim lookupList As List(Of dtoSchoolLookup)
				Using tblSchool As New School(m_ConnectionKey)
					' Schools are keyed by name here. Lookups by DFES number go through
					' GetSchoolByDFESNo instead.
					lookupList = tblSchool.SchoolLookup(Nothing, False, "", "")
				End Using
				For Each objlookup In lookupList
					If m_HSchools.ContainsKey(objlookup.Name.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Schools named {0} in the database. Please ensure all School names are unique", objlookup.Name.ToString))
						ValidationResult.Valid = False
					Else
						m_HSchools.Add(objlookup.Name.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_HSchools

		End Get

	End Property

	Public ReadOnly Property HActivity As Hashtable
		Get

			If m_HActivities Is Nothing Then
				m_HActivities = New Hashtable

				Dim lookupList As List(Of dtoActivityLookup)
				Using tblActivity As New Activity(m_ConnectionKey)
					' Activities are keyed by ActivityDsc. Only ImportLookupDataCell reads this
					' table, because validateLookupDataCell has no activity branch.
					lookupList = tblActivity.ActivityLookup(False)
				End Using
				For Each objlookup In lookupList
					If m_HActivities.ContainsKey(objlookup.ActivityDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Activties named {0} in the database. Please ensure all Activity names are unique", objlookup.ActivityDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_HActivities.Add(objlookup.ActivityDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_HActivities

		End Get

	End Property

	Public ReadOnly Property HResourceType As Hashtable
		Get

			If m_ResourceType Is Nothing Then
				m_ResourceType = New Hashtable

				Dim lookupList As List(Of dtoResourceTypeLookup)
				Using tResourceType As New ResourceType(m_ConnectionKey)
					lookupList = tResourceType.ResourceTypeLookup(False)
				End Using
				For Each objlookup In lookupList
					' Resource types are keyed by description. The ResourceType import never reads
					' this table, because both lookup methods skip that branch for it.
					If m_ResourceType.ContainsKey(objlookup.ResourceTypeDsc.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Resource Types named {0} in the database. Please ensure all Resource Type names are unique", objlookup.ResourceTypeDsc))
						ValidationResult.Valid = False
					Else
						m_ResourceType.Add(objlookup.ResourceTypeDsc.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_ResourceType

		End Get

	End Property

	Public ReadOnly Property HResourceLocation As Hashtable
		Get

			If m_ResourceLocation Is Nothing Then
				m_ResourceLocation = New Hashtable

				Dim lookupList As List(Of dtoResourceLocationLookup)
				Using tblResourceLocation As New ResourceLocation(m_ConnectionKey)
					lookupList = tblResourceLocation.ResourceLocationLookup(False)
				End Using
				For Each objlookup In lookupList
					' This one table serves fields containing "location" on import and fields
					' containing "resourcelocation" in validation.
					If m_ResourceLocation.ContainsKey(objlookup.ResourceLocationDsc.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Resource Locations named {0} in the database. Please ensure all Resource Location names are unique", objlookup.ResourceLocationDsc))
						ValidationResult.Valid = False
					Else
						m_ResourceLocation.Add(objlookup.ResourceLocationDsc.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_ResourceLocation

		End Get

	End Property

	Public ReadOnly Property HFaculty As Hashtable
		Get

			If m_Faculty Is Nothing Then
				m_Faculty = New Hashtable

				Dim lookupList As List(Of dtoFacultyLookup)
				Using tblResourceLocation As New Faculty(m_ConnectionKey)
					lookupList = tblResourceLocation.FacultyLookup(False)
				End Using
				For Each objlookup In lookupList
					' Faculties are keyed by FacultyDsc, and a clash is reported like the others
					' without stopping the load.
					If m_Faculty.ContainsKey(objlookup.FacultyDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Faculties named {0} in the database. Please ensure all Faculty names are unique", objlookup.FacultyDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_Faculty.Add(objlookup.FacultyDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_Faculty

		End Get

	End Property

	Public ReadOnly Property HTeacherContract As Hashtable
		Get

			If m_TeacherContract Is Nothing Then
				m_TeacherContract = New Hashtable

				Dim lookupList As List(Of dtoTeacherContractLookup)
				Using tblTeacherContract As New TeacherContract(m_ConnectionKey)
					lookupList = tblTeacherContract.TeacherContractLookup(False)
				End Using
				For Each objlookup In lookupList
					' Teacher contracts are keyed by TeacherContractDsc, and only the first record
					' with a given lower-cased name is kept.
					If m_TeacherContract.ContainsKey(objlookup.TeacherContractDsc.ToString.ToLower) Then
						ValidationResult.InvalidData.Add(String.Format("Error: There are two or more Teacher Contracts named {0} in the database. Please ensure all Teacher Contract names are unique", objlookup.TeacherContractDsc.ToString))
						ValidationResult.Valid = False
					Else
						m_TeacherContract.Add(objlookup.TeacherContractDsc.ToString.ToLower, objlookup.ID)
					End If
				Next

			End If

			Return m_TeacherContract

		End Get

	End Property

#End Region

#Region "Private Functions"

	Private Function getInvalidHeaderString(Header As String)
		' The header text is quoted as the sheet spelled it, in its original case.
		Return String.Format("WARNING - Column Header '{0}' not recognised", Header)
	End Function

	Private Function getMissingHeaderString(Header As String)
		' validateHeaderColumns passes the field name already lower-cased, so the warning shows it
		' in lower case.
		Return String.Format("WARNING - Column Header '{0}' is missing and is required.", Header)
	End Function

	''' <summary>
	''' ColumnIndex is zero-based and is reported as stored; RowIndex plus 1 gives the row Excel
	''' shows. The expected type name follows.
	''' </summary>
	Private Function getInvalidDataString(cell As Infragistics.Documents.Excel.WorksheetCell, importField As DataImportField) As String
		' Example: text "abc" in an Integer field at ColumnIndex 2 and RowIndex 4 reads "... in
		' column 2(FieldName) at row 5. Expected data type is Int32.", since Type.Name gives the
		' CLR name.
		Return String.Format("ERROR - Invalid Data: {0} in column {1}({2}) at row {3}. Expected data type is {4}.", cell.Value.ToString, cell.ColumnIndex, importField.FieldName, cell.RowIndex + 1, importField.DataType.Name)
	End Function

	''' <summary>
	''' RowIndex is zero-based, so adding 1 gives the row number Excel shows.
	''' </summary>
	Private Function getInvalidDataString(cell As Infragistics.Documents.Excel.WorksheetCell, importField As DataImportField, ErrorMessage As String) As String
		' Example: a blank required cell at RowIndex 9 reads "... '' in column FieldName at row
		' 10. This field is required.".
		Return String.Format("ERROR - Invalid Data: '{0}' in column {1} at row {2}. {3}", cell.Value.ToString, importField.FieldName, cell.RowIndex + 1, ErrorMessage)
	End Function

	''' <summary>
	''' Fills ValidHeaders, which maps each zero-based column index to its field, and adds warning
	''' text for unknown headers and missing required ones.
	''' </summary>
	Public Sub validateHeaderColumns(headerRow As Infragistics.Documents.Excel.WorksheetRow, validationResult As DataImportValidationResult, ImportFields As List(Of DataImportField))
		Dim cellCount = 0
		' Header cells 0 to 255 are checked, 256 columns in all. Each recognised header maps its
		' column index to its field, matched without regard to case. Two columns with the same
		' header both map to that field.
		Do
			If headerRow.Cells(cellCount).Value IsNot Nothing Then
				Dim bFound As Boolean = False
				For Each ImportField In ImportFields
					If ImportField.FieldName.ToLower = headerRow.Cells(cellCount).Value.ToString.ToLower Then
						bFound = True
						' The first field whose name matches wins, and the map is keyed by the
						' column index at which it was found.
						validationResult.ValidHeaders.Add(cellCount, ImportField)
						Exit For
					End If
				Next ImportField
				' Unknown and missing headers only add warning text; this method never changes
				' Valid.
				If bFound = False Then
					validationResult.InvalidData.Add(getInvalidHeaderString(headerRow.Cells(cellCount).Value.ToString))
				End If
			End If
			cellCount = cellCount + 1
		Loop While cellCount <= 255

		' In a second pass, each required field must appear somewhere in the header row. The
		' warning shows the field name in lower case.
		For Each ImportField In (From o In ImportFields Where o.Required).ToList
			Dim bFound As Boolean = False
			Dim col = 0
			Do
				If headerRow.Cells(col).Value IsNot Nothing Then
					If ImportField.FieldName.ToLower = headerRow.Cells(col).Value.ToString.ToLower Then
						bFound = True
						Exit Do
					End If
				End If
				col = col + 1
			Loop While col <= 255
			If bFound = False Then
				validationResult.InvalidData.Add(getMissingHeaderString(ImportField.FieldName.ToLower))
			End If
		Next

	End Sub

#End Region

End Class
