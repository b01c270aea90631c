' Builds the spreadsheet columns, the per-row checks and the database import for resource hire or
' loan records held by five kinds of holder: centre, teacher, school, group and pupil. For each
' kind, an Add...ImportFields method appends column definitions to a caller's list. A Validate...
' method checks one worksheet row against the database and files it as valid or invalid. An
' Import... method turns each DataTable row into a new tblResourceHireLoan with one requirement
' and one assignment, then saves it. The constructor flags m_UseSerialNo and m_isHire steer all
' three steps, and the Import methods dereference their lookups without null checks, so they
' expect rows the matching Validate method accepted.
Imports Infragistics.Documents.Excel

Imports Tortenix
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

''' <summary>
''' The flags held here decide which columns the Add methods emit, which header names the Validate
''' methods count, and which DataRow columns the Import methods read by name. All three steps for
''' one import therefore need one instance, or instances built with the same flags.
''' </summary>
Public Class DataImportResourceHires

    ''' <summary>
    ''' Passed to every DAL object opened in this class, and to the DataImportCommon helper.
    ''' </summary>
    Private m_ConnectionKey As DataObject.ConnectionContext
    ''' <summary>
    ''' Built from the same connection and import type; the Validate methods use it only through
    ''' GetNoOfRequiredColumns, the base total their header count is compared against.
    ''' </summary>
    Private DataImportCommon As DataImportCommon
    ''' <summary>
    ''' True makes every step identify a resource by its SerialNo, with RefID passed blank to
    ''' GetResourceByRefID_SerialNo; False does the reverse.
    ''' </summary>
    Private m_UseSerialNo As Boolean
    ''' <summary>
    ''' When True, payer and charge columns are added, a charge header and charge cell become
    ''' required, and the School and Pupil imports set IsHire, a billing type and billing periods;
    ''' the Pupil import also sets the debtor.
    ''' </summary>
    Private m_isHire As Boolean
    Private m_ImportType As DataImportCommon.ImportType

    ''' <summary>
    ''' Creates the DataImportCommon helper from the same connection and import type, so both see
    ''' one import kind.
    ''' </summary>
    Public Sub New(ConnectionKey As DataObject.ConnectionContext, ImportType As DataImportCommon.ImportType, useSerialNo As Boolean, isHire As Boolean)
        m_ConnectionKey = ConnectionKey
        Me.DataImportCommon = New DataImportCommon(m_ConnectionKey, ImportType)
        m_isHire = isHire
        m_UseSerialNo = useSerialNo
        m_ImportType = ImportType
    End Sub

#Region " Add Template File Columns "

    ''' <summary>
    ''' Appends in order the pupil identity columns, one resource key column, the payer and charge
    ''' columns when hiring, and then the loan date and note columns. The list is a reference type,
    ''' so the caller's list is filled in place. The pupil fields listed first are the five values
    ''' later passed to GetPupilByNameDOBAddress.
    ''' </summary>
    Public Sub AddPupilResourceHireImportFields(ImportType As DataImportCommon.ImportType, ByVal importFields As List(Of DataImportField))

        With importFields

            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "PupilFirstName", GetType(String), False, "", False, 30, False, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "PupilLastName", GetType(String), False, "", False, 30, False, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "DOB", "PupilDateOfBirth", GetType(DateTime), False, Nothing, False, 0, False, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine1", "PupilAddressLine1", GetType(String), False, "", False, 50, False, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "PostCode", "PupilPostCode", GetType(String), False, "", False, 9, False, True, False))

            ' Exactly one resource key column is emitted, and the Validate and Import methods read
            ' the one that matches m_UseSerialNo. A file built in one mode has no key column for
            ' the other mode.
            If m_UseSerialNo Then
                .Add(New DataImportField(ImportType, "tblResource", "SerialNo", "ResourceSerialNo", GetType(String), False, "", False, 20, False, True, True))
            Else
                .Add(New DataImportField(ImportType, "tblResource", "RefID", "ResourceRefID", GetType(String), False, "", False, 20, False, True, True))
            End If

            ' PayerAccountNo is added ahead of the payer name and address columns.
            ' ValidatePupilResourceHire skips the required checks on those columns only when the
            ' account number was read from an earlier column of the same row.
            If m_isHire Then
                .Add(New DataImportField(ImportType, "tblDebtor", "AccountNo", "PayerAccountNo", GetType(String), False, "", False, 30, False, True, False))
                .Add(New DataImportField(ImportType, "tblContact", "Title", "ResourceHirePayerTitle", GetType(String), False, "", False, 10, False, True, False))
                .Add(New DataImportField(ImportType, "tblContact", "FirstName", "ResourceHirePayerFirstName", GetType(String), False, "", False, 30, False, True, False))
                .Add(New DataImportField(ImportType, "tblContact", "LastName", "ResourceHirePayerLastName", GetType(String), False, "", False, 30, False, True, False))
                .Add(New DataImportField(ImportType, "tblContact", "AddressLine1", "ResourceHirePayerAddressLine1", GetType(String), False, "", False, 50, False, True, False))
                .Add(New DataImportField(ImportType, "tblContact", "Postcode", "ResourceHirePayerPostcode", GetType(String), False, "", False, 9, False, True, False))
                .Add(New DataImportField(ImportType, "tblResourceHireLoan", "ActivityRate", "ResourceHireCharge", GetType(String), True, "", False, 50, False, True, False))
            End If

            ' These loan columns appear under the same names in all five Add methods, and each
            ' Import method reads them by these names. DateProvided is copied as given; the others
            ' fall back to Nothing, an empty string, or DateProvided when the cell is DBNull.
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateProvided", "ResourceHireDateProvided", GetType(DateTime), False, Nothing, False, 0, False, True, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateReturned", "ResourceHireDateReturned", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateOfTermination", "ResourceHireDateOfTermination", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateOfAgreement", "ResourceHireDateOfAgreement", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DatePrintHireAgreement", "ResourceHireDatePrintHireAgreement", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateSignedHireAgreement", "ResourceHireDateSignedHireAgreement", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "HireNotes", "ResourceHireNotes", GetType(String), False, "", False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateHireAgreementEnds", "ResourceHireDateHireAgreementEnds", GetType(DateTime), False, Nothing, False, 0, False, False, False))

        End With

    End Sub

    ''' <summary>
    ''' Adds the Centre name column, the resource key column and the shared loan columns. Unlike the
    ''' pupil and school lists, it adds no payer or charge columns whatever m_isHire holds.
    ''' </summary>
    Public Sub AddCentreResourceLoanImportFields(ImportType As DataImportCommon.ImportType, ByVal importFields As List(Of DataImportField))

        With importFields

            .Add(New DataImportField(ImportType, "tblContact", "Name", "Centre", GetType(String), False, 0, False, 100, False, True, False))
            If m_UseSerialNo Then
                .Add(New DataImportField(ImportType, "tblResource", "SerialNo", "ResourceSerialNo", GetType(String), False, "", True, 20, False, True, True))
            Else
                .Add(New DataImportField(ImportType, "tblResource", "RefID", "ResourceRefID", GetType(String), False, "", True, 20, False, True, True))
            End If
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateProvided", "ResourceHireDateProvided", GetType(DateTime), False, Nothing, False, 0, False, True, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateReturned", "ResourceHireDateReturned", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateOfTermination", "ResourceHireDateOfTermination", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateOfAgreement", "ResourceHireDateOfAgreement", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DatePrintHireAgreement", "ResourceHireDatePrintHireAgreement", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateSignedHireAgreement", "ResourceHireDateSignedHireAgreement", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "HireNotes", "ResourceHireNotes", GetType(String), False, "", False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateHireAgreementEnds", "ResourceHireDateHireAgreementEnds", GetType(DateTime), False, Nothing, False, 0, False, False, False))

        End With

    End Sub

    ''' <summary>
    ''' Adds the optional payer account column first when hiring, then the School name, the resource
    ''' key, the charge when hiring, and the shared loan columns.
    ''' </summary>
    Public Sub AddSchoolResourceHireImportFields(ImportType As DataImportCommon.ImportType, ByVal importFields As List(Of DataImportField))

        With importFields

            ' Placed before School because ValidateSchoolResourceHire only relaxes the School name
            ' check after it has already read an account number earlier in the row.
            If m_isHire Then
                .Add(New DataImportField(ImportType, "tblDebtor", "AccountNo", "PayerAccountNo", GetType(String), False, "", False, 30, False, True, False))
            End If

            .Add(New DataImportField(ImportType, "tblContact", "Name", "School", GetType(String), False, 0, True, 100, False, True, False))
            If m_UseSerialNo Then
                .Add(New DataImportField(ImportType, "tblResource", "SerialNo", "ResourceSerialNo", GetType(String), False, "", True, 20, False, True, True))
            Else
                .Add(New DataImportField(ImportType, "tblResource", "RefID", "ResourceRefID", GetType(String), False, "", True, 20, False, True, True))
            End If
            If m_isHire Then
                .Add(New DataImportField(ImportType, "tblResourceHireLoan", "ActivityRate", "ResourceHireCharge", GetType(String), True, "", False, 50, False, True, False))
            End If
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateProvided", "ResourceHireDateProvided", GetType(DateTime), False, Nothing, False, 0, False, True, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateReturned", "ResourceHireDateReturned", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateOfTermination", "ResourceHireDateOfTermination", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateOfAgreement", "ResourceHireDateOfAgreement", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DatePrintHireAgreement", "ResourceHireDatePrintHireAgreement", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateSignedHireAgreement", "ResourceHireDateSignedHireAgreement", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "HireNotes", "ResourceHireNotes", GetType(String), False, "", False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateHireAgreementEnds", "ResourceHireDateHireAgreementEnds", GetType(DateTime), False, Nothing, False, 0, False, False, False))

        End With

    End Sub

    ''' <summary>
    ''' The three teacher name columns map to the three arguments of GetTeacherByName in both
    ''' validation and import.
    ''' </summary>
    Public Sub AddTeacherResourceLoanImportFields(ImportType As DataImportCommon.ImportType, ByVal importFields As List(Of DataImportField))

        With importFields

            .Add(New DataImportField(ImportType, "tblContact", "Title", "TeacherTitle", GetType(String), False, "", True, 10, False, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "TeacherFirstName", GetType(String), False, "", True, 30, False, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "TeacherLastName", GetType(String), False, "", True, 30, False, True, False))
            If m_UseSerialNo Then
                .Add(New DataImportField(ImportType, "tblResource", "SerialNo", "ResourceSerialNo", GetType(String), False, "", True, 20, False, True, True))
            Else
                .Add(New DataImportField(ImportType, "tblResource", "RefID", "ResourceRefID", GetType(String), False, "", True, 20, False, True, True))
            End If

            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateProvided", "ResourceHireDateProvided", GetType(DateTime), False, Nothing, False, 0, False, True, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateReturned", "ResourceHireDateReturned", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateOfTermination", "ResourceHireDateOfTermination", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateOfAgreement", "ResourceHireDateOfAgreement", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DatePrintHireAgreement", "ResourceHireDatePrintHireAgreement", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateSignedHireAgreement", "ResourceHireDateSignedHireAgreement", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "HireNotes", "ResourceHireNotes", GetType(String), False, "", False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateHireAgreementEnds", "ResourceHireDateHireAgreementEnds", GetType(DateTime), False, Nothing, False, 0, False, False, False))

        End With

    End Sub

    ''' <summary>
    ''' The Group column is read back by ImportGroupResourceHire as row("Group") and passed to
    ''' GetGroupByName.
    ''' </summary>
    Public Sub AddGroupResourceLoanImportFields(ImportType As DataImportCommon.ImportType, ByVal importFields As List(Of DataImportField))

        With importFields

            .Add(New DataImportField(ImportType, "tblGroup", "Name", "Group", GetType(String), False, 0, True, 50, False, True, False))
            If m_UseSerialNo Then
                .Add(New DataImportField(ImportType, "tblResource", "SerialNo", "ResourceSerialNo", GetType(String), False, "", True, 20, False, True, True))
            Else
                .Add(New DataImportField(ImportType, "tblResource", "RefID", "ResourceRefID", GetType(String), False, "", True, 20, False, True, True))
            End If

            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateProvided", "ResourceHireDateProvided", GetType(DateTime), False, Nothing, False, 0, False, True, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateReturned", "ResourceHireDateReturned", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateOfTermination", "ResourceHireDateOfTermination", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateOfAgreement", "ResourceHireDateOfAgreement", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DatePrintHireAgreement", "ResourceHireDatePrintHireAgreement", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateSignedHireAgreement", "ResourceHireDateSignedHireAgreement", GetType(DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "HireNotes", "ResourceHireNotes", GetType(String), False, "", False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "DateHireAgreementEnds", "ResourceHireDateHireAgreementEnds", GetType(DateTime), False, Nothing, False, 0, False, False, False))

        End With

    End Sub

#End Region

#Region " Centre Resource Hire "

    ''' <summary>
    ''' Walks ValidHeaders with a running colCounter, so header number i is read from cell i of
    ''' wRow. For each header it counts required columns, captures the resource key and centre name,
    ''' and reports a blank Date Provided. After the loop it looks up the centre and the resource,
    ''' checks the header total, and adds wRow to ValidData or InvalidData of validationData.
    ''' </summary>
    Public Sub ValidateCentreResourceHire(wRow As WorksheetRow, validationResult As DataImportValidationResult, validationData As ValidationData)

        Dim foundRequired As Int32 = 0
        ' Base total of required columns from the shared helper; one more is added below when
        ' m_isHire is True.
        Dim foundRequireTotal As Int32 = DataImportCommon.GetNoOfRequiredColumns()
        Dim serialNo As String = ""
        Dim refId As String = ""
        Dim centreName As String = ""

        ' InvalidData collects messages for every row, so this snapshot lets the method judge only
        ' this row. For example, with 3 earlier messages ErrorCount is 3; a blank Date Provided
        ' makes it 4, and the row is filed as invalid.
        Dim ErrorCount As Int32 = validationResult.InvalidData.Count
        Dim colCounter As Int32 = 0

        ' colCounter advances once per header, whatever the header is, to keep headers and cells
        ' aligned.
        For Each importCol In validationResult.ValidHeaders

            ' Contains is a case-sensitive substring test, and the OrElse chain counts each header
            ' at most once. In serial mode, headers ResourceSerialNo and ResourceHireDateProvided
            ' add 2, and an unrelated header adds nothing.
            If m_UseSerialNo Then
                If importCol.Value.FieldName.Contains("ResourceSerialNo") OrElse importCol.Value.FieldName.Contains("ResourceHireDateProvided") OrElse importCol.Value.FieldName.Contains("CentreName") Then
                    foundRequired += 1
                End If
            Else
                If importCol.Value.FieldName.Contains("ResourceRefID") OrElse importCol.Value.FieldName.Contains("ResourceHireDateProvided") OrElse importCol.Value.FieldName.Contains("CentreName") Then
                    foundRequired += 1
                End If
            End If

            If m_isHire Then
                ' The charge header is counted separately, so a header could add to foundRequired
                ' twice only if its name held both a listed name and ResourceHireCharge.
                If importCol.Value.FieldName.Contains("ResourceHireCharge") Then foundRequired += 1
            End If

            ' The Select compares lowercased names, so unlike the Contains tests above these
            ' matches ignore case.
            Select Case importCol.Value.FieldName.ToLower

                Case "resourceserialno"
                    ' A blank key cell leaves serialNo as "", and that empty key is what the
                    ' resource lookup after the loop receives.
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        If m_UseSerialNo Then
                            ' A key column that does not match the current mode is skipped here,
                            ' so only the configured key is ever looked up.
                            serialNo = wRow.Cells(colCounter).Value
                        End If
                    End If

                Case "resourcerefid"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        If Not m_UseSerialNo Then
                            refId = wRow.Cells(colCounter).Value
                        End If
                    End If


                ' Only presence is checked here; the date value itself is not parsed during
                ' validation.
                Case "resourcehiredateprovided"
                    If wRow.Cells(colCounter).Value Is Nothing OrElse wRow.Cells(colCounter).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a Date Provided and this is required", wRow.Index + 1))
                    End If

            End Select

            ' Tested outside the Select, so the Centre column is handled whichever earlier Case
            ' matched. A blank cell adds a message and leaves centreName as "".
            If importCol.Value.FieldName.ToLower = "centre" Then
                If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                    centreName = wRow.Cells(colCounter).Value
                Else
                    validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a Centre Name and this is required", wRow.Index + 1))
                End If
            End If

            colCounter += 1

        Next

        ' The lookups run even when earlier checks failed, so one row can collect several messages
        ' in a single pass.
        Dim centre As tblCentre = Nothing
        Using DAL As New DAL.Centre(m_ConnectionKey)
            centre = DAL.GetCentreByName(centreName)
        End Using
        If centre Is Nothing Then
            validationResult.InvalidData.Add(String.Format("ERROR - Hire at row {0} has details for a Centre that does not exist.", wRow.Index + 1))
        End If


        ' The key goes in the argument slot for the current mode, and the other slot is passed as
        ' "".
        Dim resource As tblResource = Nothing
        Using DAL As New DAL.Resource(m_ConnectionKey)
            If m_UseSerialNo Then
                resource = DAL.GetResourceByRefID_SerialNo(serialNo, "")
            Else
                resource = DAL.GetResourceByRefID_SerialNo("", refId)
            End If
        End Using
        If resource Is Nothing Then
            validationResult.InvalidData.Add(String.Format("ERROR - Hire at row {0} has details for a Resource that does not exist.", wRow.Index + 1))
        End If


        ' The charge header counted in the loop is matched here by raising the expected total by
        ' one.
        If m_isHire Then
            foundRequireTotal += 1
        End If

        ' Checked on every row, so a missing header column produces the same message for each row
        ' of the sheet. When m_isHire is True both messages are added.
        If foundRequired < foundRequireTotal Then

            If m_isHire Then
                validationResult.InvalidData.Add(String.Format("ERROR - column headers Centre Name, Resource Serial Number/RefID, Resource Charge, Billing Type and Date Provided are Required.", wRow.Index + 1))
            End If

            validationResult.InvalidData.Add(String.Format("ERROR - column headers Centre Name, Resource Serial Number/RefID, Billing Type and Date Provided are Required.", wRow.Index + 1))

        End If

        ' The row is valid only if no message was added since the ErrorCount snapshot.
        If validationResult.InvalidData.Count = ErrorCount Then
            validationData.ValidData.Add(wRow)
        Else
            validationData.InvalidData.Add(wRow)
        End If

    End Sub

    ''' <summary>
    ''' For each DataTable row it reports progress, looks up the resource and its existing loans,
    ''' notes any assignment still out, looks up the centre, builds a loan with one requirement and
    ''' one assignment, and saves it with the shared updateContext. It expects rows that passed
    ''' ValidateCentreResourceHire, because resource and centre are dereferenced without checks.
    ''' </summary>
    Public Sub ImportCentreResourceHire(importResult As DataImportResult, DTDataImport As DataTable, processProgressReporter As ProcessProgessReporter, validationResult As DataImportValidationResult,
                                                      updateContext As DataObject.UpdateContext)

        Dim counter As Integer = 0

        For Each row As DataRow In DTDataImport.Rows

            'report the progress
            processProgressReporter.SetProgress("Importing Resources Hires", counter, DTDataImport.Rows.Count)
            ' Progress is reported before the increment, so the first row shows 0 of N and the
            ' last shows N-1 of N.
            counter += 1

            ' A row whose resource is not found leaves resource as Nothing, and
            ' resource.ResourceID below then throws.
            Dim resource As tblResource
            Using resourceDAL As New DAL.Resource(m_ConnectionKey)
                If m_UseSerialNo Then
                    resource = resourceDAL.GetResourceByRefID_SerialNo(row("ResourceSerialNo"), "")
                Else
                    resource = resourceDAL.GetResourceByRefID_SerialNo("", row("ResourceRefID"))
                End If
            End Using

            Dim lHireLoans As List(Of tblResourceHireLoan)
            Using DAL As New DAL.ResourceHireLoan(m_ConnectionKey)
                lHireLoans = DAL.GetResourceHireLoansByResource(resource.ResourceID)
            End Using

            ' An assignment counts as still out when it is for this resource and its DateReturned
            ' is Nothing; each one adds a message to importResult.Information. These loops only
            ' add messages; the new loan below is built either way.
            For Each hireLoan In lHireLoans

                For Each requiredhire In hireLoan.tblResourceHireLoanRequirements

                    For Each hireassignment In requiredhire.tblResourceHireLoanAssignments

                        If hireassignment.ResourceID = resource.ResourceID AndAlso hireassignment.DateReturned Is Nothing Then
                            importResult.Information.Add(String.Format("Resource with RefID: {0} and Serial Number: {1} is already on hire in the database and has not been imported.", row("ResourceRefID"), row("ResourceSerialNo")))
                        End If

                    Next

                Next

            Next


            'Create the linked records
            Dim debtor As tblDebtor = Nothing
            ' DataRow name lookup falls back to a case-insensitive match, so "centre" finds the
            ' Centre column.
            Dim centre As tblCentre = Nothing
            Using pupilDAL As New DAL.Centre(m_ConnectionKey)
                centre = pupilDAL.GetCentreByName(row("centre"))
            End Using

            ' The requirement is attached to the loan and the assignment to the requirement, so
            ' saving the loan passes the whole graph to UpdateResourceHireLoan at once.
            Dim resourceHireLoan As New tblResourceHireLoan
            Dim resourceHireLoanRequirement As New tblResourceHireLoanRequirement
            resourceHireLoan.tblResourceHireLoanRequirements.Add(resourceHireLoanRequirement)

            resourceHireLoan.ContactID = centre.CentreID
            resourceHireLoan.HireType = "C"
            ' A blank agreement date defaults to the provided date. For example, with
            ' DateOfAgreement DBNull and DateProvided 2020-03-15, the agreement is dated
            ' 2020-03-15.
            resourceHireLoan.DateOfAgreement = IIf(row("ResourceHireDateOfAgreement") Is DBNull.Value, row("ResourceHireDateProvided"), row("ResourceHireDateOfAgreement"))
            resourceHireLoan.DateHireAgreementEnds = IIf(row("ResourceHireDateHireAgreementEnds") Is DBNull.Value, Nothing, row("ResourceHireDateHireAgreementEnds"))
            resourceHireLoan.DateSignedHireAgreement = IIf(row("ResourceHireDateSignedHireAgreement") Is DBNull.Value, Nothing, row("ResourceHireDateSignedHireAgreement"))
            resourceHireLoan.DatePrintHireAgreement = IIf(row("ResourceHireDatePrintHireAgreement") Is DBNull.Value, Nothing, row("ResourceHireDatePrintHireAgreement"))
            ' IIf evaluates both branches; both here are plain reads, so a DBNull note simply
            ' yields "".
            resourceHireLoan.HireNotes = IIf(row("ResourceHireNotes") Is DBNull.Value, "", row("ResourceHireNotes").ToString)

            Dim resourceHireLoanAssignment As New tblResourceHireLoanAssignment

            resourceHireLoanAssignment.ResourceID = resource.ResourceID
            ' Copied without a DBNull check; validation rejects rows with a blank Date Provided.
            resourceHireLoanAssignment.DateProvided = row("ResourceHireDateProvided")
            resourceHireLoanAssignment.DateReturned = IIf(row("ResourceHireDateReturned") Is DBNull.Value, Nothing, row("ResourceHireDateReturned"))
            resourceHireLoanAssignment.HireType = "C"

            resourceHireLoanRequirement.tblResourceHireLoanAssignments.Add(resourceHireLoanAssignment)

            ' Counts every row that reaches this point.
            importResult.RecordsImported += 1

            'Update the object
            Using resourceHireLoanDAL As New DAL.ResourceHireLoan(m_ConnectionKey)
                ' A fresh ResourceHireLoan DAL is opened for each row's save, while updateContext
                ' is shared by all rows.
                resourceHireLoanDAL.UpdateResourceHireLoan(updateContext, resourceHireLoan)
            End Using

        Next

        ' Clears the progress display once every row has been processed.
        processProgressReporter.ResetProgress()

    End Sub

#End Region

#Region " Teacher Resource Hire "

    ''' <summary>
    ''' Follows the same header walk as the centre check, but identifies the holder by title, first
    ''' name and last name, and has no charge or hire-specific rules.
    ''' </summary>
    Public Sub ValidateTeacherResourceHire(wRow As WorksheetRow, validationResult As DataImportValidationResult, validationData As ValidationData)

        Dim foundRequired As Int32 = 0
        Dim foundRequireTotal As Int32 = DataImportCommon.GetNoOfRequiredColumns()
        Dim serialNo As String = ""
        Dim refId As String = ""
        Dim teacherTitle As String = ""
        Dim teacherFirstName As String = ""
        Dim teacherLastName As String = ""

        Dim ErrorCount As Int32 = validationResult.InvalidData.Count
        Dim colCounter As Int32 = 0

        For Each importCol In validationResult.ValidHeaders

            If m_UseSerialNo Then
                ' In serial mode the counted headers are ResourceSerialNo,
                ' ResourceHireDateProvided, TeacherTitle and TeacherFirstName, each at most once.
                If importCol.Value.FieldName.Contains("ResourceSerialNo") OrElse importCol.Value.FieldName.Contains("ResourceHireDateProvided") OrElse importCol.Value.FieldName.Contains("TeacherTitle") OrElse importCol.Value.FieldName.Contains("TeacherFirstName") Then
                    foundRequired += 1
                End If
            Else
                If importCol.Value.FieldName.Contains("ResourceRefID") OrElse importCol.Value.FieldName.Contains("ResourceHireDateProvided") OrElse importCol.Value.FieldName.Contains("TeacherTitle") OrElse importCol.Value.FieldName.Contains("TeacherFirstName") Then
                    foundRequired += 1
                End If
            End If

            ' Key capture and the Date Provided check are the same as in
            ' ValidateCentreResourceHire.
            Select Case importCol.Value.FieldName.ToLower

                Case "resourceserialno"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        If m_UseSerialNo Then
                            serialNo = wRow.Cells(colCounter).Value
                        End If
                    End If

                Case "resourcerefid"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        If Not m_UseSerialNo Then
                            refId = wRow.Cells(colCounter).Value
                        End If
                    End If


                Case "resourcehiredateprovided"
                    If wRow.Cells(colCounter).Value Is Nothing OrElse wRow.Cells(colCounter).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a Date Provided and this is required", wRow.Index + 1))
                    End If

            End Select


            ' The ElseIf chain matches each header to at most one teacher field, and each blank
            ' name cell adds its own message.
            If importCol.Value.FieldName.ToLower = "teachertitle" Then
                If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                    teacherTitle = wRow.Cells(colCounter).Value
                Else
                    validationResult.InvalidData.Add(String.Format("ERROR - Teacher at Row {0} does not have a Teacher Title and this is required", wRow.Index + 1))
                End If
            ElseIf importCol.Value.FieldName.ToLower = "teacherfirstname" Then
                If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                    teacherFirstName = wRow.Cells(colCounter).Value
                Else
                    validationResult.InvalidData.Add(String.Format("ERROR - Teacher at Row {0} does not have a Teacher First Name and this is required", wRow.Index + 1))
                End If
            ElseIf importCol.Value.FieldName.ToLower = "teacherlastname" Then
                If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                    teacherLastName = wRow.Cells(colCounter).Value
                Else
                    validationResult.InvalidData.Add(String.Format("ERROR - Teacher at Row {0} does not have a Teacher Last Name and this is required", wRow.Index + 1))
                End If
            End If

            colCounter += 1

        Next

        ' Fields that were never filled are passed to GetTeacherByName as "".
        Dim teacher As tblTeacher = Nothing
        Using pupilDAL As New DAL.Teacher(m_ConnectionKey)
            teacher = pupilDAL.GetTeacherByName(teacherTitle, teacherFirstName, teacherLastName)
        End Using
        If teacher Is Nothing Then
            validationResult.InvalidData.Add(String.Format("ERROR - Hire at row {0} has details for a Teacher that does not exist.", wRow.Index + 1))
        End If


        Dim resource As tblResource = Nothing
        Using DAL As New DAL.Resource(m_ConnectionKey)
            If m_UseSerialNo Then
                resource = DAL.GetResourceByRefID_SerialNo(serialNo, "")
            Else
                resource = DAL.GetResourceByRefID_SerialNo("", refId)
            End If
        End Using
        If resource Is Nothing Then
            validationResult.InvalidData.Add(String.Format("ERROR - Hire at row {0} has details for a Resource that does not exist.", wRow.Index + 1))
        End If


        ' No charge header is added to the total here, so m_isHire does not change this check.
        If foundRequired < foundRequireTotal Then
            validationResult.InvalidData.Add(String.Format("ERROR - column headers Teacher Title, Teacher FirstName, Teacher LastName, Resource Serial Number/RefID, Billing Type and Date Provided are Required.", wRow.Index + 1))
        End If

        If validationResult.InvalidData.Count = ErrorCount Then
            validationData.ValidData.Add(wRow)
        Else
            validationData.InvalidData.Add(wRow)
        End If

    End Sub

    ''' <summary>
    ''' Builds and saves one teacher loan per DataTable row, with HireType "T". Its flow matches
    ''' ImportCentreResourceHire, except that it also copies the resource's ResourceType onto the
    ''' requirement.
    ''' </summary>
    Public Sub ImportTeacherResourceHire(importResult As DataImportResult, DTDataImport As DataTable, processProgressReporter As ProcessProgessReporter, validationResult As DataImportValidationResult,
                                         updateContext As DataObject.UpdateContext)

        Dim counter As Integer = 0

        For Each row As DataRow In DTDataImport.Rows

            'report the progress
            processProgressReporter.SetProgress("Importing Resources Hires", counter, DTDataImport.Rows.Count)
            counter += 1

            Dim resource As tblResource
            Dim lHireLoans As List(Of tblResourceHireLoan)
            ' Both DAL objects are opened per row and closed before the loan is built; the hire
            ' loan list is read while the resource DAL is still open.
            Using DAL As New DAL.Resource(m_ConnectionKey)
                Using DALHireLoan As New DAL.ResourceHireLoan(m_ConnectionKey)
                    If m_UseSerialNo Then
                        resource = DAL.GetResourceByRefID_SerialNo(row("ResourceSerialNo"), "")
                    Else
                        resource = DAL.GetResourceByRefID_SerialNo("", row("ResourceRefID"))
                    End If
                    ' Throws if the key did not match a resource, which validation is expected to
                    ' have ruled out.
                    lHireLoans = DALHireLoan.GetResourceHireLoansByResource(resource.ResourceID)
                End Using

            End Using

            For Each hireLoan In lHireLoans

                For Each requiredhire In hireLoan.tblResourceHireLoanRequirements

                    For Each hireassignment In requiredhire.tblResourceHireLoanAssignments

                        If hireassignment.ResourceID = resource.ResourceID AndAlso hireassignment.DateReturned Is Nothing Then
                            importResult.Information.Add(String.Format("Resource with RefID: {0} and Serial Number: {1} is already on hire in the database and has not been imported.", row("ResourceRefID"), row("ResourceSerialNo")))
                        End If

                    Next

                Next

            Next


            'Create the linked records
            Dim teacher As New tblTeacher
            ' The three name columns are read by their header names from the Add method; the
            ' tblTeacher created above is replaced by the lookup result.
            Using teacherDAL As New DAL.Teacher(m_ConnectionKey)
                teacher = teacherDAL.GetTeacherByName(row("TeacherTitle"), row("TeacherFirstName"), row("TeacherLastName"))
            End Using

            Dim resourceHireLoan As New tblResourceHireLoan
            Dim resourceHireLoanRequirement As New tblResourceHireLoanRequirement
            ' The requirement takes the resource type of the one resource assigned to it.
            resourceHireLoanRequirement.ResourceType = resource.ResourceType
            resourceHireLoan.tblResourceHireLoanRequirements.Add(resourceHireLoanRequirement)

            ' ContactID receives a TeacherID here, and a CentreID, SchoolID, GroupId or PupilID in
            ' the other Import methods. Each is paired with its own HireType letter, set on both
            ' the loan and the assignment.
            resourceHireLoan.ContactID = teacher.TeacherID
            resourceHireLoan.HireType = "T"
            ' A blank agreement date defaults to DateProvided, as in the other Import methods.
            resourceHireLoan.DateOfAgreement = IIf(row("ResourceHireDateOfAgreement") Is DBNull.Value, row("ResourceHireDateProvided"), row("ResourceHireDateOfAgreement"))
            resourceHireLoan.DateHireAgreementEnds = IIf(row("ResourceHireDateHireAgreementEnds") Is DBNull.Value, Nothing, row("ResourceHireDateHireAgreementEnds"))
            resourceHireLoan.DateSignedHireAgreement = IIf(row("ResourceHireDateSignedHireAgreement") Is DBNull.Value, Nothing, row("ResourceHireDateSignedHireAgreement"))
            resourceHireLoan.DatePrintHireAgreement = IIf(row("ResourceHireDatePrintHireAgreement") Is DBNull.Value, Nothing, row("ResourceHireDatePrintHireAgreement"))
            resourceHireLoan.HireNotes = IIf(row("ResourceHireNotes") Is DBNull.Value, "", row("ResourceHireNotes").ToString)

            Dim resourceHireLoanAssignment As New tblResourceHireLoanAssignment

            resourceHireLoanAssignment.ResourceID = resource.ResourceID
            resourceHireLoanAssignment.DateProvided = row("ResourceHireDateProvided")
            ' A blank return date leaves DateReturned as Nothing, which is the test the on-hire
            ' scan above uses.
            resourceHireLoanAssignment.DateReturned = IIf(row("ResourceHireDateReturned") Is DBNull.Value, Nothing, row("ResourceHireDateReturned"))
            resourceHireLoanAssignment.HireType = "T"

            resourceHireLoanRequirement.tblResourceHireLoanAssignments.Add(resourceHireLoanAssignment)

            importResult.RecordsImported += 1

            'Update the object
            Using DAL As New DAL.ResourceHireLoan(m_ConnectionKey)
                ' The save goes through a new DAL per row with the shared updateContext.
                DAL.UpdateResourceHireLoan(updateContext, resourceHireLoan)
            End Using

        Next

        processProgressReporter.ResetProgress()

    End Sub

