' Checks spreadsheet rows for the two required pupil name cells and imports pupil rows from a
' DataTable into the database. ValidatePupil puts each worksheet row into the valid or invalid
' list of the ValidationData it is given, and adds messages to the shared validation result.
' ImportPupil first caches every key stage, year group and pupil-only group. For each row it then
' finds or creates the matching records by description, and inserts the pupil unless one with the
' same surname and first name already exists. The create...Lookup functions copy display fields
' from a model record into a new lookup DTO.
Imports System.Text
Imports Tortenix.Dashboard.DataImportCommon
Imports Tortenix.Dashboard.PupilClass
Imports Tortenix.DataObject
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy


Partial Public Class DataImportPupil
    Private datatable As DataTable
    Private processProgressReporter As CoreV4.ProcessProgessReporter
    Private Validationdata As DataImportValidationResult
    Private updateContext As UpdateContext

    ''' <summary>
    ''' The header's position in ValidHeaders is used as the cell index, so headers must be in the
    ''' same order as the worksheet columns. Only the surname and first name columns are checked, so
    ''' a sheet with neither header passes every row. Row and column in messages are one-based: a
    ''' row with Index 4 and a gap at column 0 is reported as R5 C1.
    ''' </summary>
    Public Sub ValidatePupil(wRow As Infragistics.Documents.Excel.WorksheetRow, validationResult As DataImportValidationResult, validationData As ValidationData)
        ' Pupil Validataion
        Dim pupilSurnameHeader As Integer = 0
        Dim pupilFirstNameHeader As Integer = 0
        Dim columnCount As Integer = 0
        Dim validationErrors As Integer = 0
        For Each header In validationResult.ValidHeaders
            If header.Value.FieldName.ToLower = "pupilsurname" Then
                pupilSurnameHeader = columnCount
                ' Appending the cell value to a StringBuilder turns whatever type it holds into
                ' text, so a value that renders as an empty string counts as missing, just like an
                ' empty cell.
                Dim pupil As New StringBuilder
                pupil.Append(wRow.Cells(columnCount).Value)
                If wRow.Cells(columnCount).Value Is Nothing OrElse pupil.ToString = "" Then
                    validationResult.InvalidData.Add(String.Format("ERROR - Pupil at R{0} C{1} does not have a SurName and this is required", wRow.Index + 1, columnCount + 1))
                    validationErrors += 1
                End If
            End If
            If header.Value.FieldName.ToLower = "pupilfirstname" Then
                pupilFirstNameHeader = columnCount
                Dim pupil As New StringBuilder
                pupil.Append(wRow.Cells(columnCount).Value)
                If wRow.Cells(columnCount).Value Is Nothing OrElse pupil.ToString = "" Then
                    validationResult.InvalidData.Add(String.Format("ERROR - Pupil at R{0} C{1} does not have a First Name and this is required", wRow.Index + 1, columnCount + 1))
                    validationErrors += 1
                End If
            End If
            columnCount += 1
        Next
        ' A row with either name missing goes to InvalidData as a whole, while its messages stay
        ' in validationResult.
        If validationErrors = 0 Then
            validationData.ValidData.Add(wRow)
        Else
            validationData.InvalidData.Add(wRow)
        End If

    End Sub

    ''' <summary>
    ''' No return type is declared, so the DTO comes back as Object. Only the description is copied
    ''' and no ID is set here.
    ''' </summary>
    Function createKeyStageLookup(tblKeyStage As DataObject.Models.tblKeyStage)
        Dim tblLookup As New Tortenix.DataObject.dtoKeyStageLookup
        tblLookup.KeyStageDsc = tblKeyStage.KeyStageDsc
        Return tblLookup
    End Function

    ''' <summary>
    ''' Copies the year group description and number into a new lookup DTO, returned as Object.
    ''' </summary>
    Function createYearGroupLookup(tblYearGroup As DataObject.Models.tblYearGroup)
        Dim tblLookup As New Tortenix.DataObject.dtoYearGroupLookup
        tblLookup.YearGroupDsc = tblYearGroup.YearGroupDsc
        tblLookup.YearGroupNo = tblYearGroup.YearGroupNo
        Return tblLookup
    End Function

    ''' <summary>
    ''' Copies description and notes, and leaves the lookup's other members at their defaults.
    ''' </summary>
    Function createPupilOnlyGroupLookup(tblPupilOnlyGroup As DataObject.Models.tblPupilOnlyGroup)
        Dim tblLookup As New Tortenix.DataObject.dtoPupilOnlyGroupLookup
        tblLookup.PupilOnlyGroupDsc = tblPupilOnlyGroup.PupilOnlyGroupDsc
        tblLookup.PupilOnlyGroupNotes = tblPupilOnlyGroup.PupilOnlyGroupNotes
        Return tblLookup
    End Function

    ''' <summary>
    ''' The full name comes from tblPupil.getFullName, so its format is whatever that method builds.
    ''' </summary>
    Function createPupilLookup(tblPupil As DataObject.Models.tblPupil)
        Dim tblLookup As New Tortenix.DataObject.dtoPupilLookup
        tblLookup.PupilFullName = tblPupil.getFullName

        Return tblLookup
    End Function

    ''' <summary>
    ''' Groups are matched by description against caches filled once before the loop. A group
    ''' created for one row is added to its cache, so later rows with the same description reuse it
    ''' instead of inserting again. Each new record is written through _updateContext as soon as it
    ''' is built. DTDataImport needs KeyStageDescription, YearGroupDescription,
    ''' PupilOnlyGroupDescription, PupilSurname and PupilFirstName columns, or row.Item throws.
    ''' </summary>
    Public Sub ImportPupil(importResult As DataImportResult, DTDataImport As Data.DataTable, _processProgressReporter As CoreV4.ProcessProgessReporter, validationResult As DataImportValidationResult, _updateContext As UpdateContext)
        Dim KeyStages As New List(Of Tortenix.DataObject.Models.tblKeyStage)
        Dim lookupkeystages As New List(Of Tortenix.DataObject.dtoKeyStageLookup)
        Dim YearGroups As New List(Of Tortenix.DataObject.Models.tblYearGroup)
        Dim lookupyeargroups As New List(Of Tortenix.DataObject.dtoYearGroupLookup)
        Dim PupilOnlyGroups As New List(Of Tortenix.DataObject.Models.tblPupilOnlyGroup)
        Dim lookuppupilonlygroup As New List(Of Tortenix.DataObject.dtoPupilOnlyGroupLookup)
        ' Each cache is built in two steps: the lookup gives the IDs, then each full record is
        ' fetched by ID with one call per record.
        Using _KeyStage As New KeyStage(m_ConnectionKey)
            lookupkeystages = _KeyStage.KeyStageLookup(False)
            For Each keystage In lookupkeystages
                KeyStages.Add(_KeyStage.GetKeyStage(keystage.ID, False))
            Next
        End Using
        Using _YearGroup As New YearGroup(m_ConnectionKey)
            lookupyeargroups = _YearGroup.YearGroupLookup(False, , -1)
            For Each yeargroup In lookupyeargroups
                YearGroups.Add(_YearGroup.GetYearGroup(yeargroup.ID))
            Next
        End Using
        Using _PupilOnlyGroup As New PupilOnlyGroup(m_ConnectionKey)
            lookuppupilonlygroup = _PupilOnlyGroup.PupilOnlyGrouplookup(False)
            For Each pupilonlygroup In lookuppupilonlygroup
                PupilOnlyGroups.Add(_PupilOnlyGroup.GetPupilOnlyGroup(pupilonlygroup.ID))
            Next
        End Using
        ' progressCount is reported before it is incremented, so the first row shows 0 of N and
        ' the last shows N-1 of N.
        Dim progressCount As Integer = 0
        For Each row As DataRow In DTDataImport.Rows
            _processProgressReporter.SetProgress("Importing Pupils", progressCount, DTDataImport.Rows.Count)
            progressCount += 1
            Dim newPupil As New Tortenix.DataObject.Models.tblPupil
            Dim KeyStageExists As Boolean = False
            Dim YearGroupExists As Boolean = False
            Dim pupilOnlyGroupExists As Boolean = False
            ' The loop does not stop on a match, so if several cached key stages share the
            ' description, the last one wins.
            For Each existingkeystage In KeyStages
                If existingkeystage.KeyStageDsc = row.Item("KeyStageDescription") Then
                    newPupil.KeyStage = existingkeystage.KeyStage
                    KeyStageExists = True
                End If
            Next
            ' The new key stage is built from the row by DataImportCommon.setKeyStage and given
            ' the row's description, so later rows find it in the cache.
            If KeyStageExists = False Then
                Dim newKeyStage As DataObject.Models.tblKeyStage = DirectCast(DataImportCommon.setKeyStage(row), DataObject.Models.tblKeyStage)
                newKeyStage.KeyStageDsc = row.Item("KeyStageDescription")
                newPupil.KeyStage = newKeyStage.KeyStage
                Using _KeyStage As New KeyStage(m_ConnectionKey)
                    _KeyStage.UpdateKeyStage(_updateContext, newKeyStage)
                End Using
                KeyStages.Add(newKeyStage)
            End If
            For Each existingYearGroup In YearGroups
                If existingYearGroup.YearGroupDsc = row.Item("YearGroupDescription") Then
                    newPupil.YearGroup = existingYearGroup.YearGroup
                    YearGroupExists = True
                End If
            Next
            ' This is the same find-or-create step for the year group. The new record joins
            ' YearGroups after it is saved.
            If YearGroupExists = False Then
                Dim newYearGroup As DataObject.Models.tblYearGroup = DirectCast(DataImportCommon.setYearGroup(row), DataObject.Models.tblYearGroup)
                newYearGroup.YearGroupDsc = row.Item("YearGroupDescription")
                newPupil.YearGroup = newYearGroup.YearGroup
                Using _YearGroup As New YearGroup(m_ConnectionKey)
                    _YearGroup.UpdateYearGroup(_updateContext, newYearGroup)
                End Using
                YearGroups.Add(newYearGroup)
            End If
            For Each existingpupilOnlyGroup In PupilOnlyGroups
                If existingpupilOnlyGroup.PupilOnlyGroupDsc = row.Item("PupilOnlyGroupDescription") Then
                    newPupil.PupilOnlyGroup = existingpupilOnlyGroup.PupilOnlyGroup
                    pupilOnlyGroupExists = True
                End If
            Next
            ' This is the same find-or-create step for the pupil-only group.
            If pupilOnlyGroupExists = False Then
                Dim newPupilonlyGroup As DataObject.Models.tblPupilOnlyGroup = DirectCast(DataImportCommon.setPupilOnlyGroup(row), DataObject.Models.tblPupilOnlyGroup)
                newPupilonlyGroup.PupilOnlyGroupDsc = row.Item("PupilOnlyGroupDescription")
                newPupil.PupilOnlyGroup = newPupilonlyGroup.PupilOnlyGroup
                Using _PupilOnlyGroup As New PupilOnlyGroup(m_ConnectionKey)
                    _PupilOnlyGroup.UpdatePupilOnlyGroup(_updateContext, newPupilonlyGroup)
                End Using
                PupilOnlyGroups.Add(newPupilonlyGroup)
            End If
            Dim existingPupil As DataObject.Models.tblPupil
            ' Surname and first name are chained into one ProxyParam for GetPupilByName. A Nothing
            ' result is treated as meaning no pupil has that name pair.
            Using _Pupil As New Pupil(m_ConnectionKey)
                Dim addCmd As ProxyParam = New ProxyParam("PupilSurname", row.Item("PupilSurname"))
                addCmd.AddParam(New ProxyParam("PupilFirstName", row.Item("PupilFirstName")))
                existingPupil = _Pupil.GetPupilByName(addCmd)

            End Using
            If existingPupil Is Nothing Then
                ' The inserted pupil is built from the row by DataImportCommon.setPupil.
                ' RecordsImported counts only these inserts.
                Dim InsertPupil As DataObject.Models.tblPupil = DirectCast(DataImportCommon.setPupil(row), DataObject.Models.tblPupil)
                Using _Pupil As New Pupil(m_ConnectionKey)
                    _Pupil.UpdatePupil(_updateContext, InsertPupil)
                    importResult.RecordsImported += 1
                End Using
            Else
                ' Existing pupils are skipped with an information message rather than an error, so
                ' the rest of the table still imports.
                importResult.Information.Add(String.Format("{0} {1} already exists in the database pupil therefore not been imported.", row.Item("PupilFirstName"), row.Item("PupilSurName")))
            End If

        Next
        _processProgressReporter.ResetProgress()

    End Sub
End Class
