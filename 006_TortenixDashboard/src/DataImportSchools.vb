' Reads school rows from a spreadsheet import, checks them, and then does one of two things: it
' creates new schools with their contacts, debtor and opening balance journal, or it updates the
' contact details of existing schools found by DFE number. The two Add...ImportFields methods
' build the field lists first. The Validate... methods then run once per worksheet row, appending
' messages to a shared DataImportValidationResult and sorting the row into valid or invalid. The
' Import... methods then walk a DataTable whose column names are the field names declared in those
' lists. ValidateSchools also caches the Area, Funding, Department and Provision Type lookups in
' instance fields that ImportSchool reads as defaults, so ValidateSchools must run on the same
' instance before ImportSchool.
Imports Infragistics.Documents.Excel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager

Public Class DataImportSchools
    ''' <summary>
    ''' Connection context handed to DataImportCommon and to every manager object (School, Contact,
    ''' Journal and so on) created in this class.
    ''' </summary>
    Dim m_ConnectionKey As ConnectionContext
    ''' <summary>
    ''' Filled from the database by ValidateSchools on every row it checks. ImportSchool takes its
    ''' first entry as the Area when a row supplies none. Before any validation it is empty, and
    ''' indexing entry 0 would throw.
    ''' </summary>
    Dim m_lkListArea As New List(Of dtoAreaLookup)
    ''' <summary>
    ''' Filled by ValidateSchools. ImportSchool uses its first entry as the Funding when the row
    ''' gives none or UseFunding is off.
    ''' </summary>
    Dim m_lkListFunding As New List(Of dtoFundingLookup)
    ''' <summary>
    ''' Filled by ValidateSchools. ImportSchool uses its first entry as the Department when the row
    ''' gives none or UseDepartment is off.
    ''' </summary>
    Dim m_lkListDepartment As New List(Of dtoDepartmentLookup)
    ''' <summary>
    ''' Filled by ValidateSchools only so it can reject rows when no provision type exists.
    ''' ImportSchool looks up its own Academic Terms provision type instead of reading this list.
    ''' </summary>
    Dim m_lkListProvisionType As New List(Of dtoProvisionTypeLookup)
    ''' <summary>
    ''' Helper built with the same connection and import type. It supplies the required-column count
    ''' used by both validators and the contact, school and contact-person builders used by
    ''' ImportSchool.
    ''' </summary>
    Dim DataImportCommon As DataImportCommon

    ''' <summary>
    ''' Only stores the context and builds the helper. No lookups are loaded here, so the four
    ''' lookup lists stay empty until ValidateSchools runs.
    ''' </summary>
    Public Sub New(ByVal ConnectionKey As ConnectionContext, ImportType As DataImportCommon.ImportType)
        m_ConnectionKey = ConnectionKey
        DataImportCommon = New DataImportCommon(m_ConnectionKey, ImportType)
    End Sub
    ''' <summary>
    ''' Appends the field definitions for a new-school import to the caller's list. The fourth
    ''' argument of each definition is the field name. ValidateSchools matches it in lower case, and
    ''' ImportSchool uses it as the DataTable column name, so renaming one means changing those
    ''' places too. In this list the sixth argument is True only for the Area, Department, Funding
    ''' and SchoolType fields, and the tenth only for the contact-person fields.
    ''' </summary>
    Public Sub AddSchoolImportFields(ImportType As DataImportCommon.ImportType, importFields As List(Of DataImportField))
        With importFields
            ' Contact Data
            .Add(New DataImportField(ImportType, "tblContact", "Name", "SchoolName", GetType(String), False, "", True, 100, False, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine1", "SchoolAddressLine1", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine2", "SchoolAddressLine2", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Town", "SchoolTown", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "County", "SchoolCounty", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Country", "SchoolCountry", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "PostCode", "SchoolPostCode", GetType(String), False, "", False, 9, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "LandLine1", "SchoolTelNo", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "FaxNo", "SchoolFaxNo", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "EmailAddress", "SchoolEmailAddress", GetType(String), False, "", False, 100, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Website", "SchoolWebsite", GetType(String), False, "", False, 256, False, False, False))
            ' Primary and secondary contacts and details
            .Add(New DataImportField(ImportType, "tblContact", "PrimaryContactTitle", "SchoolPrimaryContactTitle", GetType(String), False, "", False, 10, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "PrimaryContactFirstName", "SchoolPrimaryContactFirstName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "PrimaryContactMiddleName", "SchoolPrimaryContactMiddleName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "PrimaryContactLastName", "SchoolPrimaryContactLastName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "PrimaryContactEmail", "SchoolPrimaryContactEmailAddress", GetType(String), False, "", False, 100, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "SecondaryContactTitle", "SchoolSecondaryContactTitle", GetType(String), False, "", False, 10, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "SecondaryContactFirstName", "SchoolSecondaryContactFirstName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "SecondaryContactMiddleName", "SchoolSecondaryContactMiddleName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "SecondaryContactLastName", "SchoolSecondaryContactLastName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "SecondaryContactEmail", "SchoolSecondaryContactEmailAddress", GetType(String), False, "", False, 100, True, False, False))
            ' School Notes 
            .Add(New DataImportField(ImportType, "tblContact", "Notes", "SchoolNotes", GetType(String), False, "", False, 0, False, False, False))
            ' School Data 
            .Add(New DataImportField(ImportType, "tblSchool", "DFENumber", "SchoolDFENumber", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblSchool", "FinacialCode", "SchoolFinancialCode", GetType(String), False, "", False, 50, False, False, False))
            ' Billing method is a single character defaulting to "I", the Internal value named in
            ' ValidateSchools' billing-method message.
            .Add(New DataImportField(ImportType, "tblSchool", "BillingMethod", "SchoolBillingMethod", GetType(Char), False, "I", False, 1, False, True, False))
            .Add(New DataImportField(ImportType, "tblSchool", "PupilCount", "SchoolPupilCount", GetType(Integer), False, 0, False, 0, False, False, False))

            ' Education parameters are read on each call. Area, Department and Funding are offered
            ' as columns only when the matching switch is on, and ImportSchool checks the same
            ' switches before reading the SchoolArea, SchoolDepartment and SchoolFunding columns.
            Dim CurrentParameterEducation As tblParameterEducation = ParameterEducation.tblParameterEducation(m_ConnectionKey)
            If CurrentParameterEducation.UseArea Then
                .Add(New DataImportField(ImportType, "tblSchool", "Area", "SchoolArea", GetType(String), True, "", False, 30, False, False, False))
            End If
            If CurrentParameterEducation.UseDepartment Then
                .Add(New DataImportField(ImportType, "tblSchool", "Department", "SchoolDepartment", GetType(String), True, "", False, 30, False, False, False))
            End If
            If CurrentParameterEducation.UseFunding Then
                .Add(New DataImportField(ImportType, "tblSchool", "Funding", "SchoolFunding", GetType(String), True, "", False, 30, False, False, False))
            End If

            ' SchoolType is always offered, unlike the three switch-controlled fields above.
            ' ImportSchool reads its column without checking any switch.
            .Add(New DataImportField(ImportType, "tblSchool", "SchoolType", "SchoolType", GetType(String), True, "", False, 30, False, True, False))
            ' Debtor Balance
            .Add(New DataImportField(ImportType, "tblDebtor", "DebtorBalance", "SchoolDebtorBalance", GetType(Decimal), False, 0, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblDebtor", "AccountNo", "PayerAccountNo", GetType(String), False, "", True, 30, False, True, False))
        End With
    End Sub
    ''' <summary>
    ''' Builds the field list for updating existing schools. DFE number comes first and is the key
    ''' used to find each school. Area, Department and Funding are always included and are named
    ''' without the School prefix, so the update methods read "Area", "Department" and "Funding"
    ''' rather than "SchoolArea" and the rest. A third contact person is added, and there are no
    ''' billing or debtor fields.
    ''' </summary>
    Public Sub AddUpdateSchoolContactInfoImportFields(ImportType As DataImportCommon.ImportType, importFields As List(Of DataImportField))
        With importFields
            ' School Data 
            .Add(New DataImportField(ImportType, "tblSchool", "DFENumber", "SchoolDFENumber", GetType(String), False, "", False, 20, False, True, False))
            ' Contact Data
            .Add(New DataImportField(ImportType, "tblContact", "Name", "SchoolName", GetType(String), False, "", True, 100, False, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine1", "SchoolAddressLine1", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine2", "SchoolAddressLine2", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Town", "SchoolTown", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "County", "SchoolCounty", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Country", "SchoolCountry", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "PostCode", "SchoolPostCode", GetType(String), False, "", False, 9, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "LandLine1", "SchoolTelNo", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "FaxNo", "SchoolFaxNo", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "EmailAddress", "SchoolEmailAddress", GetType(String), False, "", False, 100, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Website", "SchoolWebsite", GetType(String), False, "", False, 256, False, False, False))

            .Add(New DataImportField(ImportType, "tblSchool", "SchoolType", "SchoolType", GetType(String), True, "", False, 30, False, True, False))
            ' These field names must match the case labels in ValidateUpdateSchoolContactInfo and
            ' the column names read in ImportUpdateSchoolContactInfo.
            .Add(New DataImportField(ImportType, "tblSchool", "Area", "Area", GetType(String), True, "", False, 30, False, True, False))
            .Add(New DataImportField(ImportType, "tblSchool", "Department", "Department", GetType(String), True, "", False, 30, False, True, False))
            .Add(New DataImportField(ImportType, "tblSchool", "Funding", "Funding", GetType(String), True, "", False, 30, False, True, False))

            .Add(New DataImportField(ImportType, "tblSchool", "PupilCount", "SchoolPupilCount", GetType(Integer), False, 0, False, 0, False, False, False))
            ' Primary and secondary contacts and details

            .Add(New DataImportField(ImportType, "tblContact", "PrimaryContactTitle", "SchoolPrimaryContactTitle", GetType(String), False, "", False, 10, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "PrimaryContactFirstName", "SchoolPrimaryContactFirstName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "PrimaryContactMiddleName", "SchoolPrimaryContactMiddleName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "PrimaryContactLastName", "SchoolPrimaryContactLastName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "PrimaryContactEmail", "SchoolPrimaryContactEmailAddress", GetType(String), False, "", False, 100, True, False, False))

            .Add(New DataImportField(ImportType, "tblContact", "SecondaryContactTitle", "SchoolSecondaryContactTitle", GetType(String), False, "", False, 10, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "SecondaryContactFirstName", "SchoolSecondaryContactFirstName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "SecondaryContactMiddleName", "SchoolSecondaryContactMiddleName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "SecondaryContactLastName", "SchoolSecondaryContactLastName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "SecondaryContactEmail", "SchoolSecondaryContactEmailAddress", GetType(String), False, "", False, 100, True, False, False))
            ' Third contact and details
            .Add(New DataImportField(ImportType, "tblContact", "ThirdContactTitle", "SchoolThirdContactTitle", GetType(String), False, "", False, 10, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "ThirdContactFirstName", "SchoolThirdContactFirstName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "ThirdContactMiddleName", "SchoolThirdContactMiddleName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "ThirdContactLastName", "SchoolThirdContactLastName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "ThirdContactEmail", "SchoolThirdContactEmailAddress", GetType(String), False, "", False, 100, True, False, False))


        End With
    End Sub
    ''' <summary>
    ''' Checks one worksheet row of a new-school import. Each problem is appended as text to
    ''' validationResult.InvalidData, and the row is then put into validationData's valid or invalid
    ''' list. Because InvalidData collects messages for all rows, the count at entry is kept, and
    ''' the row is valid only if this call added nothing.
    ''' </summary>
    Public Sub ValidateSchools(wRow As WorksheetRow, ByVal validationResult As DataImportValidationResult, validationData As ValidationData)
        Dim RequiredCountHit As Integer = 0
        Dim PrimaryTitleAvailable As Boolean = False
        Dim PrimaryFirstNameAvailable As Boolean = False
        Dim PrimaryLastNameAvailable As Boolean = False
        Dim PrimaryTitle As String = ""
        Dim PrimaryFirstName As String = ""
        Dim PrimaryLastName As String = ""
        Dim SecondaryTitleAvailable As Boolean = False
        Dim SecondaryFirstNameAvailable As Boolean = False
        Dim SecondaryLastNameAvailable As Boolean = False
        Dim SecondaryTitle As String = ""
        Dim SecondaryFirstName As String = ""
        Dim SecondaryLastName As String = ""
        ' CellCount is the header's position in the ValidHeaders enumeration, not its Integer key.
        ' The nth header therefore reads cell n, which assumes the headers enumerate in column
        ' order starting at cell 0.
        Dim CellCount As Integer = 0
        Dim BillingPeriod As String = ""
        Dim NumberOfErrors As Integer = validationResult.InvalidData.Count
        For Each HeaderCol As KeyValuePair(Of Integer, DataImportField) In validationResult.ValidHeaders
            ' Each header whose field name contains SchoolName or SchoolType adds one, so a sheet
            ' with both headers gives 2. After the loop this is compared with the helper's
            ' required-column count. The count is rebuilt for every row, so a missing header
            ' repeats the message on each row.
            If HeaderCol.Value.FieldName.Contains("SchoolName") OrElse HeaderCol.Value.FieldName.Contains("SchoolType") Then RequiredCountHit = RequiredCountHit + 1
            ' Field names are lowercased before matching, so every case label must be written in
            ' lower case.
            Select Case HeaderCol.Value.FieldName.ToLower
                Case "schoolname"
                    ' Nothing and empty text are treated alike. The text is not trimmed, so a cell
                    ' holding only spaces counts as present.
                    If wRow.Cells(CellCount).Value Is Nothing OrElse wRow.Cells(CellCount).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - School at Row {0} does not have a Name and this is required", wRow.Index + 1))
                    Else
                        BillingPeriod = wRow.Cells(CellCount).Value
                    End If
                Case "schooltype"
                    If wRow.Cells(CellCount).Value Is Nothing OrElse wRow.Cells(CellCount).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - School at Row {0} does not have a School Type and this is required", wRow.Index + 1))
                    End If
                Case "schoolbillingmethod"
                    If wRow.Cells(CellCount).Value Is Nothing OrElse wRow.Cells(CellCount).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - School at Row {0} does not have a Billing Method, this is required and should be I (Internal) or E (External)", wRow.Index + 1))
                    End If
                ' The contact cells only set presence flags for the completeness check after the
                ' loop. Middle name and email are not tracked.
                Case "schoolprimarycontacttitle"
                    If Not wRow.Cells(CellCount).Value Is Nothing AndAlso wRow.Cells(CellCount).Value.ToString <> "" Then
                        PrimaryTitleAvailable = True
                        PrimaryTitle = wRow.Cells(CellCount).Value
                    End If
                Case "schoolprimarycontactfirstname"
                    If Not wRow.Cells(CellCount).Value Is Nothing AndAlso wRow.Cells(CellCount).Value.ToString <> "" Then
                        PrimaryFirstNameAvailable = True
                        PrimaryFirstName = wRow.Cells(CellCount).Value
                    End If
                Case "schoolprimarycontactlastname"
                    If Not wRow.Cells(CellCount).Value Is Nothing AndAlso wRow.Cells(CellCount).Value.ToString <> "" Then
                        PrimaryLastNameAvailable = True
                        PrimaryLastName = wRow.Cells(CellCount).Value
                    End If
                Case "schoolsecondarycontacttitle"
                    If Not wRow.Cells(CellCount).Value Is Nothing AndAlso wRow.Cells(CellCount).Value.ToString <> "" Then
                        SecondaryTitleAvailable = True
                        SecondaryTitle = wRow.Cells(CellCount).Value
                    End If
                Case "schoolsecondarycontactfirstname"
                    If Not wRow.Cells(CellCount).Value Is Nothing AndAlso wRow.Cells(CellCount).Value.ToString <> "" Then
                        SecondaryFirstNameAvailable = True
                        SecondaryFirstName = wRow.Cells(CellCount).Value
                    End If
                Case "schoolsecondarycontactlastname"
                    If Not wRow.Cells(CellCount).Value Is Nothing AndAlso wRow.Cells(CellCount).Value.ToString <> "" Then
                        SecondaryLastNameAvailable = True
                        SecondaryLastName = wRow.Cells(CellCount).Value
                    End If
            End Select
            CellCount = CellCount + 1
        Next
        ' Check Primary Contact Details
        If PrimaryTitleAvailable = PrimaryFirstNameAvailable AndAlso PrimaryTitleAvailable = PrimaryLastNameAvailable Then
        Else
            validationResult.InvalidData.Add(String.Format("ERROR - Primary contact details are incomplete at row {0}, title, first name and last name are required.", wRow.Index + 1))
        End If
        ' Check Secondary Contact Details
        If SecondaryTitleAvailable = SecondaryFirstNameAvailable AndAlso SecondaryTitleAvailable = SecondaryLastNameAvailable Then
        Else
            validationResult.InvalidData.Add(String.Format("ERROR - Secondary contact details are incomplete at row {0}, title, first name and last name are required.", wRow.Index + 1))
        End If
        ' Fewer matched required headers than the helper expects marks the row invalid with a
        ' header-level message.
        If RequiredCountHit < DataImportCommon.GetNoOfRequiredColumns() Then
            validationResult.InvalidData.Add("ERROR - column headers School Name and School Type are Required.")
        End If

        ' The four lookups are reloaded from the database for every row and stored in the instance
        ' fields ImportSchool reads later. If any table is empty, every row gets that message and
        ' becomes invalid.
        Using CurrentArea As New Area(m_ConnectionKey)
            m_lkListArea = CurrentArea.AreaLookup(False)
        End Using
        If m_lkListArea.Count = 0 Then
            validationResult.InvalidData.Add("Please enter at least 1 Area before importing Schools.")
        End If
        Using CurrentFunding As New Funding(m_ConnectionKey)
            m_lkListFunding = CurrentFunding.FundingLookup(False)
        End Using
        If m_lkListFunding.Count = 0 Then
            validationResult.InvalidData.Add("Please enter at least 1 Funding before importing Schools.")
        End If
        Using CurrentDepartment As New Department(m_ConnectionKey)
            m_lkListDepartment = CurrentDepartment.DepartmentLookup(False)
        End Using
        If m_lkListDepartment.Count = 0 Then
            validationResult.InvalidData.Add("Please enter at least 1 Department before importing Schools.")
        End If
        ' Called with an empty third argument, whereas ImportSchool passes "T" and searches for
        ' Academic Terms. A non-empty list here therefore does not by itself ensure that
        ' ImportSchool's search finds an entry.
        Using CurrentPRovTyp As New ProvisionType(m_ConnectionKey)
            m_lkListProvisionType = CurrentPRovTyp.ProvisionTypeLookup(False, True, "")
        End Using
        If m_lkListProvisionType.Count = 0 Then
            validationResult.InvalidData.Add("Please enter at least 1 Provision Type before importing Schools.")
        End If
        ' Compared against the count taken at entry, so errors from earlier rows do not affect
        ' this row.
        If validationResult.InvalidData.Count = NumberOfErrors Then
            validationData.ValidData.Add(wRow)
        Else
            validationData.InvalidData.Add(wRow)
        End If
    End Sub
    ''' <summary>
    ''' Checks one row of an update import with the same header-walking pattern as ValidateSchools.
    ''' It also requires the DFE number to match exactly one existing school, requires Area,
    ''' Department and Funding to be non-blank, and applies the all-or-none contact rule to a third
    ''' contact. It does not load or store the lookup fields.
    ''' </summary>
    Public Sub ValidateUpdateSchoolContactInfo(wRow As WorksheetRow, ByVal validationResult As DataImportValidationResult, validationData As ValidationData)
        Dim RequiredCountHit As Integer = 0
        Dim PrimaryTitleAvailable As Boolean = False
        Dim PrimaryFirstNameAvailable As Boolean = False
        Dim PrimaryLastNameAvailable As Boolean = False
        Dim PrimaryTitle As String = ""
        Dim PrimaryFirstName As String = ""
        Dim PrimaryLastName As String = ""
        Dim SecondaryTitleAvailable As Boolean = False
        Dim SecondaryFirstNameAvailable As Boolean = False
        Dim SecondaryLastNameAvailable As Boolean = False
        Dim SecondaryTitle As String = ""
        Dim SecondaryFirstName As String = ""
        Dim SecondaryLastName As String = ""
        Dim ThirdTitleAvailable As Boolean = False
        Dim ThirdFirstNameAvailable As Boolean = False
        Dim ThirdLastNameAvailable As Boolean = False
        Dim ThirdTitle As String = ""
        Dim ThirdFirstName As String = ""
        Dim ThirdLastName As String = ""
        Dim CellCount As Integer = 0
        Dim BillingPeriod As String = ""
        Dim NumberOfErrors As Integer = validationResult.InvalidData.Count
        Dim CurrentSchoolLookupLookup As List(Of dtoSchoolLookup) = Nothing
        ' The school lookup is loaded once per call, and since the caller invokes this per row, it
        ' is reloaded for every row.
        Using CurrentSchool As New School(m_ConnectionKey)
            CurrentSchoolLookupLookup = CurrentSchool.SchoolLookup(False)
        End Using
        For Each HeaderCol As KeyValuePair(Of Integer, DataImportField) In validationResult.ValidHeaders
            ' Counts headers containing SchoolName, SchoolType or SchoolDFENumber, so a sheet with
            ' all three gives 3 before the comparison with the helper's required count.
            If HeaderCol.Value.FieldName.Contains("SchoolName") OrElse HeaderCol.Value.FieldName.Contains("SchoolType") OrElse HeaderCol.Value.FieldName.Contains("SchoolDFENumber") Then RequiredCountHit = RequiredCountHit + 1
            Select Case HeaderCol.Value.FieldName.ToLower
                Case "schooldfenumber"
                    If wRow.Cells(CellCount).Value Is Nothing OrElse wRow.Cells(CellCount).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - School at Row {0} does not have a DFE Number and this is required", wRow.Index + 1))
                    Else
                        ' The cell text is compared with each existing school's DFENumber. Exactly
                        ' one match is required: none means there is nothing to update, and two or
                        ' more is ambiguous. For example, a DFE number found twice gives "...
                        ' appears 2 times ...". ImportUpdateSchoolContactInfo fetches the school
                        ' by DFE number and relies on this check having passed.
                        Dim selectedSchool As List(Of dtoSchoolLookup) = CurrentSchoolLookupLookup.Where(Function(_School) _School.DFENumber = wRow.Cells(CellCount).Value.ToString).ToList()
                        If selectedSchool.Count <> 1 Then
                            validationResult.InvalidData.Add(String.Format("ERROR - School at Row {0} with DFE Number of {1} appears {2} times in the database and this is required to be unique", wRow.Index + 1, wRow.Cells(CellCount).Value.ToString, selectedSchool.Count))
                        End If
                    End If
                Case "schoolname"
                    If wRow.Cells(CellCount).Value Is Nothing OrElse wRow.Cells(CellCount).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - School at Row {0} does not have a Name and this is required", wRow.Index + 1))
                    Else
                        BillingPeriod = wRow.Cells(CellCount).Value
                    End If
                Case "schooltype"
                    If wRow.Cells(CellCount).Value Is Nothing OrElse wRow.Cells(CellCount).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - School at Row {0} does not have a School Type and this is required", wRow.Index + 1))
                    End If
                ' Area, Department and Funding must be non-blank here whatever the education
                ' switches say. Their values are not checked against the lookup tables.
                Case "area"
                    If wRow.Cells(CellCount).Value Is Nothing OrElse wRow.Cells(CellCount).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - School at Row {0} does not have an Area and this is required", wRow.Index + 1))
                    End If
                Case "department"
                    If wRow.Cells(CellCount).Value Is Nothing OrElse wRow.Cells(CellCount).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - School at Row {0} does not have a Department and this is required", wRow.Index + 1))
                    End If
                Case "funding"
                    If wRow.Cells(CellCount).Value Is Nothing OrElse wRow.Cells(CellCount).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - School at Row {0} does not have a Funding and this is required", wRow.Index + 1))
                    End If


                Case "schoolprimarycontacttitle"
                    If Not wRow.Cells(CellCount).Value Is Nothing AndAlso wRow.Cells(CellCount).Value.ToString <> "" Then
                        PrimaryTitleAvailable = True
                        PrimaryTitle = wRow.Cells(CellCount).Value
                    End If
                Case "schoolprimarycontactfirstname"
                    If Not wRow.Cells(CellCount).Value Is Nothing AndAlso wRow.Cells(CellCount).Value.ToString <> "" Then
                        PrimaryFirstNameAvailable = True
                        PrimaryFirstName = wRow.Cells(CellCount).Value
                    End If
                Case "schoolprimarycontactlastname"
                    If Not wRow.Cells(CellCount).Value Is Nothing AndAlso wRow.Cells(CellCount).Value.ToString <> "" Then
                        PrimaryLastNameAvailable = True
                        PrimaryLastName = wRow.Cells(CellCount).Value
                    End If
                Case "schoolsecondarycontacttitle"
                    If Not wRow.Cells(CellCount).Value Is Nothing AndAlso wRow.Cells(CellCount).Value.ToString <> "" Then
                        SecondaryTitleAvailable = True
                        SecondaryTitle = wRow.Cells(CellCount).Value
                    End If
                Case "schoolsecondarycontactfirstname"
                    If Not wRow.Cells(CellCount).Value Is Nothing AndAlso wRow.Cells(CellCount).Value.ToString <> "" Then
                        SecondaryFirstNameAvailable = True
                        SecondaryFirstName = wRow.Cells(CellCount).Value
                    End If
                Case "schoolsecondarycontactlastname"
                    If Not wRow.Cells(CellCount).Value Is Nothing AndAlso wRow.Cells(CellCount).Value.ToString <> "" Then
                        SecondaryLastNameAvailable = True
                        SecondaryLastName = wRow.Cells(CellCount).Value
                    End If

                ' Third contact parts set flags only, just as for primary and secondary.
                Case "schoolthirdcontacttitle"
                    If Not wRow.Cells(CellCount).Value Is Nothing AndAlso wRow.Cells(CellCount).Value.ToString <> "" Then
                        ThirdTitleAvailable = True
                        ThirdTitle = wRow.Cells(CellCount).Value
                    End If
                Case "schoolthirdcontactfirstname"
                    If Not wRow.Cells(CellCount).Value Is Nothing AndAlso wRow.Cells(CellCount).Value.ToString <> "" Then
                        ThirdFirstNameAvailable = True
                        ThirdFirstName = wRow.Cells(CellCount).Value
                    End If
                Case "schoolthirdcontactlastname"
                    If Not wRow.Cells(CellCount).Value Is Nothing AndAlso wRow.Cells(CellCount).Value.ToString <> "" Then
                        ThirdLastNameAvailable = True
                        ThirdLastName = wRow.Cells(CellCount).Value
                    End If

            End Select
            CellCount = CellCount + 1
        Next
        ' Check Primary Contact Details
        If PrimaryTitleAvailable = PrimaryFirstNameAvailable AndAlso PrimaryTitleAvailable = PrimaryLastNameAvailable Then
        Else
            validationResult.InvalidData.Add(String.Format("ERROR - Primary contact details are incomplete at row {0}, title, first name and last name are required.", wRow.Index + 1))
        End If
        ' Check Secondary Contact Details
        If SecondaryTitleAvailable = SecondaryFirstNameAvailable AndAlso SecondaryTitleAvailable = SecondaryLastNameAvailable Then
        Else
            validationResult.InvalidData.Add(String.Format("ERROR - Secondary contact details are incomplete at row {0}, title, first name and last name are required.", wRow.Index + 1))
        End If
        ' Check third Contact Details
        If ThirdTitleAvailable = ThirdFirstNameAvailable AndAlso ThirdTitleAvailable = ThirdLastNameAvailable Then
        Else
            validationResult.InvalidData.Add(String.Format("ERROR - Third contact details are incomplete at row {0}, title, first name and last name are required.", wRow.Index + 1))
        End If
        ' This is the same helper count ValidateSchools uses, while up to three headers can be
        ' counted here.
        If RequiredCountHit < DataImportCommon.GetNoOfRequiredColumns() Then
            validationResult.InvalidData.Add("ERROR - column headers School Name and School Type are Required.")
        End If
        ' Valid only when this call added no messages.
        If validationResult.InvalidData.Count = NumberOfErrors Then
            validationData.ValidData.Add(wRow)
        Else
            validationData.InvalidData.Add(wRow)
        End If
    End Sub
    ''' <summary>
    ''' Imports each DataTable row as a new school unless a school with the same name, first address
    ''' line and postcode already exists or appeared earlier in this run. For each new school it
    ''' builds the contact and school, fills Area, Department, Funding and SchoolType (falling back
    ''' to lookup defaults), links up to two contact persons, creates a debtor and an optional
    ''' opening-balance journal, and saves them all. It reads the lookup fields filled by
    ''' ValidateSchools.
    ''' </summary>
    Public Sub ImportSchool(importResult As DataImportResult, DTDataImport As DataTable, processProgressReporter As ProcessProgessReporter, validationResult As DataImportValidationResult, updateContext As UpdateContext)
        Dim SchoolTypeLookup As List(Of dtoSchoolTypeLookup)
        Using CurrentSchoolTypeLookup As New SchoolType(m_ConnectionKey)
            SchoolTypeLookup = CurrentSchoolTypeLookup.SchoolTypeLookup(False)
        End Using
        ' The provision type given to every new school is the entry from the "T" lookup whose
        ' description is exactly "Academic Terms". First throws InvalidOperationException when no
        ' entry matches, which stops the import before any row is processed.
        Dim termProvisionTypeId As Guid = New Guid
        Using currentProvisionType As New ProvisionType(m_ConnectionKey)
            Dim termProvisionTypes As IEnumerable(Of dtoProvisionTypeLookup) = currentProvisionType.ProvisionTypeLookup(False, True, "T")
            termProvisionTypeId = (From O In termProvisionTypes Where O.ProvisionTypeDsc = "Academic Terms" Select O.ID).First().Value
        End Using
        ' Existing schools are loaded once, before the loop. Schools added during this run are not
        ' in this list, so ImportedSchoolList covers duplicates within the file.
        Dim SchoolsLookup As List(Of dtoSchoolLookup) = Nothing
        Using CurrentSchool As New School(m_ConnectionKey)
            SchoolsLookup = CurrentSchool.SchoolLookup(False)
        End Using
        Dim SchoolExists As Boolean = False
        ' Check to see if the school exists yes and skip, if no add
        Dim RowCount As Integer = 0
        Dim CheckSchool As String = ""
        Dim CurrentParameterEducation As tblParameterEducation = ParameterEducation.tblParameterEducation(m_ConnectionKey)
        ' Holds a key for each row imported in this run, built as name, first address line and
        ' postcode joined by commas. For example, name A, line B and postcode C give "A,B,C".
        Dim ImportedSchoolList As New List(Of String)
        ' Starts empty and receives each new school contact. It is handed to setContactsDetails
        ' and is the list passed to UpdateContactList on every imported row, so it keeps growing
        ' across rows.
        Dim ImportedContactList As New List(Of tblContact)
        For Each DRRow As DataRow In DTDataImport.Rows
            ' Progress is reported before the counter rises, so the first row shows 0 of N and the
            ' last shows N-1 of N.
            processProgressReporter.SetProgress("Importing Schools", RowCount, DTDataImport.Rows.Count)
            RowCount = RowCount + 1
            SchoolExists = False
            ' A school already exists only when name, first address line and postcode all equal
            ' the row's values. The loop does not stop at a match, but the result is the same.
            For Each CheckSchoolLook In SchoolsLookup
                If CheckSchoolLook.Name = DRRow("SchoolName") AndAlso CheckSchoolLook.AddressLine1 = DRRow("SchoolAddressLine1") AndAlso CheckSchoolLook.PostCode = DRRow("SchoolPostCode") Then
                    SchoolExists = True
                End If
            Next
            CheckSchool = DRRow("SchoolName") + "," + DRRow("SchoolAddressLine1") + "," + DRRow("SchoolPostCode")
            If ImportedSchoolList.Contains(CheckSchool) Then
                SchoolExists = True
            End If
            If Not SchoolExists Then
                ' The school contact's ContactID is also used as the SchoolID, so the school, its
                ' contact and (below) its debtor share one key.
                Dim newContact As tblContact = DataImportCommon.setContactDetails(DRRow, "School", False)
                ImportedContactList.Add(newContact)
                Dim NewSchoolDetails As tblSchool = DataImportCommon.setSchoolDetails(DRRow, newContact.ContactID)
                NewSchoolDetails.SchoolID = newContact.ContactID
                NewSchoolDetails.tblContactBySchoolID = newContact
                ' Row values are used only when UseArea is on and the cell is not blank. Otherwise
                ' Area keeps its default, and the next check fills in the first Area from
                ' m_lkListArea. For example, with UseArea off every imported school gets that
                ' first Area.
                If CurrentParameterEducation.UseArea Then
                    If Not DRRow("SchoolArea") Is Nothing AndAlso DRRow("SchoolArea").ToString <> "" Then
                        NewSchoolDetails.Area = DRRow("SchoolArea")
                    End If
                End If
                If NewSchoolDetails.Area = Nothing Then
                    NewSchoolDetails.Area = m_lkListArea(0).ID.Value
                End If
                ' Same pattern as Area: the row value is used only if UseDepartment is on and the
                ' cell is filled, otherwise the first cached Department is used.
                If CurrentParameterEducation.UseDepartment Then
                    If Not DRRow("SchoolDepartment") Is Nothing AndAlso DRRow("SchoolDepartment").ToString <> "" Then
                        NewSchoolDetails.Department = DRRow("SchoolDepartment")
                    End If
                End If
                If NewSchoolDetails.Department = Nothing Then
                    NewSchoolDetails.Department = m_lkListDepartment(0).ID.Value
                End If
                ' Same pattern for Funding, defaulting to the first cached Funding entry.
                If CurrentParameterEducation.UseFunding Then
                    If Not DRRow("SchoolFunding") Is Nothing AndAlso DRRow("SchoolFunding").ToString <> "" Then
                        NewSchoolDetails.Funding = DRRow("SchoolFunding")
                    End If
                End If
                If NewSchoolDetails.Funding = Nothing Then
                    NewSchoolDetails.Funding = m_lkListFunding(0).ID.Value
                End If

                ' SchoolType is read without any switch. A blank cell leads to a fresh lookup
                ' whose first entry is used.
                If Not DRRow("SchoolType") Is Nothing AndAlso DRRow("SchoolType").ToString <> "" Then
                    NewSchoolDetails.SchoolType = DRRow("SchoolType")
                End If
                If NewSchoolDetails.SchoolType = Nothing Then
                    Using CurrentSchooLType As New SchoolType(m_ConnectionKey)
                        Dim SchoolTypeList As List(Of dtoSchoolTypeLookup) = CurrentSchooLType.SchoolTypeLookup(False)
                        NewSchoolDetails.SchoolType = SchoolTypeList(0).ID.Value
                    End Using
                End If

                ' Every school imported here gets the Academic Terms provision type found before
                ' the loop, whatever the row holds.
                NewSchoolDetails.ProvisionType = termProvisionTypeId

                Dim PrimaryAndSecondaryContacts As List(Of Guid)
                ' The two prefixes name the column groups the helper reads for the contact
                ' persons. The returned IDs are applied only after the contacts are saved: index 0
                ' becomes the primary and index 1 the secondary, each guarded by the list count.
                Dim ContactTypes() As String = {"SchoolPrimaryContact", "SchoolSecondaryContact"}
                PrimaryAndSecondaryContacts = DataImportCommon.setContactsDetails(m_ConnectionKey, DRRow, ContactTypes, ImportedContactList)
                'Debtor Details
                Dim Debtor As New tblDebtor
                ' Debtor is keyed by the school's ID. Classification is set to 1 for every
                ' imported school.
                Debtor.Debtor = NewSchoolDetails.SchoolID
                Debtor.Classification = 1
                ' DataRow returns DBNull.Value rather than Nothing for an empty cell, so in
                ' practice the inner AccountNo test and the balance text test decide what is
                ' filled in.
                If Not DRRow("PayerAccountNo") Is Nothing OrElse Not DRRow("SchoolDebtorBalance") Is Nothing Then
                    If Not DRRow("PayerAccountNo") Is Nothing AndAlso DRRow("PayerAccountNo").ToString <> "" Then
                        Debtor.AccountNo = CStr(DRRow("PayerAccountNo"))
                    End If
                    Dim LedgerCodeList As List(Of dtoLedgerCodeLookup)
                    'Balance Brought Forward
                    If DRRow("SchoolDebtorBalance").ToString <> "0" AndAlso DRRow("SchoolDebtorBalance").ToString <> "" Then
                        Dim newJournal As New tblJournal
                        Dim newJournalLine As New tblJournalLine
                        ' Lookup the Ledger Code for Default Ledger Code
                        Using CurrentLedgerCode As New LedgerCode(m_ConnectionKey)
                            LedgerCodeList = CurrentLedgerCode.LedgerCodeLookup(False)
                        End Using
                        ' The journal line is posted against the school account whose number is
                        ' the debtor key, which is also the school's ID.
                        newJournalLine.AccountType = AccountTypes.Schools
                        newJournalLine.AccountNo = Debtor.Debtor
                        For Each CheckLedgerCode In LedgerCodeList
                            If CheckLedgerCode.LedgerCodeDsc = "Default Ledger Code" Then
                                newJournalLine.LedgerCodeId = CheckLedgerCode.ID.Value
                                Exit For
                            End If
                        Next
                        If newJournalLine.LedgerCodeId = Nothing Then
                            newJournalLine.LedgerCodeId = LedgerCodeList(0).ID.Value
                        End If
                        newJournalLine.Narrative = "Previous Balance"
                        newJournalLine.TransDate = Now
                        ' The journal holds a single line, numbered 1 and dated now.
                        newJournalLine.TransLineNo = 1
                        ' The cell value is assigned as given, so a negative balance stays
                        ' negative.
                        newJournalLine.TransValue = DRRow("SchoolDebtorBalance")
                        Dim dtosDepartmentLookup As List(Of dtoDepartmentLookup)
                        Using CurrentDepartment As New Department(m_ConnectionKey)
                            dtosDepartmentLookup = CurrentDepartment.DepartmentLookup(False)
                        End Using
                        ' The journal's department is the first entry from a fresh lookup, not the
                        ' department set on the school above.
                        newJournalLine.Department = dtosDepartmentLookup(0).ID.Value
                        Using CurrentBillingType As New BillingType(m_ConnectionKey)
                            ' The billing period is the one containing the current date for the
                            ' first billing type returned by the lookup called with "T". An empty
                            ' list throws here.
                            Dim BillingTypeList As List(Of dtoBillingTypeLookup) = CurrentBillingType.BillingTypeLookup(False, "T", False)
                            newJournalLine.BillingPeriod = CurrentBillingType.GetBillingPeriodFromDate(BillingTypeList(0).ID.Value, Now).BillingPeriod
                        End Using
                        newJournal.tblJournalLines.Add(newJournalLine)
                        Using Journal As New Journal(m_ConnectionKey)
                            ' The journal is saved straight away, before the contacts, school and
                            ' debtor of the same row.
                            Journal.UpdateJournal(updateContext, newJournal)
                        End Using
                    End If
                End If
                ' The key is recorded before the saves, so a later row with the same name, address
                ' line and postcode is reported as existing.
                ImportedSchoolList.Add(CheckSchool)
                ' Save the new details to the database.
                Using CurrentContact As New Contact(m_ConnectionKey)
                    ' Contacts are written before the school that refers to them. The whole
                    ' accumulated list is passed each time.
                    CurrentContact.UpdateContactList(updateContext, ImportedContactList)
                End Using
                If PrimaryAndSecondaryContacts.Count > 0 Then
                    NewSchoolDetails.PrimaryContactID = PrimaryAndSecondaryContacts(0)
                End If
                If PrimaryAndSecondaryContacts.Count > 1 Then
                    NewSchoolDetails.SecondaryContactID = PrimaryAndSecondaryContacts(1)
                End If

                ' The school is saved before its debtor, which shares its ID.
                Using CurrentSchool As New School(m_ConnectionKey)
                    CurrentSchool.UpdateSchool(updateContext, NewSchoolDetails)
                End Using
                Using CurrentDebtor As New Debtor(m_ConnectionKey)
                    CurrentDebtor.UpdateDebtor(updateContext, Debtor)
                End Using
                ' Only rows that were actually imported are counted. Skipped rows add an
                ' information message instead.
                importResult.RecordsImported += 1
            Else
                importResult.Information.Add(String.Format("School {0} already exists in the database and has not been imported", DRRow("SchoolName")))
            End If
        Next
        ' Reached only when every row succeeds; an exception leaves the progress display as it
        ' was.
        processProgressReporter.ResetProgress()
    End Sub
    ''' <summary>
    ''' Updates existing schools found by DFE number. One School manager stays open for the whole
    ''' loop. For each row it overwrites the school's own contact fields, type, pupil count, Area,
    ''' Department and Funding, then works through the three contact persons and saves. It relies on
    ''' ValidateUpdateSchoolContactInfo having confirmed that each DFE number matches exactly one
    ''' school.
    ''' </summary>
    Public Sub ImportUpdateSchoolContactInfo(importResult As DataImportResult, DTDataImport As DataTable, processProgressReporter As ProcessProgessReporter, validationResult As DataImportValidationResult, updateContext As UpdateContext)
        Dim SchoolTypeLookup As List(Of dtoSchoolTypeLookup)
        Using CurrentSchoolTypeLookup As New SchoolType(m_ConnectionKey)
            SchoolTypeLookup = CurrentSchoolTypeLookup.SchoolTypeLookup(False)
        End Using
        Dim SchoolsLookup As List(Of dtoSchoolLookup)
        Using CurrentSchool As New School(m_ConnectionKey)
            SchoolsLookup = CurrentSchool.SchoolLookup(False)
            Dim RowCount As Integer = 0
            For Each DRRow As DataRow In DTDataImport.Rows
                Dim ContactsToUpdate As New List(Of tblContact)
                processProgressReporter.SetProgress("Updating Schools", RowCount, DTDataImport.Rows.Count)
                RowCount = RowCount + 1
                ' The school is fetched together with its contact records, so the contact-person
                ' comparisons below can read the current title and names.
                Dim NewSchoolDetails As tblSchool = CurrentSchool.GetSchoolWithContactsByDFENumber(DRRow("SchoolDFENumber"))
                ' Update the contact details
                NewSchoolDetails.tblContactBySchoolID.ContactName = DRRow("SchoolName")
                ' Every address and contact field is replaced with the row's value. A blank cell
                ' overwrites whatever was stored.
                NewSchoolDetails.tblContactBySchoolID.AddressLine1 = DRRow("SchoolAddressLine1")
                NewSchoolDetails.tblContactBySchoolID.AddressLine2 = DRRow("SchoolAddressLine2")
                NewSchoolDetails.tblContactBySchoolID.Town = DRRow("SchoolTown")
                NewSchoolDetails.tblContactBySchoolID.County = DRRow("SchoolCounty")
                NewSchoolDetails.tblContactBySchoolID.Country = DRRow("SchoolCountry")
                NewSchoolDetails.tblContactBySchoolID.PostCode = DRRow("SchoolPostCode")
                NewSchoolDetails.tblContactBySchoolID.LandLine1 = DRRow("SchoolTelNo")
                NewSchoolDetails.tblContactBySchoolID.FaxNo = DRRow("SchoolFaxNo")
                NewSchoolDetails.tblContactBySchoolID.Email = DRRow("SchoolEmailAddress")
                NewSchoolDetails.tblContactBySchoolID.WebSiteURL = DRRow("SchoolWebsite")

                ' Type, pupil count, Area, Department and Funding are assigned directly from the
                ' row. Unlike ImportSchool, there is no fallback to lookup defaults.
                NewSchoolDetails.SchoolType = DRRow("SchoolType")
                NewSchoolDetails.PupilCount = DRRow("SchoolPupilCount")

                NewSchoolDetails.Area = DRRow("Area")
                NewSchoolDetails.Department = DRRow("Department")
                NewSchoolDetails.Funding = DRRow("Funding")

                ' An existing primary contact is kept when title, first name and last name all
                ' equal the row's values, and then only its middle name and email are updated in
                ' place. Otherwise, for example when only the last name differs or the school has
                ' no primary contact, a new contact is built from the row (even from blank cells)
                ' and the school points at its ContactID. The previous contact is not changed
                ' here.
                If Not NewSchoolDetails.tblContactByPrimaryContactID Is Nothing AndAlso NewSchoolDetails.tblContactByPrimaryContactID.Title = DRRow("SchoolPrimaryContactTitle") AndAlso NewSchoolDetails.tblContactByPrimaryContactID.FirstName = DRRow("SchoolPrimaryContactFirstName") AndAlso NewSchoolDetails.tblContactByPrimaryContactID.LastName = DRRow("SchoolPrimaryContactLastName") Then
                    NewSchoolDetails.tblContactByPrimaryContactID.MiddleName = DRRow("SchoolPrimaryContactMiddleName")
                    NewSchoolDetails.tblContactByPrimaryContactID.Email = DRRow("SchoolPrimaryContactEmailAddress")
                Else
                    Dim newPrimaryContact As New tblContact
                    newPrimaryContact.Title = DRRow("SchoolPrimaryContactTitle")
                    newPrimaryContact.FirstName = DRRow("SchoolPrimaryContactFirstName")
                    newPrimaryContact.MiddleName = DRRow("SchoolPrimaryContactMiddleName")
                    newPrimaryContact.LastName = DRRow("SchoolPrimaryContactLastName")
                    newPrimaryContact.Email = DRRow("SchoolPrimaryContactEmailAddress")
                    NewSchoolDetails.PrimaryContactID = newPrimaryContact.ContactID
                    ContactsToUpdate.Add(newPrimaryContact)
                End If
                ' Same keep-or-replace rule for the secondary contact, matched on title, first
                ' name and last name.
                If Not NewSchoolDetails.tblContactBySecondaryContactID Is Nothing AndAlso NewSchoolDetails.tblContactBySecondaryContactID.Title = DRRow("SchoolSecondaryContactTitle") AndAlso NewSchoolDetails.tblContactBySecondaryContactID.FirstName = DRRow("SchoolSecondaryContactFirstName") AndAlso NewSchoolDetails.tblContactBySecondaryContactID.LastName = DRRow("SchoolSecondaryContactLastName") Then
                    NewSchoolDetails.tblContactBySecondaryContactID.MiddleName = DRRow("SchoolSecondaryContactMiddleName")
                    NewSchoolDetails.tblContactBySecondaryContactID.Email = DRRow("SchoolSecondaryContactEmailAddress")
                Else
                    Dim newSecondaryContact As New tblContact
                    newSecondaryContact.Title = DRRow("SchoolSecondaryContactTitle")
                    newSecondaryContact.FirstName = DRRow("SchoolSecondaryContactFirstName")
                    newSecondaryContact.MiddleName = DRRow("SchoolSecondaryContactMiddleName")
                    newSecondaryContact.LastName = DRRow("SchoolSecondaryContactLastName")
                    newSecondaryContact.Email = DRRow("SchoolSecondaryContactEmailAddress")
                    NewSchoolDetails.SecondaryContactID = newSecondaryContact.ContactID
                    ContactsToUpdate.Add(newSecondaryContact)
                End If
                ' Same keep-or-replace rule for the third contact. A replacement is linked through
                ' ThirdContactID.
                If Not NewSchoolDetails.tblContactByThirdContactID Is Nothing AndAlso NewSchoolDetails.tblContactByThirdContactID.Title = DRRow("SchoolThirdContactTitle") AndAlso NewSchoolDetails.tblContactByThirdContactID.FirstName = DRRow("SchoolThirdContactFirstName") AndAlso NewSchoolDetails.tblContactByThirdContactID.LastName = DRRow("SchoolThirdContactLastName") Then
                    NewSchoolDetails.tblContactByThirdContactID.MiddleName = DRRow("SchoolThirdContactMiddleName")
                    NewSchoolDetails.tblContactByThirdContactID.Email = DRRow("SchoolThirdContactEmailAddress")
                Else
                    Dim newSecondaryContact As New tblContact
                    newSecondaryContact.Title = DRRow("SchoolThirdContactTitle")
                    newSecondaryContact.FirstName = DRRow("SchoolThirdContactFirstName")
                    newSecondaryContact.MiddleName = DRRow("SchoolThirdContactMiddleName")
                    newSecondaryContact.LastName = DRRow("SchoolThirdContactLastName")
                    newSecondaryContact.Email = DRRow("SchoolThirdContactEmailAddress")
                    NewSchoolDetails.ThirdContactID = newSecondaryContact.ContactID
                    ContactsToUpdate.Add(newSecondaryContact)
                End If
                ' save the updated details to the database.
                Using newContact As New Contact(m_ConnectionKey)
                    ' Only newly created contacts are in this list. They are saved before the
                    ' school so that the new IDs set on it refer to records already written.
                    newContact.UpdateContactList(updateContext, ContactsToUpdate)
                End Using
                ' This saves the school through the manager held open for the loop, carrying the
                ' overwritten fields and any changed contact IDs.
                CurrentSchool.UpdateSchool(updateContext, NewSchoolDetails)
                importResult.RecordsImported += 1

            Next
        End Using
        ' Reached only when every row succeeds.
        processProgressReporter.ResetProgress()

    End Sub
End Class
