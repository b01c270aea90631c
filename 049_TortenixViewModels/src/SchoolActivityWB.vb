' Turns one imported row of pupil activity data into the schools, centres, activities, charges,
' parents, debtors, pupils, packages and invoices it refers to, then writes them in stages.
' Validate resolves the school, teacher and day for the row on its own. CrossRef matches or
' creates each linked record through lists shared on the parent DataImportViewModel's LinkModels,
' so rows naming the same thing reuse one ID. CrossRef needs ActivityPlanDsc and SchoolID from
' Validate. CommitDependencyRecords writes the queued lists and builds each new plan's diary
' schedule with CreateSchedule. Commit then writes the row's own tuition, billing, invoice line
' and pupil diary entries from the IDs CrossRef stored.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class SchoolActivityWB
    Inherits ImportModelBase

    ''' <summary>
    ''' When not empty, CrossRef makes the centre the row's venue and copies this name into
    ''' VenueName. That replaces the school name Validate stored. When empty, the school found from
    ''' SchoolDFENumber is the venue.
    ''' </summary>
    <Import(MandatoryGroupNo:=2)>
    Public Property CentreName As String
    ''' <summary>
    ''' Validate looks the school up by this value, or by the part after the first slash when it has
    ''' one. The full text, slash included, is what a new pupil record carries.
    ''' </summary>
    <Import(MandatoryGroupNo:=2)>
    Public Property SchoolDFENumber As String
    ''' <summary>
    ''' Joined with the Day text into ActivityPlanDsc and matched exactly against activity
    ''' descriptions, so rows whose spelling differs produce separate activities.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property ActivityName As String
    ''' <summary>
    ''' Session counts per term for a new activity plan. The first three always go into the schedule
    ''' list, even when zero. Terms four to six go in only when above zero, and the list length must
    ''' equal the academic year's term count.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property Term1Weeks As Integer
    <Import(Mandatory:=True)>
    Public Property Term2Weeks As Integer
    <Import(Mandatory:=True)>
    Public Property Term3Weeks As Integer
    Public Property Term4Weeks As Integer
    Public Property Term5Weeks As Integer
    Public Property Term6Weeks As Integer
    ''' <summary>
    ''' Pay reference that Validate turns into TeacherID. A new plan's schedule then gives this
    ''' teacher a diary entry for every session alongside the venue's entry.
    ''' </summary>
    Public Property TeacherNo As String
    ''' <summary>
    ''' Free text day name. Validate accepts three-letter or full English names in any letter case,
    ''' or an empty value for no fixed day.
    ''' </summary>
    <Import(Day:=True)>
    Public Property Day As String
    ''' <summary>
    ''' Only the hour and minute are used when schedule dates are built. Date.MinValue, the default
    ''' for an unset Date, means no start time, so sessions stay at midnight.
    ''' </summary>
    Public Property Time As Date
    Public Property Duration As Integer
    ''' <summary>
    ''' CrossRef handles pupils, and with them packages and invoices, only when this is above zero.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property PupilNo As Integer
    Public Property UPID As String
    <Import(Mandatory:=True)>
    Public Property FirstName As String
    <Import(Mandatory:=True)>
    Public Property LastName As String
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="M|F|O")>
    Public Property Gender As String
    <Import(Mandatory:=True, MapValues:="Y=True|N=False")>
    Public Property FSM As Boolean
    Public Property SEN As String
    <Import(Mandatory:=True, MapValues:="Y=True|N=False")>
    Public Property Adult As Boolean
    Public Property DOB As System.Nullable(Of Date)
    Public Property DietaryNeeds As String
    Public Property MedicalNotes As String
    Public Property AccountNo As String
    Public Property Relationship As String
    Public Property ParentTitle As String
    <Import(Mandatory:=True)>
    Public Property ParentFirstName As String
    <Import(Mandatory:=True)>
    Public Property ParentLastName As String
    <Import(MandatoryGroupNo:=1)>
    Public Property PrivateEmail As String
    <Import(MandatoryGroupNo:=1)>
    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property Town As String
    Public Property County As String
    <Import(MandatoryGroupNo:=1)>
    Public Property PostCode As String
    <Import(TelNo:=True, MandatoryGroupNo:=1)>
    Public Property LandLine As String
    <Import(TelNo:=True, MandatoryGroupNo:=1)>
    Public Property Mobile As String
    ''' <summary>
    ''' Start of the row's tuition. Commit adds pupil diary entries only for sessions on later days.
    ''' A Nothing value makes the lifted date comparison give no True result, so no entries are
    ''' added.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property FromDate As System.Nullable(Of Date)
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="I|S|G|C")>
    Public Property LessonType As String
    Public Property LessonGroup As String
    Public Property PupilTime As System.Nullable(Of Date)
    Public Property PupilDuration As Integer
    Public Property Assessment As String
    Public Property ChargeName As String
    Public Property RemissionName As String
    Public Property InvoicedThisYear As Decimal
    ''' <summary>
    ''' Copied into both Cost and GoodsValue of the tuition billing and into the GoodsValue of the
    ''' invoice line.
    ''' </summary>
    Public Property OutstandingBalance As Decimal
    ''' <summary>
    ''' The InternalColumn properties from here down are set by Validate and CrossRef, from lookups
    ''' or new GUIDs. Commit then reads them to write the row's own records.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property ParentID As Guid
    <Import(InternalColumn:=True)>
    Public Property PupilID As Guid
    <Import(InternalColumn:=True)>
    Public Property CentreID As Guid
    <Import(InternalColumn:=True)>
    Public Property ActivityPlan As Guid
    <Import(InternalColumn:=True)>
    Public Property ActivityID As Guid
    <Import(InternalColumn:=True)>
    Public Property ActivityRate As Guid
    <Import(InternalColumn:=True)>
    Public Property Remission As Guid
    <Import(InternalColumn:=True)>
    Public Property TeacherID As Guid
    <Import(InternalColumn:=True)>
    Public Property SchoolID As Guid
    <Import(InternalColumn:=True)>
    Public Property VenueID As Guid
    ''' <summary>
    ''' Equal to ParentID whenever CrossRef creates the debtor, because a new debtor reuses the
    ''' parent contact's ID.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property Debtor As Guid
    <Import(InternalColumn:=True)>
    Public Property RelationshipType As Guid
    <Import(InternalColumn:=True)>
    Public Property Package As Guid
    <Import(InternalColumn:=True)>
    Public Property InvoiceTransID As Guid
    ''' <summary>
    ''' Kept in the numbering Validate produces. New activity plans copy it in CrossRef, and it is
    ''' adjusted only when passed on to CreateSchedule.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property DayNo As Integer
    ''' <summary>
    ''' Built by Validate. CrossRef uses it together with VenueID as the key that identifies an
    ''' activity plan, so Validate must run before CrossRef.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property ActivityPlanDsc As String
    <Import(InternalColumn:=True)>
    Public Property VenueName As String
    <Import(InternalColumn:=True)>
    Public Property ServiceType As Guid


    Public Sub New()

    End Sub


    ''' <summary>
    ''' Fills the plan year's DiaryViewModelCollection with one venue entry, plus one entry per
    ''' teacher, for each session. Each term is walked forward from its default first session. It
    ''' first checks that the session list fits the plan: one count per filtered term when linked to
    ''' terms, otherwise exactly one count. A mismatch returns an error context and builds nothing.
    ''' Nothing is saved here, and a VenueRoom of Guid.Empty leaves the room unset.
    ''' </summary>
    Private Function CreateSchedule(ActivityPlanViewModel As ActivityPlanViewModel, ActivityPlanYearViewModel As ActivityPlanYearViewModel, AcademicYearViewModel As AcademicYearViewModel, ContactCategory As Integer, DayNo As Integer, StartTime As Date, Duration As Integer, VenueRoom As Guid, VenueName As String, RoomDsc As String, NoOfSessionList As List(Of Integer), TeacherList As Dictionary(Of Guid, List(Of PupilActivityWB.UnAvailable)), VenueUnavailableList As List(Of PupilActivityWB.UnAvailable)) As ServerReplyContext
        Dim context As New ServerReplyContext
        If ActivityPlanViewModel.LinkedToTerms Then
            If AcademicYearViewModel.AcademicYearTermViewModelCollection Is Nothing OrElse AcademicYearViewModel.AcademicYearTermViewModelCollection.vmFilteredList.Count = 0 Then
                context.SetError("Create Schedule", "Schedule Linked to Terms but no Term information supplied", "")
                Return context
            End If
            If NoOfSessionList Is Nothing OrElse NoOfSessionList.Count <> AcademicYearViewModel.AcademicYearTermViewModelCollection.vmFilteredList.Count Then
                context.SetError("Create Schedule", "Schedule Linked to Terms but number of session items does not match number of terms", "")
                Return context
            End If
        Else
            If NoOfSessionList Is Nothing OrElse NoOfSessionList.Count <> 1 Then
                context.SetError("Create Schedule", "Schedule not Linked to Terms and session items is not supplied or more than one supplied", "")
                Return context
            End If
        End If
        ' TermNo follows the position in NoOfSessionList, so the first count pairs with term 1.
        ' The counter i numbers sessions across all terms without restarting: counts of 10 and 12
        ' give sessions 1 to 10, then 11 to 22.
        Dim TermNo As Integer = 0
        Dim i As Integer = 1
        For Each NoOfSession In NoOfSessionList
            TermNo += 1
            Dim SessionCount As Integer = 1
            Dim DiaryDate As Date = Date.MinValue
            If ActivityPlanViewModel.LinkedToTerms Then
                ' Each term starts from the date part of that term's default first session. The
                ' term is found by TermNo, so terms must be numbered from 1 in the same order as
                ' the counts.
                DiaryDate = AcademicYearViewModel.AcademicYearTermViewModelCollection.vmFilteredList.Where(Function(x) x.TermNo = TermNo).FirstOrDefault.DefaultFirstSession.Date
            Else
                DiaryDate = AcademicYearViewModel.DefaultFirstSession.Date
            End If
            ' Moves forward to the wanted weekday, never back. DayNo follows DayOfWeek, with 0 for
            ' Sunday. From a Wednesday (3), DayNo 5 adds 2 days to reach Friday. DayNo 1 gives -2,
            ' so 7 is added and the date moves 5 days on to the next Monday. A value of -1 keeps
            ' the term's own start day.
            If DayNo <> -1 Then
                If DayNo - DiaryDate.DayOfWeek >= 0 Then
                    DiaryDate = DiaryDate.AddDays(DayNo - DiaryDate.DayOfWeek)
                Else
                    DiaryDate = DiaryDate.AddDays(DayNo - DiaryDate.DayOfWeek + 7)
                End If
            End If
            ' DiaryDate has no time part at this point, so adding StartTime's hours and minutes
            ' sets the clock time. Seconds are not carried over.
            If StartTime <> Date.MinValue Then
                DiaryDate = DiaryDate.AddHours(StartTime.Hour).AddMinutes(StartTime.Minute)
            End If
            ' Each pass places one session. The date is tested in turn against bank holidays
            ' (unless the plan ignores them), venue availability and teacher availability. Each
            ' failed test moves it one frequency step on and tests again.
            While SessionCount <= NoOfSession
                If Not ActivityPlanViewModel.IgnoreBankHolidays Then
                    While IsBankHoliday(DiaryDate)
                        DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
                    End While
                End If
                While Not IsDateTimeAvailable(DiaryDate, VenueUnavailableList)
                    'Get details to see if available
                    'get next date in series
                    DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
                End While
                ' All teachers must be free on the same date. One clash moves the date for every
                ' teacher, and the whole list is tested again on the new date.
                If TeacherList IsNot Nothing AndAlso TeacherList.Count > 0 Then
                    While True
                        Dim TeacherAvailable As Boolean = True
                        For Each Teacher In TeacherList
                            If Not IsDateTimeAvailable(DiaryDate, Teacher.Value) Then
                                TeacherAvailable = False
                                Exit For
                            End If
                        Next
                        If TeacherAvailable Then
                            Exit While
                        Else
                            DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
                        End If
                    End While
                End If
                ' Exit For leaves the outer loop, so this ends the whole schedule, not just the
                ' current term. It fires once a session would fall after the academic year end,
                ' computed from the year number and the configured start month. Later terms then
                ' get no sessions.
                If DiaryDate > CoreFunctions.AcademicYearEnds(AcademicYearViewModel.AcademicYearNo, EnsembleViewModel.CurrentConfiguration.StartAcademicYearMonth) Then
                    Exit For
                End If
                ' The venue's entry is owned by the plan's VenueID and carries the caller's
                ' ContactCategory, while teacher entries use the Teacher category. All entries for
                ' one session share SessionNo i and StartDateTime, which Commit relies on when it
                ' matches sessions.
                Dim Diary As DiaryModel = New DiaryModel With {.DiaryID = Guid.NewGuid}
                Diary.Owner = ActivityPlanViewModel.VenueID
                Diary.Subject = ActivityPlanViewModel.ActivityPlanDsc
                Diary.Location = VenueName
                Diary.SubLocation = RoomDsc
                Diary.Description = ActivityPlanViewModel.ActivityPlanDsc & " at " & ActivityPlanViewModel.VenueID_ContactName
                Diary.ActivityPlanYear = ActivityPlanYearViewModel.ActivityPlanYear
                Diary.SessionNo = i
                Diary.ParentSessionNo = 0
                Diary.ContactCategory = ContactCategory
                Diary.Duration = Duration
                Diary.StartDateTime = DiaryDate
                Diary.TaskResult = Nothing
                Diary.AllDayEvent = False
                Diary.Reminder = False
                Diary.ReminderMinutesBeforeStart = 0
                Diary.PayClaimProcessed = Nothing
                Diary.RegisterKey = Nothing
                If VenueRoom <> Guid.Empty Then
                    Diary.VenueRoom = VenueRoom
                End If
                ' Building the view model against the year's diary collection is the only step
                ' taken with it here. That collection is saved in CommitDependencyRecords after
                ' the plans are updated.
                Dim ddvm As New DiaryViewModel(ActivityPlanYearViewModel.DiaryViewModelCollection, True) With {.ItemModel = Diary}
                If TeacherList IsNot Nothing AndAlso TeacherList.Count > 0 Then
                    For Each Teacher In TeacherList
                        Dim TeacherDiary As DiaryModel = New DiaryModel With {.DiaryID = Guid.NewGuid, .Owner = Teacher.Key, .Subject = ActivityPlanViewModel.ActivityPlanDsc, .Location = VenueName, .SubLocation = RoomDsc, .Description = ActivityPlanViewModel.ActivityPlanDsc & " at " & ActivityPlanViewModel.VenueID_ContactName, .ActivityPlanYear = ActivityPlanYearViewModel.ActivityPlanYear, .SessionNo = i, .ParentSessionNo = 0, .ContactCategory = TortenixEnums.ContactCategoryEnum.Teacher, .Duration = Duration, .StartDateTime = DiaryDate, .TaskResult = Nothing, .AllDayEvent = False, .Reminder = False, .ReminderMinutesBeforeStart = 0, .PayClaimProcessed = Nothing, .RegisterKey = Nothing}
                        If VenueRoom <> Guid.Empty Then
                            TeacherDiary.VenueRoom = VenueRoom
                        End If
                        Dim TeacherDDVM As New DiaryViewModel(ActivityPlanYearViewModel.DiaryViewModelCollection, True) With {.ItemModel = TeacherDiary}
                    Next
                End If
                ' The next session starts one frequency step after the one just placed, so weekly
                ' sessions keep the same weekday and clock time.
                SessionCount += 1
                i += 1
                DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
            End While
        Next

        Return context
    End Function

    ''' <summary>
    ''' D and T advance one day, M advances one calendar month, and W, B and any other code advance
    ''' seven days. AddMonths clamps to the month's last day, so the 31st followed by a 30-day month
    ''' lands on the 30th. Later monthly steps keep that earlier day.
    ''' </summary>
    Private Function GetNextDateTime(OrgDateTime As Date, Frequency As String) As Date
        Dim retVal As Date = OrgDateTime
        Select Case Frequency
            Case "D"
                retVal = retVal.AddDays(1)
            Case "W"
                retVal = retVal.AddDays(7)
            Case "B"
                retVal = retVal.AddDays(7)
            Case "M"
                retVal = retVal.AddMonths(1)
            Case "T"
                retVal = retVal.AddDays(1)
            Case Else
                retVal = retVal.AddDays(7)

        End Select

        Return retVal
    End Function

    Private Function IsDateTimeAvailable(DiaryDate As Date, UnAvailableList As List(Of PupilActivityWB.UnAvailable)) As Boolean
        Return True
    End Function


    Private Function IsBankHoliday(DiaryDate As Date) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Resolves the school by DfE number and the teacher by pay reference, each only when given,
    ''' then turns Day into DayNo and builds ActivityPlanDsc. ErrorAction gets 1 when a lookup call
    ''' fails and 0 when a record is missing or the day is not recognised. Every such case returns
    ''' False at once, leaving the later fields unset.
    ''' </summary>
    Public Overrides Async Function Validate(ErrorAction As System.Action(Of Integer, String)) As Threading.Tasks.Task(Of Boolean)
        ' VB string equality treats Nothing as equal to an empty string, so a missing number also
        ' skips the lookup. SchoolID then stays Guid.Empty, and the venue can only come from
        ' CentreName in CrossRef.
        If SchoolDFENumber = "" Then GoTo SkipSchool
        Dim LookupValue As String = SchoolDFENumber
        ' Split takes the text after the first slash and before any second one: '12/345' looks up
        ' '345', and 'a/b/c' looks up 'b'.
        If LookupValue.Contains("/") Then
            LookupValue = LookupValue.Split("/"c)(1)
        End If
        Dim SchoolProxy As New SchoolProxy
        Dim SchoolLookupContext As ServerModelListReplyContext(Of Tortenix.Models.LKSchoolModel) = Await SchoolProxy.SchoolLookupByDFENumberAsync(LookupValue, False)
        If Not SchoolLookupContext.Success Then
            ErrorAction(1, "Validation failed " & SchoolLookupContext.ErrorContext.Message)
            Return False
        End If
        If SchoolLookupContext.ModelList.Count = 0 Then
            ErrorAction(0, "Record not found for School Ref " & SchoolDFENumber)
            Return False
        Else
            ' Only the first match is used. Its name becomes VenueName, which CrossRef replaces
            ' with CentreName when a centre is given.
            SchoolID = SchoolLookupContext.ModelList(0).SchoolID
            VenueName = SchoolLookupContext.ModelList(0).ContactName
        End If
