Imports Tortenix.DataObject

''' <summary>
''' Defines the teacher import fields, validates teacher rows from a worksheet, and saves new
''' teachers with their contacts.
''' </summary>
Public Class DataImportTeacher

    Private m_ConnectionKey As ConnectionContext
    Private DataImportCommon As DataImportCommon

    Public Sub New(ConnectionKey As ConnectionContext)
        m_ConnectionKey = ConnectionKey
        Me.DataImportCommon = New DataImportCommon(ConnectionKey, DataImportCommon.ImportType.Teacher)
    End Sub

    ''' <summary>
    ''' The fourth argument of each field is the header name that ValidateTeacher compares and the
    ''' DataTable column that ImportTeacher (through DataImportCommon's setContactDetails and
    ''' setTeacherDetails) reads.
    ''' </summary>
    Public Sub AddTeacherImportFields(ImportType As DataImportCommon.ImportType, importFields As List(Of DataImportField))

        With importFields
            .Add(New DataImportField(ImportType, "tblContact", "Title", "TeacherTitle", GetType(String), False, "", False, 10, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "TeacherFirstName", GetType(String), False, "", False, 30, False, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "MiddleName", "TeacherMiddleName", GetType(String), False, "", False, 30, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "TeacherLastName", GetType(String), False, "", False, 30, False, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "DOB", "TeacherDateOfBirth", GetType(Date), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine1", "TeacherAddressLine1", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine2", "TeacherAddressLine2", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Town", "TeacherTown", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "County", "TeacherCounty", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Country", "TeacherCountry", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "PostCode", "TeacherPostCode", GetType(String), False, "", False, 9, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "LandLine1", "TeacherHomeTelNo", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Mobile1", "TeacherMobTelNo", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "EmailAddress", "TeacherEmailAddress", GetType(String), False, "", False, 100, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Notes", "TeacherNotes", GetType(String), False, "", False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "DBSCheck", "TeacherPoliceCheckDate", GetType(Date), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "DBSCheckSubmit", "TeacherPoliceCheckSubmitDate", GetType(Date), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "DBSCheckRef", "TeacherPoliceCheckReference", GetType(String), False, "", False, 50, False, False, False))

            .Add(New DataImportField(ImportType, "tblTeacher", "NINumber", "TeacherNINumber", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblTeacher", "PayReference", "TeacherPayReference", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblTeacher", "Gender", "TeacherGender", GetType(String), False, "", False, 1, False, False, False))
            .Add(New DataImportField(ImportType, "tblTeacher", "DateStarted", "TeacherDateStarted", GetType(Date), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblTeacher", "DateFinished", "TeacherDateFinished", GetType(Date), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblTeacher", "QualifiedTeacher", "TeacherQualifiedTeacher", GetType(Boolean), False, False, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblTeacher", "TravelBase", "TeacherTravelBase", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblTeacher", "StdPayCode", "TeacherStdPayCode", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblTeacher", "BackPayCode", "TeacherBackPayCode", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblTeacher", "SickPayCode", "TeacherSickPayCode", GetType(String), False, "", False, 20, False, False, False))
            .Add(New DataImportField(ImportType, "tblTeacher", "ExpensesCode", "TeacherExpensesCode", GetType(String), False, "", False, 20, False, False, False))
        End With

    End Sub

    ''' <summary>
    ''' Sorts a worksheet row into ValidationData.ValidData or InvalidData and adds a message to
    ''' validationResult for each problem found: first and last name are required, and a gender,
    ''' when given, is "M" or "F".
    ''' </summary>
    Public Sub ValidateTeacher(wRow As Infragistics.Documents.Excel.WorksheetRow, validationResult As DataImportValidationResult, ValidationData As ValidationData)

        ' Rows with no data are put in neither list.
        If Me.DataImportCommon.rowContainsData(wRow) = False Then
            Exit Sub
        End If

        ' counter is the cell index for the current header, as in ValidatePupils.
        Dim counter As Integer = 0
        Dim TeacherNameCount = 0
        Dim RowError = 0

        For Each header In validationResult.ValidHeaders

            Select Case header.Value.FieldName.ToLower
                Case "teacherfirstname"
                    TeacherNameCount += 1
                    If wRow.Cells(counter).Value Is Nothing OrElse wRow.Cells(counter).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - Teacher at Row {0} does not have a First Name and this is required", wRow.Index + 1))
                        RowError += 1
                    End If

                Case "teacherlastname"
                    TeacherNameCount += 1
                    If wRow.Cells(counter).Value Is Nothing OrElse wRow.Cells(counter).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - Teacher at Row {0} does not have a Last Name and this is required", wRow.Index + 1))
                        RowError += 2
                    End If

                Case "teachergender"
                    If wRow.Cells(counter).Value IsNot Nothing AndAlso wRow.Cells(counter).Value.ToString <> "" Then
                        If wRow.Cells(counter).Value.ToString <> "M" AndAlso wRow.Cells(counter).Value.ToString <> "F" Then
                            validationResult.InvalidData.Add(String.Format("ERROR - Teacher at Row {0} does not have a valid gender", wRow.Index + 1))
                            RowError += 4
                        End If
                    End If
            End Select

            counter += 1
        Next

        If TeacherNameCount < 2 Then
            validationResult.InvalidData.Add("ERROR - column headers Teacher FirstName & LastName are Required.")
            RowError += 8
        End If

        If RowError = 0 Then
            ValidationData.ValidData.Add(wRow)
        Else
            ValidationData.InvalidData.Add(wRow)
        End If

    End Sub

    ''' <summary>
    ''' Imports the rows whose teacher (by title, first and last name) is not already in the
    ''' database; each teacher is saved with its contact before the next row is read.
    ''' </summary>
    Public Sub ImportTeacher(importResult As DataImportResult,
                             DTDataImport As DataTable,
                             processProgressReporter As CoreV4.ProcessProgessReporter,
                             validationResult As DataImportValidationResult,
                             updateContext As UpdateContext)

        Dim importCount = 0

        Using TB As New Teacher(m_ConnectionKey)

            For Each Teacherrow As DataRow In DTDataImport.Rows

                processProgressReporter.SetProgress("Importing Teachers", importCount, DTDataImport.Rows.Count)
                importCount += 1

                If TB.GetTeacherByName(Teacherrow("TeacherTitle").ToString, Teacherrow("TeacherFirstName").ToString, Teacherrow("TeacherLastName").ToString) IsNot Nothing Then
                    importResult.Information.Add(String.Format("Teacher {0} {1} already exists in the database and has not been imported", Teacherrow("TeacherFirstName"), Teacherrow("TeacherLastName")))
                    Continue For
                End If

                Dim contact As Tortenix.DataObject.Models.tblContact = Me.DataImportCommon.setContactDetails(Teacherrow, "Teacher", False)
                Dim teacher As Tortenix.DataObject.Models.tblTeacher = Me.DataImportCommon.setTeacherDetails(Teacherrow, contact.ContactID)

                ' setTeacherDetails puts the police check details on the teacher's own new contact;
                ' they go with the rest of the row's contact details, which the teacher then takes.
                contact.DBSCheck = teacher.tblContact.DBSCheck
                contact.DBSCheckSubmit = teacher.tblContact.DBSCheckSubmit
                contact.DBSCheckRef = teacher.tblContact.DBSCheckRef
                teacher.tblContact = contact

                TB.UpdateTeacher(updateContext, teacher)
                importResult.RecordsImported += 1
            Next

        End Using

        processProgressReporter.ResetProgress()

    End Sub

End Class
