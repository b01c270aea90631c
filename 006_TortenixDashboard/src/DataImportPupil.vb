' Describes, checks and imports pupil rows from a spreadsheet, together with up to two parents and
' a current school for each pupil. AddPupilImportFields registers the importable columns.
' ValidatePupilHeaders and ValidatePupils then check the header set and each worksheet row,
' sorting rows into ValidationData's valid and invalid lists. ImportPupil turns the rows of a
' DataTable into contact, parent and pupil records. The connection given to the constructor is
' shared by the DataImportCommon helper and by every lookup and save object the import opens.
' Validation messages collect in DataImportValidationResult.InvalidData, while import notes and
' the imported count go into DataImportResult.
Imports Tortenix.DataObject

Partial Public Class DataImportPupil

    ''' <summary>
    ''' Connection used for every business object opened in ImportPupil, so lookups and saves all go
    ''' through the caller's connection.
    ''' </summary>
    Private m_ConnectionKey As ConnectionContext
    ''' <summary>
    ''' Shared import helper, built once per instance, that supplies the blank-row test and the
    ''' builders for contact, pupil, parent-contact and school details.
    ''' </summary>
    Private DataImportCommon As DataImportCommon

    ''' <summary>
    ''' Stores the connection first and builds the helper with the PupilOnly import type, so both
    ''' are ready before any validate or import call.
    ''' </summary>
    Public Sub New(ConnectionKey As ConnectionContext)
        m_ConnectionKey = ConnectionKey
        Me.DataImportCommon = New DataImportCommon(ConnectionKey, DataImportCommon.ImportType.PupilOnly)

    End Sub

    ''' <summary>
    ''' Appends one field definition per importable column, grouped as pupil contact details, parent
    ''' 1, parent 2, further pupil details and current school. Each definition carries the given
    ''' import type, a table name, a column name and a Pupil-prefixed name. Those Pupil-prefixed
    ''' names are the same strings that ValidatePupils compares against and that ImportPupil reads
    ''' as DataTable columns. Renaming one therefore needs matching changes in both methods.
    ''' </summary>
    Public Sub AddPupilImportFields(ImportType As DataImportCommon.ImportType, importFields As List(Of DataImportField))

        With importFields
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "PupilFirstName", GetType(String), False, "", False, 30, False, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "MiddleName", "PupilMiddleName", GetType(String), False, "", False, 30, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "PupilLastName", GetType(String), False, "", False, 30, False, True, False))
            .Add(New DataImportField(ImportType, "tblPupil", "DOB", "PupilDateOfBirth", GetType(Date), False, Nothing, False, 0, False, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine1", "PupilAddressLine1", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine2", "PupilAddressLine2", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Town", "PupilTown", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "County", "PupilCounty", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Country", "PupilCountry", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "PostCode", "PupilPostCode", GetType(String), False, "", False, 9, False, False, False))

            .Add(New DataImportField(ImportType, "tblContact", "Parent1RelationshipType", "PupilParentRelationshipType", GetType(String), True, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "ParentTitle", "PupilParentTitle", GetType(String), False, "", False, 10, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "ParentFirstName", "PupilParentFirstName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "ParentMiddleName", "PupilParentMiddleName", GetType(String), False, "", False, 30, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "ParentLastName", "PupilParentLastName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "ParentLandLine1", "PupilParentHomeTelNo", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "ParentLandLine2", "PupilParentBusinessTelNo", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "ParentMobile1", "PupilParentMobileTelNo", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "ParentEmailAddress", "PupilParentEmailAddress", GetType(String), False, "", False, 100, False, False, False))

            .Add(New DataImportField(ImportType, "tblContact", "Parent2RelationshipType", "PupilParent2RelationshipType", GetType(String), True, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Parent2Title", "PupilParent2Title", GetType(String), False, "", False, 10, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Parent2FirstName", "PupilParent2FirstName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Parent2MiddleName", "PupilParent2MiddleName", GetType(String), False, "", False, 30, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Parent2LastName", "PupilParent2LastName", GetType(String), False, "", False, 30, True, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Parent2LandLine1", "PupilParent2HomeTelNo", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Parent2LandLine2", "PupilParent2BusinessTelNo", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Parent2Mobile1", "PupilParent2MobileTelNo", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Parent2EmailAddress", "PupilParent2EmailAddress", GetType(String), False, "", False, 100, False, False, False))

            .Add(New DataImportField(ImportType, "tblContact", "EmailAddress", "PupilEmailAddress", GetType(String), False, "", False, 100, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Mobile1", "PupilMobTelNo", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "Gender", "PupilGender", GetType(String), False, "", False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "DietaryNeeds", "PupilDietaryNeeds", GetType(String), False, "", False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "Notes", "PupilNotes", GetType(String), False, "", False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "UPID", "PupilUPID", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "SEN", "PupilSEN", GetType(String), False, "", False, 4, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "ConsentDate1", "PupilConsentDate1", GetType(Date), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "ConsentDate2", "PupilConsentDate2", GetType(Date), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "ConsentDate3", "PupilConsentDate3", GetType(Date), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "ConsentDate4", "PupilConsentDate4", GetType(Date), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "Archive", "PupilArchive", GetType(Boolean), False, False, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "Adult", "PupilAdult", GetType(Boolean), False, False, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "MedicalNotes", "PupilMedicalNotes", GetType(String), False, "", False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "FreeSchoolMeals", "PupilFreeSchoolMeals", GetType(Boolean), False, False, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "LookedAfterChild", "PupilLookedAfterChild", GetType(Boolean), False, False, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "EmergencyContactNo", "PupilEmergencyContactNo", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "EthnicGroup", "PupilEthnicGroup", GetType(String), True, "", False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupil", "PeepRequired", "PupilPeepRequired", GetType(Boolean), False, False, False, 0, False, False, False))

            .Add(New DataImportField(ImportType, "tblPupilSchool", "CurrentSchoolDFESNo", "PupilCurrentSchoolDFESNo", GetType(String), False, "", False, 20, True, False, False))
            .Add(New DataImportField(ImportType, "tblPupilSchool", "CurrentSchoolStartDate", "PupilCurrentSchoolStartDate", GetType(Date), False, Nothing, False, 0, True, False, False))
        End With

    End Sub


    ''' <summary>
    ''' Adds one error when the header set lacks any of pupil first name, last name or date of
    ''' birth. Each header whose field name contains one of the three markers adds one to the count.
    ''' With all three present the count reaches 3. With only first and last name it stays at 2, and
    ''' the message is added.
    ''' </summary>
    Public Sub ValidatePupilHeaders(validationResult As DataImportValidationResult)
        Dim PupilNameCount = 0
        For Each header In validationResult.ValidHeaders
            If header.Value.FieldName.Contains("PupilFirstName") OrElse header.Value.FieldName.Contains("PupilLastName") OrElse header.Value.FieldName.Contains("DateOfBirth") Then
                PupilNameCount += 1
            End If
        Next
        If PupilNameCount < 3 Then
            validationResult.InvalidData.Add("ERROR - column headers Pupil FirstName, LastName & DateOfBirth are Required.")
        End If
    End Sub

    ''' <summary>
    ''' Checks one worksheet row against the valid headers and files the row in
    ''' ValidationData.ValidData or ValidationData.InvalidData. Every failed check adds its own
    ''' message to validationResult.InvalidData and a distinct power of two to RowError. The row
    ''' counts as valid only when RowError stays at zero.
    ''' </summary>
    Public Sub ValidatePupils(wRow As Infragistics.Documents.Excel.WorksheetRow, validationResult As DataImportValidationResult, ValidationData As ValidationData)


        ' A row with no data is skipped before any check, so it lands in neither the valid nor the
        ' invalid list.
        If Me.DataImportCommon.rowContainsData(wRow) = False Then
            Exit Sub
        End If

        ' Position within ValidHeaders, used as the cell index, so the header order must match the
        ' row's column order.
        Dim counter As Integer = 0

        ' Set only when the school number or start date column is present and empty. An absent
        ' column leaves its flag False, which matters for the pairing check after the loop.
        Dim schoolDFEStartEmpty As Boolean = False
        Dim schoolDFEEndEmpty As Boolean = False
        Dim schoolStartEmpty As Boolean = False
        Dim schoolEndEmpty As Boolean = False

        Dim Parent1PresentInFile As Boolean = False
        Dim Parent2PresentInFile As Boolean = False
        Dim Parent1FirstNamePresentInFile As Boolean = False
        Dim Parent1LastNamePresentInFile As Boolean = False
        Dim Parent2FirstNamePresentInFile As Boolean = False
        Dim Parent2LastNamePresentInFile As Boolean = False

        Dim PupilNameCount = 0
        Dim Parent1InvalidNameCount = 0
        Dim Parent2InvalidNameCount = 0
        ' Bit flags for the failed checks: 1 date of birth, 2 first name, 4 last name, 8 gender,
        ' 16 parent 1, 32 parent 2, 64 headers, 128 school. For example, a missing first name plus
        ' a gender of "X" gives 2 + 8 = 10.
        Dim RowError = 0

        If ValidationData.Headers Is Nothing Then

        End If

        ' The three-header count is repeated here, so a file missing a required header also marks
        ' every data row as invalid.
        For Each header In validationResult.ValidHeaders

            If header.Value.FieldName.Contains("PupilFirstName") OrElse header.Value.FieldName.Contains("PupilLastName") OrElse header.Value.FieldName.Contains("DateOfBirth") Then
                PupilNameCount += 1
            End If

            ' Field names are lower-cased before matching, so the cases below must be written in
            ' lower case.
            Select Case header.Value.FieldName.ToLower
                Case "pupilcurrentschooldfesno"
                    If wRow.Cells(counter).Value Is Nothing OrElse wRow.Cells(counter).Value.ToString = "" Then
                        schoolDFEStartEmpty = True
                    End If

                Case "pupilcurrentschoolstartdate"
                    If wRow.Cells(counter).Value Is Nothing OrElse wRow.Cells(counter).Value.ToString = "" Then
                        schoolStartEmpty = True
                    End If

                Case "pupildateofbirth"
                    If wRow.Cells(counter).Value Is Nothing OrElse wRow.Cells(counter).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - Pupil at Row {0} does not have a Date of Birth and this is required", wRow.Index + 1))
                        RowError += 1
                    End If

                Case "pupilfirstname"
                    If wRow.Cells(counter).Value Is Nothing OrElse wRow.Cells(counter).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - Pupil at Row {0} does not have a First Name and this is required", wRow.Index + 1))
                        RowError += 2
                    End If

                Case "pupillastname"
                    If wRow.Cells(counter).Value Is Nothing OrElse wRow.Cells(counter).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - Pupil at Row {0} does not have a Last Name and this is required", wRow.Index + 1))
                        RowError += 4
                    End If

                ' Gender is checked only when the cell is not Nothing, and the test is
                ' case-sensitive. An empty string or "m" therefore fails, while a Nothing cell
                ' passes; ImportPupil later fills an empty gender with "F".
                Case "pupilgender"
                    If wRow.Cells(counter).Value IsNot Nothing Then
                        If wRow.Cells(counter).Value.ToString <> "M" AndAlso wRow.Cells(counter).Value.ToString <> "F" Then
                            validationResult.InvalidData.Add(String.Format("ERROR - Pupil at Row {0} does not have a valid gender and this is required", wRow.Index + 1))
                            RowError += 8
                        End If
                    End If

                Case "pupilparentrelationshiptype"
                    If wRow.Cells(counter).Value IsNot Nothing AndAlso wRow.Cells(counter).Value.ToString <> "" Then
                        Parent1PresentInFile = True
                    End If

                Case "pupilparent2relationshiptype"
                    If wRow.Cells(counter).Value IsNot Nothing AndAlso wRow.Cells(counter).Value.ToString <> "" Then
                        Parent2PresentInFile = True
                    End If

                ' The title and the last name each add one to a parent's name count, so the count
                ' is 0 when both are blank and 2 when both are filled.
                Case "pupilparenttitle"
                    If wRow.Cells(counter).Value IsNot Nothing AndAlso wRow.Cells(counter).Value.ToString <> "" Then
                        Parent1FirstNamePresentInFile = True
                        Parent1InvalidNameCount += 1


                    End If

                Case "pupilparent2title"
                    If wRow.Cells(counter).Value IsNot Nothing AndAlso wRow.Cells(counter).Value.ToString <> "" Then
                        Parent2FirstNamePresentInFile = True
                        Parent2InvalidNameCount += 1
                    End If

                Case "pupilparentlastname"
                    If wRow.Cells(counter).Value IsNot Nothing AndAlso wRow.Cells(counter).Value.ToString <> "" Then
                        Parent1LastNamePresentInFile = True
                        Parent1InvalidNameCount += 1
                    End If

                Case "pupilparent2lastname"
                    If wRow.Cells(counter).Value IsNot Nothing AndAlso wRow.Cells(counter).Value.ToString <> "" Then
                        Parent2LastNamePresentInFile = True
                        Parent2InvalidNameCount += 1
                    End If


            End Select

            counter += 1
        Next

        If Parent1PresentInFile = Parent1FirstNamePresentInFile AndAlso Parent1PresentInFile = Parent1LastNamePresentInFile Then

        Else

            If Parent1PresentInFile = False Then


            End If

        End If

        If Parent2PresentInFile = Parent2FirstNamePresentInFile AndAlso Parent2PresentInFile = Parent2LastNamePresentInFile Then

        Else

            If Parent2PresentInFile = False Then

            End If

        End If

        ' A count of exactly 1 means only one of title and last name was given. For example, title
        ' "Mr" with a blank last name raises this error.
        If Parent1InvalidNameCount = 1 Then
            validationResult.InvalidData.Add(String.Format("ERROR - parent on row {0} is missing a Title or a Last Name.", wRow.Index + 1))
            RowError += 16
        End If

        If Parent2InvalidNameCount = 1 Then
            validationResult.InvalidData.Add(String.Format("ERROR - parent 2 on row {0} is missing a Title or a Last Name.", wRow.Index + 1))
            RowError += 32
        End If

        ' Uses the same three-header rule as ValidatePupilHeaders, but here it also marks the row
        ' as failed.
        If PupilNameCount < 3 Then
            validationResult.InvalidData.Add("ERROR - column headers Pupil FirstName, LastName & DateOfBirth are Required.")
            RowError += 64
        End If


        ' The school number and start date must be both empty or both filled. A number with no
        ' date fails, and so does an empty number column when the date column is absent (True
        ' against False).
        If schoolDFEStartEmpty <> schoolStartEmpty Then
            validationResult.InvalidData.Add(String.Format("ERROR - Pupil at Row {0} does not have valid Pupil School Information", wRow.Index + 1))
            RowError += 128
        End If

        ' Only rows that passed every check go to ValidData; all other rows go to InvalidData.
        If RowError = 0 Then
            ValidationData.ValidData.Add(wRow)
        Else
            ValidationData.InvalidData.Add(wRow)
        End If

    End Sub

    ''' <summary>
    ''' Imports each DataTable row as a pupil unless an identical pupil exists, either earlier in
    ''' this file or in the database. For a new pupil it builds the contact and pupil records, links
    ''' up to two parent contacts, creating parent records as needed, and sets the ethnic group,
    ''' relationship types, current school and funding. Contacts, parents and pupils are saved
    ''' through updateContext, and the count of saved pupils is added to
    ''' importResult.RecordsImported.
    ''' </summary>
    Public Sub ImportPupil(DTDataImport As DataTable,
                           processProgressReporter As CoreV4.ProcessProgessReporter,
                           importResult As DataImportResult,
                           validationResult As DataImportValidationResult,
                           updateContext As UpdateContext)

        Dim importCount = 0
        ' Both importCount and ProgressReportAt start at 1 after the first row and grow by one per
        ' row, so the save block at nextPupil runs after every row.
        Dim ProgressReportAt = 1

        ' contactsToImport is never cleared, because it also serves as the in-file duplicate list
        ' and is passed to the parent-contact helper. Only pupilsToImport is emptied after each
        ' save.
        Dim pupilsToImport As New List(Of Tortenix.DataObject.Models.tblPupil)
        Dim contactsToImport As New List(Of Tortenix.DataObject.Models.tblContact)
        Dim parentsToImport As New List(Of Tortenix.DataObject.Models.tblParent)

        Dim EthnicGroups As List(Of Tortenix.DataObject.dtoEthnicGroupLookup)

        ' Ethnic groups are loaded once before the loop and then matched by description for each
        ' row.
        Using EB = New EthnicGroup(m_ConnectionKey)
            EthnicGroups = EB.EthnicGroupLookup(False)
        End Using

        Dim RelationshipTypes As List(Of Tortenix.DataObject.dtoRelationshipTypeLookup)

        Using SB = New Pupil(m_ConnectionKey)
            RelationshipTypes = SB.RelationshipTypeLookup(False, True)
        End Using

        ' One Pupil object serves the duplicate lookups and the per-row saves for the whole loop.
        Using PB = New Pupil(m_ConnectionKey)

            For Each Pupilrow As DataRow In DTDataImport.Rows

                ' Progress is reported before the increment, so it shows the rows already handled,
                ' starting at 0.
                processProgressReporter.SetProgress("Importing Pupils", importCount, DTDataImport.Rows.Count) 'update progress bar in calling form
                importCount += 1

                Dim alreadyExists As Boolean = False

                For Each existingContact As Tortenix.DataObject.Models.tblContact In contactsToImport

                    If existingContact.LastName.ToLower = Pupilrow("PupilLastName").ToString.ToLower AndAlso
                        existingContact.FirstName.ToLower = Pupilrow("PupilFirstName").ToString.ToLower AndAlso
                            existingContact.DOB = Pupilrow("PupilDateOfBirth") AndAlso
                            existingContact.AddressLine1.ToLower = Pupilrow("PupilAddressLine1").ToString.ToLower AndAlso
                            existingContact.PostCode.ToLower = Pupilrow("PupilPostcode").ToString.ToLower Then

                        alreadyExists = True

                    End If

                Next

                If alreadyExists Then
                    GoTo noPupil
                End If

                Dim Pupils = PB.PupilLookup(False, "LastName", Pupilrow("PupilLastName"))

                For Each existingPupil As Tortenix.DataObject.dtoPupilLookup In Pupils

                    ' The row's date of birth is turned into a string and back through CDate, so
                    ' the cell must hold text that CDate can parse.
                    If existingPupil.FirstName.ToLower = Pupilrow("PupilFirstName").ToString.ToLower AndAlso
                            existingPupil.DOB = CDate(Pupilrow("PupilDateOfBirth").ToString.ToLower) AndAlso
                            existingPupil.AddressLine1.ToLower = Pupilrow("PupilAddressLine1").ToString.ToLower AndAlso
                            existingPupil.PostCode.ToLower = Pupilrow("PupilPostcode").ToString.ToLower Then

                        alreadyExists = True

                    End If

                Next

                If alreadyExists Then
                    GoTo noPupil
                End If

                ' An empty gender defaults to "F" in the DataTable row itself before the contact
                ' and pupil details are built from it.
                If Pupilrow("PupilGender").ToString = "" Then
                    Pupilrow("PupilGender") = "F"
                End If

                ' The new contact goes into contactsToImport at once, so later rows in the file
                ' are checked against it as duplicates.
                Dim contact As Tortenix.DataObject.Models.tblContact = Me.DataImportCommon.setContactDetails(Pupilrow, "Pupil", False)
                contactsToImport.Add(contact)

                ' Links the pupil record to the contact just created through its ContactID.
                Dim Pupil As Tortenix.DataObject.Models.tblPupil = Me.DataImportCommon.setPupilDetails(Pupilrow, contact.ContactID)

                Dim ParentContactIDsToLink As List(Of Guid)

                ' Builds contacts for the PupilParent and PupilParent2 column groups and returns
                ' the parent contact IDs to link. The first ID becomes parent 1 and the second
                ' parent 2, by position in the list.
                ParentContactIDsToLink = Me.DataImportCommon.setContactsDetails(m_ConnectionKey, Pupilrow, {"PupilParent", "PupilParent2"}, contactsToImport)

                If ParentContactIDsToLink.Count > 0 Then

                    Pupil.Parent1ContactID = ParentContactIDsToLink(0)

                    ' Reuses a parent already queued in this import, for example for a sibling
                    ' sharing that parent. Otherwise it loads the parent from the database, and
                    ' only when that returns Nothing does it create and queue a new, unarchived
                    ' parent. Each parent ID is therefore queued once.
                    Dim Parent As Tortenix.DataObject.Models.tblParent = (From p In parentsToImport Where p.ParentID = ParentContactIDsToLink(0)).FirstOrDefault

                    If Parent Is Nothing Then
                        Using ParentB = New Parent(CoreV4.Common.ConnectionKey)
                            Parent = ParentB.GetParent(ParentContactIDsToLink(0))
                            If Parent Is Nothing Then
                                Parent = New Tortenix.DataObject.Models.tblParent

                                Parent.ParentID = ParentContactIDsToLink(0)

                                Parent.Archive = False
                                parentsToImport.Add(Parent)
                            End If
                        End Using
                    End If

                End If

                If ParentContactIDsToLink.Count > 1 Then

                    Pupil.Parent2ContactID = ParentContactIDsToLink(1)

                    Dim Parent2 As Tortenix.DataObject.Models.tblParent = (From p In parentsToImport Where p.ParentID = ParentContactIDsToLink(1)).FirstOrDefault

                    If Parent2 Is Nothing Then
                        Using ParentB = New Parent(CoreV4.Common.ConnectionKey)
                            Parent2 = ParentB.GetParent(ParentContactIDsToLink(1))
                            If Parent2 Is Nothing Then
                                Parent2 = New Tortenix.DataObject.Models.tblParent
                                Parent2.ParentID = ParentContactIDsToLink(1)
                                Parent2.Archive = False
                                parentsToImport.Add(Parent2)
                            End If
                        End Using
                    End If

                End If

                ' Sets the pupil's EthnicGroup to the first lookup entry whose description equals
                ' the cell. With no match the ethnic group is left as setPupilDetails set it.
                If Pupilrow("PupilEthnicGroup").ToString <> "" Then
                    For Each eg In EthnicGroups
                        If eg.RecordDsc = Pupilrow("PupilEthnicGroup") Then
                            Pupil.EthnicGroup = eg.ID
                            Exit For
                        End If
                    Next
                End If

                If Pupilrow("PupilParentRelationshipType").ToString <> "" Then
                    ' The cell value is converted straight to a nullable Guid, so the column must
                    ' already hold an ID rather than a description.
                    Pupil.Parent1RelationshipType = CType(Pupilrow("PupilParentRelationshipType"), Guid?)
                End If

                If Pupilrow("PupilParent2RelationshipType").ToString <> "" Then
                    Pupil.Parent2RelationshipType = CType(Pupilrow("PupilParent2RelationshipType"), Guid?)
                End If

                ' Passes the row, the pupil's contact ID and the pupil to the shared helper, which
                ' fills in the current school details.
                Me.DataImportCommon.setCurrentPupilSchool(m_ConnectionKey, Pupilrow, contact.ContactID, Pupil)

                Using FB = New Funding(m_ConnectionKey)
                    ' Every imported pupil gets the ID of the first entry in the funding lookup.
                    ' This needs at least one funding record, or the index 0 access fails.
                    Pupil.Funding = (FB.FundingLookup(False))(0).ID.Value
                End Using

                pupilsToImport.Add(Pupil)
                ' Skips the duplicate message and goes straight to the save block.
                GoTo nextPupil

' Reached only for duplicates; the row is reported in importResult.Information and not counted as
' imported.
noPupil:

                importResult.Information.Add(String.Format("Pupil {0} {1} with DOB of {2} already exists in the database and has not been imported", Pupilrow("PupilFirstName"), Pupilrow("PupilLastName"), Pupilrow("PupilDateOfBirth").Date))

' Duplicates fall through to this point as well, so the save block runs for every row.
nextPupil:

                ' Saves contacts, then parents, then pupils, so the contact and parent records a
                ' pupil points to are written before the pupil. Pupils are counted before the list
                ' is cleared, so each pupil is counted once.
                If importCount >= ProgressReportAt Then
                    importResult.RecordsImported += pupilsToImport.Count
                    Using CB As New Contact(m_ConnectionKey)
                        CB.UpdateContactList(updateContext, contactsToImport)
                    End Using
                    Using PAB As New Parent(m_ConnectionKey)
                        PAB.UpdateParentList(updateContext, parentsToImport)
                    End Using

                    PB.UpdatePupilList(updateContext, pupilsToImport)
                    pupilsToImport.Clear()
                    ProgressReportAt += 1
                End If
            Next

        End Using

        ' The save block has already run for the last row, so pupilsToImport is empty here and
        ' adds nothing to the count. The accumulated contacts and parents are passed to their
        ' update calls once more, in the same contact, parent, pupil order.
        importResult.RecordsImported += pupilsToImport.Count
        Using CB As New Contact(m_ConnectionKey)
            CB.UpdateContactList(updateContext, contactsToImport)
        End Using
        Using PAB As New Parent(m_ConnectionKey)
            PAB.UpdateParentList(updateContext, parentsToImport)
        End Using
        Using PB As New Pupil(m_ConnectionKey)
            PB.UpdatePupilList(updateContext, pupilsToImport)
        End Using

        ' Resets the caller's progress display once all rows are done.
        processProgressReporter.ResetProgress()

    End Sub

End Class