SkipSchool:
        If TeacherNo = "" Then GoTo SkipTeacher
        Dim TeacherProxy As New TeacherProxy
        Dim TeacherLookupContext As ServerModelListReplyContext(Of Tortenix.Models.LKTeacherModel) = Await TeacherProxy.TeacherLookupByPayReferenceAsync(TeacherNo, False)
        If Not TeacherLookupContext.Success Then
            ErrorAction(1, "Validation failed on Teacher Lookup " & TeacherLookupContext.ErrorContext.Message)
            Return False
        End If
        If TeacherLookupContext.ModelList.Count = 0 Then
            ErrorAction(0, "Record not found for Teacher Ref " & TeacherNo)
            Return False
        Else
            TeacherID = TeacherLookupContext.ModelList(0).TeacherID
        End If
SkipTeacher:
        'DayNo
        Dim DayNoName As String = Day.ToLower
        Select Case DayNoName
            Case "sun", "sunday"
                DayNo = 1
            Case "mon", "monday"
                DayNo = 2
            Case "tue", "tuesday"
                DayNo = 3
            Case "wed", "wednesday"
                DayNo = 4
            Case "thu", "thursday"
                DayNo = 5
            Case "fri", "friday"
                DayNo = 6
            Case "sat", "saturday"
                DayNo = 7
            Case ""
                DayNo = 0
            Case Else
                ErrorAction(0, "Invalid Day")
                Return False

        End Select
        ' Uses the Day text as typed, not DayNo. Rows for the same activity and venue written as
        ' 'Mon' and 'Monday' therefore get different descriptions, and so different activity plans
        ' in CrossRef.
        ActivityPlanDsc = ActivityName & " - " & Day
        Return True
    End Function

    ''' <summary>
    ''' Resolves every record the row points to, in this order: centre, activity, activity plan,
    ''' charge, remission, relationship type, parent, debtor, pupil, then package with invoice. Each
    ''' follows the same three steps: look in the shared link list filled by earlier rows, then ask
    ''' the server, then take a new GUID and queue a link entry for CommitDependencyRecords. A
    ''' failed server call or an exception reports through ErrorAction and returns False. Fields set
    ''' before the failure keep their values.
    ''' </summary>
    Public Overrides Async Function CrossRef(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Threading.Tasks.Task(Of Boolean)
        If Not Await MyBase.CrossRef(Parent, ErrorAction) Then
            Return False
        End If
        ' Both service types are cached on Parent, so the server lookup runs only while the cached
        ' value is still Guid.Empty. The first service type whose category matches is taken, and
        ' the import stops when none exists.
        If Parent.CentreDirectServiceType = Guid.Empty Then
            Dim ServiceTypeProxy As New ServiceTypeProxy
            Dim ContextServices As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await ServiceTypeProxy.ServiceTypeLookupAsync("", False)
            If Not ContextServices.Success Then
                ErrorAction("Cross Ref failed " & ContextServices.ErrorContext.Message)
                Return False
            End If
            Dim CentreServiceType As LKServiceTypeModel = ContextServices.ModelList.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategoryEnum.CentreDirectTuition).FirstOrDefault
            If CentreServiceType IsNot Nothing Then
                Parent.CentreDirectServiceType = CentreServiceType.ServiceType
            Else
                ErrorAction("Cross Ref failed - You must first define a Centre Activity Service Type before importing Activities")
                Return False
            End If
        End If
        If Parent.SchoolDirectServiceType = Guid.Empty Then
            Dim ServiceTypeProxy As New ServiceTypeProxy
            Dim ContextServices As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await ServiceTypeProxy.ServiceTypeLookupAsync("", False)
            If Not ContextServices.Success Then
                ErrorAction("Cross Ref failed " & ContextServices.ErrorContext.Message)
                Return False
            End If
            Dim SchoolServiceType As LKServiceTypeModel = ContextServices.ModelList.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategoryEnum.SchoolDirectTuition).FirstOrDefault
            If SchoolServiceType IsNot Nothing Then
                Parent.SchoolDirectServiceType = SchoolServiceType.ServiceType
            Else
                ErrorAction("Cross Ref failed - You must first define a School Direct Activity Service Type before importing Activities")
                Return False
            End If
        End If

        ' Each link list is fetched from Parent.LinkModels under a fixed key, or registered there
        ' if absent. All rows therefore add to the same lists, and CommitDependencyRecords finds
        ' them later under those keys.
        Dim LinkActivityPlan As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("ActivityPlan") Then
            LinkActivityPlan = Parent.LinkModels.Item("ActivityPlan")
        Else
            LinkActivityPlan = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("ActivityPlan", LinkActivityPlan)
        End If
        Dim LinkCentre As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Centre") Then
            LinkCentre = Parent.LinkModels.Item("Centre")
        Else
            LinkCentre = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Centre", LinkCentre)
        End If
        Dim LinkActivityRate As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("ActivityRate") Then
            LinkActivityRate = Parent.LinkModels.Item("ActivityRate")
        Else
            LinkActivityRate = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("ActivityRate", LinkActivityRate)
        End If
        Dim LinkRemission As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Remission") Then
            LinkRemission = Parent.LinkModels.Item("Remission")
        Else
            LinkRemission = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Remission", LinkRemission)
        End If
        Dim LinkPupil As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Pupil") Then
            LinkPupil = Parent.LinkModels.Item("Pupil")
        Else
            LinkPupil = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Pupil", LinkPupil)
        End If
        Dim LinkParent As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Parent") Then
            LinkParent = Parent.LinkModels.Item("Parent")
        Else
            LinkParent = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Parent", LinkParent)
        End If
        Dim LinkDebtor As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Debtor") Then
            LinkDebtor = Parent.LinkModels.Item("Debtor")
        Else
            LinkDebtor = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Debtor", LinkDebtor)
        End If
        Dim LinkRelationshipType As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("RelationshipType") Then
            LinkRelationshipType = Parent.LinkModels.Item("RelationshipType")
        Else
            LinkRelationshipType = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("RelationshipType", LinkRelationshipType)
        End If
        Dim LinkActivity As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Activity") Then
            LinkActivity = Parent.LinkModels.Item("Activity")
        Else
            LinkActivity = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Activity", LinkActivity)
        End If
        Dim LinkPackage As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Package") Then
            LinkPackage = Parent.LinkModels.Item("Package")
        Else
            LinkPackage = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Package", LinkPackage)
        End If
        Dim LinkInvoice As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Invoice") Then
            LinkInvoice = Parent.LinkModels.Item("Invoice")
        Else
            LinkInvoice = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Invoice", LinkInvoice)
        End If

        Try
            If Me.CentreName = "" Then GoTo SkipCentre
            Me.VenueName = Me.CentreName
            Dim Centre As ImportCentre = CType(LinkCentre.Where(Function(x) CType(x, ImportCentre).CentreName = Me.CentreName).FirstOrDefault, ImportCentre)
            If Centre IsNot Nothing Then
                Me.CentreID = Centre.CentreID
            Else
                Dim CentreProxy As New CentreProxy
                ' Single quotes are doubled before the name goes into the filter text, so O'Neil
                ' becomes O''Neil. A centre found on the server is not added to the link list, so
                ' only new centres are written at commit.
                Dim CentreLookupContext As ServerLKModelListReplyContext(Of LKCentreModel) = Await CentreProxy.CentreLookupAsync(String.Format("ContactName='{0}'", Replace(Me.CentreName, "'", "''")), False)
                If Not CentreLookupContext.Success Then
                    ErrorAction("Cross Ref failed " & CentreLookupContext.ErrorContext.Message)
                    Return False
                End If
                If CentreLookupContext.ModelList.Count > 0 Then
                    Me.CentreID = CentreLookupContext.ModelList(0).CentreID
                End If
            End If
            ' Reached when neither the link list nor the server had the name. The new centre is
            ' queued once, and later rows with the same name find it in the link list.
            If Me.CentreID = Guid.Empty Then
                'Need to create it if not 
                Me.CentreID = Guid.NewGuid()
                Dim CentreIL As New ImportCentre
                CentreIL.CentreID = Me.CentreID
                CentreIL.CentreName = Me.CentreName
                LinkCentre.Add(CentreIL)
            End If
