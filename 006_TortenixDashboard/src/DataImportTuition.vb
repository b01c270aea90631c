''' <summary>
''' Defines the tuition columns for each kind of import, checks one worksheet row at a time against
''' the database, and writes tuition records from a DataTable. The connection context and import
''' type are fixed in the constructor. The import type decides which payer, venue and billing
''' branches the validation and import take. One of the four field-list methods appends column
''' definitions, each with a header name such as PupilFirstName. ValidateTuition matches those
''' header names, lowercased, against the row's valid headers, then sorts the row into a valid or an
''' invalid list. ImportTuition reads DataTable columns by the same header names. Each row it can
''' resolve becomes a tblPupilTuition, which then gets its provision, billing, attendance and save
''' steps in that order.
''' </summary>
Public Class DataImportTuition
#Region "constructors"
    ''' <summary>
    ''' Stores the connection and import type for the whole lifetime of the instance and builds a
    ''' DataImportCommon helper from the same two values. The field-list methods take their own
    ''' ImportType argument for each field. The validation and import branches read m_ImportType
    ''' instead.
    ''' </summary>
    Public Sub New(ConnectionKey As Tortenix.DataObject.ConnectionContext, ImportType As DataImportCommon.ImportType)
        m_ConnectionKey = ConnectionKey
        m_ImportType = ImportType
        DataImportCommon = New DataImportCommon(m_ConnectionKey, ImportType)
    End Sub
#End Region

#Region "class variables"
    ''' <summary>
    ''' Passed to every parameter, debtor, pupil, school, centre, schedule and tuition helper this
    ''' class creates, so all lookups run against the same connection.
    ''' </summary>
    Private m_ConnectionKey As DataObject.ConnectionContext
    ''' <summary>
    ''' Built once in the constructor with the same connection and import type as this instance.
    ''' </summary>
    Private DataImportCommon As DataImportCommon
    ''' <summary>
    ''' Selects the branches. SchoolTuitionParentalBilled and CentreTuition turn on the payer checks
    ''' and payer fields. CentreTuition swaps SchoolName for CentreName.
    ''' SchoolBilledTuitionByTeachTime skips the charge and the billing period.
    ''' </summary>
    Dim m_ImportType As DataImportCommon.ImportType


#End Region

#Region "add fields"
    ''' <summary>
    ''' Appends the centre, parent-billed column set to importFields without clearing it, so the
    ''' order of the Add calls is the column order in the list. Unlike the school variants, it uses
    ''' a CentreName header. It adds TuitionSubject, TuitionRemission and TuitionSubsidy
    ''' unconditionally, and its remission and subsidy entries point at tblResourceHireLoan. The
    ''' education parameters are read through m_ConnectionKey each time the method runs.
    ''' </summary>
    Public Sub AddCentreTuitionParentBilledPerPupilFields(ImportType As DataImportCommon.ImportType, importFields As List(Of DataImportField))
        With importFields
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "PupilFirstName", GetType(String), False, "", True, 30, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "PupilLastName", GetType(String), False, "", True, 30, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "DOB", "PupilDateOfBirth", GetType(Date), False, Nothing, False, 0, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine1", "PupilAddressLine1", GetType(String), False, "", False, 50, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "Postcode", "PupilPostCode", GetType(String), False, "", False, 9, False, True, True))
            .Add(New DataImportField(ImportType, "tblDebtor", "AccountNo", "PayerAccountNo", GetType(String), False, "", False, 30, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "Title", "TuitionPayerTitle", GetType(String), False, "", False, 10, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "TuitionPayerFirstName", GetType(String), False, "", False, 30, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "TuitionPayerLastName", GetType(String), False, "", False, 30, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine1", "TuitionPayerAddressLine1", GetType(String), False, "", False, 50, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "Postcode", "TuitionPayerPostCode", GetType(String), False, "", False, 9, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "ContactName", "CentreName", GetType(String), False, "", False, 100, False, True, True))
            .Add(New DataImportField(ImportType, "tblActivityPlan", "ActivityPlanDsc", "LessonName", GetType(String), False, "", False, 50, False, True, True))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "StartDate", "TuitionStartDate", GetType(Date), False, Nothing, False, 0, False, True, False))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "FinishDate", "TuitionFinishDate", GetType(Date), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "LeaveReason", "TuitionLeaveReason", GetType(String), True, "", False, 30, False, False, False))
            ' Coach route columns exist only when the education parameter allows them.
            ' ImportTuition reads TuitionCoachRoute and TuitionCoachRouteStop only under the same
            ' flag, so the two conditions must stay in step.
            If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseCoachRoutes = True Then
                .Add(New DataImportField(ImportType, "tblPupilTuition", "CoachRoute", "TuitionCoachRoute", GetType(String), True, "", False, 30, False, False, False))
                .Add(New DataImportField(ImportType, "tblPupilTuition", "CoachRouteStop", "TuitionCoachRouteStop", GetType(String), True, "", False, 30, False, False, False))
            End If
            .Add(New DataImportField(ImportType, "tblPupilProvision", "Assessment", "TuitionStartAssessment", GetType(String), False, "", False, 50, False, False, False))
            ' Added here whatever UseSubjects says. ImportTuition reads the TuitionSubject column
            ' only when UseSubjects is True.
            .Add(New DataImportField(ImportType, "tblPupilProvision", "Subject", "TuitionSubject", GetType(String), True, "", False, 50, False, True, False))
            .Add(New DataImportField(ImportType, "tblPupilProvision", "TeachingGroup", "TuitionTeachingGroup", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilProvision", "Duration", "TuitionPupilDuration", GetType(Integer), False, 0, False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "Notes", "TuitionNotes", GetType(String), False, "", False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilBillingPeriod", "ActivityRate", "TuitionCharge", GetType(String), True, "", False, 30, False, True, False))
            ' Remission and subsidy are always listed for centres. ImportTuition reads them only
            ' when UseRemissions or UseSubsidies is set and the import type is a parent-billed
            ' one.
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "Remission", "TuitionRemission", GetType(String), True, "", False, 30, False, False, False))
            .Add(New DataImportField(ImportType, "tblResourceHireLoan", "Subsidy", "TuitionSubsidy", GetType(String), True, "", False, 30, False, False, False))
            ' The teacher columns pass 0 rather than "" as their default. ImportTuition looks them
            ' up as lowercase "teachertitle" and the like, which DataTable column lookup resolves
            ' without regard to case.
            .Add(New DataImportField(ImportType, "tblContact", "Title", "TeacherTitle", GetType(String), False, 0, False, 10, True, False, True))
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "TeacherFirstName", GetType(String), False, 0, False, 30, True, False, True))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "TeacherLastName", GetType(String), False, 0, False, 30, True, False, True))
        End With
    End Sub

    ''' <summary>
    ''' Appends the school, parent-billed column set. It reads the education parameter row once into
    ''' a local and uses it for four flags. Subject, remission and subsidy columns appear only when
    ''' their flags are on. Remission and subsidy here point at tblPupilBillingPeriod. Compared with
    ''' the centre list, PayerAccountNo and LessonName pass False as their last argument, and the
    ''' venue header is SchoolName.
    ''' </summary>
    Public Sub AddScholTuitionParentBilledPerPupilFields(ImportType As DataImportCommon.ImportType, importFields As List(Of DataImportField))
        Dim tblParameterEducation As DataObject.Models.tblParameterEducation = ParameterEducation.tblParameterEducation(m_ConnectionKey)

        With importFields
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "PupilFirstName", GetType(String), False, "", True, 30, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "PupilLastName", GetType(String), False, "", True, 30, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "DOB", "PupilDateOfBirth", GetType(Date), False, Nothing, False, 0, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine1", "PupilAddressLine1", GetType(String), False, "", False, 50, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "Postcode", "PupilPostCode", GetType(String), False, "", False, 9, False, True, True))
            ' PayerAccountNo comes before the payer name and address columns. ValidateTuition
            ' relies on this order so that the account number flag is set before the name checks
            ' read it.
            .Add(New DataImportField(ImportType, "tblDebtor", "AccountNo", "PayerAccountNo", GetType(String), False, "", False, 30, False, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "Title", "TuitionPayerTitle", GetType(String), False, "", False, 10, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "TuitionPayerFirstName", GetType(String), False, "", False, 30, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "TuitionPayerLastName", GetType(String), False, "", False, 30, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine1", "TuitionPayerAddressLine1", GetType(String), False, "", False, 50, False, True, True))
            ' The header is spelled "TuitionPayerPostcode" here and "TuitionPayerPostCode"
            ' elsewhere. ValidateTuition compares lowercased names, so both match
            ' "tuitionpayerpostcode".
            .Add(New DataImportField(ImportType, "tblContact", "Postcode", "TuitionPayerPostcode", GetType(String), False, "", False, 9, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "ContactName", "SchoolName", GetType(String), False, "", False, 100, False, True, True))
            .Add(New DataImportField(ImportType, "tblActivityPlan", "ActivityPlanDsc", "LessonName", GetType(String), False, "", False, 50, False, True, False))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "StartDate", "TuitionStartDate", GetType(Date), False, Nothing, False, 0, False, True, False))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "FinishDate", "TuitionFinishDate", GetType(Date), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "LeaveReason", "TuitionLeaveReason", GetType(String), True, "", False, 30, False, False, False))
            If tblParameterEducation.UseCoachRoutes = True Then
                .Add(New DataImportField(ImportType, "tblPupilTuition", "CoachRoute", "TuitionCoachRoute", GetType(String), True, "", False, 30, False, False, False))
                .Add(New DataImportField(ImportType, "tblPupilTuition", "CoachRouteStop", "TuitionCoachRouteStop", GetType(String), True, "", False, 30, False, False, False))
            End If
            .Add(New DataImportField(ImportType, "tblPupilProvision", "Assessment", "TuitionStartAssessment", GetType(String), False, "", False, 50, False, False, False))
            ' TuitionSubject is present only with UseSubjects. Without the column, ImportTuition
            ' falls back to the first subject from the lookup.
            If tblParameterEducation.UseSubjects = True Then
                .Add(New DataImportField(ImportType, "tblPupilProvision", "Subject", "TuitionSubject", GetType(String), True, "", False, 50, False, True, False))
            End If
            .Add(New DataImportField(ImportType, "tblPupilProvision", "TeachingGroup", "TuitionTeachingGroup", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilProvision", "Duration", "TuitionPupilDuration", GetType(Integer), False, 0, False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "Notes", "TuitionNotes", GetType(String), False, "", False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilBillingPeriod", "ActivityRate", "TuitionCharge", GetType(String), True, "", False, 30, False, True, False))
            If tblParameterEducation.UseRemissions = True Then
                .Add(New DataImportField(ImportType, "tblPupilBillingPeriod", "Remission", "TuitionRemission", GetType(String), True, "", False, 30, False, False, False))
            End If
            If tblParameterEducation.UseSubsidies = True Then
                .Add(New DataImportField(ImportType, "tblPupilBillingPeriod", "Subsidy", "TuitionSubsidy", GetType(String), True, "", False, 30, False, False, False))
            End If
            .Add(New DataImportField(ImportType, "tblContact", "Title", "TeacherTitle", GetType(String), False, 0, False, 10, True, False, True))
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "TeacherFirstName", GetType(String), False, 0, False, 30, True, False, True))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "TeacherLastName", GetType(String), False, 0, False, 30, True, False, True))
        End With
    End Sub

    ''' <summary>
    ''' Appends the school-billed, per-pupil set. It has no payer columns and no remission or
    ''' subsidy columns, so every tuition is charged through TuitionCharge alone. Unlike the
    ''' parent-billed lists, the pupil address and post code pass True as their seventh argument.
    ''' </summary>
    Public Sub AddSchoolBilledPerPupilTuitionFields(ImportType As DataImportCommon.ImportType, importFields As List(Of DataImportField))
        Dim tblParameterEducation As DataObject.Models.tblParameterEducation = ParameterEducation.tblParameterEducation(m_ConnectionKey)

        With importFields
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "PupilFirstName", GetType(String), False, "", True, 30, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "PupilLastName", GetType(String), False, "", True, 30, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "DOB", "PupilDateOfBirth", GetType(Date), False, Nothing, False, 0, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine1", "PupilAddressLine1", GetType(String), False, "", True, 50, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "PostCode", "PupilPostCode", GetType(String), False, "", True, 9, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "ContactName", "SchoolName", GetType(String), False, "", False, 100, False, True, True))
            .Add(New DataImportField(ImportType, "tblActivityPlan", "ActivityPlanDsc", "LessonName", GetType(String), False, "", False, 50, False, True, True))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "StartDate", "TuitionStartDate", GetType(Date), False, Nothing, False, 0, False, True, False))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "FinishDate", "TuitionFinishDate", GetType(Date), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "LeaveReason", "TuitionLeaveReason", GetType(String), True, "", False, 30, False, False, False))
            If tblParameterEducation.UseCoachRoutes = True Then
                .Add(New DataImportField(ImportType, "tblPupilTuition", "CoachRoute", "TuitionCoachRoute", GetType(String), True, "", False, 30, False, False, False))
                .Add(New DataImportField(ImportType, "tblPupilTuition", "CoachRouteStop", "TuitionCoachRouteStop", GetType(String), True, "", False, 30, False, False, False))
            End If
            .Add(New DataImportField(ImportType, "tblPupilProvision", "Assessment", "TuitionStartAssessment", GetType(String), False, "", False, 50, False, False, False))
            If tblParameterEducation.UseSubjects = True Then
                .Add(New DataImportField(ImportType, "tblPupilProvision", "Subject", "TuitionSubject", GetType(String), True, "", False, 50, False, True, False))
            End If
            .Add(New DataImportField(ImportType, "tblPupilProvision", "TeachingGroup", "TuitionTeachingGroup", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilProvision", "Duration", "TuitionPupilDuration", GetType(Integer), False, 0, False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "Notes", "TuitionNotes", GetType(String), False, "", False, 0, False, False, False))
            ' The TuitionCharge column is read by ImportTuition for every import type except
            ' SchoolBilledTuitionByTeachTime.
            .Add(New DataImportField(ImportType, "tblPupilBillingPeriod", "ActivityRate", "TuitionCharge", GetType(String), True, "", False, 30, False, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "Title", "TeacherTitle", GetType(String), False, 0, False, 10, True, False, True))
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "TeacherFirstName", GetType(String), False, 0, False, 30, True, False, True))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "TeacherLastName", GetType(String), False, 0, False, 30, True, False, True))
        End With
    End Sub

    ''' <summary>
    ''' Appends the school-billed, teacher-time set. It matches the per-pupil set except that it has
    ''' no TuitionCharge column and its teacher columns pass False for the last three arguments.
    ''' ImportTuition sets no ActivityRate and creates no billing period for this import type.
    ''' </summary>
    Public Sub AddSchoolBilledTeacherTimeTuitionFields(ImportType As DataImportCommon.ImportType, importFields As List(Of DataImportField))
        Dim tblParameterEducation As DataObject.Models.tblParameterEducation = ParameterEducation.tblParameterEducation(m_ConnectionKey)

        With importFields
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "PupilFirstName", GetType(String), False, "", True, 30, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "PupilLastName", GetType(String), False, "", True, 30, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "DOB", "PupilDateOfBirth", GetType(Date), False, Nothing, False, 0, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "AddressLine1", "PupilAddressLine1", GetType(String), False, "", True, 50, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "PostCode", "PupilPostCode", GetType(String), False, "", True, 9, False, True, True))
            .Add(New DataImportField(ImportType, "tblContact", "ContactName", "SchoolName", GetType(String), False, "", False, 100, False, True, True))
            .Add(New DataImportField(ImportType, "tblActivityPlan", "ActivityPlanDsc", "LessonName", GetType(String), False, "", False, 50, False, True, True))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "StartDate", "TuitionStartDate", GetType(Date), False, Nothing, False, 0, False, True, False))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "FinishDate", "TuitionFinishDate", GetType(Date), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "LeaveReason", "TuitionLeaveReason", GetType(String), True, "", False, 30, False, False, False))
            If tblParameterEducation.UseCoachRoutes = True Then
                .Add(New DataImportField(ImportType, "tblPupilTuition", "CoachRoute", "TuitionCoachRoute", GetType(String), True, "", False, 30, False, False, False))
                .Add(New DataImportField(ImportType, "tblPupilTuition", "CoachRouteStop", "TuitionCoachRouteStop", GetType(String), True, "", False, 30, False, False, False))
            End If
            .Add(New DataImportField(ImportType, "tblPupilProvision", "Assessment", "TuitionStartAssessment", GetType(String), False, "", False, 50, False, False, False))
            If tblParameterEducation.UseSubjects = True Then
                .Add(New DataImportField(ImportType, "tblPupilProvision", "Subject", "TuitionSubject", GetType(String), True, "", False, 50, False, True, False))
            End If
            .Add(New DataImportField(ImportType, "tblPupilProvision", "TeachingGroup", "TuitionTeachingGroup", GetType(String), False, "", False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilProvision", "Duration", "TuitionPupilDuration", GetType(Integer), False, 0, False, 50, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilTuition", "Notes", "TuitionNotes", GetType(String), False, "", False, 0, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "Title", "TeacherTitle", GetType(String), False, 0, False, 10, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "TeacherFirstName", GetType(String), False, 0, False, 30, False, False, False))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "TeacherLastName", GetType(String), False, 0, False, 30, False, False, False))
        End With
    End Sub

#End Region

#Region "tuition"
    ''' <summary>
    ''' Checks one worksheet row and sorts it into validationData.ValidData or
    ''' validationData.InvalidData. It walks validationResult.ValidHeaders in enumeration order and
    ''' reads the cell at the same position, collecting pupil, payer, venue and lesson values.
    ''' Missing required values add messages. After the loop it looks up the payer (parent-billed
    ''' types only), the pupil and the school or centre. Messages pile up in the shared
    ''' validationResult.InvalidData across all rows, so the routing at the end compares counts
    ''' rather than testing for an empty list.
    ''' </summary>
    Public Sub ValidateTuition(wRow As Infragistics.Documents.Excel.WorksheetRow, validationResult As DataImportValidationResult, validationData As ValidationData)
        ' Column index, advanced once per header. The n-th entry of ValidHeaders always reads cell
        ' n and the dictionary key is not used, so header order must match the column order of the
        ' sheet.
        Dim colid As Integer = 0
        Dim headerCount As Integer = 0
        ' Each payer Boolean records that its cell was non-empty, and the matching Value string
        ' holds the text. After the loop these choose between lookup by account number and lookup
        ' by name and address.
        Dim payerAccountNo As Boolean = False
        Dim payerAccountNoValue As String = ""
        Dim tuitionPayerTitle As Boolean = False
        Dim tuitionPayerTitleValue As String = ""
        Dim tuitionPayerFirstName As Boolean = False
        Dim tuitionPayerFirstNameValue As String = ""
        Dim tuitionPayerLastName As Boolean = False
        Dim tuitionPayerLastNameValue As String = ""
        Dim tuitionPayerAddress As Boolean = False
        Dim tuitionPayerAddressValue As String = ""
        Dim tuitionPayerPostCode As Boolean = False
        Dim tuitionPayerPostCodeValue As String = ""

        ' Pupil values keep their defaults when a column is absent or empty. The pupil lookup
        ' still runs with them: "" for the strings, and Date's default (1 January 0001) for
        ' pupilDateOfBirth.
        Dim pupilFirstName As String = ""
        Dim pupilLastName As String = ""
        Dim pupilDateOfBirth As Date = Nothing
        Dim pupilAddressLine1 As String = ""
        Dim pupilPostCode As String = ""
        Dim schoolName As String = ""
        Dim centreName As String = ""

        Dim lessonName As String = ""

        ' Snapshot of the shared message count before this row is checked. Any growth by the end
        ' means this row produced at least one problem.
        Dim recordCount As Integer = validationResult.InvalidData.Count

        ' Headers are visited in the order ValidHeaders enumerates them. Checks that depend on an
        ' earlier header, such as the payer account number, follow that order.
        For Each fields As KeyValuePair(Of Integer, DataImportField) In validationResult.ValidHeaders
            ' By De Morgan, this is true when the name contains any of SchoolName, PupilFirstName,
            ' PupilLastName, DateOfBirth, PupilAddressLine1, PupilPostCode or TuitionStartDate, or
            ' contains LessonName. Contains is case-sensitive. For example, "PupilDateOfBirth" is
            ' counted through DateOfBirth, while "TuitionPayerPostCode" and a lowercase
            ' "pupilpostcode" are not.
            If Not (Not fields.Value.FieldName.Contains("SchoolName") AndAlso Not fields.Value.FieldName.Contains("PupilFirstName") AndAlso Not fields.Value.FieldName.Contains("PupilLastName") AndAlso Not fields.Value.FieldName.Contains("DateOfBirth") AndAlso Not fields.Value.FieldName.Contains("PupilAddressLine1") AndAlso Not fields.Value.FieldName.Contains("PupilPostCode") AndAlso Not fields.Value.FieldName.Contains("TuitionStartDate")) OrElse fields.Value.FieldName.Contains("LessonName") Then
                headerCount += 1
            End If
            ' Header matching here is exact equality after ToLower, so it ignores case but does
            ' not match partial names. A cell counts as missing when its value is Nothing or
            ' converts to "". Text made only of spaces counts as present.
            If fields.Value.FieldName.ToLower = "pupilfirstname" Then
                If wRow.Cells(colid).Value IsNot Nothing AndAlso wRow.Cells(colid).Value.ToString <> "" Then
                    pupilFirstName = wRow.Cells(colid).Value.ToString
                Else
                    validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} does not have a pupil first name and this is required.")
                End If
            End If
            If fields.Value.FieldName.ToLower = "pupillastname" Then
                If wRow.Cells(colid).Value IsNot Nothing AndAlso wRow.Cells(colid).Value.ToString <> "" Then
                    pupilLastName = wRow.Cells(colid).Value.ToString
                Else
                    validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} does not have a pupil last name and this is required.")
                End If
            End If
            ' Date of birth is required. Conversion tries an Excel serial number first and then a
            ' general date conversion, and only reports an error when both fail.
            If fields.Value.FieldName.ToLower = "pupildateofbirth" Then
                If wRow.Cells(colid).Value IsNot Nothing AndAlso wRow.Cells(colid).Value.ToString <> "" Then
                    ' Value - 2 is late-bound arithmetic on the cell's object. Non-numeric text
                    ' such as "12/03/2010" throws here and falls through to CDate. A numeric
                    ' string such as "40000" is taken as a serial.
                    Try
                        ' A numeric cell is taken as an Excel serial day count. Subtracting 2
                        ' allows for the serial counting from 1 and for the leap day Excel counts
                        ' in 1900. A serial of 2 lands on the base date, and each unit after it
                        ' adds one day. This holds for serials from 61 up; earlier serials map one
                        ' day early. Taking the Date part drops any time fraction.
                        pupilDateOfBirth = New Date(1900, 1, 1).AddDays(CDbl(wRow.Cells(colid).Value - 2)).Date
                    Catch ex As Exception
                        Try
                            ' CDate parses with the current culture's date format, so a text date
                            ' is read day-first or month-first depending on the machine running
                            ' the import.
                            pupilDateOfBirth = CDate(wRow.Cells(colid).Value)
                        Catch exx As Exception
                            ' The message quotes the raw cell value so the user can see what
                            ' failed to convert. pupilDateOfBirth keeps its default and the pupil
                            ' lookup below still runs with it.
                            validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} does not have a valid pupil date of birth, value is {wRow.Cells(colid).Value}, and this is required.")
                        End Try
                    End Try
                Else
                    validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} does not have a pupil date of birth and this is required.")
                End If
            End If
            If fields.Value.FieldName.ToLower = "pupiladdressline1" Then
                If wRow.Cells(colid).Value IsNot Nothing AndAlso wRow.Cells(colid).Value.ToString <> "" Then
                    pupilAddressLine1 = wRow.Cells(colid).Value.ToString
                End If
            End If
            If fields.Value.FieldName.ToLower = "pupilpostcode" Then
                If wRow.Cells(colid).Value IsNot Nothing AndAlso wRow.Cells(colid).Value.ToString <> "" Then
                    pupilPostCode = wRow.Cells(colid).Value.ToString
                End If
            End If
            'check if a payer is present
            If m_ImportType = DataImportCommon.ImportType.SchoolTuitionParentalBilled OrElse m_ImportType = DataImportCommon.ImportType.CentreTuition Then
                ' Any non-empty account number is enough to set payerAccountNo. That flag then
                ' excuses the missing payer name and address messages below and makes the account
                ' number the lookup path.
                If fields.Value.FieldName.ToLower = "payeraccountno" Then
                    If wRow.Cells(colid).Value IsNot Nothing AndAlso wRow.Cells(colid).Value.ToString <> "" Then
                        payerAccountNo = True
                        payerAccountNoValue = wRow.Cells(colid).Value.ToString
                    End If
                    ' When the finance parameter makes debtor account numbers manual, an empty
                    ' account number is reported. The Then branch is empty, so only the Else adds
                    ' anything. The parameter row is fetched each time this header is met.
                    If ParameterFinance.tblParameterFinance(m_ConnectionKey).ManualDebtorAccountNo = True Then
                        If wRow.Cells(colid).Value IsNot Nothing AndAlso wRow.Cells(colid).Value.ToString <> "" Then

                        Else
                            validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} does not have a payer account no and this is required.")
                        End If
                    End If
                End If

                ' Payer name and address parts are required only when no account number was seen
                ' earlier in the loop. Each one also sets its flag for the name-and-address
                ' lookup.
                If fields.Value.FieldName.ToLower = "tuitionpayertitle" Then
                    If wRow.Cells(colid).Value IsNot Nothing AndAlso wRow.Cells(colid).Value.ToString <> "" Then
                        tuitionPayerTitle = True
                        tuitionPayerTitleValue = wRow.Cells(colid).Value.ToString
                    Else
                        ' This reads payerAccountNo as it stands at this point in the loop. If the
                        ' PayerAccountNo header came after this one, a row with an account number
                        ' would still get this message. The field lists put it first.
                        If Not payerAccountNo Then
                            validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} does not have a payer title and this is required.")
                        End If
                    End If
                End If

                If fields.Value.FieldName.ToLower = "tuitionpayerfirstname" Then
                    If wRow.Cells(colid).Value IsNot Nothing AndAlso wRow.Cells(colid).Value.ToString <> "" Then
                        tuitionPayerFirstName = True
                        tuitionPayerFirstNameValue = wRow.Cells(colid).Value.ToString
                    Else
                        If Not payerAccountNo Then
                            validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} does not have a payer first name and this is required.")
                        End If
                    End If
                End If

                If fields.Value.FieldName.ToLower = "tuitionpayerlastname" Then
                    If wRow.Cells(colid).Value IsNot Nothing AndAlso wRow.Cells(colid).Value.ToString <> "" Then
                        tuitionPayerLastName = True
                        tuitionPayerLastNameValue = wRow.Cells(colid).Value.ToString
                    Else
                        If Not payerAccountNo Then
                            validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} does not have a payer last name and this is required.")
                        End If
                    End If
                End If

                If fields.Value.FieldName.ToLower = "tuitionpayeraddressline1" Then
                    If wRow.Cells(colid).Value IsNot Nothing AndAlso wRow.Cells(colid).Value.ToString <> "" Then
                        tuitionPayerAddress = True
                        tuitionPayerAddressValue = wRow.Cells(colid).Value.ToString
                    Else
                        If Not payerAccountNo Then
                            validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} does not have a payer Address line 1 and this is required.")
                        End If
                    End If
                End If

                If fields.Value.FieldName.ToLower = "tuitionpayerpostcode" Then
                    If wRow.Cells(colid).Value IsNot Nothing AndAlso wRow.Cells(colid).Value.ToString <> "" Then
                        tuitionPayerPostCode = True
                        tuitionPayerPostCodeValue = wRow.Cells(colid).Value.ToString
                    Else
                        If Not payerAccountNo Then
                            validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} does not have a payer post code and this is required.")
                        End If
                    End If
                End If

            End If


            ' CentreTuition needs CentreName. Every other type needs SchoolName. Only the header
            ' matching the type is read, so a CentreName column in a school import is ignored.
            If m_ImportType <> DataImportCommon.ImportType.CentreTuition Then
                If fields.Value.FieldName.ToLower = "schoolname" Then
                    If wRow.Cells(colid).Value IsNot Nothing AndAlso wRow.Cells(colid).Value.ToString <> "" Then
                        schoolName = wRow.Cells(colid).Value.ToString
                    Else
                        validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} does not have a School Name and this is required.")
                    End If
                End If
            Else
                If fields.Value.FieldName.ToLower = "centrename" Then
                    If wRow.Cells(colid).Value IsNot Nothing AndAlso wRow.Cells(colid).Value.ToString <> "" Then
                        centreName = wRow.Cells(colid).Value.ToString
                    Else
                        validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} does not have a Centre Name and this is required.")
                    End If
                End If
            End If
            ' Lesson name is required for all types. It is kept for the lesson message written
            ' after the venue lookup.
            If fields.Value.FieldName.ToLower = "lessonname" Then
                If wRow.Cells(colid).Value IsNot Nothing AndAlso wRow.Cells(colid).Value.ToString <> "" Then
                    lessonName = wRow.Cells(colid).Value.ToString
                Else
                    validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} does not have a Lesson Name and this is required.")
                End If
            End If
            ' Only presence is checked. The value is not parsed here, and ImportTuition later
            ' converts it with CDate.
            If fields.Value.FieldName.ToLower = "tuitionstartdate" Then
                If wRow.Cells(colid).Value Is Nothing OrElse wRow.Cells(colid).Value.ToString = "" Then
                    validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} does not have a Tuition Start Date and this is required.")
                End If
            End If
            colid += 1
        Next

        ' Looks up the payer only for the parent-billed types. The account number takes precedence
        ' over name and address, the same order ImportTuition uses.
        If m_ImportType = DataImportCommon.ImportType.SchoolTuitionParentalBilled OrElse m_ImportType = DataImportCommon.ImportType.CentreTuition Then
            'payer - find payer
            Dim p As DataObject.Models.tblDebtor = Nothing
            Using sd As New Tortenix.Dashboard.Debtor(m_ConnectionKey)
                If payerAccountNo Then
                    p = sd.GetDebtorByAccountNo(payerAccountNoValue)
                ElseIf (tuitionPayerTitle AndAlso tuitionPayerFirstName AndAlso tuitionPayerLastName AndAlso tuitionPayerAddress) AndAlso tuitionPayerPostCode Then
                    p = sd.GetDebtorByNameAddress(tuitionPayerTitleValue, tuitionPayerFirstNameValue, tuitionPayerLastNameValue, tuitionPayerAddressValue, tuitionPayerPostCodeValue)
                Else
                    ' This message has no row number. p stays Nothing, so the check below also
                    ' adds a "does not exist" message for the same row.
                    validationResult.InvalidData.Add("ERROR - column headers Payer Account No or Payer Title, First Name, Last Name, Address Line 1 and Post Code are required to identify the payer.")
                End If
            End Using
            If p Is Nothing Then
                ' When the account number was given, the message also quotes the payer name
                ' values, which may be empty if those columns were blank.
                If payerAccountNo Then
                    validationResult.InvalidData.Add($"ERROR - A Payer with name {tuitionPayerTitleValue} {tuitionPayerFirstNameValue} {tuitionPayerLastNameValue} and Account No {payerAccountNoValue} does not exist in the database.")
                Else
                    validationResult.InvalidData.Add($"ERROR - A Payer with name {tuitionPayerTitleValue} {tuitionPayerFirstNameValue} {tuitionPayerLastNameValue} and Address Line 1 of {tuitionPayerAddressValue} and Post Code of {tuitionPayerPostCodeValue} does not exist in the database.")
                End If
            End If

        End If

        'pupil - find pupil
        Dim s As DataObject.Models.tblPupil = Nothing

        Using se As New Tortenix.Dashboard.Pupil(m_ConnectionKey)

            s = se.GetPupilByNameDOBAddress(pupilFirstName, pupilLastName, pupilDateOfBirth, pupilAddressLine1, pupilPostCode)

        End Using
        If s Is Nothing Then
            validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} - A Pupil with name {pupilFirstName} {pupilLastName}, Date of Birth {pupilDateOfBirth} and Address {pupilAddressLine1} {pupilPostCode} does not exist in the database.")
        End If

        'school - find school or centre
        Dim sc As DataObject.Models.tblContact = New DataObject.Models.tblContact
        ' The venue lookup runs only when the name was captured. With an empty name, sc keeps the
        ' blank contact created above and only the loop's "required" message is recorded.
        If m_ImportType = DataImportCommon.ImportType.CentreTuition Then
            If centreName <> "" Then
                Using ssa As New Tortenix.Dashboard.Centre(m_ConnectionKey)
                    Using sss As New Tortenix.Dashboard.Contact(m_ConnectionKey)
                        Dim se As DataObject.Models.tblCentre = ssa.GetCentreByName(centreName)
                        If se Is Nothing Then
                            validationResult.InvalidData.Add($"ERROR - A Centre with name {centreName} does not exist in the database.")
                        Else
                            ' The contact is fetched with the centre's CentreID. A centre that
                            ' exists but has no contact leaves sc Nothing and triggers the venue
                            ' message below.
                            sc = sss.GetContact(se.CentreID)

                        End If
                    End Using
                End Using
            End If
        Else
            ' Same flow for schools: the school is found by name, then its contact by SchoolID.
            If schoolName <> "" Then
                Using sss As New Tortenix.Dashboard.School(m_ConnectionKey)
                    Using ssc As New Tortenix.Dashboard.Contact(m_ConnectionKey)
                        Dim sd As DataObject.Models.tblSchool = sss.GetSchoolByName(schoolName)
                        If sd Is Nothing Then
                            validationResult.InvalidData.Add($"ERROR - A School with name {schoolName} does not exist in the database.")
                        Else
                            sc = ssc.GetContact(sd.SchoolID)
                        End If
                    End Using
                End Using
            End If
        End If
        ' sc is Nothing only when GetContact returned Nothing. A centre or school missing by name
        ' leaves the blank contact, so that case gets one message, not two.
        If sc Is Nothing Then
            validationResult.InvalidData.Add($"ERROR - A Venue with name {If(m_ImportType = DataImportCommon.ImportType.CentreTuition, centreName, schoolName)} does not exist in the database.")
        Else
            'Activity Plan and Schedule
            Dim sch As DataObject.Models.tblActivityPlan = New DataObject.Models.tblActivityPlan
            Using scha As New Tortenix.Dashboard.Schedule(m_ConnectionKey)

            End Using
            If sch Is Nothing Then
                validationResult.InvalidData.Add($"ERROR - row {wRow.Index + 1} - A Lesson with name {lessonName} from venue {sc.ContactName} does not exist in the database.")
            End If
        End If

        ' Problems found above go into validationResult.InvalidData. The row itself is routed by
        ' whether that list grew beyond recordCount.
        If validationResult.InvalidData.Count = recordCount Then
            ' A row is valid only if no check above added a message. For example, with 5 messages
            ' before and 5 after, the row goes to ValidData.
            validationData.ValidData.Add(wRow)
        Else
            validationData.InvalidData.Add(wRow)
        End If
    End Sub

    ''' <summary>
    ''' Imports each DataTable row as a pupil tuition record. For every row it reports progress,
    ''' looks up the teacher, the school or centre (chosen by ContactType), the pupil, and, for
    ''' parent-billed types, the debtor. A row whose pupil or debtor cannot be found gets an
    ''' Information message and is skipped. So does a row whose pupil already has an open tuition in
    ''' the plan. Other rows get a tblPupilTuition with one detail, then provisions, billing and
    ''' attendance, and are saved through updateContext. RecordsImported counts only saved rows.
    ''' </summary>
    Public Sub ImportTuition(DTDataImport As DataTable, processProgressReporter As CoreV4.ProcessProgessReporter, importResult As DataImportResult, validationResult As DataImportValidationResult, updateContext As DataObject.UpdateContext, ContactType As Char)

        Dim idx As Integer = 0
        ' The education parameters are read once and used for every row. The coach route,
        ' remission, subsidy and subject flags must match the ones used when the column list was
        ' built, or the rows are indexed by missing column names.
        Dim tblParameterEducation As DataObject.Models.tblParameterEducation = ParameterEducation.tblParameterEducation(m_ConnectionKey)

        For Each r As DataRow In DTDataImport.Rows

            ' Progress is set before idx is incremented. For 3 rows, it reports 0, 1 and 2 of 3,
            ' and ResetProgress clears it after the loop.
            processProgressReporter.SetProgress("Importing Pupil Tuition", idx, DTDataImport.Rows.Count)
            idx += 1
            Dim foundTeacher As DataObject.Models.tblTeacher = New DataObject.Models.tblTeacher
            Using sd As New Tortenix.Dashboard.Teacher(m_ConnectionKey)
                ' The teacher is matched by title, first name and last name. CStr needs each of
                ' the three cells to hold a value that converts to a string.
                foundTeacher = sd.GetTeacherByName(CStr(r("teachertitle")), CStr(r("teacherfirstname")), CStr(r("teacherlastname")))
            End Using
            Dim teacherID As Guid = New Guid
            If foundTeacher IsNot Nothing Then
                teacherID = foundTeacher.TeacherID
            End If

            Dim actplan As New DataObject.Models.tblActivityPlan
            ' "S" selects the school by the SchoolName column. Any other ContactType looks up a
            ' centre by CentreName.
            If ContactType = "S" Then
                Dim foundSchool As New DataObject.Models.tblSchool
                Using sss As New Tortenix.Dashboard.School(m_ConnectionKey)
                    foundSchool = sss.GetSchoolByName(r("SchoolName").ToString)
                End Using
                Using tuitionOffering As New Tortenix.Dashboard.Schedule(m_ConnectionKey)

                End Using

            Else
                Dim foundCentre As New DataObject.Models.tblCentre
                Using sss As New Tortenix.Dashboard.Centre(m_ConnectionKey)
                    foundCentre = sss.GetCentreByName(r("CentreName").ToString)
                End Using
                Using tuitionOffering As New Tortenix.Dashboard.Schedule(m_ConnectionKey)

                End Using
            End If

            Dim foundPupil As DataObject.Models.tblPupil
            Using se As New Tortenix.Dashboard.Pupil(m_ConnectionKey)

                ' Uses the same five values as ValidateTuition's pupil lookup, so a row that
                ' passed validation should resolve to the same pupil. CDate converts the stored
                ' date of birth.
                foundPupil = se.GetPupilByNameDOBAddress(CStr(r("PupilFirstName")), CStr(r("PupilLastName")), CDate(r("PupilDateOfBirth")), CStr(r("PupilAddressLine1")), CStr(r("PupilPostCode")))

            End Using
            ' foundDebtor starts as a new blank instance. For school-billed types it stays
            ' non-Nothing, so the debtor check below only skips rows of the parent-billed types.
            Dim foundDebtor As New DataObject.Models.tblDebtor
            If m_ImportType = DataImportCommon.ImportType.SchoolTuitionParentalBilled OrElse m_ImportType = DataImportCommon.ImportType.CentreTuition Then
                Using sd As New Tortenix.Dashboard.Debtor(m_ConnectionKey)
                    ' Account number first, then title, names, address and post code, which is the
                    ' same precedence as validation.
                    If r("PayerAccountNo") IsNot Nothing AndAlso r("PayerAccountNo").ToString <> "" Then
                        foundDebtor = sd.GetDebtorByAccountNo(CStr(r("PayerAccountNo")))
                    Else
                        foundDebtor = sd.GetDebtorByNameAddress(r("TuitionPayerTitle").ToString, r("TuitionPayerFirstName").ToString, r("TuitionPayerLastName").ToString, r("TuitionPayerAddressLine1").ToString, r("TuitionPayerPostCode").ToString)
                    End If
                End Using
            End If
            ' The pupil is checked before the debtor. A row missing both reports only the missing
            ' pupil.
            If foundPupil Is Nothing Then
                importResult.Information.Add($"The tuition record for lesson {r("LessonName")} for pupil {r("PupilFirstName")} {r("PupilLastName")} was not imported as this pupil does not exist")
                Continue For
            End If
            ' The message includes the account number when one was supplied, so the user can tell
            ' which lookup path failed.
            If foundDebtor Is Nothing Then
                If r("PayerAccountNo") IsNot Nothing AndAlso r("PayerAccountNo").ToString <> "" Then
                    importResult.Information.Add($"The tuition record for lesson {r("LessonName")} for pupil {r("PupilFirstName")} {r("PupilLastName")} was not imported as this debtor with account number {r("PayerAccountNo")} does not exist")
                Else
                    importResult.Information.Add($"The tuition record for lesson {r("LessonName")} for pupil {r("PupilFirstName")} {r("PupilLastName")} was not imported as this debtor does not exist")
                End If
                Continue For
            End If
            If actplan Is Nothing Then
                importResult.Information.Add($"The tuition record for lesson {r("LessonName")} for pupil {r("PupilFirstName")} {r("PupilLastName")} was not imported as this activityplan does not exist")
                Continue For
            Else
                ' tuitionExists blocks the insert when this pupil already has an open tuition in
                ' the same activity plan.
                Dim tuitionExists As Boolean = False
                Dim tuitionList As New List(Of DataObject.Models.tblPupilTuition)
                Using sss As New Tortenix.Dashboard.PupilTuition(m_ConnectionKey)
                    ' Fetches tuition for the plan between its start date and its end date, or Now
                    ' when the plan is open-ended. IIf evaluates both branches and returns an
                    ' Object, hence the CDate.
                    sss.GetPupilTuitionByActivityPlan(actplan.ActivityPlan, tuitionList, actplan.StartDate, CDate(IIf(actplan.EndDate.HasValue, actplan.EndDate, Now)))
                End Using
                For Each z As DataObject.Models.tblPupilTuition In tuitionList
                    If z.PupilID = foundPupil.PupilID Then
                        ' Only a record with no FinishDate counts as a duplicate. A pupil whose
                        ' earlier tuition in the plan has finished can be imported again. Each
                        ' open match adds its own message.
                        If z.FinishDate Is Nothing Then
                            tuitionExists = True
                            importResult.Information.Add($"A Tuition record for Pupil {r("PupilFirstName")} {r("PupilLastName")} in Lesson {r("LessonName").ToString} already exists in the database and has not been imported.")
                        End If
                    End If
                Next
                If tuitionExists = False Then
                    Dim newTuition As New DataObject.Models.tblPupilTuition
                    newTuition.PupilID = foundPupil.PupilID
                    newTuition.BillingType = actplan.BillingType
                    ' Start date is mandatory. CDate converts the column value, which validation
                    ' only checked for presence.
                    newTuition.StartDate = CDate(r("TuitionStartDate"))
                    ' For the optional columns, both "0" and "" mean absent. The field stays
                    ' unset, and any other value is converted.
                    If r("TuitionFinishDate").ToString <> "0" AndAlso r("TuitionFinishDate").ToString <> "" Then
                        newTuition.FinishDate = CType(r("TuitionFinishDate"), Date?)
                    End If
                    If r("TuitionNotes").ToString <> "0" AndAlso r("TuitionNotes").ToString <> "" Then
                        newTuition.Notes = CStr(r("TuitionNotes"))
                    End If

                    If r("TuitionLeaveReason").ToString <> "0" AndAlso r("TuitionLeaveReason").ToString <> "" Then
                        ' Leave reason, coach route, remission, subsidy and charge go through
                        ' CType to Guid?, so those columns must hold Guid values rather than text
                        ' codes.
                        newTuition.LeaveReason = CType(r("TuitionLeaveReason"), Guid?)
                    End If

                    ' The coach route columns are read only under UseCoachRoutes, matching the
                    ' condition under which the field lists add them.
                    If tblParameterEducation.UseCoachRoutes = True Then
                        If r("TuitionCoachRoute").ToString <> "0" AndAlso r("TuitionCoachRoute").ToString <> "" Then
                            newTuition.CoachRoute = CType(r("TuitionCoachRoute"), Guid?)
                        End If
                        If r("TuitionCoachRouteStop").ToString <> "0" AndAlso r("TuitionCoachRouteStop").ToString <> "" Then
                            newTuition.CoachRouteStop = CType(r("TuitionCoachRouteStop"), Guid?)
                        End If
                    End If
                    If m_ImportType = DataImportCommon.ImportType.SchoolTuitionParentalBilled OrElse m_ImportType = DataImportCommon.ImportType.CentreTuition Then
                        ' Only the parent-billed types carry a debtor. foundDebtor was confirmed
                        ' non-Nothing above, so Debtor is safe to read here.
                        newTuition.Debtor = New Guid?(foundDebtor.Debtor)

                        ' Remission and subsidy need both a parent-billed import type and their
                        ' education flag. A school-billed import never sets them.
                        If tblParameterEducation.UseRemissions = True Then
                            If r("TuitionRemission").ToString <> "0" AndAlso r("TuitionRemission").ToString <> "" Then
                                newTuition.Remission = CType(r("TuitionRemission"), Guid?)
                            End If
                        End If
                        If tblParameterEducation.UseSubsidies = True Then
                            If r("TuitionSubsidy").ToString <> "0" AndAlso r("TuitionSubsidy").ToString <> "" Then
                                newTuition.Subsidy = CType(r("TuitionSubsidy"), Guid?)
                            End If
                        End If
                    End If
                    If m_ImportType <> DataImportCommon.ImportType.SchoolBilledTuitionByTeachTime Then
                        ' Every type except teacher-time takes ActivityRate from TuitionCharge.
                        ' The billing step below reads ActivityRate.Value, so this column must
                        ' convert to a Guid for those types.
                        newTuition.ActivityRate = CType(r("TuitionCharge"), Guid?)
                    End If

                    ' One detail spans the same dates as the tuition and points at the plan. It is
                    ' added to the tuition and also passed to the attendance check below.
                    Dim tuitionDetail As New DataObject.Models.tblPupilTuitionDetail
                    tuitionDetail.StartDate = newTuition.StartDate
                    tuitionDetail.EndDate = newTuition.FinishDate
                    tuitionDetail.ActivityPlan = actplan.ActivityPlan
                    newTuition.tblPupilTuitionDetails.Add(tuitionDetail)

                    Dim tuitionInfo As New PupilTuition.TuitionInfo

                    ' The assessment code is matched by exact string comparison against the full
                    ' lookup, which is fetched once per row. If several entries match, the last
                    ' one wins. No match leaves Assessment unset.
                    If r("TuitionStartAssessment").ToString <> "0" AndAlso r("TuitionStartAssessment").ToString <> "" Then
                        Dim assessments As List(Of DataObject.dtoAssessmentLookup)
                        Using sss As New Tortenix.Dashboard.Assessment(m_ConnectionKey)
                            assessments = sss.AssessmentLookup(False)
                        End Using
                        For Each s As DataObject.dtoAssessmentLookup In assessments
                            If r("TuitionStartAssessment").ToString = s.AssessmentCode Then
                                tuitionInfo.Assessment = s.ID
                            End If
                        Next
                    End If
                    ' Duration goes through CShort. For example, "45" becomes 45, while values
                    ' outside -32768 to 32767 throw OverflowException. "0" or "" gives 0.
                    If r("TuitionPupilDuration").ToString <> "0" AndAlso r("TuitionPupilDuration").ToString <> "" Then
                        tuitionInfo.Duration = CShort(r("TuitionPupilDuration"))
                    Else
                        tuitionInfo.Duration = 0
                    End If

                    ' Lesson type and offset are fixed for every imported row. They do not come
                    ' from the sheet.
                    tuitionInfo.LessonType = "G"
                    tuitionInfo.Offset = 0

                    ' TuitionSubject is read only under UseSubjects, matching the school field
                    ' lists. The centre list adds the column regardless of the flag.
                    If tblParameterEducation.UseSubjects = True Then
                        If r("TuitionSubject").ToString <> "0" AndAlso r("TuitionSubject").ToString <> "" Then
                            tuitionInfo.Subject = CType(r("TuitionSubject"), Guid)
                        End If
                    End If

                    ' When no subject came from the row, the first entry of SubjectLookup(False)
                    ' is used. This needs the lookup to return at least one subject, since (0) on
                    ' an empty list throws.
                    If tuitionInfo.Subject = Nothing Then
                        Using sss As New Tortenix.Dashboard.Subject(m_ConnectionKey)
                            tuitionInfo.Subject = sss.SubjectLookup(False)(0).ID.Value
                        End Using
                    End If

                    ' The teaching group is copied as is, with no "0" or empty check, so a "0"
                    ' cell is stored as the text "0".
                    tuitionInfo.TeachingGroup = CStr(r("TuitionTeachingGroup"))

                    ' A list holding only this plan is passed to both the provision check and the
                    ' attendance check.
                    Dim newActivityPlansList As New List(Of DataObject.Models.tblActivityPlan)
                    newActivityPlansList.Add(actplan)

                    ' Each step gets its own PupilTuition helper in a Using block. The order is
                    ' provisions, then billing, then attendance and save, each working on
                    ' newTuition.
                    Using sdp As New Tortenix.Dashboard.PupilTuition(m_ConnectionKey)
                        sdp.CheckPupilProvisions(newTuition, True, tuitionInfo, newActivityPlansList)
                    End Using

                    ' Teacher-time imports have no charge, so no billing period is created for
                    ' them. For the other types, charge, debtor, remission and subsidy are copied
                    ' from newTuition.
                    If m_ImportType <> DataImportCommon.ImportType.SchoolBilledTuitionByTeachTime Then
                        Dim billingInfo As PupilTuition.TuitionBilling = New PupilTuition.TuitionBilling
                        billingInfo.Charge = newTuition.ActivityRate.Value
                        billingInfo.Debtor = newTuition.Debtor
                        billingInfo.Remission = newTuition.Remission
                        billingInfo.Subsidy = newTuition.Subsidy

                        Using spb As New Tortenix.Dashboard.PupilTuition(m_ConnectionKey)
                            spb.CheckPupilBillingPeriod(newTuition, True, billingInfo)
                        End Using
                    End If

                    ' CheckPupilAttendance fills diaryVenuesToUpdate. It must run before
                    ' UpdatePupilTuitionList, which saves the tuition list together with those
                    ' venues through updateContext.
                    Dim diaryVenuesToUpdate As New List(Of DataObject.Models.tblDiaryVenue)
                    Dim pupiltuitionList As New List(Of DataObject.Models.tblPupilTuition)

                    pupiltuitionList.Add(newTuition)
                    Using sdu As New Tortenix.Dashboard.PupilTuition(m_ConnectionKey)
                        sdu.CheckPupilAttendance(tuitionDetail, diaryVenuesToUpdate, newActivityPlansList)
                        sdu.UpdatePupilTuitionList(updateContext, pupiltuitionList, diaryVenuesToUpdate)
                    End Using

                    ' Counted only after the save call returns. Skipped rows and duplicate
                    ' tuitions only add Information messages.
                    importResult.RecordsImported += 1
                End If

            End If

        Next
        ' Clears the progress display once every row has been processed.
        processProgressReporter.ResetProgress()

    End Sub
#End Region

End Class
