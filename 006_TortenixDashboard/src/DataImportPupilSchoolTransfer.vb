''' <summary>
''' Handles a spreadsheet import that moves existing pupils to a different existing school.
''' AddBulkPupilSchoolTransferImportFields declares the expected columns.
''' ValidateBulkPupilSchoolTransfers checks each worksheet row for the required identifiers.
''' ImportBulkPupilSchoolTransfers then walks the resulting DataTable, whose columns carry the field
''' names declared here. The useUPID flag passed to all three calls must be the same, since it
''' decides whether pupils are matched by UPID or by pupil number, and no school or pupil is ever
''' created: rows that cannot be matched to a school become information messages in the import
''' result.
''' </summary>
Public Class DataImportPupilSchoolTransfer

    Private m_ConnectionKey As Tortenix.DataObject.ConnectionContext
    Private DataImportCommon As DataImportCommon
    Private m_ImportType As DataImportCommon.ImportType

    Public Sub New(ConnectionKey As Tortenix.DataObject.ConnectionContext, ImportType As DataImportCommon.ImportType)
        Me.m_ConnectionKey = ConnectionKey
        DataImportCommon = New DataImportCommon(Me.m_ConnectionKey, ImportType)
    End Sub

    ''' <summary>
    ''' Appends column definitions to importFields; the caller owns the list and calls this before
    ''' validation and import.
    ''' </summary>
    Public Sub AddBulkPupilSchoolTransferImportFields(ImportType As DataImportCommon.ImportType, importFields As List(Of DataImportField), useUPID As Boolean)
        With importFields

            'The UPID from the pupil 
            If useUPID = True Then
                .Add(New DataImportField(ImportType, "tblContact", "PupilUPID", "PupilUPID", GetType(String), False, 0, False, 0, False, True, False))
                .Add(New DataImportField(ImportType, "tblContact", "PupilNo", "PupilNumber", GetType(String), False, 0, False, 0, False, False, False))
            Else
                .Add(New DataImportField(ImportType, "tblContact", "PupilUPID", "PupilUPID", GetType(Int32), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblContact", "PupilNo", "PupilNumber", GetType(Int32), False, 0, False, 0, False, True, False))
            End If

            .Add(New DataImportField(ImportType, "tblContact", "LastName", "PupilLastName", GetType(String), False, "", False, 30, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "PupilFirstName", GetType(String), False, "", False, 30, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "PupilDateOfBirth", GetType(String), False, "", False, 30, False, False, False))

            ' The field name PupilNewSchoolDFESNo is the DataTable column the import reads to look
            ' up the destination school.
            .Add(New DataImportField(ImportType, "tblPupilSchool", "CurrentSchoolDFESNo", "PupilNewSchoolDFESNo", GetType(String), False, "", False, 20, False, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "ContactName", "PupilNewSchoolName", GetType(String), False, "", False, 100, False, False, False))

        End With
    End Sub

    ''' <summary>
    ''' Adds one error per missing required value in the row and never stops early, so a row missing
    ''' both its identifier and its DFES number yields two messages.
    ''' </summary>
    Public Sub ValidateBulkPupilSchoolTransfers(wRow As Infragistics.Documents.Excel.WorksheetRow, validationResult As DataImportValidationResult, useUPID As Boolean)

        '=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-
        'make sure we have the basic information such as the unique pupil id and the new school DFESNo
        '=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-

        Dim iPos As Integer = 0

        ' The cell is read at iPos, a counter starting at 0, not at the dictionary key, so this
        ' relies on ValidHeaders enumerating in worksheet column order from column 0.
        For Each kvpHeader As KeyValuePair(Of Integer, DataImportField) In validationResult.ValidHeaders

            If useUPID = True Then
                If kvpHeader.Value.FieldName.ToLower = "pupilupid" Then
                    If wRow.Cells(iPos).Value Is Nothing OrElse wRow.Cells(iPos).Value.ToString() = "" Then
                        ' wRow.Index is zero-based, so the worksheet row at index 1 is reported as
                        ' row 2.
                        validationResult.InvalidData.Add(String.Format("ERROR - There is no UPID at row {0} and this is required", wRow.Index + 1))
                    End If
                End If
            Else
                If kvpHeader.Value.FieldName.ToLower = "pupilnumber" Then
                    If wRow.Cells(iPos).Value Is Nothing OrElse wRow.Cells(iPos).Value.ToString() = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - There is no Pupil Number at row {0} and this is required", wRow.Index + 1))
                    End If
                End If
            End If


            ' Checked in both modes, since every transfer needs a destination school.
            If kvpHeader.Value.FieldName.ToLower = "pupilnewschooldfesno" Then
                If wRow.Cells(iPos).Value Is Nothing OrElse wRow.Cells(iPos).Value.ToString() = "" Then
                    validationResult.InvalidData.Add(String.Format("ERROR - There is no DFESNo at row {0} and this is required", wRow.Index + 1))
                End If
            End If

            iPos += 1
        Next
    End Sub

    ''' <summary>
    ''' Rows are processed independently; each one updates at most one pupil's school through
    ''' updatecontext, and rows that cannot be matched to a school are reported rather than thrown.
    ''' </summary>
    Public Sub ImportBulkPupilSchoolTransfers(importResult As DataImportResult, useUPID As Boolean, dateOfTransfer As Date, DTDataImport As DataTable, processProgressReporter As Tortenix.CoreV4.ProcessProgessReporter, validationResult As DataImportValidationResult, updatecontext As Tortenix.DataObject.UpdateContext)
        Dim dataPupil As New Tortenix.Dashboard.Pupil(m_ConnectionKey)
        Dim dataSchool As New Tortenix.Dashboard.School(m_ConnectionKey)
        Dim iRowIndex As Integer = 0
        For Each drImport As DataRow In DTDataImport.Rows
            iRowIndex += 1
            ' Progress is 1-based: the third of ten rows reports 3 of 10.
            processProgressReporter.SetProgress("Import Pupil transfers", iRowIndex, DTDataImport.Rows.Count)

            '=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-
            'check the school exists we should not try and create new schools as part of this import process
            '=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-
            Dim CurrentSchool As Tortenix.DataObject.Models.tblSchool = dataSchool.GetSchoolByDFESNo(drImport("PupilNewSchoolDFESNo"))
            ' Nothing means no school has that DFES number; a school found with an empty SchoolID
            ' is reported separately as a missing school.
            If CurrentSchool IsNot Nothing Then

                Dim SchoolID As Guid = CurrentSchool.SchoolID
                If SchoolID <> Guid.Empty Then

                    '=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-
                    'check the pupil exists, if so then move the pupil to the new school
                    '=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-

                    Dim CurrentPupil As New Tortenix.DataObject.Models.tblPupil
                    If useUPID = True Then
                        CurrentPupil = dataPupil.GetPupilByUPID(drImport("PupilUPID"))
                    Else
                        CurrentPupil = dataPupil.GetPupilByPupilNo(drImport("PupilNumber"))
                    End If
                    ' A pupil lookup that returns Nothing adds neither a count nor a message for
                    ' the row.
                    If Not CurrentPupil Is Nothing Then

                        Dim PupilID As Guid = CurrentPupil.PupilID
                        If PupilID <> Guid.Empty Then

                            ' The update is skipped when the pupil is already at this school for
                            ' the transfer date, but the row still counts as imported.
                            If dataPupil.CheckPupilSchool(PupilID, SchoolID, dateOfTransfer) <> Tortenix.Dashboard.Pupil.PupilSchoolCheck.AtThisSchool Then
                                'Update
                                dataPupil.UpdatePupilSchool(updatecontext, PupilID, SchoolID, dateOfTransfer)
                            End If
                            importResult.RecordsImported += 1

                        Else
                            ' The names are only used to word the not-found message.
                            Dim firstname As String = IIf(drImport("PupilFirstName").ToString() = "", "", drImport("PupilFirstName"))
                            Dim lastname As String = IIf(drImport("PupilLastName").ToString() = "", "", drImport("PupilLastName"))

                            importResult.Information.Add(String.Format("Pupil {0} {1} does not exist", firstname, lastname))
                        End If

                    End If
                Else
                    Dim schoolname As String = IIf(drImport("PupilNewSchoolName").ToString() = "", "", drImport("PupilNewSchoolName"))
                    importResult.Information.Add(String.Format("School {0} does not exist", schoolname))
                End If
            Else
                importResult.Information.Add(String.Format("School DFESNo {0} is not valid", drImport("PupilNewSchoolDFESNo")))
            End If

        Next
        ' Clears the progress display once every row has been visited.
        processProgressReporter.ResetProgress()
    End Sub

End Class