SkipCentre:
            'ActivityID
            Dim Activity As ImportActivity = CType(LinkActivity.Where(Function(x) CType(x, ImportActivity).ActivityDsc = Me.ActivityName).FirstOrDefault, ImportActivity)
            If Activity IsNot Nothing Then
                Me.ActivityID = Activity.Activity
            Else
                Dim ActivityProxy As New ActivityProxy
                Dim ActivityLookupContext As ServerLKModelListReplyContext(Of LKActivityModel) = Await ActivityProxy.ActivityLookupAsync(String.Format("ActivityDsc='{0}'", Replace(Me.ActivityName, "'", "''")), False)
                If Not ActivityLookupContext.Success Then
                    ErrorAction("Cross Ref failed " & ActivityLookupContext.ErrorContext.Message)
                    Return False
                End If
                If ActivityLookupContext.ModelList.Count > 0 Then
                    Me.ActivityID = ActivityLookupContext.ModelList(0).Activity
                End If
            End If
            If Me.ActivityID = Guid.Empty Then
                'Need to create it if not 
                Me.ActivityID = Guid.NewGuid()
                Dim ActivityIL As New ImportActivity
                ActivityIL.Activity = Me.ActivityID
                ActivityIL.ActivityDsc = Me.ActivityName
                LinkActivity.Add(ActivityIL)
            End If
            Dim ContactCategory As Integer
            ' A centre, when present, is chosen as the venue; otherwise the school from Validate
            ' is. The choice also fixes the contact category and which cached service type the row
            ' uses.
            If Me.CentreID <> Guid.Empty Then
                Me.VenueID = Me.CentreID
                ContactCategory = TortenixEnums.ContactCategoryEnum.Centre
                Me.ServiceType = Parent.CentreDirectServiceType
            Else
                Me.VenueID = Me.SchoolID
                ContactCategory = TortenixEnums.ContactCategoryEnum.School
                Me.ServiceType = Parent.SchoolDirectServiceType
            End If
            'Activity PlanID
            Dim ActivityPlan As ImportActivityPlan = CType(LinkActivityPlan.Where(Function(x) CType(x, ImportActivityPlan).VenueID = Me.VenueID AndAlso CType(x, ImportActivityPlan).ActivityPlanDsc = Me.ActivityPlanDsc).FirstOrDefault, ImportActivityPlan)
            If ActivityPlan IsNot Nothing Then
                Me.ActivityPlan = ActivityPlan.ActivityPlan
            Else
                Using ActivityPlanProxy As New ActivityPlanProxy
                    Dim ActivityPlanLookupContext As ServerLKModelListReplyContext(Of LKActivityPlanModel) = Await ActivityPlanProxy.ActivityPlanLookupAsync(String.Format("VenueID='{0}' and ActivityPlanDsc='{1}'", VenueID.ToString, Replace(ActivityPlanDsc, "'", "''")), False)
                    If Not ActivityPlanLookupContext.Success Then
                        ErrorAction("Cross Ref failed " & ActivityPlanLookupContext.ErrorContext.Message)
                        Return False
                    End If
                    If ActivityPlanLookupContext.ModelList.Count > 0 Then
                        ' A plan that exists on the server but has no year record for the import's
                        ' academic year is dropped. Assigning Nothing to a Guid gives Guid.Empty,
                        ' so the block below creates a fresh plan with a new ID.
                        Me.ActivityPlan = ActivityPlanLookupContext.ModelList(0).ActivityPlan
                        'Need to override the ID with the right year from the lookup record
                        Using ActivityPlanYearProxy As New ActivityPlanYearProxy
                            Dim ActivityPlanYearLookupContext As ServerModelListReplyContext(Of LKActivityPlanYearModel) = Await ActivityPlanYearProxy.ActivityPlanYearLookupByActivityPlanActivityPlanYearAsync(Me.ActivityPlan, Parent.AcademicYearViewModel.AcademicYear, False)
                            If Not ActivityPlanYearLookupContext.Success Then
                                ErrorAction("Cross Ref failed " & ActivityPlanYearLookupContext.ErrorContext.Message)
                                Return False
                            End If
                            If ActivityPlanYearLookupContext.ModelList.Count = 0 Then
                                Me.ActivityPlan = Nothing
                            End If
                        End Using
                    End If
                End Using
            End If
            ' A new plan takes its schedule settings from the row that first creates it. Later
            ' rows matching the same plan reuse its ID, and their own term weeks, teacher, time
            ' and duration are not applied to it.
            If Me.ActivityPlan = Guid.Empty Then
                'Need to create it if not 
                Me.ActivityPlan = System.Guid.NewGuid()
                Dim ActivityPlanIL As New ImportActivityPlan
                ActivityPlanIL.ActivityPlan = Me.ActivityPlan
                ActivityPlanIL.ActivityPlanDsc = Me.ActivityPlanDsc
                ActivityPlanIL.VenueID = Me.VenueID
                ActivityPlanIL.Activity = Me.ActivityID
                ActivityPlanIL.DayNo = Me.DayNo
                ActivityPlanIL.ChargeBasis = "P"
                ActivityPlanIL.Term1Weeks = Me.Term1Weeks
                ActivityPlanIL.Term2Weeks = Me.Term2Weeks
                ActivityPlanIL.Term3Weeks = Me.Term3Weeks
                ActivityPlanIL.Term4Weeks = Me.Term4Weeks
                ActivityPlanIL.Term5Weeks = Me.Term5Weeks
                ActivityPlanIL.Term6Weeks = Me.Term6Weeks
                ActivityPlanIL.TeacherID = Me.TeacherID
                ActivityPlanIL.Duration = Me.Duration
                ActivityPlanIL.ContactCategory = ContactCategory
                ActivityPlanIL.ServiceType = Me.ServiceType
                ActivityPlanIL.VenueName = Me.VenueName
                ' The local ActivityPlan variable is reused to hold the new entry, so StartTime
                ' can be set only when a time was given. Me.ActivityPlan still holds the ID.
                ActivityPlan = ActivityPlanIL
                If Me.Time <> Date.MinValue Then
                    ActivityPlan.StartTime = Me.Time
                End If
                LinkActivityPlan.Add(ActivityPlan)
            End If
            'ChargeRate
            If Me.ChargeName = "" Then GoTo SkipCharge
            ' Rates are matched on description alone, across all activities. The first rate found
            ' on the server with that description is used.
            Dim Rate As ImportActivityRate = CType(LinkActivityRate.Where(Function(x) CType(x, ImportActivityRate).ActivityRateDsc = Me.ChargeName).FirstOrDefault, ImportActivityRate)
            If Rate IsNot Nothing Then
                Me.ActivityRate = Rate.ActivityRate
            Else
                Dim ActivityRateProxy As New ActivityRateProxy
                Dim ContextRates As ServerLKModelListReplyContext(Of LKActivityRateModel) = Await ActivityRateProxy.ActivityRateLookupAsync(String.Format("ActivityRateDsc='{0}'", Replace(Me.ChargeName, "'", "''")), False)
                If Not ContextRates.Success Then
                    ErrorAction("Cross Ref failed " & ContextRates.ErrorContext.Message)
                    Return False
                End If
                If ContextRates.ModelList.Count > 0 Then
                    Me.ActivityRate = ContextRates.ModelList(0).ActivityRate
                End If
            End If
            If Me.ActivityRate = Guid.Empty Then
                'Need to create it if not 
                Me.ActivityRate = Guid.NewGuid()
                Dim ActivityRateIL As New ImportActivityRate
                ActivityRateIL.ActivityRate = Me.ActivityRate
                ActivityRateIL.ActivityRateDsc = Me.ChargeName
                LinkActivityRate.Add(ActivityRateIL)
            End If
