' Imports spreadsheet rows as lesson schedules for several import types. AddScheduleImportFields
' declares the expected columns for each type. ValidateSchedule checks one worksheet row against
' the valid headers and the reference data, then files the row as valid or invalid.
' ImportSchedules turns each DataTable row into an activity plan with provisions, schedules and
' teacher line details, looking up or creating activities and zero charge rates along the way. The
' connection context and import type stored by the constructor are shared by all of this, and
' ImportSchedules reads looked-up schools, centres and groups without a Nothing check, so it
' depends on its rows having passed ValidateSchedule.
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Infragistics.Documents.Excel
Imports Tortenix.DataObject.FilterExpression
Public Class DataImportSchedule
    ''' <summary>
    ''' Connection context handed to every data-access object this class creates, including the
    ''' short-lived ones opened inside Using blocks for each row.
    ''' </summary>
    Dim m_ConnectionKey As Tortenix.DataObject.ConnectionContext
    ''' <summary>
    ''' Helper built in the constructor with the same connection and import type; ImportSchedules
    ''' reads DataImportCommon.HWeekDays to turn a lesson day name into a day value.
    ''' </summary>
    Dim DataImportCommon As DataImportCommon
    ''' <summary>
    ''' Import type fixed at construction. ImportSchedules branches on this stored value, while
    ''' AddScheduleImportFields uses the type passed in as its argument, so the two can differ if a
    ''' caller passes another type.
    ''' </summary>
    Dim m_ImportType As DataImportCommon.ImportType
    ''' <summary>
    ''' Stores the connection and import type before building the DataImportCommon helper, because
    ''' the helper is created from both values.
    ''' </summary>
    Public Sub New(ConnectionKey As ConnectionContext, ImportType As DataImportCommon.ImportType)
        m_ConnectionKey = ConnectionKey
        m_ImportType = ImportType
        DataImportCommon = New DataImportCommon(m_ConnectionKey, ImportType)
    End Sub
    ''' <summary>
    ''' Appends the column definitions for one import type to the caller's list without clearing it,
    ''' so calling it twice adds duplicates. A type that matches none of the branches, such as
    ''' UpdateSchoolContactInfo or WaitingList, adds nothing. Each branch adds 16 fields, except the
    ''' teacher-time branch, which adds 17.
    ''' </summary>
    Public Sub AddScheduleImportFields(ImportType As DataImportCommon.ImportType, importFields As List(Of DataImportField))

        ' Teacher-time billing is the only type that also gets a Charge column. It differs from
        ' the other branches in the trailing flags of the three teacher name fields.
        If ImportType = DataImportCommon.ImportType.SchoolBilledSchedulesByTeacherTime Then
            With importFields
                ' The fourth argument is the column name that ImportSchedules later reads from the
                ' DataTable row (row("LessonDescription") here), so renaming it means changing
                ' those reads too. The second and third arguments name the table and column the
                ' value belongs to.
                .Add(New DataImportField(ImportType, "tblActivityPlan", "ActivityPlanDsc", "LessonDescription", GetType(String), False, "", False, 50, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivity", "ActivityDsc", "ActivityDescription", GetType(String), False, "", False, 30, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivityGroup", "ActivityGroupDsc", "ActivityGroupDescription", GetType(String), False, "", False, 30, False, True, False))
                .Add(New DataImportField(ImportType, "tblContact", "ContactName", "SchoolName", GetType(String), False, "", False, 100, False, True, False))
                ' Date fields take Nothing as their default, while numeric fields take 0 and most
                ' text fields take an empty string.
                .Add(New DataImportField(ImportType, "tblActivityPlan", "StartDate", "StartDate", GetType(Date), False, Nothing, False, 0, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "EndDate", "EndDate", GetType(Date), False, Nothing, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "Duration", "LessonDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "LessonTime", "LessonTime", GetType(Decimal), False, Nothing, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "LessonDay", "LessonDay", GetType(String), False, "", False, 10, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "BreakTime", "BreakTimeDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "TravelTime", "TravelTimeDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "TeacherMileage", "TeacherMileage", GetType(Integer), False, 0, False, 0, False, False, False))
                ' The teacher name fields are String-typed but have a default of 0.
                ' ImportSchedules skips the teacher line detail when any of the three reads as
                ' "0", so this default and that check must stay in step.
                .Add(New DataImportField(ImportType, "tblContact", "Title", "TeacherTitle", GetType(String), False, 0, False, 10, False, True, True))
                .Add(New DataImportField(ImportType, "tblContact", "FirstName", "TeacherFirstName", GetType(String), False, 0, False, 30, False, True, True))
                .Add(New DataImportField(ImportType, "tblContact", "LastName", "TeacherLastName", GetType(String), False, 0, False, 30, False, True, True))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "Notes", "LessonNotes", GetType(String), False, "", False, 0, False, False, False))
                ' Charge holds a rate description. ValidateSchedule checks it against activity
                ' rates fetched with the "T" code, and ImportSchedules matches it against
                ' ActivityRateLookup.
                .Add(New DataImportField(ImportType, "tblActivityRate", "ActivityRate", "Charge", GetType(String), False, "", False, 50, False, False, False))
            End With
        ElseIf ImportType = DataImportCommon.ImportType.SchoolSchedulesPayerBilled OrElse ImportType = DataImportCommon.ImportType.SchoolBilledSchedulesPerPupil Then
            ' Payer-billed and per-pupil school schedules share this list, which names the venue
            ' SchoolName like the teacher-time list but has no Charge column.
            With importFields
                .Add(New DataImportField(ImportType, "tblActivityPlan", "ActivityPlanDsc", "LessonDescription", GetType(String), False, "", False, 50, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivity", "ActivityDsc", "ActivityDescription", GetType(String), False, "", False, 30, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivityGroup", "ActivityGroupDsc", "ActivityGroupDescription", GetType(String), False, "", False, 30, False, True, False))
                .Add(New DataImportField(ImportType, "tblContact", "ContactName", "SchoolName", GetType(String), False, "", False, 100, False, True, False))
                ' In this branch only, StartDate passes False as its eleventh argument, where
                ' every other branch passes True.
                .Add(New DataImportField(ImportType, "tblActivityPlan", "StartDate", "StartDate", GetType(Date), False, Nothing, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "EndDate", "EndDate", GetType(Date), False, Nothing, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "Duration", "LessonDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "LessonTime", "LessonTime", GetType(Decimal), False, Nothing, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "LessonDay", "LessonDay", GetType(String), False, "", False, 10, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "BreakTime", "BreakTimeDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "TravelTime", "TravelTimeDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "TeacherMileage", "TeacherMileage", GetType(Integer), False, 0, False, 0, False, False, False))
                ' In every branch except teacher-time billing, the three teacher name fields end
                ' with the flags True, False, True instead of False, True, True.
                .Add(New DataImportField(ImportType, "tblContact", "Title", "TeacherTitle", GetType(String), False, 0, False, 10, True, False, True))
                .Add(New DataImportField(ImportType, "tblContact", "FirstName", "TeacherFirstName", GetType(String), False, 0, False, 30, True, False, True))
                .Add(New DataImportField(ImportType, "tblContact", "LastName", "TeacherLastName", GetType(String), False, 0, False, 30, True, False, True))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "Notes", "LessonNotes", GetType(String), False, "", False, 0, False, False, False))
            End With
        ElseIf ImportType = DataImportCommon.ImportType.AllowanceActivitySchool Then
            ' Allowance activities at a school use the same columns as the payer-billed list
            ' above, except that the eleventh argument for StartDate is True.
            With importFields
                .Add(New DataImportField(ImportType, "tblActivityPlan", "ActivityPlanDsc", "LessonDescription", GetType(String), False, "", False, 50, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivity", "ActivityDsc", "ActivityDescription", GetType(String), False, "", False, 30, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivityGroup", "ActivityGroupDsc", "ActivityGroupDescription", GetType(String), False, "", False, 30, False, True, False))
                .Add(New DataImportField(ImportType, "tblContact", "ContactName", "SchoolName", GetType(String), False, "", False, 100, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "StartDate", "StartDate", GetType(Date), False, Nothing, False, 0, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "EndDate", "EndDate", GetType(Date), False, Nothing, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "Duration", "LessonDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "LessonTime", "LessonTime", GetType(Decimal), False, Nothing, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "LessonDay", "LessonDay", GetType(String), False, "", False, 10, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "BreakTime", "BreakTimeDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "TravelTime", "TravelTimeDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "TeacherMileage", "TeacherMileage", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblContact", "Title", "TeacherTitle", GetType(String), False, 0, False, 10, True, False, True))
                .Add(New DataImportField(ImportType, "tblContact", "FirstName", "TeacherFirstName", GetType(String), False, 0, False, 30, True, False, True))
                .Add(New DataImportField(ImportType, "tblContact", "LastName", "TeacherLastName", GetType(String), False, 0, False, 30, True, False, True))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "Notes", "LessonNotes", GetType(String), False, "", False, 0, False, False, False))
            End With
        ElseIf ImportType = DataImportCommon.ImportType.AllowanceActivityCentre Then
            With importFields
                .Add(New DataImportField(ImportType, "tblActivityPlan", "ActivityPlanDsc", "LessonDescription", GetType(String), False, "", False, 50, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivity", "ActivityDsc", "ActivityDescription", GetType(String), False, "", False, 30, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivityGroup", "ActivityGroupDsc", "ActivityGroupDescription", GetType(String), False, "", False, 30, False, True, False))
                ' Centre-based types name the venue column CentreName instead of SchoolName.
                ' ImportSchedules reads row("CentreName") for these types and row("SchoolName")
                ' for the school types.
                .Add(New DataImportField(ImportType, "tblContact", "ContactName", "CentreName", GetType(String), False, "", False, 100, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "StartDate", "StartDate", GetType(Date), False, Nothing, False, 0, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "EndDate", "EndDate", GetType(Date), False, Nothing, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "Duration", "LessonDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "LessonTime", "LessonTime", GetType(Decimal), False, Nothing, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "LessonDay", "LessonDay", GetType(String), False, "", False, 10, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "BreakTime", "BreakTimeDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "TravelTime", "TravelTimeDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "TeacherMileage", "TeacherMileage", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblContact", "Title", "TeacherTitle", GetType(String), False, 0, False, 10, True, False, True))
                .Add(New DataImportField(ImportType, "tblContact", "FirstName", "TeacherFirstName", GetType(String), False, 0, False, 30, True, False, True))
                .Add(New DataImportField(ImportType, "tblContact", "LastName", "TeacherLastName", GetType(String), False, 0, False, 30, True, False, True))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "Notes", "LessonNotes", GetType(String), False, "", False, 0, False, False, False))
            End With
        ElseIf ImportType = DataImportCommon.ImportType.CentreSchedules Then
            With importFields
                ' Centre schedules use the same columns as centre allowance activities.
                .Add(New DataImportField(ImportType, "tblActivityPlan", "ActivityPlanDsc", "LessonDescription", GetType(String), False, "", False, 50, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivity", "ActivityDsc", "ActivityDescription", GetType(String), False, "", False, 30, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivityGroup", "ActivityGroupDsc", "ActivityGroupDescription", GetType(String), False, "", False, 30, False, True, False))
                .Add(New DataImportField(ImportType, "tblContact", "ContactName", "CentreName", GetType(String), False, "", False, 100, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "StartDate", "StartDate", GetType(Date), False, Nothing, False, 0, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "EndDate", "EndDate", GetType(Date), False, Nothing, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "Duration", "LessonDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "LessonTime", "LessonTime", GetType(Decimal), False, Nothing, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "LessonDay", "LessonDay", GetType(String), False, "", False, 10, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "BreakTime", "BreakTimeDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "TravelTime", "TravelTimeDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "TeacherMileage", "TeacherMileage", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblContact", "Title", "TeacherTitle", GetType(String), False, 0, False, 10, True, False, True))
                .Add(New DataImportField(ImportType, "tblContact", "FirstName", "TeacherFirstName", GetType(String), False, 0, False, 30, True, False, True))
                .Add(New DataImportField(ImportType, "tblContact", "LastName", "TeacherLastName", GetType(String), False, 0, False, 30, True, False, True))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "Notes", "LessonNotes", GetType(String), False, "", False, 0, False, False, False))
            End With
        ElseIf ImportType = DataImportCommon.ImportType.GroupSchedules Then
            With importFields
                .Add(New DataImportField(ImportType, "tblActivityPlan", "ActivityPlanDsc", "LessonDescription", GetType(String), False, "", False, 50, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivity", "ActivityDsc", "ActivityDescription", GetType(String), False, "", False, 30, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivityGroup", "ActivityGroupDsc", "ActivityGroupDescription", GetType(String), False, "", False, 30, False, True, False))
                ' Group schedules name the column GroupName. ImportSchedules resolves it to a
                ' group ID and sets no venue or customer contact for this type.
                .Add(New DataImportField(ImportType, "tblContact", "ContactName", "GroupName", GetType(String), False, "", False, 100, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "StartDate", "StartDate", GetType(Date), False, Nothing, False, 0, False, True, False))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "EndDate", "EndDate", GetType(Date), False, Nothing, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "Duration", "LessonDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "LessonTime", "LessonTime", GetType(Decimal), False, Nothing, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblSchedule", "LessonDay", "LessonDay", GetType(String), False, "", False, 10, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "BreakTime", "BreakTimeDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "TravelTime", "TravelTimeDuration", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblTeacherContractLineDetail", "TeacherMileage", "TeacherMileage", GetType(Integer), False, 0, False, 0, False, False, False))
                .Add(New DataImportField(ImportType, "tblContact", "Title", "TeacherTitle", GetType(String), False, 0, False, 10, True, False, True))
                .Add(New DataImportField(ImportType, "tblContact", "FirstName", "TeacherFirstName", GetType(String), False, 0, False, 30, True, False, True))
                .Add(New DataImportField(ImportType, "tblContact", "LastName", "TeacherLastName", GetType(String), False, 0, False, 30, True, False, True))
                .Add(New DataImportField(ImportType, "tblActivityPlan", "Notes", "LessonNotes", GetType(String), False, "", False, 0, False, False, False))
            End With
        End If
    End Sub
    ''' <summary>
    ''' Checks one worksheet row and appends an "ERROR - ..." message to
    ''' validationResult.InvalidData for each problem found. It then adds the row to
    ''' validationData.ValidData or InvalidData depending on whether any message was added for this
    ''' row. Row numbers in the messages are wRow.Index + 1, so they are one-based.
    ''' </summary>
    Public Sub ValidateSchedule(wRow As WorksheetRow, validationResult As DataImportValidationResult, validationData As ValidationData)
        Dim colCount As Integer = 0
        Dim hasTitle As Boolean = False
        Dim hasFirstName As Boolean = False
        Dim hasLastName As Boolean = False
        Dim teacherTitle As String = ""
        Dim teacherFirstname As String = ""
        Dim teacherLastName As String = ""
        Dim mandatoryFields As Integer = 0
        ' Snapshot of the existing error count. The final check compares against it, so errors
        ' left over from earlier rows do not mark this row invalid.
        Dim errorCount As Integer = validationResult.InvalidData.Count
        ' colCount is the cell index for the current header, so the headers in ValidHeaders must
        ' be in the same order as the worksheet columns. Otherwise each check reads a neighbouring
        ' cell.
        For Each header In validationResult.ValidHeaders
            ' Counts headers whose field name contains any of six names. The row-independent check
            ' after the loop needs at least 4 of them.
            If header.Value.FieldName.Contains("LessonDescription") OrElse header.Value.FieldName.Contains("ActivityDescription") OrElse header.Value.FieldName.Contains("SchoolName") OrElse header.Value.FieldName.Contains("CentreName") OrElse header.Value.FieldName.Contains("GroupName") OrElse header.Value.FieldName.Contains("StartDate") Then
                mandatoryFields += 1
            End If

            If header.Value.FieldName.ToLower = "lessondescription" Then
                ' A missing cell (Nothing) and a cell whose text is empty both count as blank.
                If wRow.Cells(colCount).Value Is Nothing OrElse wRow.Cells(colCount).Value.ToString = "" Then
                    validationResult.InvalidData.Add(String.Format("ERROR - Lesson at Row {0} does not have a Lesson Description and this is required", wRow.Index + 1))
                End If
            End If
            If header.Value.FieldName.ToLower = "activitydescription" Then
                If wRow.Cells(colCount).Value Is Nothing OrElse wRow.Cells(colCount).Value.ToString = "" Then
                    validationResult.InvalidData.Add(String.Format("ERROR - Lesson at Row {0} does not have an Activity Description and this is required", wRow.Index + 1))
                End If
            End If
            If header.Value.FieldName.ToLower = "activitygroupdescription" Then
                If wRow.Cells(colCount).Value Is Nothing OrElse wRow.Cells(colCount).Value.ToString = "" Then
                    validationResult.InvalidData.Add(String.Format("ERROR - Lesson at Row {0} does not have an Activity Group Description and this is required", wRow.Index + 1))
                End If
            End If
            ' A school name is only looked up when the cell is not Nothing, so a missing school
            ' cell raises no error here, unlike the centre and group columns below.
            If header.Value.FieldName.ToLower = "schoolname" Then
                If wRow.Cells(colCount).Value IsNot Nothing Then
                    Dim tblSchool As New Tortenix.DataObject.Models.tblSchool
                    Using School As New School(m_ConnectionKey)
                        ' The raw cell value is passed to GetSchoolByName, and a Nothing result
                        ' means no school matched.
                        tblSchool = School.GetSchoolByName(wRow.Cells(colCount).Value)
                    End Using
                    If tblSchool Is Nothing Then
                        validationResult.InvalidData.Add(String.Format("ERROR - School on Row {0} does not exist", wRow.Index + 1))
                    End If
                End If
            End If
            ' For centres, a blank cell and an unknown name produce the same "does not exist"
            ' message.
            If header.Value.FieldName.ToLower = "centrename" Then
                If wRow.Cells(colCount).Value Is Nothing OrElse wRow.Cells(colCount).Value.ToString = "" Then

                    validationResult.InvalidData.Add(String.Format("ERROR - Centre on Row {0} does not exist", wRow.Index + 1))
                Else
                    Dim tblCentre As New Tortenix.DataObject.Models.tblCentre
                    Using Centre As New Centre(m_ConnectionKey)
                        tblCentre = Centre.GetCentreByName(wRow.Cells(colCount).Value)
                    End Using
                    If tblCentre Is Nothing Then
                        validationResult.InvalidData.Add(String.Format("ERROR - Centre on Row {0} does not exist", wRow.Index + 1))
                    End If

                End If
            End If
            ' Group names are checked the same way as centre names: blank or unmatched both give
            ' the same error.
            If header.Value.FieldName.ToLower = "groupname" Then
                If wRow.Cells(colCount).Value Is Nothing OrElse wRow.Cells(colCount).Value.ToString = "" Then

                    validationResult.InvalidData.Add(String.Format("ERROR - Group on Row {0} does not exist", wRow.Index + 1))
                Else
                    Dim tblGroup As New Tortenix.DataObject.Models.tblGroup
                    Using Group As New Group(m_ConnectionKey)
                        tblGroup = Group.GetGroupByName(wRow.Cells(colCount).Value)
                    End Using
                    If tblGroup Is Nothing Then
                        validationResult.InvalidData.Add(String.Format("ERROR - Group on Row {0} does not exist", wRow.Index + 1))
                    End If
                End If
            End If
            ' Charge is optional. It is only looked up when the cell has text, and an unmatched
            ' description is reported as an error.
            If header.Value.FieldName.ToLower = "charge" AndAlso wRow.Cells(colCount).Value IsNot Nothing AndAlso wRow.Cells(colCount).Value.ToString <> "" Then
                Dim Rate As tblActivityRate
                Using ActivityRate As New ActivityRate(m_ConnectionKey)
                    Rate = ActivityRate.GetActivityRateByDescription(wRow.Cells(colCount).Value.ToString, "T")
                End Using
                If Rate Is Nothing Then
                    validationResult.InvalidData.Add(String.Format("ERROR - Charge on Row {0} does not exist", wRow.Index + 1))
                End If
            End If
            ' Start Date is required per row, whereas End Date is not checked here at all.
            If header.Value.FieldName.ToLower = "startdate" Then
                If wRow.Cells(colCount).Value Is Nothing OrElse wRow.Cells(colCount).Value.ToString = "" Then
                    validationResult.InvalidData.Add(String.Format("ERROR - Lesson at Row {0} does not have a Start Date and this is required", wRow.Index + 1))
                End If
            End If
            ' The teacher cells only record presence and text here. The existence check waits
            ' until all headers have been seen, because the lookup needs all three parts together.
            If header.Value.FieldName.ToLower = "teachertitle" Then
                If wRow.Cells(colCount).Value IsNot Nothing AndAlso wRow.Cells(colCount).Value.ToString <> "" Then
                    hasTitle = True
                    teacherTitle = wRow.Cells(colCount).Value
                End If
            End If
            If header.Value.FieldName.ToLower = "teacherfirstname" Then
                If wRow.Cells(colCount).Value IsNot Nothing AndAlso wRow.Cells(colCount).Value.ToString <> "" Then
                    hasFirstName = True
                    teacherFirstname = wRow.Cells(colCount).Value.ToString
                End If
            End If
            If header.Value.FieldName.ToLower = "teacherlastname" Then
                If wRow.Cells(colCount).Value IsNot Nothing AndAlso wRow.Cells(colCount).Value.ToString <> "" Then
                    hasLastName = True
                    teacherLastName = wRow.Cells(colCount).Value
                End If
            End If
            colCount += 1
        Next
        ' A row-independent header check that is repeated for each validated row. For example,
        ' headers LessonDescription, ActivityDescription and SchoolName but no StartDate give a
        ' count of 3 and add this error.
        If mandatoryFields < 4 Then
            validationResult.InvalidData.Add("ERROR - column headers Lesson Description, Activity Description, Centre/School Name and Start Date are all Required.")
        End If
        '--------------------Check Teacher------------------------
        If hasTitle <> hasFirstName OrElse hasTitle <> hasLastName Then
            ' Teacher details must be all present or all absent. With a title and first name but
            ' no last name, hasTitle equals hasFirstName but differs from hasLastName, so this
            ' error is added and no lookup is made.
            validationResult.InvalidData.Add(String.Format("ERROR - Lesson at Row {0} has does not have complete teacher details", wRow.Index + 1))
        Else
            ' Reached with all three present or all three absent; only the all-present case
            ' triggers the lookup by title, first name and last name.
            If hasTitle AndAlso hasFirstName AndAlso hasLastName Then
                Dim tblTeacher As New Tortenix.DataObject.Models.tblTeacher
                Using Teacher As New Teacher(m_ConnectionKey)
                    tblTeacher = Teacher.GetTeacherByName(teacherTitle, teacherFirstname, teacherLastName)

                End Using
                If tblTeacher Is Nothing Then
                    validationResult.InvalidData.Add(String.Format("ERROR - Teacher on Row {0} does not exist", wRow.Index + 1))

                End If

            End If
        End If


        ' The row is valid only if no message was added since the snapshot. The header-count error
        ' above also counts against the row.
        If validationResult.InvalidData.Count = errorCount Then
            validationData.ValidData.Add(wRow)
        Else
            validationData.InvalidData.Add(wRow)
        End If
    End Sub

    ''' <summary>
    ''' Builds one activity plan per DataTable row, reporting progress per row and incrementing
    ''' importResult.RecordsImported for each. Activities and zero charge rates it has to create are
    ''' saved through updateContext. The school, centre, group and provision lookups are
    ''' dereferenced without Nothing checks, so rows are expected to have passed ValidateSchedule.
    ''' </summary>
    Public Sub ImportSchedules(importResult As DataImportResult, DTDataImport As DataTable, processProgressReporter As ProcessProgessReporter, validationResult As DataImportValidationResult, updateContext As UpdateContext)
        Dim tblActivityPlans As List(Of tblActivityPlan) = New List(Of tblActivityPlan)
        Dim rowCount As Integer = 0
        Dim LedgerCodeDsc As List(Of dtoLedgerCodeLookup)
        ' Ledger codes and the discipline are fetched once before the loop and reused for every
        ' new activity and rate.
        Using LedgerCode As New LedgerCode(m_ConnectionKey)
            LedgerCodeDsc = LedgerCode.LedgerCodeLookup(False)
        End Using
        Dim disciplineID As System.Guid = New Guid
        ' The first entry of the discipline lookup is used for every activity created, so that
        ' lookup must return at least one entry.
        Using ReportDiscipline As New ReportDiscipline(m_ConnectionKey)
            disciplineID = ReportDiscipline.DisciplineLookup(False)(0).ID
        End Using

        For Each row As DataRow In DTDataImport.Rows
            ' The list is recreated at the start of each row, so it only ever holds the current
            ' row's plan.
            tblActivityPlans = New List(Of tblActivityPlan)
            ' Progress is set before rowCount is incremented, so it runs from 0 to Rows.Count - 1
            ' out of Rows.Count.
            processProgressReporter.SetProgress("Importing Schedules", rowCount, DTDataImport.Rows.Count)
            rowCount += 1
            Dim tblActivityPlan As tblActivityPlan


            'first thing is to get the first activity group
            Dim tblActivity As tblActivity = Nothing
            ' An activity is matched on both its own description and its group description. When
            ' no match exists, a new activity is built and saved so the plan can reference it.
            Using Activity As New Activity(m_ConnectionKey)
                tblActivity = Activity.GetActivityByDescription(row("ActivityDescription").ToString, row("ActivityGroupDescription").ToString)
                If tblActivity Is Nothing Then
                    tblActivity = New tblActivity
                    tblActivity.ActivityDsc = row("ActivityDescription").ToString
                    Dim lstActivityGroup As List(Of dtoActivityGroupLookup) = New List(Of dtoActivityGroupLookup)
                    Using ActivityGroup As New ActivityGroup(m_ConnectionKey)
                        ' The group lookup is filtered by a code chosen from the import type: "A"
                        ' for both allowance types, "G" for group schedules and "T" for everything
                        ' else. The first group whose description equals the row's group
                        ' description is used.
                        If m_ImportType = DataImportCommon.ImportType.AllowanceActivitySchool OrElse m_ImportType = DataImportCommon.ImportType.AllowanceActivityCentre Then
                            lstActivityGroup = ActivityGroup.ActivityGroupLookup("C", False, "A", "")

                            For Each lstActivity In lstActivityGroup
                                If lstActivity.ActivityGroupDsc = row("ActivityGroupDescription") Then
                                    tblActivity.ActivityGroup = ActivityGroup.GetActivityGroup(lstActivity.ID).ActivityGroup
                                    Exit For
                                End If
                            Next

                        ElseIf m_ImportType = DataImportCommon.ImportType.GroupSchedules Then
                            lstActivityGroup = ActivityGroup.ActivityGroupLookup("C", False, "G", "")

                            For Each lstActivity In lstActivityGroup
                                If lstActivity.ActivityGroupDsc = row("ActivityGroupDescription") Then
                                    tblActivity.ActivityGroup = ActivityGroup.GetActivityGroup(lstActivity.ID).ActivityGroup
                                    Exit For
                                End If
                            Next

                        Else
                            lstActivityGroup = ActivityGroup.ActivityGroupLookup("C", False, "T", "")

                            For Each lstActivity In lstActivityGroup
                                If lstActivity.ActivityGroupDsc = row("ActivityGroupDescription") Then
                                    tblActivity.ActivityGroup = ActivityGroup.GetActivityGroup(lstActivity.ID).ActivityGroup
                                    Exit For
                                End If
                            Next
                        End If

                    End Using
                    ' If no group description matched, the new activity falls back to the first
                    ' group in the filtered lookup, which must then be non-empty.
                    If tblActivity.ActivityGroup = Guid.Empty Then
                        tblActivity.ActivityGroup = lstActivityGroup(0).ID
                    End If
                    ' The ledger code named "Default Ledger Code" is preferred, with the first
                    ' ledger code as the fallback. The same rule is used again for a newly created
                    ' rate.
                    For Each lstActivity In LedgerCodeDsc
                        If lstActivity.LedgerCodeDsc = "Default Ledger Code" Then
                            tblActivity.LedgerCodeID = lstActivity.ID
                            Exit For
                        End If
                    Next
                    If tblActivity.LedgerCodeID = Guid.Empty Then
                        tblActivity.LedgerCodeID = LedgerCodeDsc(0).ID
                    End If
                    tblActivity.ReportDiscipline = disciplineID
                    ' Saves the new activity before the plan is built. The plan then takes its key
                    ' from tblActivity.Activity.
                    Activity.UpdateActivity(tblActivity, updateContext)
                End If
            End Using
            tblActivityPlan = New tblActivityPlan
            tblActivityPlan.Activity = tblActivity.Activity
            tblActivityPlan.ActivityPlanDsc = row("LessonDescription").ToString()
            tblActivityPlan.Notes = row("LessonNotes").ToString()

            '-------This part is related to schedule(ActivityPlan) charge tab field, each schedule can have only one charge. So get the charge base on description and add only one--------
            Dim tblActivityRate As New tblActivityRate
            Dim getNewCharge As Boolean = True
            ' Only teacher-time billing looks for a rate matching the Charge column. A match
            ' clears getNewCharge so the zero charge fallback below is skipped.
            If m_ImportType = DataImportCommon.ImportType.SchoolBilledSchedulesByTeacherTime Then
                Using ActivityRate As New ActivityRate(m_ConnectionKey)
                    For Each lstRate In ActivityRate.ActivityRateLookup(False, False)
                        If lstRate.ActivityRateDsc = row("Charge") Then
                            tblActivityRate = ActivityRate.GetActivityRate(lstRate.ID)
                            getNewCharge = False
                            Exit For
                        End If
                    Next
                End Using
            End If
            ' When no charge was matched, per-pupil, centre and payer-billed types ask for "Zero
            ' Charge Rate" with code "P", and teacher-time billing asks with code "T". The other
            ' types keep the empty tblActivityRate created above.
            If getNewCharge = True Then
                Using ActivityRate As New ActivityRate(m_ConnectionKey)
                    If (m_ImportType = DataImportCommon.ImportType.SchoolBilledSchedulesPerPupil OrElse m_ImportType = DataImportCommon.ImportType.CentreSchedules) OrElse m_ImportType = DataImportCommon.ImportType.SchoolSchedulesPayerBilled Then
                        tblActivityRate = ActivityRate.GetActivityRateByDescription("Zero Charge Rate", "P")
                    ElseIf m_ImportType = DataImportCommon.ImportType.SchoolBilledSchedulesByTeacherTime Then
                        tblActivityRate = ActivityRate.GetActivityRateByDescription("Zero Charge Rate", "T")
                    End If
                End Using
            End If
            ' Only teacher-time, per-pupil and payer-billed school types attach a rate to the
            ' plan. Allowance, group and centre schedules never set ActivityRate1.
            If m_ImportType <> DataImportCommon.ImportType.AllowanceActivitySchool AndAlso m_ImportType <> DataImportCommon.ImportType.AllowanceActivityCentre AndAlso m_ImportType <> DataImportCommon.ImportType.GroupSchedules AndAlso Not m_ImportType = DataImportCommon.ImportType.CentreSchedules Then
                ' If the zero charge rate is not found, it is created with the default ledger code
                ' rule and saved, so later rows can find it by description.
                If tblActivityRate Is Nothing Then
                    tblActivityRate = New tblActivityRate
                    tblActivityRate.ActivityRateDsc = "Zero Charge Rate"
                    For Each lstRate In LedgerCodeDsc
                        If lstRate.LedgerCodeDsc = "Default Ledger Code" Then
                            tblActivityRate.LedgerCodeID = lstRate.ID
                            Exit For
                        End If
                    Next
                    If tblActivityRate.LedgerCodeID = Guid.Empty Then
                        tblActivityRate.LedgerCodeID = LedgerCodeDsc(0).ID
                    End If
                    Using ActivityRate As New ActivityRate(m_ConnectionKey)
                        ActivityRate.UpdateActivityRate(updateContext, tblActivityRate)
                    End Using
                End If
                tblActivityPlan.ActivityRate1 = tblActivityRate.ActivityRate
            End If
            '----------------------------Endofaddingcharge-------------------------------------------

            '--------------------- This Part Is related to the Fees Tab of A SCheduel--------------
            'Need 3 records - Provision Type(Academic), Billing Type(Academic), Provision Period
            Dim tblBillingType As List(Of tblBillingType) = Nothing
            Dim ProvisionTypeLookup As List(Of dtoProvisionTypeLookup)
            ' The provision type is chosen from the lookup fetched with code "T": the first whose
            ' description contains "Academic", or otherwise the first entry. This lookup is
            ' repeated for every row.
            Using ProvisionType As New ProvisionType(m_ConnectionKey)
                ProvisionTypeLookup = ProvisionType.ProvisionTypeLookup(False, True, "T")
            End Using
            Dim provisionTypeLookupData As dtoProvisionTypeLookup = Nothing
            For Each lstLookup In ProvisionTypeLookup
                If lstLookup.ProvisionTypeDsc.Contains("Academic") Then
                    provisionTypeLookupData = lstLookup
                    Exit For
                End If
            Next
            If provisionTypeLookupData Is Nothing Then
                provisionTypeLookupData = ProvisionTypeLookup(0)
            End If
            ' The first billing type linked to the chosen provision type becomes the plan's
            ' billing type, so at least one must exist.
            Using BillingType As New BillingType(m_ConnectionKey)
                tblBillingType = BillingType.GetBillingTypesByProvisionType(provisionTypeLookupData.ID)
            End Using
            tblActivityPlan.ProvisionType = provisionTypeLookupData.ID
            tblActivityPlan.BillingType = tblBillingType(0).BillingType
            ' Teacher-time and both allowance types bill on "T", while per-pupil, payer-billed,
            ' centre and group schedules bill on "P". UpdateSchoolContactInfo and WaitingList
            ' leave ChargeBasis unset.
            Select Case m_ImportType
                Case DataImportCommon.ImportType.SchoolBilledSchedulesByTeacherTime, DataImportCommon.ImportType.AllowanceActivitySchool, DataImportCommon.ImportType.AllowanceActivityCentre
                    tblActivityPlan.ChargeBasis = "T"
                Case DataImportCommon.ImportType.SchoolBilledSchedulesPerPupil
                    tblActivityPlan.ChargeBasis = "P"
                Case DataImportCommon.ImportType.SchoolSchedulesPayerBilled, DataImportCommon.ImportType.CentreSchedules, DataImportCommon.ImportType.GroupSchedules
                    tblActivityPlan.ChargeBasis = "P"
                Case DataImportCommon.ImportType.UpdateSchoolContactInfo

                Case DataImportCommon.ImportType.WaitingList

            End Select

            ' For centre types, the venue is the centre found by name. Neither branch for centres
            ' sets a customer contact.
            If m_ImportType = DataImportCommon.ImportType.CentreSchedules OrElse m_ImportType = DataImportCommon.ImportType.AllowanceActivityCentre Then
                Dim tblCentre As New tblCentre
                Using Centre As New Centre(m_ConnectionKey)
                    tblCentre = New tblCentre

                    tblCentre = Centre.GetCentreByName(row("CentreName"))

                    tblActivityPlan.VenueContactID = tblCentre.CentreID
                End Using
            ElseIf m_ImportType <> DataImportCommon.ImportType.GroupSchedules Then
                ' For school types, a blank SchoolName leaves both the venue and customer contact
                ' unset. Otherwise the school becomes the venue, and it is also the customer only
                ' for the two school-billed types.
                If row("SchoolName") IsNot Nothing AndAlso row("SchoolName").ToString <> "" Then
                    Dim tblSchool As tblSchool
                    Using School As New School(m_ConnectionKey)
                        tblSchool = School.GetSchoolByName(row("SchoolName"))
                    End Using

                    tblActivityPlan.VenueContactID = tblSchool.SchoolID
                    If m_ImportType = DataImportCommon.ImportType.SchoolBilledSchedulesByTeacherTime OrElse m_ImportType = DataImportCommon.ImportType.SchoolBilledSchedulesPerPupil Then
                        tblActivityPlan.CustomerContactID = tblSchool.SchoolID
                    Else
                        tblActivityPlan.CustomerContactID = Nothing
                    End If
                End If
            End If


            ' StartDate is assigned directly from the row value, which ValidateSchedule required
            ' to be present.
            tblActivityPlan.StartDate = row("StartDate")
            ' EndDate is optional and is copied only when the cell has text.
            If row("EndDate") IsNot Nothing AndAlso row("EndDate").ToString <> "" Then
                tblActivityPlan.EndDate = row("EndDate")
            End If
            ' Only the two allowance types set the Allowance flag on the plan.
            If m_ImportType = DataImportCommon.ImportType.AllowanceActivitySchool OrElse m_ImportType = DataImportCommon.ImportType.AllowanceActivityCentre Then
                tblActivityPlan.Allowance = True
            End If
            '-----------------------End of first tab

            If m_ImportType = DataImportCommon.ImportType.GroupSchedules Then
                ' Group schedules link the plan to the group found by name; they set no venue
                ' above.
                Dim tblGroup As New tblGroup
                Using Group As New Group(m_ConnectionKey)
                    tblGroup = Group.GetGroupByName(row("GroupName"))
                End Using
                tblActivityPlan.GroupID = tblGroup.GroupId
            End If
            ' The end date is mapped to the year its academic year began, and a missing end date
            ' uses today instead. For example, with StartAcademicYearMonth 9, an end in month 10
            ' of year Y maps to Y and an end in month 3 maps to Y-1.
            Dim EndDateYear As Integer = 0
            If row("EndDate") Is DBNull.Value Then
                If Date.Today.Month >= ParameterEducation.tblParameterEducation(m_ConnectionKey).StartAcademicYearMonth Then
                    EndDateYear = Date.Today.Year
                Else
                    EndDateYear = Date.Today.Year - 1
                End If
            Else
                If row("EndDate").month >= ParameterEducation.tblParameterEducation(m_ConnectionKey).StartAcademicYearMonth Then
                    EndDateYear = row("EndDate").year
                Else
                    EndDateYear = row("EndDate").year - 1
                End If
            End If
            Dim StartDateYear As Integer = 0
            ' The start date is mapped by the same rule. A start in month 3 of year Y maps to Y-1
            ' when StartAcademicYearMonth is 9.
            If row("StartDate").month >= ParameterEducation.tblParameterEducation(m_ConnectionKey).StartAcademicYearMonth Then
                StartDateYear = row("StartDate").year
            Else
                StartDateYear = row("StartDate").year - 1
            End If
            ' Clamping the end year up to the start year makes the loop below run at least once,
            ' even when the end date falls before the start.
            If EndDateYear < StartDateYear Then
                EndDateYear = StartDateYear

            End If

            ' One pass per academic year. For example, a start mapping to Y-1 and an end mapping
            ' to Y gives two passes, each adding that year's provision periods.
            For importYear As Integer = StartDateYear To EndDateYear
                Dim tblProvisionPeriodLookup As List(Of dtoProvisionPeriodLookup)
                Using ProvisionType As New ProvisionType(m_ConnectionKey)
                    ' Provision periods for the chosen provision type in this academic year; each
                    ' one becomes its own provision.
                    tblProvisionPeriodLookup = ProvisionType.ProvisionPeriodLookup(provisionTypeLookupData.ID, importYear)
                End Using
                For Each lstLookup As dtoProvisionPeriodLookup In tblProvisionPeriodLookup
                    ' Each provision copies its period's dates and ID, is marked confirmed, and
                    ' takes the period's default session count as its maximum.
                    Dim tblProvision As New tblProvision
                    tblProvision.StartDate = lstLookup.FromDate
                    tblProvision.EndDate = lstLookup.ToDate
                    tblProvision.ProvisionPeriod = lstLookup.ID
                    tblProvision.Status = ProvisionStatusType.ProvisionStatusConfirmed
                    tblProvision.MaxSessions = lstLookup.DefaultSessions
                    ' Each provision gets exactly one schedule. Its CreateDateTime is the plan
                    ' start date, and its session count equals the provision's MaxSessions.
                    Dim tblSchedule As New tblSchedule
                    tblSchedule.CreateDateTime = row("StartDate")
                    tblSchedule.Duration = IIf(row("LessonDuration") IsNot Nothing, row("LessonDuration"), 0)
                    ' The day name is trimmed and lowercased before being used as the key into
                    ' HWeekDays, so "Monday " and "monday" map to the same day.
                    tblSchedule.FirstLessonDay = IIf(Trim(row("LessonDay")) IsNot Nothing, DataImportCommon.HWeekDays.Item(Trim(row("LessonDay")).ToString.ToLower), 0)
                    tblSchedule.NoOfSessions = tblProvision.MaxSessions
                    ' LessonTime is read as a fraction of a day. For example, 0.5625 times 24
                    ' gives 13.5, so hours = 13 and minutes = Int(0.5 * 60) = 30, and the first
                    ' lesson is set to 13:30 on the start date. Int truncates, so seconds are
                    ' dropped.
                    If row("LessonTime") IsNot Nothing AndAlso row("LessonTime").ToString <> "" Then
                        Dim start As Double = row("LessonTime")
                        start = start * 24
                        Dim hours As Integer = CInt(Int(start))
                        Dim minutes As Integer = CInt(Int((start - hours) * 60))
                        Dim fullDate As Date = row("StartDate")
                        fullDate = DateAdd(DateInterval.Hour, hours, fullDate)
                        fullDate = DateAdd(DateInterval.Minute, minutes, fullDate)
                        tblSchedule.FirstLessonTime = fullDate
                    End If
                    If row("TeacherTitle") IsNot Nothing AndAlso row("TeacherLastName") IsNot Nothing AndAlso row("TeacherFirstName") IsNot Nothing Then
                        ' "0" matches the default given to the teacher name fields, so a row
                        ' without a teacher gets no contract line detail.
                        If row("TeacherTitle").ToString <> "0" AndAlso row("TeacherLastName").ToString <> "0" AndAlso row("TeacherFirstName").ToString <> "0" Then
                            Dim lineDetailtitle As String = row("TeacherTitle").ToString
                            Dim lineDetailFirstName As String = row("TeacherFirstName").ToString
                            Dim lineDetailLastname As String = row("TeacherLastName").ToString
                            Dim tblTeacherContractLineDetail As New tblTeacherContractLineDetail
                            Dim tblTeacher As New tblTeacher
                            Using Teacher As New Teacher(m_ConnectionKey)
                                tblTeacher = Teacher.GetTeacherByName(lineDetailtitle, lineDetailFirstName, lineDetailLastname)
                            End Using
                            ' An unknown teacher is skipped silently here; ValidateSchedule is
                            ' where it is reported.
                            If tblTeacher IsNot Nothing Then
                                tblTeacherContractLineDetail.TeacherId = tblTeacher.TeacherID
                                ' The teacher's duration copies the lesson duration just set on
                                ' the schedule, and break time, travel time and mileage come from
                                ' their own columns.
                                tblTeacherContractLineDetail.TeacherDuration = tblSchedule.Duration
                                tblTeacherContractLineDetail.BreakTime = IIf(row("BreakTimeDuration") IsNot Nothing, row("BreakTimeDuration"), 0)
                                tblTeacherContractLineDetail.TravelTime = IIf(row("TravelTimeDuration") IsNot Nothing, row("TravelTimeDuration"), 0)
                                tblTeacherContractLineDetail.TravelMileage = IIf(row("TeacherMileage") IsNot Nothing, row("TeacherMileage"), 0)
                                tblSchedule.tblTeacherContractLineDetails.Add(tblTeacherContractLineDetail)
                            End If
                        End If
                    End If
                    ' The schedule is attached to its provision, and the provision to the plan,
                    ' once per provision period.
                    tblProvision.tblSchedules.Add(tblSchedule)
                    tblActivityPlan.tblProvisions.Add(tblProvision)
                Next
            Next

            ' RecordsImported counts rows processed, not provisions, so a row that spans two
            ' academic years still adds one.
            importResult.RecordsImported += 1
            tblActivityPlans.Add(tblActivityPlan)
            Using Schedule As New Schedule(m_ConnectionKey)
            End Using
        Next

        ' Clears the progress display after the last row has been processed.
        processProgressReporter.ResetProgress()

    End Sub
End Class