#End Region

#Region " School Resource Hire "

    ''' <summary>
    ''' Follows the same header walk, but the school can be found by payer account number or by
    ''' name. When hiring, a charge cell is required, and the School name is required only while no
    ''' account number has yet been read in the row.
    ''' </summary>
    Public Sub ValidateSchoolResourceHire(wRow As WorksheetRow, validationResult As DataImportValidationResult, validationData As ValidationData)

        Dim foundRequired As Int32 = 0
        Dim foundRequireTotal As Int32 = DataImportCommon.GetNoOfRequiredColumns()
        Dim serialNo As String = ""
        Dim refId As String = ""
        Dim payeraccountno As String = ""
        Dim schoolName As String = ""

        Dim ErrorCount As Int32 = validationResult.InvalidData.Count
        Dim colCounter As Int32 = 0

        For Each importCol In validationResult.ValidHeaders

            If m_UseSerialNo Then
                ' The counted headers are the key, ResourceHireDateProvided and any name
                ' containing SchoolName, plus ResourceHireCharge below when hiring.
                If importCol.Value.FieldName.Contains("ResourceSerialNo") OrElse importCol.Value.FieldName.Contains("ResourceHireDateProvided") OrElse importCol.Value.FieldName.Contains("SchoolName") Then
                    foundRequired += 1
                End If
            Else
                If importCol.Value.FieldName.Contains("ResourceRefID") OrElse importCol.Value.FieldName.Contains("ResourceHireDateProvided") OrElse importCol.Value.FieldName.Contains("SchoolName") Then
                    foundRequired += 1
                End If
            End If

            If m_isHire Then
                If importCol.Value.FieldName.Contains("ResourceHireCharge") Then foundRequired += 1
            End If

            Select Case importCol.Value.FieldName.ToLower

                ' Captured whether or not m_isHire is set; it decides both the School check below
                ' and which lookup runs after the loop.
                Case "payeraccountno"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        payeraccountno = wRow.Cells(colCounter).Value
                    End If

                Case "resourceserialno"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        If m_UseSerialNo Then
                            serialNo = wRow.Cells(colCounter).Value
                        End If
                    End If

                Case "resourcerefid"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        If Not m_UseSerialNo Then
                            refId = wRow.Cells(colCounter).Value
                        End If
                    End If


                Case "resourcehiredateprovided"
                    If wRow.Cells(colCounter).Value Is Nothing OrElse wRow.Cells(colCounter).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a Date Provided and this is required", wRow.Index + 1))
                    End If

            End Select

            ' The account number is only known if its column came before School in ValidHeaders.
            ' With PayerAccountNo first and filled in, a blank School cell adds no message; if
            ' School came first, a blank cell is still reported.
            If m_isHire Then
                If payeraccountno = "" Then
                    Select Case importCol.Value.FieldName.ToLower

                        Case "school"
                            If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                                schoolName = wRow.Cells(colCounter).Value
                            Else
                                validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a School Name and this is required", wRow.Index + 1))
                            End If
                    End Select
                End If

                Select Case importCol.Value.FieldName.ToLower


                    ' When hiring, every row needs a charge value; only presence is checked, not a
                    ' number.
                    Case "resourcehirecharge"
                        If wRow.Cells(colCounter).Value Is Nothing OrElse wRow.Cells(colCounter).Value.ToString = "" Then
                            validationResult.InvalidData.Add(String.Format("ERROR - Resource at Row {0} does not have a Resource Charge and this is required", wRow.Index + 1))
                        End If

                End Select
            Else

                ' When m_isHire is False there is no payer fallback, so the School name is always
                ' required.
                Select Case importCol.Value.FieldName.ToLower

                    Case "school"
                        If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                            schoolName = wRow.Cells(colCounter).Value
                        Else
                            validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a School Name and this is required", wRow.Index + 1))
                        End If
                End Select
            End If

            colCounter += 1

        Next

        ' The account lookup is tried first and the name lookup is the fallback. For example, with
        ' account A1 read before School, schoolName stays "", so if no school has debtor A1 the
        ' result of GetSchoolByName("") decides.
        Dim school As tblSchool = Nothing
        Using pupilDAL As New DAL.School(m_ConnectionKey)

            If payeraccountno <> "" Then
                school = pupilDAL.GetSchoolByDebtorAccountNo(payeraccountno)
            End If
            If school Is Nothing Then
                school = pupilDAL.GetSchoolByName(schoolName)
            End If
        End Using
        If school Is Nothing Then
            validationResult.InvalidData.Add(String.Format("ERROR - Hire at row {0} has details for a School that does not exist.", wRow.Index + 1))
        End If


        Dim resource As tblResource = Nothing
        Using DAL As New DAL.Resource(m_ConnectionKey)
            If m_UseSerialNo Then
                resource = DAL.GetResourceByRefID_SerialNo(serialNo, "")
            Else
                resource = DAL.GetResourceByRefID_SerialNo("", refId)
            End If
        End Using
        If resource Is Nothing Then
            validationResult.InvalidData.Add(String.Format("ERROR - Hire at row {0} has details for a Resource that does not exist.", wRow.Index + 1))
        End If


        ' Matches the charge header counted in the loop.
        If m_isHire Then
            foundRequireTotal += 1
        End If

        ' When hiring, both header messages are added.
        If foundRequired < foundRequireTotal Then

            If m_isHire Then
                validationResult.InvalidData.Add(String.Format("ERROR - column headers School Name, Resource Serial Number/RefID, Resource Charge, Billing Type and Date Provided are Required.", wRow.Index + 1))
            End If

            validationResult.InvalidData.Add(String.Format("ERROR - column headers School Name, Resource Serial Number/RefID, Billing Type and Date Provided are Required.", wRow.Index + 1))

        End If

        ' The row is valid only if this call added no message.
        If validationResult.InvalidData.Count = ErrorCount Then
            validationData.ValidData.Add(wRow)
        Else
            validationData.InvalidData.Add(wRow)
        End If


    End Sub

    ''' <summary>
    ''' Saves one school loan per DataTable row with HireType "S". When hiring, it also sets IsHire,
    ''' the charge, the first billing type from the lookup and the billing periods that fall in the
    ''' hire. Unlike the other Import methods, it keeps one Resource DAL and one ResourceHireLoan
    ''' DAL open for the whole loop.
    ''' </summary>
    Public Sub ImportSchoolResourceHire(importResult As DataImportResult, DTDataImport As DataTable, processProgressReporter As ProcessProgessReporter, validationResult As DataImportValidationResult,
                                        updateContext As DataObject.UpdateContext)

        ' Loaded once before the loop. When hiring, entry 0 is used for every row, so hiring needs
        ' at least one entry or indexing it throws.
        Dim lBillingTypes As List(Of dtoBillingTypeLookup)
        Using DAL As New DAL.BillingType(m_ConnectionKey)
            lBillingTypes = DAL.BillingTypeLookup(False, "T", False)
        End Using

        Dim counter As Integer = 0

        ' These two DAL objects serve every row, including the final save.
        Using resourceDAL As New DAL.Resource(m_ConnectionKey)
            Using resourcehireloanDAL As New DAL.ResourceHireLoan(m_ConnectionKey)

                For Each row As DataRow In DTDataImport.Rows

                    'report the progress
                    processProgressReporter.SetProgress("Importing Resources Hires", counter, DTDataImport.Rows.Count)
                    counter += 1

                    Dim resource As tblResource
                    If m_UseSerialNo Then
                        resource = resourceDAL.GetResourceByRefID_SerialNo(row("ResourceSerialNo"), "")
                    Else
                        resource = resourceDAL.GetResourceByRefID_SerialNo("", row("ResourceRefID"))
                    End If

                    ' Throws if the resource was not found, which ValidateSchoolResourceHire is
                    ' expected to have ruled out.
                    Dim lHireLoans As List(Of tblResourceHireLoan) = resourcehireloanDAL.GetResourceHireLoansByResource(resource.ResourceID)


                    For Each hireLoan In lHireLoans

                        For Each requiredhire In hireLoan.tblResourceHireLoanRequirements

                            For Each hireassignment In requiredhire.tblResourceHireLoanAssignments

                                If hireassignment.ResourceID = resource.ResourceID AndAlso hireassignment.DateReturned Is Nothing Then
                                    importResult.Information.Add(String.Format("Resource with RefID: {0} and Serial Number: {1} is already on hire in the database and has not been imported.", row("ResourceRefID"), row("ResourceSerialNo")))
                                End If

                            Next

                        Next

                    Next


                    'Create the linked records
                    Dim school As tblSchool = Nothing

                    Using schoolDAL As New DAL.School(m_ConnectionKey)

                        ' PayerAccountNo exists only in files built with m_isHire True. Reading a
                        ' missing DataRow column throws, the empty Catch absorbs it, and the value
                        ' stays "".
                        Dim schoolPayerAccountNo As String = ""
                        Try
                            schoolPayerAccountNo = row("PayerAccountNo").ToString
                        Catch ex As Exception

                        End Try

                        ' Mirrors validation: the account lookup first, then a fallback to the
                        ' School name when that fails or no account was given.
                        If schoolPayerAccountNo <> "" Then
                            school = schoolDAL.GetSchoolByDebtorAccountNo(schoolPayerAccountNo)
                        End If

                        If school Is Nothing Then

                            Dim schoolName = row("School").ToString
                            school = schoolDAL.GetSchoolByName(schoolName)
                        End If
                    End Using

                    Dim resourceHireLoan As New tblResourceHireLoan
                    Dim resourceHireLoanRequirement As New tblResourceHireLoanRequirement
                    resourceHireLoanRequirement.ResourceType = resource.ResourceType
                    resourceHireLoan.tblResourceHireLoanRequirements.Add(resourceHireLoanRequirement)

                    ' Throws if neither lookup found a school.
                    resourceHireLoan.ContactID = school.SchoolID
                    resourceHireLoan.HireType = "S"
                    resourceHireLoan.DateOfAgreement = IIf(row("ResourceHireDateOfAgreement") Is DBNull.Value, row("ResourceHireDateProvided"), row("ResourceHireDateOfAgreement"))
                    resourceHireLoan.DateHireAgreementEnds = IIf(row("ResourceHireDateHireAgreementEnds") Is DBNull.Value, Nothing, row("ResourceHireDateHireAgreementEnds"))
                    resourceHireLoan.DateSignedHireAgreement = IIf(row("ResourceHireDateSignedHireAgreement") Is DBNull.Value, Nothing, row("ResourceHireDateSignedHireAgreement"))
                    resourceHireLoan.DatePrintHireAgreement = IIf(row("ResourceHireDatePrintHireAgreement") Is DBNull.Value, Nothing, row("ResourceHireDatePrintHireAgreement"))
                    resourceHireLoan.HireNotes = IIf(row("ResourceHireNotes") Is DBNull.Value, "", row("ResourceHireNotes").ToString)

                    Dim resourceHireLoanAssignment As New tblResourceHireLoanAssignment

                    resourceHireLoanAssignment.ResourceID = resource.ResourceID
                    resourceHireLoanAssignment.DateProvided = row("ResourceHireDateProvided")
                    resourceHireLoanAssignment.DateReturned = IIf(row("ResourceHireDateReturned") Is DBNull.Value, Nothing, row("ResourceHireDateReturned"))
                    resourceHireLoanAssignment.HireType = "S"

                    resourceHireLoanRequirement.tblResourceHireLoanAssignments.Add(resourceHireLoanAssignment)

                    ' This block is reached only when m_isHire is True; the Else below clears the
                    ' charge for other imports.
                    If m_isHire Then

                        resourceHireLoan.IsHire = True
                        resourceHireLoanRequirement.ActivityRate = row("ResourceHireCharge")
                        ' BillingType takes the ID of the first lookup entry, and that ID is then
                        ' loaded in full to reach its periods.
                        resourceHireLoan.BillingType = lBillingTypes(0).ID

                        Dim billingType As New tblBillingType

                        Using DALBillingType As New DAL.BillingType(m_ConnectionKey)
                            billingType = DALBillingType.GetBillingType(resourceHireLoan.BillingType.Value)
                        End Using


                        ' Ordering by FromDate adds periods to the requirement in date order.
                        For Each billingPeriod In billingType.tblBillingPeriods.OrderBy(Function(tblbillingperiod) tblbillingperiod.FromDate)


                            ' A period is taken if it spans DateProvided or starts after it. With
                            ' DateProvided 2020-03-15, Jan 1 to Mar 31 is taken, Apr 1 to Jun 30
                            ' is taken, and Oct 1 to Dec 31, 2019 is not. A period whose FromDate
                            ' equals DateProvided, or whose ToDate equals it, passes neither test.
                            If (billingPeriod.FromDate < resourceHireLoanAssignment.DateProvided AndAlso billingPeriod.ToDate > resourceHireLoanAssignment.DateProvided) OrElse billingPeriod.FromDate > resourceHireLoanAssignment.DateProvided Then


                                Dim resourceHireLoanBillingPeriod As New tblResourceHireLoanBillingPeriod
                                resourceHireLoanBillingPeriod.BillingPeriod = billingPeriod.BillingPeriod

                                Using DALFunding As New DAL.Funding(m_ConnectionKey)
                                    ' Each added period takes the first entry of FundingLookup,
                                    ' fetched through a new DAL for each period.
                                    resourceHireLoanBillingPeriod.Funding = DALFunding.FundingLookup(False)(0).ID.Value
                                End Using
                                resourceHireLoanBillingPeriod.Status = "R"

                                ' DataRow returns DBNull rather than Nothing, and DBNull.ToString
                                ' is "", so the second test is what separates a blank return date
                                ' from a real one.
                                If row("ResourceHireDateReturned") IsNot Nothing AndAlso row("ResourceHireDateReturned").ToString <> "" Then

                                    ' Continue For moves to the next billing period. Returned
                                    ' 2020-05-10 drops periods starting after that date, but a
                                    ' period starting exactly on 2020-05-10 is kept.
                                    If billingPeriod.FromDate > row("ResourceHireDateReturned") Then
                                        Continue For
                                    Else

                                        resourceHireLoanRequirement.tblResourceHireLoanBillingPeriods.Add(resourceHireLoanBillingPeriod)

                                    End If
                                Else

                                    ' With no return date, every period selected above is added.
                                    resourceHireLoanRequirement.tblResourceHireLoanBillingPeriods.Add(resourceHireLoanBillingPeriod)

                                End If


                            End If

                        Next
                    Else
                        'not hired
                        resourceHireLoanRequirement.ActivityRate = Nothing
                    End If

                    ' Counts every row that reaches the save.
                    importResult.RecordsImported += 1

                    'Update the object
                    resourcehireloanDAL.UpdateResourceHireLoan(updateContext, resourceHireLoan)

                Next

            End Using
        End Using

        ' Clears the progress display after the last row.
        processProgressReporter.ResetProgress()

    End Sub

#End Region

#Region " Groups Resource Hire "

    ''' <summary>
    ''' Follows the same header walk, identifying the holder by group name; in hire mode it also
    ''' counts the charge header.
    ''' </summary>
    Public Sub ValidateGroupResourceHire(wRow As WorksheetRow, validationResult As DataImportValidationResult, validationData As ValidationData)

        Dim foundRequired As Int32 = 0
        Dim foundRequireTotal As Int32 = DataImportCommon.GetNoOfRequiredColumns()
        Dim serialNo As String = ""
        Dim refId As String = ""
        Dim groupName As String = ""

        Dim ErrorCount As Int32 = validationResult.InvalidData.Count
        Dim colCounter As Int32 = 0

        For Each importCol In validationResult.ValidHeaders

            If m_UseSerialNo Then
                ' Besides the key and date, this list counts headers containing
                ' ResourceHireBillingType or GroupName.
                If importCol.Value.FieldName.Contains("ResourceSerialNo") OrElse importCol.Value.FieldName.Contains("ResourceHireDateProvided") OrElse importCol.Value.FieldName.Contains("ResourceHireBillingType") OrElse importCol.Value.FieldName.Contains("GroupName") Then
                    foundRequired += 1
                End If
            Else
                If importCol.Value.FieldName.Contains("ResourceRefID") OrElse importCol.Value.FieldName.Contains("ResourceHireDateProvided") OrElse importCol.Value.FieldName.Contains("ResourceHireBillingType") OrElse importCol.Value.FieldName.Contains("GroupName") Then
                    foundRequired += 1
                End If
            End If

            If m_isHire Then
                If importCol.Value.FieldName.Contains("ResourceHireCharge") Then foundRequired += 1
            End If

            Select Case importCol.Value.FieldName.ToLower

                Case "resourceserialno"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        If m_UseSerialNo Then
                            serialNo = wRow.Cells(colCounter).Value
                        End If
                    End If

                Case "resourcerefid"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        If Not m_UseSerialNo Then
                            refId = wRow.Cells(colCounter).Value
                        End If
                    End If


                Case "resourcehiredateprovided"
                    If wRow.Cells(colCounter).Value Is Nothing OrElse wRow.Cells(colCounter).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a Date Provided and this is required", wRow.Index + 1))
                    End If

            End Select

            ' The group name is required on every row; a blank cell adds a message and leaves
            ' groupName as "" for the lookup.
            If importCol.Value.FieldName.ToLower = "group" Then
                If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                    groupName = wRow.Cells(colCounter).Value
                Else
                    validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a Group Name and this is required", wRow.Index + 1))
                End If
            End If

            colCounter += 1

        Next

        ' Runs even when the name was blank, so a row can report both a missing name and a missing
        ' group.
        Dim group As tblGroup = Nothing
        Using pupilDAL As New DAL.Group(m_ConnectionKey)
            group = pupilDAL.GetGroupByName(groupName)
        End Using
        If group Is Nothing Then
            validationResult.InvalidData.Add(String.Format("ERROR - Hire at row {0} has details for a Group that does not exist.", wRow.Index + 1))
        End If


        Dim resource As tblResource = Nothing
        Using DAL As New DAL.Resource(m_ConnectionKey)
            If m_UseSerialNo Then
                resource = DAL.GetResourceByRefID_SerialNo(serialNo, "")
            Else
                resource = DAL.GetResourceByRefID_SerialNo("", refId)
            End If
        End Using
        If resource Is Nothing Then
            validationResult.InvalidData.Add(String.Format("ERROR - Hire at row {0} has details for a Resource that does not exist.", wRow.Index + 1))
        End If


        If m_isHire Then
            foundRequireTotal += 1
        End If

        ' When hiring, both header messages are added.
        If foundRequired < foundRequireTotal Then

            If m_isHire Then
                validationResult.InvalidData.Add(String.Format("ERROR - column headers Group Name, Resource Serial Number/RefID, Resource Charge, Billing Type and Date Provided are Required.", wRow.Index + 1))
            End If

            validationResult.InvalidData.Add(String.Format("ERROR - column headers Group Name, Resource Serial Number/RefID, Billing Type and Date Provided are Required.", wRow.Index + 1))

        End If

        ' The row is valid only if this call added no message.
        If validationResult.InvalidData.Count = ErrorCount Then
            validationData.ValidData.Add(wRow)
        Else
            validationData.InvalidData.Add(wRow)
        End If

    End Sub

    ''' <summary>
    ''' Saves one group loan per DataTable row with HireType "G", following the same steps as
    ''' ImportTeacherResourceHire. It sets no hire or billing fields whatever m_isHire holds.
    ''' </summary>
    Public Sub ImportGroupResourceHire(importResult As DataImportResult, DTDataImport As DataTable, processProgressReporter As ProcessProgessReporter, validationResult As DataImportValidationResult,
                                      updateContext As DataObject.UpdateContext)

        Dim counter As Integer = 0

        For Each row As DataRow In DTDataImport.Rows

            'report the progress
            processProgressReporter.SetProgress("Importing Resources Hires", counter, DTDataImport.Rows.Count)
            counter += 1

            Dim resource As tblResource
            Dim lHireLoans As List(Of tblResourceHireLoan)
            ' Both DAL objects are opened per row and closed before the loan is built.
            Using DAL As New DAL.Resource(m_ConnectionKey)
                Using DALHireLoan As New DAL.ResourceHireLoan(m_ConnectionKey)
                    If m_UseSerialNo Then
                        resource = DAL.GetResourceByRefID_SerialNo(row("ResourceSerialNo"), "")
                    Else
                        resource = DAL.GetResourceByRefID_SerialNo("", row("ResourceRefID"))
                    End If

                    lHireLoans = DALHireLoan.GetResourceHireLoansByResource(resource.ResourceID)

                End Using
            End Using


            For Each hireLoan In lHireLoans

                For Each requiredhire In hireLoan.tblResourceHireLoanRequirements

                    For Each hireassignment In requiredhire.tblResourceHireLoanAssignments

                        ' Adds an information message for each assignment of this resource with no
                        ' return date.
                        If hireassignment.ResourceID = resource.ResourceID AndAlso hireassignment.DateReturned Is Nothing Then
                            importResult.Information.Add(String.Format("Resource with RefID: {0} and Serial Number: {1} is already on hire in the database and has not been imported.", row("ResourceRefID"), row("ResourceSerialNo")))
                        End If

                    Next

                Next

            Next


            'Create the linked records
            Dim debtor As tblDebtor = Nothing
            Dim group As tblGroup = Nothing
            Using groupDAL As New DAL.Group(m_ConnectionKey)
                ' Reads the Group column by its header name; an unknown group leaves group as
                ' Nothing and GroupId below throws.
                group = groupDAL.GetGroupByName(row("Group"))
            End Using

            Dim resourceHireLoan As New tblResourceHireLoan
            Dim resourceHireLoanRequirement As New tblResourceHireLoanRequirement
            ' The requirement takes the resource type of the assigned resource.
            resourceHireLoanRequirement.ResourceType = resource.ResourceType
            resourceHireLoan.tblResourceHireLoanRequirements.Add(resourceHireLoanRequirement)

            resourceHireLoan.ContactID = group.GroupId
            resourceHireLoan.HireType = "G"
            resourceHireLoan.DateOfAgreement = IIf(row("ResourceHireDateOfAgreement") Is DBNull.Value, row("ResourceHireDateProvided"), row("ResourceHireDateOfAgreement"))
            resourceHireLoan.DateHireAgreementEnds = IIf(row("ResourceHireDateHireAgreementEnds") Is DBNull.Value, Nothing, row("ResourceHireDateHireAgreementEnds"))
            resourceHireLoan.DateSignedHireAgreement = IIf(row("ResourceHireDateSignedHireAgreement") Is DBNull.Value, Nothing, row("ResourceHireDateSignedHireAgreement"))
            resourceHireLoan.DatePrintHireAgreement = IIf(row("ResourceHireDatePrintHireAgreement") Is DBNull.Value, Nothing, row("ResourceHireDatePrintHireAgreement"))
            resourceHireLoan.HireNotes = IIf(row("ResourceHireNotes") Is DBNull.Value, "", row("ResourceHireNotes").ToString)

            Dim resourceHireLoanAssignment As New tblResourceHireLoanAssignment

            resourceHireLoanAssignment.ResourceID = resource.ResourceID
            ' Copied without a DBNull check; validation rejects a blank Date Provided.
            resourceHireLoanAssignment.DateProvided = row("ResourceHireDateProvided")
            resourceHireLoanAssignment.DateReturned = IIf(row("ResourceHireDateReturned") Is DBNull.Value, Nothing, row("ResourceHireDateReturned"))
            resourceHireLoanAssignment.HireType = "G"

            resourceHireLoanRequirement.tblResourceHireLoanAssignments.Add(resourceHireLoanAssignment)

            importResult.RecordsImported += 1

            'Update the object
            Using DAL As New DAL.ResourceHireLoan(m_ConnectionKey)
                ' The save uses a new DAL per row with the shared updateContext.
                DAL.UpdateResourceHireLoan(updateContext, resourceHireLoan)
            End Using

        Next

        processProgressReporter.ResetProgress()

    End Sub

#End Region

#Region " Pupil Resource Hire "

    ''' <summary>
    ''' Follows the same header walk, identifying the pupil by name, date of birth, address and
    ''' postcode. When hiring, a payer is needed, either by account number or by five name and
    ''' address fields, and a charge. The pupil, payer and resource lookups run after the loop.
    ''' </summary>
    Public Sub ValidatePupilResourceHire(wRow As WorksheetRow, validationResult As DataImportValidationResult, validationData As ValidationData)

        Dim foundRequired As Int32 = 0
        Dim foundRequireTotal As Int32 = DataImportCommon.GetNoOfRequiredColumns()
        Dim pupilFirstName As String = ""
        Dim pupilLastName As String = ""
        ' Stays at the DateTime default of 0001-01-01 when the date of birth cell is blank, and
        ' that value is what the pupil lookup receives.
        Dim pupilDOBReal As DateTime = Nothing
        Dim pupilAddressLine1 As String = ""
        Dim pupilPostcode As String = ""
        Dim payerAccountNo As String = ""
        Dim payerTitle As String = ""
        Dim payerFirstName As String = ""
        Dim payerLastName As String = ""
        Dim payerAddressLine1 As String = ""
        Dim payerPostcode As String = ""
        Dim serialNo As String = ""
        Dim refId As String = ""

        Dim ErrorCount As Int32 = validationResult.InvalidData.Count
        Dim colCounter As Int32 = 0

        For Each importCol In validationResult.ValidHeaders

            If m_UseSerialNo Then
                ' The counted headers are the key, ResourceHireDateProvided, PupilFirstName and
                ' PupilLastName, each at most once.
                If importCol.Value.FieldName.Contains("ResourceSerialNo") OrElse importCol.Value.FieldName.Contains("ResourceHireDateProvided") OrElse importCol.Value.FieldName.Contains("PupilFirstName") OrElse importCol.Value.FieldName.Contains("PupilLastName") Then
                    foundRequired += 1
                End If
            Else
                If importCol.Value.FieldName.Contains("ResourceRefID") OrElse importCol.Value.FieldName.Contains("ResourceHireDateProvided") OrElse importCol.Value.FieldName.Contains("PupilFirstName") OrElse importCol.Value.FieldName.Contains("PupilLastName") Then
                    foundRequired += 1
                End If
            End If

            If m_isHire Then
                If importCol.Value.FieldName.Contains("ResourceHireCharge") Then foundRequired += 1
            End If

            Select Case importCol.Value.FieldName.ToLower

                ' First and last name are required on every row; the other pupil fields are
                ' optional.
                Case "pupilfirstname"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        pupilFirstName = wRow.Cells(colCounter).Value
                    Else
                        validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a Pupil First Name and this is required", wRow.Index + 1))
                    End If

                Case "pupillastname"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        pupilLastName = wRow.Cells(colCounter).Value
                    Else
                        validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a Pupil Last Name and this is required", wRow.Index + 1))
                    End If

                Case "pupildateofbirth"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        Try
                            ' The cell is read as a spreadsheet serial day number. Serial 43831
                            ' gives 1900-01-01 plus 43829 days, which is 2020-01-01. A value that
                            ' cannot take part in the subtraction throws and is reported as an
                            ' invalid date of birth.
                            pupilDOBReal = New DateTime(1900, 1, 1).AddDays(wRow.Cells(colCounter).Value - 2).Date
                        Catch ex As Exception
                            validationResult.InvalidData.Add(String.Format("ERROR - row {0} does not have a valid pupil date of birth, value is {1}, and this is required.", wRow.Index + 1, wRow.Cells(colCounter).Value))
                        End Try
                    End If

                Case "pupiladdressline1"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        pupilAddressLine1 = wRow.Cells(colCounter).Value
                    End If

                Case "pupilpostcode"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        pupilPostcode = wRow.Cells(colCounter).Value
                    End If

                ' Captured for any import; when hiring, it decides whether the payer name and
                ' address fields are required and how the payer is looked up.
                Case "payeraccountno"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        payerAccountNo = wRow.Cells(colCounter).Value
                    End If

                Case "resourceserialno"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        If m_UseSerialNo Then
                            serialNo = wRow.Cells(colCounter).Value
                        End If
                    End If

                Case "resourcerefid"
                    If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                        If Not m_UseSerialNo Then
                            refId = wRow.Cells(colCounter).Value
                        End If
                    End If


                Case "resourcehiredateprovided"
                    If wRow.Cells(colCounter).Value Is Nothing OrElse wRow.Cells(colCounter).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a Date Provided and this is required", wRow.Index + 1))
                    End If

            End Select

            If m_isHire Then
                ' The account number is known here only if its column came before the payer
                ' columns in ValidHeaders. With an account number, blank payer name and address
                ' cells add no message.
                If payerAccountNo = "" Then

                    Select Case importCol.Value.FieldName.ToLower

                        Case "resourcehirepayertitle"
                            If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                                payerTitle = wRow.Cells(colCounter).Value
                            Else
                                validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a Payer Title and this is required", wRow.Index + 1))
                            End If

                        Case "resourcehirepayerfirstname"
                            If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                                payerFirstName = wRow.Cells(colCounter).Value
                            Else
                                validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a Payer First Name and this is required", wRow.Index + 1))
                            End If

                        Case "resourcehirepayerlastname"
                            If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                                payerLastName = wRow.Cells(colCounter).Value
                            Else
                                validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a Payer Last Name and this is required", wRow.Index + 1))
                            End If

                        Case "resourcehirepayeraddressline1"
                            If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                                payerAddressLine1 = wRow.Cells(colCounter).Value
                            Else
                                validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a Payer Address Line 1 and this is required", wRow.Index + 1))
                            End If

                        Case "resourcehirepayerpostcode"
                            If wRow.Cells(colCounter).Value IsNot Nothing AndAlso wRow.Cells(colCounter).Value.ToString <> "" Then
                                payerPostcode = wRow.Cells(colCounter).Value
                            Else
                                validationResult.InvalidData.Add(String.Format("ERROR - Hire at Row {0} does not have a Payer Postcode and this is required", wRow.Index + 1))
                            End If

                    End Select

                End If

                Select Case importCol.Value.FieldName.ToLower


                    ' When hiring, every row needs a charge value, whether or not an account
                    ' number was given.
                    Case "resourcehirecharge"
                        If wRow.Cells(colCounter).Value Is Nothing OrElse wRow.Cells(colCounter).Value.ToString = "" Then
                            validationResult.InvalidData.Add(String.Format("ERROR - Resource at Row {0} does not have a Resource Charge and this is required", wRow.Index + 1))
                        End If

                End Select
            Else
                'Is sale
            End If

            colCounter += 1

        Next

        Dim pupil As tblPupil = Nothing
        Using pupilDAL As New DAL.Pupil(m_ConnectionKey)
            ' Blank optional fields pass as "", and a blank date of birth passes as the DateTime
            ' default.
            pupil = pupilDAL.GetPupilByNameDOBAddress(pupilFirstName, pupilLastName, pupilDOBReal, pupilAddressLine1, pupilPostcode)
        End Using
        If pupil Is Nothing Then
            validationResult.InvalidData.Add(String.Format("ERROR - Hire at row {0} has details for a Pupil that does not exist.", wRow.Index + 1))
        End If

        ' The payer is checked only when hiring: by account number when one was given, otherwise
        ' by title, names, address and postcode.
        If m_isHire Then
            Using debtorDAL As New DAL.Debtor(m_ConnectionKey)
                Dim debtor As tblDebtor = Nothing
                If payerAccountNo = "" Then
                    debtor = debtorDAL.GetDebtorByNameAddress(payerTitle, payerFirstName, payerLastName, payerAddressLine1, payerPostcode)
                Else
                    debtor = debtorDAL.GetDebtorByAccountNo(payerAccountNo)
                End If
                If debtor Is Nothing Then
                    validationResult.InvalidData.Add(String.Format("ERROR - Hire at row {0} has details for a Payer that does not exist.", wRow.Index + 1))
                End If
            End Using
        End If

        Dim resource As tblResource = Nothing
        Using DAL As New DAL.Resource(m_ConnectionKey)
            If m_UseSerialNo Then
                resource = DAL.GetResourceByRefID_SerialNo(serialNo, "")
            Else
                resource = DAL.GetResourceByRefID_SerialNo("", refId)
            End If
        End Using
        If resource Is Nothing Then
            validationResult.InvalidData.Add(String.Format("ERROR - Hire at row {0} has details for a Resource that does not exist.", wRow.Index + 1))
        End If

        ' Matches the charge header counted in the loop.
        If m_isHire Then
            foundRequireTotal += 1
        End If

        ' Unlike the centre, school and group checks, exactly one header message is added here,
        ' chosen by m_isHire.
        If foundRequired < foundRequireTotal Then
            If m_isHire Then
                validationResult.InvalidData.Add(String.Format("ERROR - column headers Pupil First Name, Last Name, Resource Serial Number/RefID, Resource Charge, Billing Type and Date Provided are Required.", wRow.Index + 1))
            Else
                validationResult.InvalidData.Add(String.Format("ERROR - column headers Pupil First Name, Last Name, Resource Serial Number/RefID, Billing Type and Date Provided are Required.", wRow.Index + 1))
            End If
        End If

        ' The row is valid only if this call added no message.
        If validationResult.InvalidData.Count = ErrorCount Then
            validationData.ValidData.Add(wRow)
        Else
            validationData.InvalidData.Add(wRow)
        End If

    End Sub

    ''' <summary>
    ''' Saves one pupil loan per DataTable row with HireType "P". When hiring, it finds the debtor
    ''' and sets the billing type, debtor, IsHire, charge and billing periods using the same period
    ''' rules as ImportSchoolResourceHire.
    ''' </summary>
    Public Sub ImportPupilResourceHire(importResult As DataImportResult, DTDataImport As DataTable, processProgressReporter As ProcessProgessReporter, validationResult As DataImportValidationResult,
                                       updateContext As DataObject.UpdateContext)

        ' Loaded once; when hiring, entry 0 becomes every row's billing type, so at least one
        ' entry is needed or indexing it throws.
        Dim lBillingTypes As List(Of dtoBillingTypeLookup)
        Using DAL As New DAL.BillingType(m_ConnectionKey)
            lBillingTypes = DAL.BillingTypeLookup(False, "T", False)
        End Using

        Dim lActivityRates As List(Of dtoActivityRateLookup)
        Using DAL As New DAL.ActivityRate(m_ConnectionKey)
            lActivityRates = DAL.ActivityRateLookup(False, False)
        End Using

        Dim Counter As Integer = 0

        For Each row As DataRow In DTDataImport.Rows

            'report the progress
            processProgressReporter.SetProgress("Importing Resources Hires", Counter, DTDataImport.Rows.Count)
            Counter += 1

            Dim resource As tblResource
            Dim lHireLoans As List(Of tblResourceHireLoan)
            Using resourceDAL As New DAL.Resource(m_ConnectionKey)
                Using DAL As New DAL.ResourceHireLoan(m_ConnectionKey)
                    If m_UseSerialNo Then
                        resource = resourceDAL.GetResourceByRefID_SerialNo(row("ResourceSerialNo"), "")
                    Else
                        resource = resourceDAL.GetResourceByRefID_SerialNo("", row("ResourceRefID"))
                    End If

                    ' Read while the resource DAL is still open; throws if the key found no
                    ' resource.
                    lHireLoans = DAL.GetResourceHireLoansByResource(resource.ResourceID)
                End Using
            End Using
            For Each hireLoan In lHireLoans

                For Each requiredhire In hireLoan.tblResourceHireLoanRequirements

                    For Each hireassignment In requiredhire.tblResourceHireLoanAssignments

                        ' Adds an information message for each assignment of this resource still
                        ' lacking a return date.
                        If hireassignment.ResourceID = resource.ResourceID AndAlso hireassignment.DateReturned Is Nothing Then
                            importResult.Information.Add(String.Format("Resource with RefID: {0} and Serial Number: {1} is already on hire in the database and has not been imported.", row("ResourceRefID"), row("ResourceSerialNo")))
                        End If

                    Next

                Next

            Next


            'Create the linked records
            Dim pupil As tblPupil
            Using pupilDAL As New DAL.Pupil(m_ConnectionKey)
                ' The date of birth is passed as stored in the DataTable, not through the
                ' serial-day conversion used in validation. "PupilPostcode" finds the
                ' PupilPostCode column through the case-insensitive fallback of DataRow lookup.
                pupil = pupilDAL.GetPupilByNameDOBAddress(row("PupilFirstName").ToString, row("PupilLastName").ToString, row("PupilDateOfBirth"), row("PupilAddressLine1").ToString, row("PupilPostcode").ToString)
            End Using

            Dim debtor As tblDebtor = Nothing
            ' Import always tries the account number first and falls back to name and address.
            ' Validation, by contrast, uses name and address only when no account number was read,
            ' so a row with both reaches the same debtor only if the account lookup succeeds.
            If m_isHire Then
                Using debtorDAL As New DAL.Debtor(m_ConnectionKey)
                    debtor = debtorDAL.GetDebtorByAccountNo(row("PayerAccountNo").ToString)
                    If debtor Is Nothing Then
                        debtor = debtorDAL.GetDebtorByNameAddress(row("ResourceHirePayerTitle").ToString, row("ResourceHirePayerFirstName").ToString, row("ResourceHirePayerLastName").ToString, row("ResourceHirePayerAddressLine1").ToString, row("ResourceHirePayerPostcode").ToString)
                    End If
                End Using
            End If

            Dim resourceHireLoan As New tblResourceHireLoan
            Dim resourceHireLoanRequirement As New tblResourceHireLoanRequirement
            resourceHireLoanRequirement.ResourceType = resource.ResourceType
            resourceHireLoan.tblResourceHireLoanRequirements.Add(resourceHireLoanRequirement)

            ' Throws if the pupil lookup found nothing, which validation is expected to have ruled
            ' out.
            resourceHireLoan.ContactID = pupil.PupilID
            resourceHireLoan.HireType = "P"
            resourceHireLoan.DateOfAgreement = IIf(row("ResourceHireDateOfAgreement") Is DBNull.Value, row("ResourceHireDateProvided"), row("ResourceHireDateOfAgreement"))
            resourceHireLoan.DateHireAgreementEnds = IIf(row("ResourceHireDateHireAgreementEnds") Is DBNull.Value, Nothing, row("ResourceHireDateHireAgreementEnds"))
            resourceHireLoan.DateSignedHireAgreement = IIf(row("ResourceHireDateSignedHireAgreement") Is DBNull.Value, Nothing, row("ResourceHireDateSignedHireAgreement"))
            resourceHireLoan.DatePrintHireAgreement = IIf(row("ResourceHireDatePrintHireAgreement") Is DBNull.Value, Nothing, row("ResourceHireDatePrintHireAgreement"))
            resourceHireLoan.HireNotes = IIf(row("ResourceHireNotes") Is DBNull.Value, "", row("ResourceHireNotes").ToString)

            Dim resourceHireLoanAssignment As New tblResourceHireLoanAssignment

            resourceHireLoanAssignment.ResourceID = resource.ResourceID
            resourceHireLoanAssignment.DateProvided = row("ResourceHireDateProvided")
            resourceHireLoanAssignment.DateReturned = IIf(row("ResourceHireDateReturned") Is DBNull.Value, Nothing, row("ResourceHireDateReturned"))
            resourceHireLoanAssignment.HireType = "P"

            resourceHireLoanRequirement.tblResourceHireLoanAssignments.Add(resourceHireLoanAssignment)

            If m_isHire Then

                ' Only set when hiring; debtor.Debtor throws if neither debtor lookup found a
                ' match.
                resourceHireLoan.BillingType = lBillingTypes(0).ID
                resourceHireLoan.Debtor = debtor.Debtor
                resourceHireLoan.IsHire = True
                resourceHireLoanRequirement.ActivityRate = row("ResourceHireCharge")

                Dim billingType As tblBillingType
                Using DAL As New DAL.BillingType(m_ConnectionKey)
                    billingType = DAL.GetBillingType(resourceHireLoan.BillingType.Value)
                End Using


                ' Periods are visited in FromDate order, so they are added to the requirement in
                ' date order.
                For Each billingPeriod In billingType.tblBillingPeriods.OrderBy(Function(tblbillingperiod) tblbillingperiod.FromDate)

                    ' A period is taken if it spans DateProvided or starts after it. With
                    ' DateProvided 2020-09-01, a period running from Aug 1 to Oct 31 is taken and
                    ' one ending Jul 31 is not. A period starting exactly on the provided date is
                    ' not taken.
                    If (billingPeriod.FromDate < resourceHireLoanAssignment.DateProvided AndAlso billingPeriod.ToDate > resourceHireLoanAssignment.DateProvided) OrElse billingPeriod.FromDate > resourceHireLoanAssignment.DateProvided Then


                        Dim resourceHireLoanBillingPeriod As New tblResourceHireLoanBillingPeriod
                        resourceHireLoanBillingPeriod.BillingPeriod = billingPeriod.BillingPeriod

                        Using DAL As New DAL.Funding(m_ConnectionKey)
                            ' Each added period takes the first FundingLookup entry, fetched
                            ' through a new DAL each time.
                            resourceHireLoanBillingPeriod.Funding = DAL.FundingLookup(False)(0).ID.Value
                        End Using
                        resourceHireLoanBillingPeriod.Status = "R"

                        ' DBNull.ToString is "", so a blank return date fails this test and every
                        ' selected period is kept.
                        If row("ResourceHireDateReturned") IsNot Nothing AndAlso row("ResourceHireDateReturned").ToString <> "" Then

                            ' Continue For skips to the next billing period; periods starting
                            ' after the return date are dropped, and a period starting on that
                            ' date is kept.
                            If billingPeriod.FromDate > row("ResourceHireDateReturned") Then
                                Continue For
                            Else

                                resourceHireLoanRequirement.tblResourceHireLoanBillingPeriods.Add(resourceHireLoanBillingPeriod)

                            End If
                        Else

                            resourceHireLoanRequirement.tblResourceHireLoanBillingPeriods.Add(resourceHireLoanBillingPeriod)

                        End If

                    End If

                Next

            End If

            ' Counts every row that reaches the save.
            importResult.RecordsImported += 1

            'Update the object
            Using DAL As New DAL.ResourceHireLoan(m_ConnectionKey)
                ' Saves the loan graph, with its requirement, assignment and any billing periods,
                ' through a new DAL using the shared updateContext.
                DAL.UpdateResourceHireLoan(updateContext, resourceHireLoan)
            End Using

        Next

        ' Clears the progress display after the last row.
        processProgressReporter.ResetProgress()

    End Sub



#End Region

End Class