SkipCharge:
            'Remission
            If Me.RemissionName = "" Then GoTo SkipRemission
            ' Matched by description only. An empty RemissionName leaves Remission as Guid.Empty,
            ' and Commit then sets no remission on the billing or the invoice line.
            Dim Remission As ImportRemission = CType(LinkRemission.Where(Function(x) CType(x, ImportRemission).RemissionDsc = Me.RemissionName).FirstOrDefault, ImportRemission)
            If Remission IsNot Nothing Then
                Me.Remission = Remission.Remission
            Else
                Dim RemissionProxy As New RemissionProxy
                Dim ContextRemissions As ServerLKModelListReplyContext(Of LKRemissionModel) = Await RemissionProxy.RemissionLookupAsync(String.Format("RemissionDsc='{0}'", Replace(Me.RemissionName, "'", "''")), False)
                If Not ContextRemissions.Success Then
                    ErrorAction("Cross Ref failed " & ContextRemissions.ErrorContext.Message)
                    Return False
                End If
                If ContextRemissions.ModelList.Count > 0 Then
                    Me.Remission = ContextRemissions.ModelList(0).Remission
                End If
            End If
            If Me.Remission = Guid.Empty Then
                'Need to create it if not 
                Me.Remission = Guid.NewGuid()
                Dim RemissionIL As New ImportRemission
                RemissionIL.Remission = Me.Remission
                RemissionIL.RemissionDsc = Me.RemissionName
                LinkRemission.Add(RemissionIL)
            End If
SkipRemission:
            Try
                ' An empty Relationship leaves RelationshipType at Guid.Empty. A new pupil record
                ' carries that empty value, and the pupil commit then leaves the relationship
                ' unset.
                If Me.Relationship <> "" Then
                    Dim RelationshipType As ImportRelationshipType = CType(LinkRelationshipType.Where(Function(x) CType(x, ImportRelationshipType).RelationshipTypeDsc = Me.Relationship).FirstOrDefault, ImportRelationshipType)
                    If RelationshipType IsNot Nothing Then
                        Me.RelationshipType = RelationshipType.RelationshipType
                    Else
                        Dim RelationshipTypeProxy As New RelationshipTypeProxy
                        Dim ContextRelationshipTypes As ServerLKModelListReplyContext(Of LKRelationshipTypeModel) = Await RelationshipTypeProxy.RelationshipTypeLookupAsync(String.Format("RelationshipTypeDsc='{0}'", Replace(Me.Relationship, "'", "''")), False)
                        If Not ContextRelationshipTypes.Success Then
                            ErrorAction("Cross Ref failed on RElationship lookup " & ContextRelationshipTypes.ErrorContext.Message)
                            Return False
                        End If
                        If ContextRelationshipTypes.ModelList.Count > 0 Then
                            Me.RelationshipType = ContextRelationshipTypes.ModelList(0).RelationshipType
                        End If
                    End If
                    If Me.RelationshipType = Guid.Empty Then
                        'Need to create it if not 
                        Me.RelationshipType = Guid.NewGuid()
                        Dim RelationshipTypeIL As New ImportRelationshipType
                        RelationshipTypeIL.RelationshipType = Me.RelationshipType
                        RelationshipTypeIL.RelationshipTypeDsc = Me.Relationship
                        LinkRelationshipType.Add(RelationshipTypeIL)
                    End If
                End If
                ' Parents are matched first through FindMatch in the link list, then on the
                ' server, using title, names, first address line, email and both phone numbers. A
                ' new parent also stores the rest of the address and the relationship text.
                Dim LinkedParent As ImportParent = CType(LinkParent.Where(Function(x) CType(x, ImportParent).FindMatch(Me.ParentTitle, Me.ParentFirstName, Me.ParentLastName, Me.AddressLine1, Me.PrivateEmail, Me.LandLine, Me.Mobile)).FirstOrDefault, ImportParent)
                If LinkedParent IsNot Nothing Then
                    Me.ParentID = LinkedParent.ParentID
                Else
                    Dim ContactProxy As New ContactProxy
                    Dim ContextContacts As ServerObjectListReplyContext(Of Guid) = Await ContactProxy.SelectLookupMatchingIndividualAsync(Me.ParentTitle, Me.ParentFirstName, Me.ParentLastName, 258, Me.AddressLine1, Me.PrivateEmail, Me.LandLine, Me.Mobile)
                    If Not ContextContacts.Success Then
                        ErrorAction("Cross Ref failed " & ContextContacts.ErrorContext.Message)
                        Return False
                    End If
                    If ContextContacts.ObjectList.Count > 0 Then
                        Me.ParentID = ContextContacts.ObjectList(0)
                    End If
                End If
                If Me.ParentID = Guid.Empty Then
                    'Need to create it if not 
                    Me.ParentID = Guid.NewGuid()
                    Dim ParentIL As New ImportParent
                    ParentIL.ParentID = Me.ParentID
                    ParentIL.Relationship = Me.Relationship
                    ParentIL.Title = Me.ParentTitle
                    ParentIL.FirstName = Me.ParentFirstName
                    ParentIL.LastName = Me.ParentLastName
                    ParentIL.PrivateEmail = Me.PrivateEmail
                    ParentIL.AddressLine1 = Me.AddressLine1
                    ParentIL.AddressLine2 = Me.AddressLine2
                    ParentIL.Town = Me.Town
                    ParentIL.County = Me.County
                    ParentIL.PostCode = Me.PostCode
                    ParentIL.LandLine = Me.LandLine
                    ParentIL.Mobile = Me.Mobile
                    LinkParent.Add(ParentIL)
                End If
            Catch ex As Exception
                ErrorAction("Cross Ref failed at Parent " & ex.Message)
                Return False
            End Try

            Try
                ' The debtor is keyed by the parent's ID, so each parent has at most one queued
                ' debtor. A new debtor simply reuses ParentID and takes AccountNo from the row
                ' that created it.
                Dim Debtor As ImportDebtor = CType(LinkDebtor.Where(Function(x) CType(x, ImportDebtor).Debtor = Me.ParentID).FirstOrDefault, ImportDebtor)
                If Debtor IsNot Nothing Then
                    Me.Debtor = Debtor.Debtor
                Else
                    Dim DebtorProxy As New DebtorProxy
                    Dim ContextDebtors As ServerModelListReplyContext(Of LKDebtorModel) = Await DebtorProxy.DebtorLookupByDebtorAsync(Me.ParentID, False)
                    If Not ContextDebtors.Success Then
                        ErrorAction("Cross Ref failed " & ContextDebtors.ErrorContext.Message)
                        Return False
                    End If
                    If ContextDebtors.ModelList.Count > 0 Then
                        Me.Debtor = ContextDebtors.ModelList(0).Debtor
                    End If
                End If
                If Me.Debtor = Guid.Empty Then
                    'Need to create it if not 
                    Me.Debtor = Me.ParentID
                    Dim DebtorIL As New ImportDebtor
                    DebtorIL.Debtor = Me.Debtor
                    DebtorIL.AccountNo = Me.AccountNo
                    LinkDebtor.Add(DebtorIL)
                End If
            Catch ex As Exception
                ErrorAction("Cross Ref failed at Debtor " & ex.Message)
                Return False
            End Try
            If Me.PupilNo > 0 Then
                'PupilID
                Try
                    ' Pupils are matched by PupilNo. A pupil new to the system takes its details,
                    ' school and parent link from the first row with that number.
                    Dim Pupil As ImportPupil = CType(LinkPupil.Where(Function(x) CType(x, ImportPupil).PupilNo = Me.PupilNo).FirstOrDefault, ImportPupil)
                    If Pupil IsNot Nothing Then
                        Me.PupilID = Pupil.PupilID
                    Else
                        Dim PupilProxy As New PupilProxy
                        Dim ContextPupil As ServerModelListReplyContext(Of LKPupilModel) = Await PupilProxy.PupilLookupByPupilNoAsync(Me.PupilNo, False)
                        If Not ContextPupil.Success Then
                            ErrorAction("Cross Ref failed " & ContextPupil.ErrorContext.Message)
                            Return False
                        End If
                        If ContextPupil.ModelList.Count > 0 Then
                            Me.PupilID = ContextPupil.ModelList(0).PupilID
                        End If
                    End If
                    If Me.PupilID = Guid.Empty Then
                        'Need to create it if not 
                        Me.PupilID = Guid.NewGuid()
                        Dim PupilIL As New ImportPupil
                        PupilIL.PupilID = Me.PupilID
                        PupilIL.PupilNo = Me.PupilNo
                        PupilIL.FirstName = Me.FirstName
                        PupilIL.LastName = Me.LastName
                        PupilIL.Gender = Me.Gender
                        PupilIL.FSM = Me.FSM
                        PupilIL.SEN = Me.SEN
                        PupilIL.Adult = Me.Adult
                        PupilIL.DOB = Me.DOB
                        PupilIL.DietaryNeeds = Me.DietaryNeeds
                        PupilIL.MedicalNotes = Me.MedicalNotes
                        PupilIL.SchoolDFENumber = Me.SchoolDFENumber
                        PupilIL.PupilSchoolID = Me.SchoolID
                        PupilIL.ParentID = Me.ParentID
                        PupilIL.RelationshipType = Me.RelationshipType
                        LinkPupil.Add(PupilIL)
                    End If
                Catch ex As Exception
                    ErrorAction("Cross Ref failed at Pupil " & ex.Message)
                    Return False
                End Try
                ' Packages and invoices exist only for rows with a charge name. Without one,
                ' Package and InvoiceTransID stay Guid.Empty and Commit writes no invoice line.
                If Me.ChargeName <> "" Then
                    Try
                        'Also need to sort out a package
                        Dim Package As ImportPackage = CType(LinkPackage.Where(Function(x) CType(x, ImportPackage).PupilID = Me.PupilID).FirstOrDefault, ImportPackage)
                        If Package IsNot Nothing Then
                            Me.Package = Package.Package
                            Me.InvoiceTransID = Package.InvoiceTransID
                        Else
                            Dim PackageProxy As New PackageProxy
                            Dim ContextPackage As ServerModelListReplyContext(Of LKPackageModel) = Await PackageProxy.PackageLookupByPupilIDAcademicYearAsync(Me.PupilID, Parent.AcademicYearViewModel.AcademicYear, False)
                            If Not ContextPackage.Success Then
                                ErrorAction("Cross Ref failed on Package " & ContextPackage.ErrorContext.Message)
                                Return False
                            End If
                            If ContextPackage.ModelList.Count > 0 Then
                                Me.Package = ContextPackage.ModelList(0).Package
                                Me.InvoiceTransID = ContextPackage.ModelList(0).InvoiceTransID.GetValueOrDefault
                            End If
                        End If
                        If Me.Package = Guid.Empty Then
                            'Need to create it if not 
                            Me.Package = Guid.NewGuid()
                            Dim PackageIL As New ImportPackage
                            PackageIL.Package = Me.Package
                            PackageIL.PackageDsc = "Annual Tuition"
                            PackageIL.PupilID = Me.PupilID
                            PackageIL.AcademicYear = Parent.AcademicYearViewModel.AcademicYear
                            PackageIL.Debtor = Me.ParentID
                            Package = PackageIL
                            LinkPackage.Add(Package)
                        End If

                        ' A new invoice is queued when the package has none. Its ID is written
                        ' back only to a package held in the link list. For a package found only
                        ' on the server, Package is still Nothing here, so the new ID stays on
                        ' this row alone. The invoice is dated at the academic year start.
                        Dim InvoiceIL As ImportInvoice = Nothing
                        If Me.InvoiceTransID = Guid.Empty Then
                            Me.InvoiceTransID = Guid.NewGuid()
                            'setup link to parent to get the header record
                            If Package IsNot Nothing Then
                                Package.InvoiceTransID = Me.InvoiceTransID
                            End If
                            'And we need to create the invoice
                            InvoiceIL = New ImportInvoice
                            InvoiceIL.TransID = Me.InvoiceTransID
                            InvoiceIL.InvoiceHeading = "Annual Fees"
                            InvoiceIL.AcademicYear = Parent.AcademicYearViewModel.AcademicYear
                            InvoiceIL.Debtor = Me.ParentID
                            InvoiceIL.InvoiceType = 1
                            InvoiceIL.Status = "N"
                            InvoiceIL.TransDate = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, EnsembleViewModel.CurrentConfiguration.StartAcademicYearMonth)
                            LinkInvoice.Add(InvoiceIL)
                        End If
                    Catch ex As Exception
                        ErrorAction("Cross Ref failed at Pupil Invoice " & ex.Message)
                        Return False
                    End Try
                End If
            End If
            Return True
        Catch ex As Exception
            ErrorAction("Cross Ref failed" & ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes every queued link entry through the proxies in a fixed order: charges, remissions,
    ''' relationship types, centres, parents, debtors, pupils, activities, invoices, packages, then
    ''' activity plans with their schedules. Contacts are written before the debtors and pupils that
    ''' share or point to their IDs, and invoices before the packages that carry InvoiceTransID. The
    ''' first failure reports through ErrorAction and returns False, leaving earlier writes in
    ''' place. ProgressAction receives the list count and a stage label before each stage, then (0,
    ''' -1, "") before each item.
    ''' </summary>
    Public Overrides Async Function CommitDependencyRecords(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As Threading.Tasks.Task(Of Boolean)
        If Parent.LinkModels.ContainsKey("ActivityRate") Then
            Dim LinkARs As List(Of IImportLinkedList) = Nothing
            LinkARs = Parent.LinkModels.Item("ActivityRate")
            Using ARProxy As New ActivityRateProxy
                ProgressAction(LinkARs.Count, 0, "Charges")
                For Each ARIL As ImportActivityRate In LinkARs
                    ProgressAction(0, -1, "")
                    Dim ARModel As New ActivityRateModel
                    ARModel.ActivityRate = ARIL.ActivityRate
                    ARModel.ActivityRateDsc = ARIL.ActivityRateDsc
                    ' Every imported charge is written with the same fixed basis and type codes.
                    ' Only the ID and description come from the import.
                    ARModel.ActivityRateChargeBasis = "P"
                    ARModel.ActivityRateType = "D"
                    Dim AR2Model As ActivityRateModel = ARModel
                    Dim context As ServerReplyContext = Await ARProxy.UpdateActivityRateAsync(AR2Model, False)
                    If Not context.Success Then
                        ErrorAction("Commit failed " & context.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If
        If Parent.LinkModels.ContainsKey("Remission") Then
            Dim LinkREMs As List(Of IImportLinkedList) = Nothing
            LinkREMs = Parent.LinkModels.Item("Remission")
            Using RemProxy As New RemissionProxy
                ProgressAction(LinkREMs.Count, 0, "Remissions")
                For Each RemIL As ImportRemission In LinkREMs
                    ProgressAction(0, -1, "")
                    Dim RemModel As New RemissionModel
                    RemModel.Remission = RemIL.Remission
                    RemModel.RemissionDsc = RemIL.RemissionDsc
                    ' Imported remissions are written with a zero value and a fixed type code.
                    RemModel.RemissionValue = 0
                    RemModel.RemissionType = "P"
                    Dim Rem2Model As RemissionModel = RemModel
                    Dim context As ServerReplyContext = Await RemProxy.UpdateRemissionAsync(Rem2Model, False)
                    If Not context.Success Then
                        ErrorAction("Commit failed " & context.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If
        If Parent.LinkModels.ContainsKey("RelationshipType") Then
            Dim LinkRels As List(Of IImportLinkedList) = Nothing
            LinkRels = Parent.LinkModels.Item("RelationshipType")
            Using RelProxy As New RelationshipTypeProxy
                ProgressAction(LinkRels.Count, 0, "RelationshipTypes")
                For Each RelIL As ImportRelationshipType In LinkRels
                    ProgressAction(0, -1, "")
                    Dim RelModel As New RelationshipTypeModel
                    RelModel.RelationshipType = RelIL.RelationshipType
                    RelModel.RelationshipTypeDsc = RelIL.RelationshipTypeDsc
                    ' Both flags are set to True for every imported relationship type.
                    RelModel.ParentGuardianCarer = True
                    RelModel.IncludeInCorrespondence = True
                    Dim Rel2Model As RelationshipTypeModel = RelModel
                    Dim context As ServerReplyContext = Await RelProxy.UpdateRelationshipTypeAsync(Rel2Model, False)
                    If Not context.Success Then
                        ErrorAction("Commit failed " & context.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If
        'First create the Parent and other linked data   
        Try
            Dim LinkCentres As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Centre") Then
                LinkCentres = Parent.LinkModels.Item("Centre")
                Using CentreProxy As New CentreProxy
                    Using ContactProxy As New ContactProxy
                        ProgressAction(LinkCentres.Count, 0, "Contacts")
                        ' Each centre is written twice with the same ID: first as a non-individual
                        ' contact carrying the name, then as a centre record holding only the ID.
                        For Each CentreIL As ImportCentre In LinkCentres
                            ProgressAction(0, -1, "")
                            Dim ContactModel As New ContactModel
                            ContactModel.ContactID = CentreIL.CentreID
                            ContactModel.Individual = False
                            ContactModel.ContactName = CentreIL.CentreName
                            Dim Contact2Model As ContactModel = ContactModel
                            Dim context As ServerReplyContext = Await ContactProxy.UpdateContactAsync(Contact2Model, False)
                            If Not context.Success Then
                                ErrorAction("Commit failed " & context.ErrorContext.Message)
                                Return False
                            End If
                            Dim CentreModel As New CentreModel
                            CentreModel.CentreID = CentreIL.CentreID
                            context = Await CentreProxy.UpdateCentreAsync(CentreModel, False)
                            If Not context.Success Then
                                ErrorAction("Commit failed " & context.ErrorContext.Message)
                                Return False
                            End If
                        Next
                    End Using
                End Using
            End If
        Catch ex As Exception
            ErrorAction("Commit failed at Centre " & ex.Message)
            Return False
        End Try

        Try
            Dim LinkParents As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Parent") Then
                LinkParents = Parent.LinkModels.Item("Parent")
                Using ParentProxy As New ContactProxy
                    ProgressAction(LinkParents.Count, 0, "Contacts")
                    ' Parents are written as individual contacts under the queued ID. That ID is
                    ' also the debtor ID and the pupils' Contact1ID.
                    For Each ParentIL As ImportParent In LinkParents
                        ProgressAction(0, -1, "")
                        Dim ContactModel As New ContactModel
                        ContactModel.ContactID = ParentIL.ParentID
                        ContactModel.Individual = True
                        ContactModel.Title = ParentIL.Title
                        ContactModel.FirstName = ParentIL.FirstName
                        ContactModel.LastName = ParentIL.LastName
                        ContactModel.Email = ParentIL.PrivateEmail
                        ContactModel.AddressLine1 = ParentIL.AddressLine1
                        ContactModel.AddressLine2 = ParentIL.AddressLine2
                        ContactModel.Town = ParentIL.Town
                        ContactModel.County = ParentIL.County
                        ContactModel.PostCode = ParentIL.PostCode
                        ContactModel.LandLine1 = ParentIL.LandLine
                        ContactModel.Mobile1 = ParentIL.Mobile
                        Dim ContactModel2 As ContactModel = ContactModel
                        Dim context As ServerReplyContext = Await ParentProxy.UpdateContactAsync(ContactModel2, False)
                        If Not context.Success Then
                            ErrorAction("Commit failed " & context.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End If
        Catch ex As Exception
            ErrorAction("Commit failed at Parent " & ex.Message)
            Return False
        End Try
        'Then create the Debtor and other links into it
        Try
            Dim LinkDebtors As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Debtor") Then
                LinkDebtors = Parent.LinkModels.Item("Debtor")
                Using ParentProxy As New DebtorProxy
                    ProgressAction(LinkDebtors.Count, 0, "Debtors")
                    For Each DebtorIL As ImportDebtor In LinkDebtors
                        ProgressAction(0, -1, "")
                        ' ContactModel is set to Nothing, so only the debtor fields are sent. The
                        ' contact itself was written in the previous stage under the same ID.
                        Dim DebtorModel As DebtorModel = New Tortenix.Xperios.Models.DebtorModel
                        DebtorModel.Debtor = DebtorIL.Debtor
                        DebtorModel.AccountNo = DebtorIL.AccountNo
                        DebtorModel.ContactModel = Nothing
                        Dim context As ServerReplyContext = Await ParentProxy.UpdateDebtorAsync(DebtorModel, False)
                        If Not context.Success Then
                            ErrorAction("Commit failed " & context.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End If
        Catch ex As Exception
            ErrorAction("Commit failed at Debtor " & ex.Message)
            Return False
        End Try
        'Then we need the actual pupil records
        Try
            Dim LinkPupils As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Pupil") Then
                LinkPupils = Parent.LinkModels.Item("Pupil")
                Using PupilProxy As New PupilProxy
                    Using ParentProxy As New ContactProxy
                        ProgressAction(LinkPupils.Count, 0, "Pupils")
                        For Each PupilIL As ImportPupil In LinkPupils
                            ProgressAction(0, -1, "")
                            ' Each pupil is written first as a contact, then as a pupil row with
                            ' the same ID. The pupil row links to the parent as Contact1 with the
                            ' relationship type. A row with no relationship leaves the relationship
                            ' type unset.
                            Dim ContactModel As New ContactModel
                            ContactModel.ContactID = PupilIL.PupilID
                            ContactModel.Individual = True
                            ContactModel.Title = ""
                            ContactModel.FirstName = PupilIL.FirstName
                            ContactModel.LastName = PupilIL.LastName
                            Dim ContactModel2 As ContactModel = ContactModel
                            Dim ParentContext As ServerReplyContext = Await ParentProxy.UpdateContactAsync(ContactModel2, False)
                            If Not ParentContext.Success Then
                                ErrorAction("Commit failed " & ParentContext.ErrorContext.Message)
                                Return False
                            End If
                            Dim PupilModel As New PupilModel
                            PupilModel.PupilID = PupilIL.PupilID
                            PupilModel.Adult = PupilIL.Adult
                            PupilModel.PupilNo = PupilIL.PupilNo
                            PupilModel.Gender = PupilIL.Gender
                            PupilModel.FreeSchoolMeals = PupilIL.FSM
                            PupilModel.SEN = PupilIL.SEN
                            PupilModel.DOB = PupilIL.DOB
                            PupilModel.DietaryNeeds = PupilIL.DietaryNeeds
                            PupilModel.MedicalNotes = PupilIL.MedicalNotes
                            PupilModel.ContactModel = Nothing
                            PupilModel.Contact1ID = PupilIL.ParentID
                            If PupilIL.RelationshipType <> Guid.Empty Then PupilModel.Contact1RelationshipType = PupilIL.RelationshipType
                            Dim PupilContext As ServerReplyContext = Await PupilProxy.UpdatePupilAsync(PupilModel, False)
                            If Not PupilContext.Success Then
                                ErrorAction("Commit failed " & PupilContext.ErrorContext.Message)
                                Return False
                            End If

                            If PupilIL.PupilSchoolID <> Guid.Empty Then
                                Dim PupilSchoolModel As New PupilSchoolModel
                                PupilSchoolModel.StartDate = Date.Now.Date
                                PupilSchoolModel.PupilID = PupilIL.PupilID
                                PupilSchoolModel.SchoolID = PupilIL.PupilSchoolID
                            End If
                        Next
                    End Using
                End Using
            End If
        Catch ex As Exception
            ErrorAction("Commit failed at Pupil " & ex.Message)
            Return False
        End Try
        'Activitys
        If Parent.LinkModels.ContainsKey("Activity") Then
            Dim LinkActivitys As List(Of IImportLinkedList) = Nothing
            LinkActivitys = Parent.LinkModels.Item("Activity")

            ' Only the ID and description are written for new activities.
            Using ActivityProxy As New ActivityProxy
                ProgressAction(LinkActivitys.Count, 0, "Activitys")
                For Each ActivityIL As ImportActivity In LinkActivitys
                    ProgressAction(0, -1, "")
                    Dim ActivityModel As New ActivityModel
                    ActivityModel.Activity = ActivityIL.Activity
                    ActivityModel.ActivityDsc = ActivityIL.ActivityDsc
                    Dim ActivityModel2 As ActivityModel = ActivityModel
                    Dim context As ServerReplyContext = Await ActivityProxy.UpdateActivityAsync(ActivityModel2, False)
                    If Not context.Success Then
                        ErrorAction("Commit failed " & context.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        'Then the invoices and invoice lines
        Dim LinkInvoices As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Invoice") Then
            LinkInvoices = Parent.LinkModels.Item("Invoice")

            ' Only invoice headers are written here; Commit adds the lines, one per row.
            Using InvoiceProxy As New DLInvoiceProxy
                ProgressAction(LinkInvoices.Count, 0, "Invoices")
                For Each InvoiceIL As ImportInvoice In LinkInvoices
                    ProgressAction(0, -1, "")
                    Dim InvoiceModel As New DLInvoiceModel
                    InvoiceModel.TransID = InvoiceIL.TransID
                    InvoiceModel.TransDate = InvoiceIL.TransDate
                    InvoiceModel.Debtor = InvoiceIL.Debtor
                    InvoiceModel.Status = InvoiceIL.Status
                    InvoiceModel.InvoiceHeading = InvoiceIL.InvoiceHeading
                    InvoiceModel.AcademicYear = InvoiceIL.AcademicYear
                    InvoiceModel.InvoiceType = InvoiceIL.InvoiceType
                    Dim InvoiceModel2 As DLInvoiceModel = InvoiceModel
                    Dim context As ServerReplyContext = Await InvoiceProxy.UpdateDLInvoiceAsync(InvoiceModel2, False)
                    If Not context.Success Then
                        ErrorAction("Commit failed " & context.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If
        'Then the packages
        Dim LinkPackages As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Package") Then
            LinkPackages = Parent.LinkModels.Item("Package")

            ' Each package carries the InvoiceTransID of an invoice header written in the previous
            ' stage.
            Using PackageProxy As New PackageProxy
                ProgressAction(LinkPackages.Count, 0, "Packages")
                For Each PackageIL As ImportPackage In LinkPackages
                    ProgressAction(0, -1, "")
                    Dim PackageModel As New PackageModel
                    PackageModel.Package = PackageIL.Package
                    PackageModel.PackageDsc = PackageIL.PackageDsc
                    PackageModel.Debtor = PackageIL.Debtor
                    PackageModel.PupilID = PackageIL.PupilID
                    PackageModel.AcademicYear = PackageIL.AcademicYear
                    PackageModel.InvoiceTransID = PackageIL.InvoiceTransID
                    Dim PackageModel2 As PackageModel = PackageModel
                    Dim context As ServerReplyContext = Await PackageProxy.UpdatePackageAsync(PackageModel2, False)
                    If Not context.Success Then
                        ErrorAction("Commit failed " & context.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If
        'Now add the data here
        Dim LinkActivityPlans As List(Of IImportLinkedList) = Nothing
        ' With no queued plans, no schedule is built, and Parent.ActivityPlanViewModelCollection
        ' keeps whatever it held before.
        If Not Parent.LinkModels.ContainsKey("ActivityPlan") Then GoTo SkipSchedule
        LinkActivityPlans = Parent.LinkModels.Item("ActivityPlan")
        ' A fresh collection is created for this import. Commit looks plans up in it, so this
        ' stage must finish before any row's Commit.
        Parent.ActivityPlanViewModelCollection = New ActivityPlanViewModelCollection
        ProgressAction(LinkActivityPlans.Count, 0, "ActivityPlans")
        For Each ActivityPlanIL As ImportActivityPlan In LinkActivityPlans
            Try
                ProgressAction(0, -1, "")
                Dim ActivityPlanModel As New ActivityPlanModel
                ActivityPlanModel.ActivityPlan = ActivityPlanIL.ActivityPlan
                ActivityPlanModel.ActivityPlanDsc = ActivityPlanIL.ActivityPlanDsc
                ActivityPlanModel.ActivityPlanType = "L"
                ActivityPlanModel.ServiceType = ActivityPlanIL.ServiceType
                ActivityPlanModel.VenueID = ActivityPlanIL.VenueID
                ' Every plan starts at the academic year start and is marked as linked to terms.
                ' CreateSchedule therefore requires one session count for each filtered term of
                ' the academic year.
                ActivityPlanModel.StartDate = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, EnsembleViewModel.CurrentConfiguration.StartAcademicYearMonth)
                ActivityPlanModel.Activity = ActivityPlanIL.Activity
                ActivityPlanModel.ProgressPupils = True
                'Change this when releasing in Term mode
                ActivityPlanModel.LinkedToTerms = True
                Dim ActivityPlanViewModel As New ActivityPlanViewModel(Parent.ActivityPlanViewModelCollection, True, ActivityPlanModel, Nothing)
                ActivityPlanViewModel.ActivityPlanYearViewModelCollection = New ActivityPlanYearViewModelCollection
                ' One plan year is added for the import's academic year, with status C and
                ' frequency W. GetNextDateTime therefore spaces the sessions seven days apart.
                Dim ActivityPlanYearModel As ActivityPlanYearModel = ActivityPlanModel.AddActivityPlanYear
                With ActivityPlanYearModel
                    .ActivityPlanYear = Guid.NewGuid
                    .ActivityPlan = ActivityPlanModel.ActivityPlan
                    .AcademicYear = Parent.AcademicYearViewModel.AcademicYear
                    .ActivityRate = Nothing
                    .Frequency = "W"
                    .Discount = 0
                    .OrderNo = ""
                    .Status = "C"
                    .ConfirmedDate = ActivityPlanModel.StartDate
                End With
                Dim ActivityPlanYearViewModel As New ActivityPlanYearViewModel(ActivityPlanViewModel.ActivityPlanYearViewModelCollection, True, ActivityPlanYearModel, Nothing)
                ActivityPlanYearViewModel.DiaryViewModelCollection = New DiaryViewModelCollection
                Dim TeacherList As New Dictionary(Of Guid, List(Of PupilActivityWB.UnAvailable))
                Dim VenueUnavailableList As New List(Of PupilActivityWB.UnAvailable)
                ' Term counts of 10, 12, 11, 0, 0, 0 give the list 10, 12, 11, which needs exactly
                ' three terms. Counts of 10, 0, 11, 8, 0, 0 give 10, 0, 11, 8, keeping the zero,
                ' so term two gets no sessions.
                Dim SessionList As New List(Of Integer)
                SessionList.Add(ActivityPlanIL.Term1Weeks)
                SessionList.Add(ActivityPlanIL.Term2Weeks)
                SessionList.Add(ActivityPlanIL.Term3Weeks)
                If ActivityPlanIL.Term4Weeks > 0 Then
                    SessionList.Add(ActivityPlanIL.Term4Weeks)
                End If
                If ActivityPlanIL.Term5Weeks > 0 Then
                    SessionList.Add(ActivityPlanIL.Term5Weeks)
                End If
                If ActivityPlanIL.Term6Weeks > 0 Then
                    SessionList.Add(ActivityPlanIL.Term6Weeks)
                End If
                ' The plan's teacher is given an empty unavailability list, and the venue's list
                ' is empty as well.
                If ActivityPlanIL.TeacherID <> Guid.Empty Then
                    TeacherList.Add(ActivityPlanIL.TeacherID, New List(Of PupilActivityWB.UnAvailable))
                End If
                ' Nothing for VenueRoom arrives as Guid.Empty, so no room is set on the diary
                ' entries.
                ' Validate numbers days from 1 (Sunday) with 0 for no day, while CreateSchedule takes
                ' 0 (Sunday) to 6 and -1 for no day, so one is taken off here.
                Dim context As ServerReplyContext = CreateSchedule(ActivityPlanViewModel, ActivityPlanYearViewModel, Parent.AcademicYearViewModel, ActivityPlanIL.ContactCategory, ActivityPlanIL.DayNo - 1, ActivityPlanIL.StartTime, ActivityPlanIL.Duration, Nothing, ActivityPlanIL.VenueName, "", SessionList, TeacherList, VenueUnavailableList)
                If Not context.Success Then
                    ErrorAction("Commit failed on Diary Create " & context.ErrorContext.Message)
                    Return False
                End If
            Catch ex As Exception
                ErrorAction("Commit failed on Activity Plan Save " & ex.Message)
                Return False
            End Try
        Next
        ' Plans are saved first. Each plan year's diary collection is then saved, plan by plan,
        ' stopping at the first failure.
        ProgressAction(0, 0, "Saving Schedule - Please wait....")
        Dim vmcontext As ServerReplyContext = Await Parent.ActivityPlanViewModelCollection.UpdateActivityPlans
        If Not vmcontext.Success Then
            ErrorAction("Commit failed on Update " & vmcontext.ErrorContext.Message)
            Return False
        End If
        For Each ActivityPlanModel In Parent.ActivityPlanViewModelCollection.vmList
            For Each ActivityPlanYearViewModel In ActivityPlanModel.ActivityPlanYearViewModelCollection.vmList
                Dim diarycontext As ServerReplyContext = Await ActivityPlanYearViewModel.DiaryViewModelCollection.UpdateListAsync
                If Not diarycontext.Success Then
                    ErrorAction("Commit failed on Update " & diarycontext.ErrorContext.Message)
                    Return False
                End If
            Next
        Next
SkipSchedule:

        Return True
    End Function

    ''' <summary>
    ''' Writes the row's own records once CrossRef and CommitDependencyRecords have run. These are a
    ''' tuition application with a new ID, a tuition billing linked to it, an invoice line when the
    ''' row has an invoice, and pupil diary entries for the plan's sessions after FromDate. Each
    ''' failed write reports through ErrorAction and returns False. Earlier writes from this call
    ''' stay in place.
    ''' </summary>
    Public Overrides Async Function Commit(Parent As DataImportViewModel, ErrorAction As System.Action(Of String)) As Threading.Tasks.Task(Of Boolean)

        Dim PupilPackage As Guid = Guid.NewGuid

        Dim TAModel As New TuitionApplicantModel
        With TAModel
            .TuitionApplicant = PupilPackage
            .PupilID = Me.PupilID
            .Booker = Nothing
            .Debtor = Me.Debtor
            ' The application is dated at the academic year start, while its StartDate is the
            ' row's FromDate.
            .ApplicationDateTime = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, EnsembleViewModel.CurrentConfiguration.StartAcademicYearMonth)
            .ApplicationRef = ""
            .Status = "T"
            .InterestSource = Nothing
            .ProspectusItem = Nothing
            .StartDate = Me.FromDate
            .HireRequired = False
            .CurrentLevel = ""
            .AdditionalInformationForm = Nothing
            .AdditionalInformationXML = ""
            .HireInformationForm = Nothing
            .HireInformationXML = ""
            .FinishDate = Nothing
            .LeaveReason = Nothing
            .VenueContactID = Me.VenueID
            .ServiceType = Me.ServiceType
            .Title = Me.ActivityName
            .PriceDetail = Me.ChargeName
        End With
        If Me.TeacherID <> Guid.Empty Then
            TAModel.TeacherID = Me.TeacherID
        End If
        Using TAProxy As New TuitionApplicantProxy
            Dim TAContext As ServerReplyContext = Await TAProxy.UpdateTuitionApplicantAsync(TAModel, False)
            If Not TAContext.Success Then
                ErrorAction("Commit failed creating Tuition Application " & TAContext.ErrorContext.Message)
                Return False
            End If
        End Using

        Dim PupilTuitionBilling As Guid = Guid.NewGuid

        ' The billing ties the new application to the plan, rate, remission and package from
        ' CrossRef. Cost and GoodsValue both take OutstandingBalance.
        Dim TBModel As New TuitionBillingModel
        With TBModel
            .TuitionBilling = PupilTuitionBilling
            .TuitionApplicant = PupilPackage
            .ActivityPlan = Me.ActivityPlan
            .ActivityRate = Me.ActivityRate
            .StartDate = Me.FromDate
            .AcademicYear = Parent.AcademicYearViewModel.AcademicYear
            .Debtor = Me.Debtor
            .Cost = Me.OutstandingBalance
            .GoodsValue = Me.OutstandingBalance
            .Package = Me.Package
        End With
        ' The remission amount is zero; only the link to the remission is recorded.
        If Me.Remission <> Guid.Empty Then
            TBModel.Remission = Me.Remission
            TBModel.RemissionAmt = 0
        End If
        Using TBProxy As New TuitionBillingProxy
            Dim TBContext As ServerReplyContext = Await TBProxy.UpdateTuitionBillingAsync(TBModel, False)
            If Not TBContext.Success Then
                ErrorAction("Commit failed creating Tuition Billing " & TBContext.ErrorContext.Message)
                Return False
            End If
        End Using
        If Me.InvoiceTransID <> Guid.Empty Then
            Dim TLID As Guid = Guid.NewGuid
            Dim ILModel As New DLInvoiceLineModel
            With ILModel
                .TransLineID = TLID
                .TransID = Me.InvoiceTransID
                ' Rows of one pupil can share an invoice, so the lines are numbered per invoice.
                .TransLineNo = NextInvoiceLineNo(Parent, Me.InvoiceTransID)
                ' The VAT code and ledger code come from Parent, with VAT rate and value zero, so
                ' the line's value is the outstanding balance alone. SourceID points back to the
                ' billing just written.
                .VATCode = Parent.VatCode
                .VATRate = 0
                .Cost = 0
                .GoodsValue = Me.OutstandingBalance
                .VATValue = 0
                .Narrative = Me.ActivityName
                .LedgerCode = Parent.LedgerCode
                .SourceID = PupilTuitionBilling
                .SourceType = 1
                .CreatedBy = EnsembleViewModel.CurrentUser.UserID
            End With
            If Me.Remission <> Guid.Empty Then
                ILModel.Remission = Me.Remission
            End If
            Using ILProxy As New DLInvoiceLineProxy
                Dim ILContext As ServerReplyContext = Await ILProxy.UpdateDLInvoiceLineAsync(ILModel, False)
                If Not ILContext.Success Then
                    ErrorAction("Commit failed creating Invoice Line " & ILContext.ErrorContext.Message)
                    Return False
                End If
            End Using
        End If
        'Create intended diary information
        Dim vmActivityPlan As ActivityPlanViewModel = Parent.ActivityPlanViewModelCollection.vmList.Where(Function(x) x.ActivityPlan = Me.ActivityPlan).FirstOrDefault
        ' A plan created in this import is already in the collection. A plan that existed before
        ' is loaded from the server by ID into a new view model.
        If vmActivityPlan Is Nothing Then
            vmActivityPlan = New ActivityPlanViewModel(Parent.ActivityPlanViewModelCollection, True, Nothing, Nothing)
            Dim ContextActivityPlan As ServerReplyContext = Await vmActivityPlan.GetItem(Me.ActivityPlan, 1)
            If Not ContextActivityPlan.Success Then
                ErrorAction("Commit failed reading activity plan " & ContextActivityPlan.ErrorContext.Message)
                Return False
            End If
        End If
        ' The plan year for the import's academic year supplies both the diary lookup key and the
        ' collection the pupil entries are added to.
        Dim vmAcademicYearViewModel As ActivityPlanYearViewModel = vmActivityPlan.ActivityPlanYearViewModelCollection.vmList.Where(Function(x) x.AcademicYear = Parent.AcademicYearViewModel.AcademicYear).FirstOrDefault
        Using DiaryProxy As New DiaryProxy
            Dim DiaryContext As ServerModelListReplyContext(Of LKDiaryModel) = Await DiaryProxy.DiaryLookupByActivityPlanYearAsync(vmAcademicYearViewModel.ActivityPlanYear, False)
            If Not DiaryContext.Success Then
                ErrorAction("Commit failed reading diary " & DiaryContext.ErrorContext.Message)
                Return False
            End If
            Dim SessionsDone As New HashSet(Of Integer)
            For Each Diary In DiaryContext.ModelList
                ' Venue, teacher and pupil entries share a SessionNo, so each session is taken once.
                If Not SessionsDone.Add(Diary.SessionNo) Then Continue For
                ' The time is removed before the strict comparison, so a session on the FromDate
                ' day itself, at any hour, gets no pupil entry. The entry itself still copies the
                ' full start date and time.
                Dim DiaryStart As Date = Diary.StartDateTime.Value.Date
                If DiaryStart > Me.FromDate Then
                    'Add in detail to diary table for future prediction
                    Dim DiaryModel As New DiaryModel
                    DiaryModel.DiaryID = Guid.NewGuid
                    DiaryModel.Owner = Me.PupilID
                    DiaryModel.Subject = vmActivityPlan.ActivityPlanDsc
                    DiaryModel.Location = Me.VenueName
                    DiaryModel.SubLocation = Diary.SubLocation
                    DiaryModel.Description = vmActivityPlan.ActivityPlanDsc & " at " & vmActivityPlan.VenueID_ContactName
                    DiaryModel.ActivityPlanYear = vmAcademicYearViewModel.ActivityPlanYear
                    DiaryModel.SessionNo = Diary.SessionNo
                    DiaryModel.ParentSessionNo = 0
                    DiaryModel.ContactCategory = ContactCategory.Pupil
                    DiaryModel.Duration = Me.Duration
                    DiaryModel.StartDateTime = Diary.StartDateTime
                    DiaryModel.TaskResult = Nothing
                    DiaryModel.AllDayEvent = False
                    DiaryModel.Reminder = False
                    DiaryModel.ReminderMinutesBeforeStart = 0
                    DiaryModel.PayClaimProcessed = Nothing
                    DiaryModel.RegisterKey = Nothing
                    ' As in CreateSchedule, building the view model against the year's collection
                    ' is the only step taken with it. UpdateListAsync below then saves that
                    ' collection once, after all sessions have been walked.
                    Dim DiaryURL As New DiaryViewModel(vmAcademicYearViewModel.DiaryViewModelCollection, True) With {.ItemModel = DiaryModel}
                End If

            Next
        End Using

        'Also save the pattern information in my database and the planned session in the diary table 
        Dim uccontext As ServerReplyContext = Await vmAcademicYearViewModel.DiaryViewModelCollection.UpdateListAsync
        If Not uccontext.Success Then
            ErrorAction("Commit failed on Update " & uccontext.ErrorContext.Message)
            Return False
        End If
        Return True


    End Function

End Class
