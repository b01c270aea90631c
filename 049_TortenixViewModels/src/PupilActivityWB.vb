' Imports one pupil-enrolment record: a pupil, parent and debtor, the activity they attend, its
' venue and schedule, and optional charge, remission and invoice data. Validate resolves the
' school, teacher and day text and builds the plan description. CrossRef, which depends on those
' values, finds each related record in the shared Parent.LinkModels lists, then on the server, or
' else queues a new one with a fresh Guid. CommitDependencyRecords writes the queued records and
' builds each new activity plan with its diary schedule. Commit then writes this record's tuition
' application, billing, invoice line and pupil diary entries against those records.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.Models

''' <summary>
''' Pupil Data
''' </summary>
''' 
Public Class PupilActivityWB
    Inherits ImportModelBase

#Region "Properties"

    ''' <summary>
    ''' CentreName and SchoolDFENumber share group 2. When CrossRef finds a non-empty CentreName,
    ''' the centre becomes the venue; otherwise the venue is the school that Validate finds from
    ''' SchoolDFENumber.
    ''' </summary>
    <Import(MandatoryGroupNo:=2)>
    Public Property CentreName As String

    <Import(MandatoryGroupNo:=2)>
    Public Property SchoolDFENumber As String

    ''' <summary>
    ''' ActivityName is the key for finding or creating the Activity. It also starts ActivityPlanDsc
    ''' and becomes the application title and the invoice line narrative in Commit.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property ActivityName As String

    ''' <summary>
    ''' The week counts for terms 1 to 3 always go into the session list passed to CreateSchedule,
    ''' so a new plan always gets at least three term entries.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property Term1Weeks As Integer

    <Import(Mandatory:=True)>
    Public Property Term2Weeks As Integer

    <Import(Mandatory:=True)>
    Public Property Term3Weeks As Integer

    ''' <summary>
    ''' The week counts for terms 4 to 6 are optional and join the session list only when they are
    ''' greater than zero. The list length must then equal the number of terms in the academic year.
    ''' </summary>
    Public Property Term4Weeks As Integer

    Public Property Term5Weeks As Integer

    Public Property Term6Weeks As Integer

    ''' <summary>
    ''' TeacherNo is a pay reference that Validate resolves to TeacherID. When it is empty, no
    ''' teacher diary entries are created and the tuition application has no teacher.
    ''' </summary>
    Public Property TeacherNo As String

    ''' <summary>
    ''' Day accepts a short or full English day name in any case, or empty. Validate turns it into
    ''' DayNo and also appends the raw text to ActivityPlanDsc.
    ''' </summary>
    <Import(Day:=True)>
    Public Property Day As String

    ''' <summary>
    ''' CreateSchedule reads only the hour and minute of Time. The default Date value leaves the
    ''' plan start time unset, so sessions start at midnight of the computed day.
    ''' </summary>
    Public Property Time As Date

    ''' <summary>
    ''' Duration becomes the length of every venue, teacher and pupil diary entry and of a new
    ''' activity plan.
    ''' </summary>
    Public Property Duration As Integer

    ''' <summary>
    ''' A PupilNo of zero or less skips the pupil lookup and the package and invoice steps in
    ''' CrossRef.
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

    ''' <summary>
    ''' FSM is mapped from Y/N to a Boolean, kept as text on ImportPupil, and turned back into a
    ''' Boolean at commit.
    ''' </summary>
    <Import(Mandatory:=True, MapValues:="Y=True|N=False")>
    Public Property FSM As Boolean

    Public Property SEN As String

    <Import(Mandatory:=True, MapValues:="Y=True|N=False")>
    Public Property Adult As Boolean

    Public Property DOB As Date?

    Public Property DietaryNeeds As String

    Public Property MedicalNotes As String

    Public Property AccountNo As String

    Public Property Relationship As String

    Public Property ParentTitle As String

    ''' <summary>
    ''' The parent's title, names, AddressLine1, PrivateEmail, LandLine and Mobile are the match
    ''' keys, both in memory and on the server, for deciding whether the parent already exists.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property ParentFirstName As String

    <Import(Mandatory:=True)>
    Public Property ParentLastName As String

    ''' <summary>
    ''' The group 1 contact fields are copied onto a new parent contact. AddressLine1, PrivateEmail,
    ''' LandLine and Mobile also take part in parent matching.
    ''' </summary>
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

    <Import(MandatoryGroupNo:=1, TelNo:=True)>
    Public Property Mobile As String

    ''' <summary>
    ''' FromDate is the applicant and billing start date. Only diary sessions strictly after it are
    ''' copied to the pupil in Commit, and Commit reads .Value without a check.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property FromDate As Date?

    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="I|S|G|C")>
    Public Property LessonType As String

    Public Property LessonGroup As String

    Public Property PupilTime As Date?

    Public Property PupilDuration As Integer

    Public Property Assessment As String

    ''' <summary>
    ''' A non-empty ChargeName resolves or creates an ActivityRate. It is also required, together
    ''' with a positive PupilNo, for a package and invoice to be set up.
    ''' </summary>
    Public Property ChargeName As String

    ''' <summary>
    ''' A non-empty RemissionName resolves or creates a Remission. That Remission is then attached
    ''' to the billing record and the invoice line.
    ''' </summary>
    Public Property RemissionName As String

    Public Property InvoicedThisYear As Decimal

    ''' <summary>
    ''' OutstandingBalance becomes the billing Cost and GoodsValue and the invoice line's
    ''' GoodsValue.
    ''' </summary>
    Public Property OutstandingBalance As Decimal

    ''' <summary>
    ''' Each InternalColumn property below is assigned by Validate or CrossRef and then read by the
    ''' commit methods.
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

    <Import(InternalColumn:=True)>
    Public Property Debtor As Guid

    <Import(InternalColumn:=True)>
    Public Property RelationshipType As Guid

    <Import(InternalColumn:=True)>
    Public Property Package As Guid

    <Import(InternalColumn:=True)>
    Public Property InvoiceTransID As Guid

    ''' <summary>
    ''' Validate sets DayNo to 1 for Sunday through 7 for Saturday, and to 0 when no day is given.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property DayNo As Integer

    ''' <summary>
    ''' ActivityPlanDsc is ActivityName, " - ", then the raw Day text. Together with VenueID it
    ''' identifies the activity plan, so "Mon" and "Monday" lead to different plans.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property ActivityPlanDsc As String

    ''' <summary>
    ''' VenueName is filled from the school contact in Validate. CrossRef then replaces it with
    ''' CentreName when one is given.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property VenueName As String

    <Import(InternalColumn:=True)>
    Public Property ServiceType As Guid

    ''' <summary>
    ''' Builds diary entries for one activity plan year: one venue-owned entry per session, plus one
    ''' per teacher in TeacherList. It steps from each term's first session date by the plan year's
    ''' frequency. Problems are reported through the returned reply instead of being thrown. The
    ''' entries are attached to the plan year's DiaryViewModelCollection and are not saved here.
    ''' </summary>
    Private Function CreateSchedule(
                    ByVal ActivityPlanViewModel As ActivityPlanViewModel,
                    ByVal ActivityPlanYearViewModel As ActivityPlanYearViewModel,
                    ByVal AcademicYearViewModel As AcademicYearViewModel,
                    ByVal ContactCategory As Integer,
                    ByVal DayNo As Integer,
                    ByVal StartTime As Date,
                    ByVal Duration As Integer,
                    ByVal VenueRoom As Guid,
                    ByVal VenueName As String,
                    ByVal RoomDsc As String,
                    ByVal NoOfSessionList As List(Of Integer),
                    ByVal TeacherList As Dictionary(Of Guid, List(Of UnAvailable)),
                    ByVal VenueUnavailableList As List(Of UnAvailable)
                    ) As ServerReplyContext

        ' The reply is returned unchanged on success. Only the three shape checks below set an
        ' error on it.
        Dim Reply As New ServerReplyContext

        ' For a term-linked plan, NoOfSessionList must hold exactly one count per filtered term.
        ' For example, three terms need a list such as {12, 11, 12}.
        If ActivityPlanViewModel.LinkedToTerms = True Then
            If AcademicYearViewModel.AcademicYearTermViewModelCollection Is Nothing OrElse
                            AcademicYearViewModel.AcademicYearTermViewModelCollection.vmFilteredList.Count = 0 Then
                Reply.SetError("Create Schedule", "Schedule Linked to Terms but no Term information supplied", "")
                Return Reply
            End If
            If NoOfSessionList Is Nothing OrElse NoOfSessionList.Count <> AcademicYearViewModel.AcademicYearTermViewModelCollection.vmFilteredList.Count Then
                Reply.SetError("Create Schedule", "Schedule Linked to Terms but number of session items does not match number of terms", "")
                Return Reply
            End If
        Else
            ' A plan not linked to terms needs exactly one session count, which runs from the
            ' academic year's own first session date.
            If NoOfSessionList Is Nothing OrElse NoOfSessionList.Count <> 1 Then
                Reply.SetError("Create Schedule", "Schedule not Linked to Terms and session items is not supplied or more than one supplied", "")
                Return Reply
            End If
        End If

        ' SessionNo is not reset between terms, so numbering runs through the whole year. For
        ' example, {12, 11, 12} gives sessions 1 to 12, 13 to 23 and 24 to 35.
        Dim TermNo As Integer = 0     'Term 0 = SingleSchedule
        Dim SessionNo As Integer = 1
        For Each NoOfSessions In NoOfSessionList
            TermNo += 1                     'If no linked to terms this will stay at 1 to  tally with the session we want for a non term related schedule 
            Dim LoopNo = 1

            Dim DiaryDate As Date = Date.MinValue

            If ActivityPlanViewModel.LinkedToTerms = True Then
                ' Each term starts from the DefaultFirstSession date of the term whose TermNo
                ' matches the loop counter, which counts from 1 in list order.
                DiaryDate = (From Item In AcademicYearViewModel.AcademicYearTermViewModelCollection.vmFilteredList Where Item.TermNo = TermNo).FirstOrDefault.DefaultFirstSession.Date
            Else
                DiaryDate = AcademicYearViewModel.DefaultFirstSession.Date
            End If

            ' This moves forward to the requested weekday, with 0 for Sunday as in DayOfWeek, and
            ' -1 leaves the date alone. From a Wednesday (3), DayNo 1 gives 1 - 3 = -2, so 5 days
            ' are added to reach Monday. DayNo 5 adds 2 days to reach Friday.
            If DayNo <> -1 Then
                If DayNo - DiaryDate.DayOfWeek < 0 Then
                    DiaryDate = DiaryDate.AddDays((DayNo - DiaryDate.DayOfWeek) + 7)
                Else
                    DiaryDate = DiaryDate.AddDays(DayNo - DiaryDate.DayOfWeek)
                End If
            End If

            ' The date portion of DiaryDate has no time of day here, so adding the hour and minute
            ' sets the session start. For example, 14:30 becomes 14:30 on that day.
            If StartTime <> Nothing Then
                DiaryDate = DiaryDate.AddHours(StartTime.Hour).AddMinutes(StartTime.Minute)
            End If

            ' Each pass creates one session. A date skipped for a holiday or for unavailability
            ' does not use up a session, so the term still gets NoOfSessions entries unless the
            ' year end comes first.
            While LoopNo <= NoOfSessions
                ' While bank holidays are honoured, each holiday date is pushed on by one
                ' frequency step until a non-holiday date is reached.
                If ActivityPlanViewModel.IgnoreBankHolidays = False Then
                    While isBankHoliday(DiaryDate) = True
                        DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
                    End While
                End If

                ' The date keeps moving by frequency until isDateTimeAvailable accepts it against
                ' the venue's unavailable periods.
                While isDateTimeAvailable(DiaryDate, VenueUnavailableList) = False
                    DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
                End While

                ' A date is accepted only when every teacher is available. If any teacher fails,
                ' the date moves one frequency step and all teachers are checked again.
                If TeacherList IsNot Nothing AndAlso TeacherList.Count > 0 Then
                    Dim TeachersAvailabile As Boolean

                    While True
                        TeachersAvailabile = True
                        For Each TeacherAvailability In TeacherList
                            If isDateTimeAvailable(DiaryDate, TeacherAvailability.Value) = False Then
                                TeachersAvailabile = False
                                Exit For
                            End If
                        Next
                        If TeachersAvailabile = True Then
                            Exit While
                        Else
                            DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
                        End If
                    End While

                    ' now write the diary data
                End If

                ' Sessions that would fall after the academic year end are not created. Exit For
                ' leaves the term loop too, so no later term is scheduled either.
                If DiaryDate <= AcademicYearEnds(AcademicYearViewModel.AcademicYearNo, EnsembleViewModel.CurrentConfiguration.StartAcademicYearMonth) Then
                    ' The venue's entry is owned by the plan's VenueID and uses the
                    ' ContactCategory passed in, which is 16 for a centre and 8 for a school in
                    ' the import.
                    Dim NewActivityPlanDiary As New DiaryModel With {.DiaryID = Guid.NewGuid,
                                                                     .Owner = ActivityPlanViewModel.VenueID.Value,
                                                                     .Subject = ActivityPlanViewModel.ActivityPlanDsc,
                                                                     .Location = VenueName,
                                                                     .SubLocation = RoomDsc,
                                                                     .Description = ActivityPlanViewModel.ActivityPlanDsc & " at " & ActivityPlanViewModel.VenueID_ContactName,
                                                                     .ActivityPlanYear = ActivityPlanYearViewModel.ActivityPlanYear,
                                                                     .SessionNo = SessionNo,
                                                                     .ParentSessionNo = 0,
                                                                     .ContactCategory = ContactCategory,
                                                                     .Duration = Duration,
                                                                     .StartDateTime = DiaryDate,
                                                                     .TaskResult = Nothing,
                                                                     .AllDayEvent = False,
                                                                     .Reminder = False,
                                                                     .ReminderMinutesBeforeStart = 0,
                                                                     .PayClaimProcessed = Nothing,
                                                                     .RegisterKey = Nothing}

                    ' A room is set only for a non-empty Guid. The import passes Nothing, so
                    ' imported schedules have no room.
                    If VenueRoom <> Guid.Empty Then NewActivityPlanDiary.VenueRoom = VenueRoom

                    ' The view model is built against the plan year's DiaryViewModelCollection.
                    ' CommitDependencyRecords later saves that collection with UpdateListAsync,
                    ' and this variable is not read again.
                    Dim DiaryViewModel As New DiaryViewModel(ActivityPlanYearViewModel.DiaryViewModelCollection, True) With {.ItemModel = NewActivityPlanDiary}

                    If TeacherList IsNot Nothing AndAlso TeacherList.Count > 0 Then         'add one record for each teacher
                        For Each Teacher In TeacherList
                            ' Each teacher gets a copy of the venue entry with the same session
                            ' number and start. It is owned by the teacher's Guid and always uses
                            ' ContactCategory 32.
                            Dim NewTeacherDiary = New DiaryModel With {.DiaryID = Guid.NewGuid,
                                                                        .Owner = Teacher.Key,
                                                                        .Subject = ActivityPlanViewModel.ActivityPlanDsc,
                                                                        .Location = VenueName,
                                                                        .SubLocation = RoomDsc,
                                                                        .Description = ActivityPlanViewModel.ActivityPlanDsc & " at " & ActivityPlanViewModel.VenueID_ContactName,
                                                                        .ActivityPlanYear = ActivityPlanYearViewModel.ActivityPlanYear,
                                                                        .SessionNo = SessionNo,
                                                                        .ParentSessionNo = 0,
                                                                        .ContactCategory = 32,
                                                                        .Duration = Duration,
                                                                        .StartDateTime = DiaryDate,
                                                                        .TaskResult = Nothing,
                                                                        .AllDayEvent = False,
                                                                        .Reminder = False,
                                                                        .ReminderMinutesBeforeStart = 0,
                                                                        .PayClaimProcessed = Nothing,
                                                                        .RegisterKey = Nothing}

                            If VenueRoom <> Guid.Empty Then NewTeacherDiary.VenueRoom = VenueRoom

                            Dim DiaryViewModelTeacher As New DiaryViewModel(ActivityPlanYearViewModel.DiaryViewModelCollection, True) With {.ItemModel = NewTeacherDiary}
                        Next

                    End If

                    ' After an entry is written, the counters and date advance, so the next
                    ' session is at least one frequency step later.
                    LoopNo += 1
                    SessionNo += 1
                    DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
                Else
                    Exit For
                End If
            End While
        Next

        Return Reply

    End Function

    ''' <summary>
    ''' Returns the next candidate date. "D" and "T" add one day, "M" adds one calendar month, and
    ''' "W", "B" and any other code add seven days. For example, 31 January with "M" gives the last
    ''' day of February.
    ''' </summary>
    Private Function GetNextDateTime(ByVal OrgDateTime As Date, ByVal Frequency As String) As Date
        Dim Rtn As Date = OrgDateTime
        Select Case Frequency
            Case "D"
                Rtn = Rtn.AddDays(1)
            Case "W"
                Rtn = Rtn.AddDays(7)
            Case "B"
                Rtn = Rtn.AddDays(7)
            Case "M"
                Rtn = Rtn.AddMonths(1)
            Case "T"
                Rtn = Rtn.AddDays(1)
            Case Else
                Rtn = Rtn.AddDays(7)
        End Select

        Return Rtn
    End Function

    Private Function isDateTimeAvailable(ByVal DiaryDate As Date, ByVal UnAvailableList As List(Of UnAvailable)) As Boolean

        Return True

    End Function

    Private Function isBankHoliday(ByVal DiaryDate As Date) As Boolean

        Return False

    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside the quoted literals of the lookup
    ''' filters. For example, St Mary's becomes St Mary''s, and Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function QuoteFilterValue(ByVal Value As String) As String
        Return If(Value, "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' UnAvailable describes a blocked period as a date range, a set of weekdays and a time range.
    ''' Lists of these are passed to isDateTimeAvailable, one for the venue and one for each
    ''' teacher.
    ''' </summary>
    Public Class UnAvailable
        Public Property FromDate As Date
        Public Property ToDate As Date
        Public Property Sunday As Boolean
        Public Property Monday As Boolean
        Public Property TuesDay As Boolean
        Public Property Wednesday As Boolean
        Public Property Thursday As Boolean
        Public Property Friday As Boolean
        Public Property Saturday As Boolean
        Public Property FromTime As Date
        Public Property ToTime As Date
    End Class

#End Region

#Region "Validate"

    ''' <summary>
    ''' Resolves the school and teacher references and the day name into IDs and DayNo, then builds
    ''' ActivityPlanDsc. It returns False after the first failure, which is reported through
    ''' ErrorAction with a code of 1 for a failed lookup call and 0 for bad or unmatched data.
    ''' </summary>
    Public Overrides Async Function Validate(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean)
        Dim DataProxy As SchoolProxy
        Dim Reply As ServerModelListReplyContext(Of LKSchoolModel)
        ' The school step is skipped when SchoolDFENumber is empty, which leaves SchoolID and
        ' VenueName unset.
        If SchoolDFENumber <> "" Then
            Dim Ref As String = SchoolDFENumber
            ' Only the text after the first slash is looked up. For example, "123/4567" searches
            ' for "4567", and "1/2/3" searches for "2".
            If Ref.Contains("/") Then
                Ref = Ref.Split("/"c)(1)
            End If
            DataProxy = New SchoolProxy
            Reply = Await DataProxy.SchoolLookupByDFENumberAsync(Ref, False)
            If Not Reply.Success Then
                ErrorAction(1, "Validation failed " & Reply.ErrorContext.Message)
                Return False
            End If

            If Reply.ModelList.Count = 0 Then
                ErrorAction(0, "Record not found for School Ref " & SchoolDFENumber)
                Return False
            End If

            ' When several schools match, the first one returned supplies SchoolID and the venue
            ' name.
            SchoolID = Reply.ModelList(0).SchoolID
            VenueName = Reply.ModelList(0).ContactName
        End If

        ' The teacher is looked up by pay reference. As with the school, the first match wins and
        ' an empty TeacherNo skips the step.
        If TeacherNo <> "" Then

            Dim TeacherDataProxy = New TeacherProxy
            Dim TeacherReply = Await TeacherDataProxy.TeacherLookupByPayReferenceAsync(TeacherNo, False)
            If Not TeacherReply.Success Then
                ErrorAction(1, "Validation failed on Teacher Lookup " & TeacherReply.ErrorContext.Message)
                Return False
            End If

            If TeacherReply.ModelList.Count = 0 Then
                ErrorAction(0, "Record not found for Teacher Ref " & TeacherNo)
                Return False
            End If

            TeacherID = TeacherReply.ModelList(0).TeacherID
        End If

        ' The mapping is Sunday-first from 1 to 7. CommitDependencyRecords subtracts one to match
        ' DayOfWeek numbering, so an empty Day, which gives 0 here, becomes -1 there and the
        ' schedule keeps each term's own first-session weekday.
        Select Case Day.ToLower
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

        ' For example, ActivityName "Guitar" and Day "Tue" give "Guitar - Tue".
        ActivityPlanDsc = ActivityName & " - " & Day

        Return True
    End Function

#End Region

#Region "CrossRef"

    ''' <summary>
    ''' Resolves every reference this record needs. Each reference is searched for first in
    ''' Parent.LinkModels, then on the server, and otherwise a new Guid is created and the item is
    ''' queued in the matching list. A Guid compared with Nothing is a test for Guid.Empty. The step
    ''' order matters: VenueID depends on the centre step, the plan on VenueID, the debtor and pupil
    ''' on ParentID, and the package on PupilID.
    ''' </summary>
    Public Overrides Async Function CrossRef(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)

        ' The base class checks run first, and their failure ends cross-referencing before
        ' anything is queued.
        If Await MyBase.CrossRef(Parent, ErrorAction) = False Then Return False

        ' The centre and school service types are looked up once and stored on Parent, so later
        ' records passed the same Parent skip the server call. Import stops when none of the
        ' needed category exists.
        If Parent.CentreDirectServiceType = Guid.Empty Then
            Dim SDataProxy As New ServiceTypeProxy
            Dim SReply = Await SDataProxy.ServiceTypeLookupAsync("", False)
            If Not SReply.Success Then
                ErrorAction("Cross Ref failed " & SReply.ErrorContext.Message)
                Return False
            End If
            Dim CentreServiceType As LKServiceTypeModel = SReply.ModelList.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategoryEnum.CentreDirectTuition).FirstOrDefault
            If CentreServiceType IsNot Nothing Then
                Parent.CentreDirectServiceType = CentreServiceType.ServiceType
            Else
                ErrorAction("Cross Ref failed - You must first define a Centre Activity Service Type before importing Activities")
                Return False
            End If
        End If

        If Parent.SchoolDirectServiceType = Guid.Empty Then
            Dim SDataProxy As New ServiceTypeProxy
            Dim SReply = Await SDataProxy.ServiceTypeLookupAsync("", False)
            If Not SReply.Success Then
                ErrorAction("Cross Ref failed " & SReply.ErrorContext.Message)
                Return False
            End If
            Dim SchoolServiceType = SReply.ModelList.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategoryEnum.SchoolDirectTuition).FirstOrDefault
            If SchoolServiceType IsNot Nothing Then
                Parent.SchoolDirectServiceType = SchoolServiceType.ServiceType
            Else
                ErrorAction("Cross Ref failed - You must first define a School Direct Activity Service Type before importing Activities")
                Return False
            End If
        End If
        ' add a parent ListLinkModelCollection
        Dim APLinkList As List(Of IImportLinkedList) = Nothing
        ' Each list in Parent.LinkModels is created on first use and shared by all records handled
        ' with this Parent. A record can therefore reuse an ID queued by an earlier one, and
        ' CommitDependencyRecords writes each list.
        If Parent.LinkModels.ContainsKey("ActivityPlan") Then
            APLinkList = Parent.LinkModels("ActivityPlan")
        Else
            APLinkList = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("ActivityPlan", APLinkList)
        End If

        Dim CENLinkList As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Centre") Then
            CENLinkList = Parent.LinkModels("Centre")
        Else
            CENLinkList = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Centre", CENLinkList)
        End If

        Dim ARLinkList As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("ActivityRate") Then
            ARLinkList = Parent.LinkModels("ActivityRate")
        Else
            ARLinkList = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("ActivityRate", ARLinkList)
        End If

        Dim REMLinkList As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Remission") Then
            REMLinkList = Parent.LinkModels("Remission")
        Else
            REMLinkList = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Remission", REMLinkList)
        End If

        Dim PULinkList As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Pupil") Then
            PULinkList = Parent.LinkModels("Pupil")
        Else
            PULinkList = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Pupil", PULinkList)
        End If

        Dim PALinkList As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Parent") Then
            PALinkList = Parent.LinkModels("Parent")
        Else
            PALinkList = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Parent", PALinkList)
        End If

        Dim DELinkList As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Debtor") Then
            DELinkList = Parent.LinkModels("Debtor")
        Else
            DELinkList = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Debtor", DELinkList)
        End If

        Dim RTLinkList As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("RelationshipType") Then
            RTLinkList = Parent.LinkModels("RelationshipType")
        Else
            RTLinkList = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("RelationshipType", RTLinkList)
        End If

        Dim Activity As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Activity") Then
            Activity = Parent.LinkModels("Activity")
        Else
            Activity = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Activity", Activity)
        End If

        Dim Package As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Package") Then
            Package = Parent.LinkModels("Package")
        Else
            Package = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Package", Package)
        End If

        Dim Invoice As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Invoice") Then
            Invoice = Parent.LinkModels("Invoice")
        Else
            Invoice = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Invoice", Invoice)
        End If

        Try

            ' A named centre is matched by exact name, first among queued centres and then through
            ' a ContactName filter on the server.
            If CentreName <> "" Then
                ' The centre name replaces any school name Validate put in VenueName, so the plan
                ' and diary entries show the centre.
                VenueName = CentreName
                'check if we already have a list for the parent

                Dim Venue As ImportCentre = DirectCast(CENLinkList.Where(Function(X) DirectCast(X, ImportCentre).CentreName = CentreName).FirstOrDefault, ImportCentre)
                If Venue IsNot Nothing Then
                    CentreID = Venue.CentreID
                Else
                    Using CDataProxy As New CentreProxy
                        Dim CReply = Await CDataProxy.CentreLookupAsync($"ContactName='{QuoteFilterValue(CentreName)}'", False)
                        If Not CReply.Success Then
                            ErrorAction("Cross Ref failed " & CReply.ErrorContext.Message)
                            Return False
                        End If
                        If CReply.ModelList.Count > 0 Then CentreID = CReply.ModelList(0).CentreID
                    End Using
                End If

                ' When neither the queue nor the server has the centre, a new centre is queued
                ' with a fresh ID. Later records with the same name then find it in CENLinkList.
                If CentreID = Nothing Then
                    CentreID = Guid.NewGuid
                    Dim NewCentre As New ImportCentre
                    NewCentre.CentreID = CentreID
                    NewCentre.CentreName = CentreName
                    CENLinkList.Add(NewCentre)
                End If

            End If


            ' The activity is matched by exact ActivityDsc, using the same queue, then server,
            ' then new sequence as the centre.
            Dim Act As ImportActivity = DirectCast(Activity.Where(Function(x) DirectCast(x, ImportActivity).ActivityDsc = ActivityName).FirstOrDefault, ImportActivity)
            If Act IsNot Nothing Then
                ActivityID = Act.Activity
            Else
                Dim ADataProxy As New ActivityProxy
                Dim AReply = Await ADataProxy.ActivityLookupAsync($"ActivityDsc='{QuoteFilterValue(ActivityName)}'", False)
                If Not AReply.Success Then
                    ErrorAction("Cross Ref failed " & AReply.ErrorContext.Message)
                    Return False
                End If
                If AReply.ModelList.Count > 0 Then ActivityID = AReply.ModelList(0).Activity
            End If

            If ActivityID = Nothing Then
                ActivityID = Guid.NewGuid
                Dim newActivity As New ImportActivity
                newActivity.Activity = ActivityID
                newActivity.ActivityDsc = ActivityName
                Activity.Add(newActivity)
            End If

            ' A centre takes precedence over a school. The plan then gets ContactCategory 16 and
            ' the centre service type; otherwise it gets the school ID, ContactCategory 8 and the
            ' school service type.
            Dim ContactCategory As Integer
            If CentreID <> Guid.Empty Then
                VenueID = CentreID
                ContactCategory = 16
                ServiceType = Parent.CentreDirectServiceType
            Else
                VenueID = SchoolID
                ContactCategory = 8
                ServiceType = Parent.SchoolDirectServiceType
            End If


            ' The plan key is VenueID and ActivityPlanDsc. The first record with a given key
            ' decides the schedule, and later ones only reuse its ID.
            Dim aPlan As ImportActivityPlan = DirectCast(APLinkList.Where(Function(X) DirectCast(X, ImportActivityPlan).VenueID = VenueID AndAlso DirectCast(X, ImportActivityPlan).ActivityPlanDsc = ActivityPlanDsc).FirstOrDefault, ImportActivityPlan)
            If aPlan IsNot Nothing Then
                ActivityPlan = aPlan.ActivityPlan
            Else


                Using APDatProxy As New ActivityPlanProxy
                    Dim APReply = Await APDatProxy.ActivityPlanLookupAsync($"VenueID='{VenueID.ToString}' and ActivityPlanDsc='{QuoteFilterValue(ActivityPlanDsc)}'", False)
                    If Not APReply.Success Then
                        ErrorAction("Cross Ref failed " & APReply.ErrorContext.Message)
                        Return False
                    End If
                    If APReply.ModelList.Count > 0 Then
                        ActivityPlan = APReply.ModelList.Item(0).ActivityPlan

                        Using APYProxy As New ActivityPlanYearProxy
                            ' A server plan is reused only if it already has a plan year for the
                            ' import's academic year. Otherwise ActivityPlan is cleared, and a new
                            ' plan with the same description and a new ID is queued below.
                            Dim APYReply = Await APYProxy.ActivityPlanYearLookupByActivityPlanActivityPlanYearAsync(ActivityPlan, Parent.AcademicYearViewModel.AcademicYear, False)
                            If Not APYReply.Success Then
                                ErrorAction("Cross Ref failed " & APYReply.ErrorContext.Message)
                                Return False
                            End If
                            If APYReply.ModelList.Count = 0 Then ActivityPlan = Guid.Empty
                        End Using

                    End If
                End Using


            End If
            ' All the schedule settings of the new plan come from this record: day, term weeks,
            ' teacher, duration, time, contact category and service type. The plan's charge basis
            ' is always "P".
            If ActivityPlan = Nothing Then
                ActivityPlan = Guid.NewGuid
                Dim NewActivityPlan As New ImportActivityPlan
                NewActivityPlan.ActivityPlan = ActivityPlan
                NewActivityPlan.ActivityPlanDsc = ActivityPlanDsc
                NewActivityPlan.VenueID = VenueID
                NewActivityPlan.Activity = ActivityID
                NewActivityPlan.DayNo = DayNo
                NewActivityPlan.ChargeBasis = "P"
                NewActivityPlan.Term1Weeks = Term1Weeks
                NewActivityPlan.Term2Weeks = Term2Weeks
                NewActivityPlan.Term3Weeks = Term3Weeks
                NewActivityPlan.Term4Weeks = Term4Weeks
                NewActivityPlan.Term5Weeks = Term5Weeks
                NewActivityPlan.Term6Weeks = Term6Weeks
                NewActivityPlan.TeacherID = TeacherID
                NewActivityPlan.Duration = Duration
                NewActivityPlan.ContactCategory = ContactCategory
                NewActivityPlan.ServiceType = ServiceType
                NewActivityPlan.VenueName = VenueName
                If Time <> Nothing Then NewActivityPlan.StartTime = Time
                APLinkList.Add(NewActivityPlan)
            End If

            ' The charge is matched by exact ActivityRateDsc. A new one is queued when it is
            ' missing, and an empty ChargeName leaves ActivityRate empty.
            If ChargeName <> "" Then
                Dim AR As ImportActivityRate = DirectCast(ARLinkList.Where(Function(x) DirectCast(x, ImportActivityRate).ActivityRateDsc = ChargeName).FirstOrDefault, ImportActivityRate)
                If AR IsNot Nothing Then
                    ActivityRate = AR.ActivityRate
                Else
                    Dim ARDatProxy As New ActivityRateProxy
                    Dim ARReply = Await ARDatProxy.ActivityRateLookupAsync($"ActivityRateDsc='{QuoteFilterValue(ChargeName)}'", False)
                    If Not ARReply.Success Then
                        ErrorAction("Cross Ref failed " & ARReply.ErrorContext.Message)
                        Return False
                    End If
                    If ARReply.ModelList.Count > 0 Then ActivityRate = ARReply.ModelList(0).ActivityRate
                End If
                If ActivityRate = Nothing Then
                    ActivityRate = Guid.NewGuid
                    Dim NewActivityRate As New ImportActivityRate
                    NewActivityRate.ActivityRate = ActivityRate
                    NewActivityRate.ActivityRateDsc = ChargeName
                    ARLinkList.Add(NewActivityRate)
                End If
            End If


            ' Remissions follow the same pattern, keyed by RemissionDsc. An empty RemissionName
            ' leaves Remission empty, so Commit attaches none.
            If RemissionName <> "" Then
                Dim [Rem] As ImportRemission = DirectCast(REMLinkList.Where(Function(x) DirectCast(x, ImportRemission).RemissionDsc = RemissionName).FirstOrDefault, ImportRemission)
                If [Rem] IsNot Nothing Then
                    Remission = [Rem].Remission
                Else
                    Dim RemDatProxy As New RemissionProxy
                    Dim RemReply = Await RemDatProxy.RemissionLookupAsync($"RemissionDsc='{QuoteFilterValue(RemissionName)}'", False)
                    If Not RemReply.Success Then
                        ErrorAction("Cross Ref failed " & RemReply.ErrorContext.Message)
                        Return False
                    End If
                    If RemReply.ModelList.Count > 0 Then Remission = RemReply.ModelList(0).Remission
                End If
                If Remission = Nothing Then
                    Remission = Guid.NewGuid
                    Dim NewRem As New ImportRemission
                    NewRem.Remission = Remission
                    NewRem.RemissionDsc = RemissionName
                    REMLinkList.Add(NewRem)
                End If
            End If

            Try
                ' The relationship type is matched by its description. Me is needed because a
                ' local of the same name holds the queued entry.
                If Relationship <> "" Then
                    Dim RelationshipType As ImportRelationshipType = DirectCast(RTLinkList.Where(Function(x) DirectCast(x, ImportRelationshipType).RelationshipTypeDsc = Relationship).FirstOrDefault, ImportRelationshipType)
                    If RelationshipType IsNot Nothing Then
                        Me.RelationshipType = RelationshipType.RelationshipType
                    Else
                        Dim RelationshipTypeAreaDataProxy As New RelationshipTypeProxy
                        Dim RelationshipTypeAreaReply = Await RelationshipTypeAreaDataProxy.RelationshipTypeLookupAsync($"RelationshipTypeDsc='{QuoteFilterValue(Relationship)}'", False)
                        If Not RelationshipTypeAreaReply.Success Then
                            ErrorAction("Cross Ref failed on RElationship lookup " & RelationshipTypeAreaReply.ErrorContext.Message)
                            Return False
                        End If
                        If RelationshipTypeAreaReply.ModelList.Count > 0 Then Me.RelationshipType = RelationshipTypeAreaReply.ModelList(0).RelationshipType

                    End If
                    If Me.RelationshipType = Nothing Then
                        Me.RelationshipType = Guid.NewGuid
                        Dim NewRelationshipType As New ImportRelationshipType
                        NewRelationshipType.RelationshipType = Me.RelationshipType
                        NewRelationshipType.RelationshipTypeDsc = Relationship
                        RTLinkList.Add(NewRelationshipType)
                    End If


                End If


                ' Does the parent exist in the current data
                Dim Par As ImportParent = DirectCast(PALinkList.Where(Function(X) DirectCast(X, ImportParent).FindMatch(ParentTitle, ParentFirstName, ParentLastName, AddressLine1, PrivateEmail, LandLine, Mobile)).FirstOrDefault, ImportParent)

                ' A parent queued earlier in this import is reused when its FindMatch accepts this
                ' record's name, address, email and phone numbers.
                If Par IsNot Nothing Then
                    ParentID = Par.ParentID
                Else

                    'check for previously imported - to ensure idenpotence
                    Dim CProxy As New ContactProxy
                    ' The server search uses the same fields with the fixed value 258. Its first
                    ' result becomes ParentID, so repeated imports reuse existing contacts.
                    Dim MatchReply As ServerObjectListReplyContext(Of Guid) = Await CProxy.SelectLookupMatchingIndividualAsync(ParentTitle, ParentFirstName, ParentLastName, 258, AddressLine1, PrivateEmail, LandLine, Mobile)
                    If Not MatchReply.Success Then
                        ErrorAction("Cross Ref failed " & MatchReply.ErrorContext.Message)
                        Return False
                    End If
                    If MatchReply.ObjectList.Count > 0 Then
                        ParentID = MatchReply.ObjectList(0)
                    End If


                End If

                ' A new parent is queued with all contact details and the relationship text from
                ' this record.
                If ParentID = Nothing Then
                    ParentID = Guid.NewGuid
                    Dim NewParLink As New ImportParent
                    NewParLink.ParentID = ParentID
                    NewParLink.Relationship = Relationship
                    NewParLink.Title = ParentTitle
                    NewParLink.FirstName = ParentFirstName
                    NewParLink.LastName = ParentLastName
                    NewParLink.PrivateEmail = PrivateEmail
                    NewParLink.AddressLine1 = AddressLine1
                    NewParLink.AddressLine2 = AddressLine2
                    NewParLink.Town = Town
                    NewParLink.County = County
                    NewParLink.PostCode = PostCode
                    NewParLink.LandLine = LandLine
                    NewParLink.Mobile = Mobile

                    PALinkList.Add(NewParLink)

                End If

            Catch ex As Exception
                ErrorAction("Cross Ref failed at Parent " & ex.Message)
                Return False
            End Try

            Try
                ' The debtor shares its Guid with the parent contact, so it is found by matching
                ' Debtor against ParentID, first in the queue and then on the server.
                Dim DebtorData As ImportDebtor = DirectCast(DELinkList.Where(Function(X) DirectCast(X, ImportDebtor).Debtor = ParentID).FirstOrDefault, ImportDebtor)
                If DebtorData IsNot Nothing Then
                    Debtor = DebtorData.Debtor
                Else
                    Dim DProxy = New DebtorProxy
                    Dim dReply = Await DProxy.DebtorLookupByDebtorAsync(ParentID, False)
                    If Not dReply.Success Then
                        ErrorAction("Cross Ref failed " & dReply.ErrorContext.Message)
                        Return False
                    End If
                    If dReply.ModelList.Count > 0 Then Debtor = dReply.ModelList(0).Debtor

                End If

                ' A new debtor takes the parent's ID and this record's AccountNo.
                ' CommitDependencyRecords writes debtors after parent contacts.
                If Debtor = Nothing Then
                    Debtor = ParentID
                    Dim NewDebtor As New ImportDebtor
                    NewDebtor.Debtor = Debtor
                    NewDebtor.AccountNo = AccountNo
                    DELinkList.Add(NewDebtor)
                End If
            Catch ex As Exception
                ErrorAction("Cross Ref failed at Debtor " & ex.Message)
                Return False
            End Try

            ' The pupil is matched by PupilNo in the queue and then on the server. A new pupil is
            ' linked to the parent, relationship type and school resolved above.
            If PupilNo > 0 Then
                Try
                    Dim Pup As ImportPupil = DirectCast(PULinkList.Where(Function(X) DirectCast(X, ImportPupil).PupilNo = PupilNo).FirstOrDefault, ImportPupil)

                    If Pup IsNot Nothing Then
                        PupilID = Pup.PupilID
                    Else
                        Dim PProxy As New PupilProxy
                        Dim PReply As ServerModelListReplyContext(Of LKPupilModel) = Await PProxy.PupilLookupByPupilNoAsync(PupilNo, False)
                        If Not PReply.Success Then
                            ErrorAction("Cross Ref failed " & PReply.ErrorContext.Message)
                            Return False
                        End If
                        If PReply.ModelList.Count > 0 Then
                            PupilID = PReply.ModelList(0).PupilID
                        End If

                    End If
                    If PupilID = Nothing Then
                        PupilID = Guid.NewGuid
                        Dim NewPupLink As New ImportPupil
                        NewPupLink.PupilID = PupilID
                        NewPupLink.PupilNo = PupilNo
                        NewPupLink.FirstName = FirstName
                        NewPupLink.LastName = LastName
                        NewPupLink.Gender = Gender
                        ' FSM is stored as "True" or "False", and CBool turns it back into a
                        ' Boolean when the pupil is written.
                        NewPupLink.FSM = CStr(FSM)
                        NewPupLink.SEN = SEN
                        NewPupLink.Adult = Adult
                        NewPupLink.DOB = DOB
                        NewPupLink.DietaryNeeds = DietaryNeeds
                        NewPupLink.MedicalNotes = MedicalNotes
                        NewPupLink.SchoolDFENumber = SchoolDFENumber
                        NewPupLink.PupilSchoolID = SchoolID
                        NewPupLink.ParentID = ParentID
                        NewPupLink.RelationshipType = RelationshipType
                        PULinkList.Add(NewPupLink)
                    End If
                Catch ex As Exception
                    ErrorAction("Cross Ref failed at Pupil " & ex.Message)
                    Return False
                End Try

            End If
            ' A package and an invoice are set up only for a numbered pupil with a charge. The
            ' queued package is found by PupilID alone, since every queued package uses the
            ' import's academic year.
            If PupilNo > 0 AndAlso ChargeName <> "" Then
                Try

                    Dim Pack As ImportPackage = DirectCast(Package.Where(Function(x) DirectCast(x, ImportPackage).PupilID = PupilID).FirstOrDefault, ImportPackage)
                    If Pack IsNot Nothing Then
                        Me.Package = Pack.Package
                        ' A package found here must already carry an invoice ID. Packages created
                        ' in memory always get one below.
                        Me.InvoiceTransID = Pack.InvoiceTransID.Value
                    Else
                        Dim PackDatProxy As New PackageProxy
                        Dim PackReply As ServerModelListReplyContext(Of LKPackageModel) = Await PackDatProxy.PackageLookupByPupilIDAcademicYearAsync(PupilID, Parent.AcademicYearViewModel.AcademicYear, False)
                        If Not PackReply.Success Then
                            ErrorAction("Cross Ref failed on Package " & PackReply.ErrorContext.Message)
                            Return False
                        End If
                        If PackReply.ModelList.Count > 0 Then
                            Me.Package = PackReply.ModelList(0).Package
                            Me.InvoiceTransID = PackReply.ModelList(0).InvoiceTransID.GetValueOrDefault
                        End If
                    End If
                    ' A new "Annual Tuition" package for the academic year is queued, with the
                    ' parent as debtor.
                    If Me.Package = Nothing Then
                        Me.Package = Guid.NewGuid
                        Pack = New ImportPackage
                        Pack.Package = Me.Package
                        Pack.PackageDsc = "Annual Tuition"
                        Pack.PupilID = PupilID
                        Pack.AcademicYear = Parent.AcademicYearViewModel.AcademicYear
                        Pack.Debtor = ParentID

                        Package.Add(Pack)

                    End If


                    Dim NewInv As ImportInvoice = Nothing

                    ' An empty InvoiceTransID means no invoice exists yet. A new debit invoice
                    ' header with status "N" is queued, and its ID is kept for the invoice line
                    ' that Commit writes.
                    If Me.InvoiceTransID = Nothing Then
                        Me.InvoiceTransID = Guid.NewGuid
                        ' A package found on the server is not queued, so a header made for one
                        ' that has none is not written onto it: each row for that pupil gets an
                        ' invoice of its own.
                        If Pack IsNot Nothing Then Pack.InvoiceTransID = Me.InvoiceTransID
                        NewInv = New ImportInvoice
                        NewInv.TransID = Me.InvoiceTransID
                        NewInv.InvoiceHeading = "Annual Fees"
                        NewInv.AcademicYear = Parent.AcademicYearViewModel.AcademicYear
                        NewInv.Debtor = ParentID
                        NewInv.InvoiceType = CByte(1) '1=Debit 2=Credit
                        NewInv.Status = "N"
                        ' The invoice is dated at the start of the academic year, using the
                        ' configured start month.
                        NewInv.TransDate = AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, EnsembleViewModel.CurrentConfiguration.StartAcademicYearMonth)
                        Invoice.Add(NewInv)
                    End If

                Catch ex As Exception
                    ErrorAction("Cross Ref failed at Pupil Invoice " & ex.Message)
                    Return False
                End Try
            End If

            Return True
        Catch ex As Exception
            ErrorAction("Cross Ref failed" & ex.Message)
            Return False
        End Try
    End Function

#End Region

#Region "Commit"

    ''' <summary>
    ''' Writes every queued list in dependency order: rates, remissions and relationship types, then
    ''' centre, parent, debtor and pupil records, then activities, invoices and packages, and last
    ''' the activity plans with their diaries. It returns False at the first failed write, which can
    ''' leave earlier lists already saved.
    ''' </summary>
    Public Overrides Async Function CommitDependencyRecords(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As Task(Of Boolean)

        If Parent.LinkModels.ContainsKey("ActivityRate") Then
            Dim CurrentListItems As List(Of IImportLinkedList) = Nothing
            CurrentListItems = Parent.LinkModels("ActivityRate")

            Using DataProxy As New ActivityRateProxy
                ' ProgressAction receives the item count and a label before each list, then (0,
                ' -1, "") once per item.
                ProgressAction(CurrentListItems.Count, 0, "Charges")
                For Each ActivityRate As ImportActivityRate In CurrentListItems
                    ProgressAction(0, -1, "")
                    Dim NewItem As New ActivityRateModel
                    NewItem.ActivityRate = ActivityRate.ActivityRate
                    NewItem.ActivityRateDsc = ActivityRate.ActivityRateDsc
                    ' Every queued charge is saved with charge basis "P" and rate type "D". Only
                    ' the ID and description come from the import.
                    NewItem.ActivityRateChargeBasis = "P"
                    NewItem.ActivityRateType = "D"
                    Dim Reply As ServerReplyContext = Await DataProxy.UpdateActivityRateAsync(NewItem, False)
                    If Not Reply.Success Then
                        ErrorAction("Commit failed " & Reply.ErrorContext.Message)
                        Return False
                    End If
                Next

            End Using

        End If

        If Parent.LinkModels.ContainsKey("Remission") Then
            Dim CurrentListItems As List(Of IImportLinkedList) = Nothing
            CurrentListItems = Parent.LinkModels("Remission")

            Using DataProxy As New RemissionProxy
                ProgressAction(CurrentListItems.Count, 0, "Remissions")
                For Each Remission As ImportRemission In CurrentListItems
                    ProgressAction(0, -1, "")
                    Dim NewItem As New RemissionModel
                    NewItem.Remission = Remission.Remission
                    NewItem.RemissionDsc = Remission.RemissionDsc
                    ' Queued remissions are saved with a value of 0 and type "P", so their amounts
                    ' must be set after import.
                    NewItem.RemissionValue = 0
                    NewItem.RemissionType = "P"
                    Dim Reply As ServerReplyContext = Await DataProxy.UpdateRemissionAsync(NewItem, False)
                    If Not Reply.Success Then
                        ErrorAction("Commit failed " & Reply.ErrorContext.Message)
                        Return False
                    End If
                Next

            End Using

        End If

        If Parent.LinkModels.ContainsKey("RelationshipType") Then
            Dim CurrentListItems As List(Of IImportLinkedList) = Nothing
            CurrentListItems = Parent.LinkModels("RelationshipType")

            Using DataProxy As New RelationshipTypeProxy
                ProgressAction(CurrentListItems.Count, 0, "RelationshipTypes")
                For Each RelationshipTypeAreaData As ImportRelationshipType In CurrentListItems
                    ProgressAction(0, -1, "")
                    Dim NewItem As New RelationshipTypeModel
                    NewItem.RelationshipType = RelationshipTypeAreaData.RelationshipType
                    NewItem.RelationshipTypeDsc = RelationshipTypeAreaData.RelationshipTypeDsc
                    ' Every imported relationship type is flagged as parent, guardian or carer and
                    ' is included in correspondence.
                    NewItem.ParentGuardianCarer = True
                    NewItem.IncludeInCorrespondence = True
                    Dim Reply As ServerReplyContext = Await DataProxy.UpdateRelationshipTypeAsync(NewItem, False)
                    If Not Reply.Success Then
                        ErrorAction("Commit failed " & Reply.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        Try

            ' Update Centres 
            Dim CurrentListItems As List(Of IImportLinkedList) = Nothing
            ' A centre is written first as a non-individual contact carrying its name, then as a
            ' centre record with the same ID.
            If Parent.LinkModels.ContainsKey("Centre") Then
                CurrentListItems = Parent.LinkModels("Centre")

                Using CentreProxy As New CentreProxy
                    Using ContactProxy As New ContactProxy
                        ProgressAction(CurrentListItems.Count, 0, "Contacts")
                        For Each CentreData As ImportCentre In CurrentListItems
                            Dim Reply As ServerReplyContext
                            ProgressAction(0, -1, "")
                            'Commit Contact
                            Dim ValidateContact As New ContactModel

                            ValidateContact.ContactID = CentreData.CentreID

                            ValidateContact.Individual = False
                            ValidateContact.ContactName = CentreData.CentreName

                            Reply = Await ContactProxy.UpdateContactAsync(ValidateContact, False)
                            If Not Reply.Success Then
                                ErrorAction("Commit failed " & Reply.ErrorContext.Message)
                                Return False
                            End If

                            ' Commit centre
                            Dim ValidateCentre As New CentreModel
                            ValidateCentre.CentreID = CentreData.CentreID
                            Reply = Await CentreProxy.UpdateCentreAsync(ValidateCentre, False)
                            If Not Reply.Success Then
                                ErrorAction("Commit failed " & Reply.ErrorContext.Message)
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

            Dim CurrentListItems As List(Of IImportLinkedList) = Nothing

            ' Parents are written as individual contacts whose ContactID is the queued ParentID.
            ' This must come before the debtor, which reuses that ID.
            If Parent.LinkModels.ContainsKey("Parent") Then
                CurrentListItems = Parent.LinkModels("Parent")

                Using ContactProxy As New ContactProxy

                    ProgressAction(CurrentListItems.Count, 0, "Contacts")
                    For Each ParentData As ImportParent In CurrentListItems
                        Dim Reply As ServerReplyContext
                        ProgressAction(0, -1, "")

                        Dim ValidateContact As New ContactModel
                        ValidateContact.ContactID = ParentData.ParentID
                        ValidateContact.Individual = True
                        ValidateContact.Title = ParentData.Title
                        ValidateContact.FirstName = ParentData.FirstName
                        ValidateContact.LastName = ParentData.LastName
                        ValidateContact.Email = ParentData.PrivateEmail
                        ValidateContact.AddressLine1 = ParentData.AddressLine1
                        ValidateContact.AddressLine2 = ParentData.AddressLine2
                        ValidateContact.Town = ParentData.Town
                        ValidateContact.County = ParentData.County
                        ValidateContact.PostCode = ParentData.PostCode
                        ValidateContact.LandLine1 = ParentData.LandLine
                        ValidateContact.Mobile1 = ParentData.Mobile

                        Reply = Await ContactProxy.UpdateContactAsync(ValidateContact, False)
                        If Not Reply.Success Then
                            ErrorAction("Commit failed " & Reply.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End If
        Catch ex As Exception
            ErrorAction("Commit failed at Parent " & ex.Message)
            Return False
        End Try

        Try
            Dim CurrentListItems As List(Of IImportLinkedList) = Nothing

            ' Debtors are saved with only their ID and AccountNo, and no contact model attached.
            If Parent.LinkModels.ContainsKey("Debtor") Then
                CurrentListItems = Parent.LinkModels("Debtor")

                Using DebtorProxy As New DebtorProxy
                    ProgressAction(CurrentListItems.Count, 0, "Debtors")
                    For Each DebtorRecord As ImportDebtor In CurrentListItems
                        Dim Reply As ServerReplyContext
                        ProgressAction(0, -1, "")

                        Dim ValidateDebtor As New DebtorModel
                        ValidateDebtor.Debtor = DebtorRecord.Debtor
                        ValidateDebtor.AccountNo = DebtorRecord.AccountNo
                        ValidateDebtor.ContactModel = Nothing
                        Reply = Await DebtorProxy.UpdateDebtorAsync(ValidateDebtor, False)
                        If Not Reply.Success Then
                            ErrorAction("Commit failed " & Reply.ErrorContext.Message)
                            Return False
                        End If
                    Next

                End Using

            End If
        Catch ex As Exception
            ErrorAction("Commit failed at Debtor " & ex.Message)
            Return False
        End Try

        Try
            Dim CurrentListItems As List(Of IImportLinkedList) = Nothing

            ' Each pupil is written as an individual contact with an empty title and then as a
            ' pupil record. The pupil step follows the parents because Contact1ID refers to one.
            If Parent.LinkModels.ContainsKey("Pupil") Then
                CurrentListItems = Parent.LinkModels("Pupil")

                Using PupilProxy As New PupilProxy
                    Using ContactProxy As New ContactProxy
                        ProgressAction(CurrentListItems.Count, 0, "Pupils")
                        For Each PupilRecord As ImportPupil In CurrentListItems
                            Dim Reply As ServerReplyContext
                            ProgressAction(0, -1, "")
                            Dim ValidateContact As New ContactModel
                            ValidateContact.ContactID = PupilRecord.PupilID
                            ValidateContact.Individual = True
                            ValidateContact.Title = ""
                            ValidateContact.FirstName = PupilRecord.FirstName
                            ValidateContact.LastName = PupilRecord.LastName
                            Reply = Await ContactProxy.UpdateContactAsync(ValidateContact, False)
                            If Not Reply.Success Then
                                ErrorAction("Commit failed " & Reply.ErrorContext.Message)
                                Return False
                            End If
                            Dim ValidatePupil As New PupilModel
                            ValidatePupil.PupilID = PupilRecord.PupilID
                            ValidatePupil.Adult = PupilRecord.Adult
                            ValidatePupil.PupilNo = PupilRecord.PupilNo
                            ValidatePupil.Gender = PupilRecord.Gender
                            ValidatePupil.FreeSchoolMeals = CBool(PupilRecord.FSM)
                            ValidatePupil.SEN = PupilRecord.SEN
                            ValidatePupil.DOB = PupilRecord.DOB
                            ValidatePupil.DietaryNeeds = PupilRecord.DietaryNeeds
                            ValidatePupil.MedicalNotes = PupilRecord.MedicalNotes
                            ValidatePupil.ContactModel = Nothing
                            ' The parent resolved in CrossRef becomes the pupil's first contact.
                            ValidatePupil.Contact1ID = PupilRecord.ParentID
                            ' A row with no relationship leaves the relationship type unset.
                            If PupilRecord.RelationshipType <> Guid.Empty Then ValidatePupil.Contact1RelationshipType = PupilRecord.RelationshipType

                            Reply = Await PupilProxy.UpdatePupilAsync(ValidatePupil, False)
                            If Not Reply.Success Then
                                ErrorAction("Commit failed " & Reply.ErrorContext.Message)
                                Return False
                            End If

                            ' Add PupilSchool if required
                            If PupilRecord.PupilSchoolID <> Guid.Empty Then
                                Dim NewPupilSchool As New PupilSchoolModel
                                NewPupilSchool.StartDate = DateTime.Now.Date
                                NewPupilSchool.PupilID = PupilRecord.PupilID
                                NewPupilSchool.SchoolID = PupilRecord.PupilSchoolID
                            End If

                        Next
                    End Using
                End Using
            End If

        Catch ex As Exception
            ErrorAction("Commit failed at Pupil " & ex.Message)
            Return False
        End Try


        ' Queued activities are saved with only their ID and description.
        If Parent.LinkModels.ContainsKey("Activity") Then
            Dim CurrentListItems As List(Of IImportLinkedList) = Nothing
            CurrentListItems = Parent.LinkModels("Activity")
            Using DataProxy As New ActivityProxy

                ProgressAction(CurrentListItems.Count, 0, "Activitys")
                For Each ActivityData As ImportActivity In CurrentListItems
                    ProgressAction(0, -1, "")
                    Dim NewActivity As New ActivityModel
                    NewActivity.Activity = ActivityData.Activity
                    NewActivity.ActivityDsc = ActivityData.ActivityDsc
                    Dim Reply As ServerReplyContext = Await DataProxy.UpdateActivityAsync(NewActivity, False)
                    If Not Reply.Success Then
                        ErrorAction("Commit failed " & Reply.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using

        End If

        ' Invoice headers are written before packages because each package refers to an invoice
        ' through InvoiceTransID.
        If Parent.LinkModels.ContainsKey("Invoice") Then
            Dim CurrentListItems As List(Of IImportLinkedList) = Nothing
            CurrentListItems = Parent.LinkModels("Invoice")

            Using DataProxy As New DLInvoiceProxy

                ProgressAction(CurrentListItems.Count, 0, "Invoices")
                For Each InvoiceData As ImportInvoice In CurrentListItems
                    ProgressAction(0, -1, "")
                    Dim NewInvoice As New DLInvoiceModel

                    NewInvoice.TransID = InvoiceData.TransID
                    NewInvoice.TransDate = InvoiceData.TransDate
                    NewInvoice.Debtor = InvoiceData.Debtor
                    NewInvoice.Status = InvoiceData.Status
                    NewInvoice.InvoiceHeading = InvoiceData.InvoiceHeading
                    NewInvoice.AcademicYear = InvoiceData.AcademicYear
                    NewInvoice.InvoiceType = InvoiceData.InvoiceType

                    Dim Reply As ServerReplyContext = Await DataProxy.UpdateDLInvoiceAsync(NewInvoice, False)
                    If Not Reply.Success Then
                        ErrorAction("Commit failed " & Reply.ErrorContext.Message)
                        Return False
                    End If

                Next
            End Using
        End If

        ' Packages carry the debtor, pupil, academic year and invoice ID set in CrossRef.
        If Parent.LinkModels.ContainsKey("Package") Then
            Dim CurrentListItems As List(Of IImportLinkedList) = Nothing
            CurrentListItems = Parent.LinkModels("Package")

            Using DataProxy As New PackageProxy

                ProgressAction(CurrentListItems.Count, 0, "Packages")
                For Each PackageData As ImportPackage In CurrentListItems
                    ProgressAction(0, -1, "")
                    Dim NewRecord As New PackageModel
                    NewRecord.Package = PackageData.Package
                    NewRecord.PackageDsc = PackageData.PackageDsc
                    NewRecord.Debtor = PackageData.Debtor
                    NewRecord.PupilID = PackageData.PupilID
                    NewRecord.AcademicYear = PackageData.AcademicYear
                    NewRecord.InvoiceTransID = PackageData.InvoiceTransID

                    Dim Reply As ServerReplyContext = Await DataProxy.UpdatePackageAsync(NewRecord, False)
                    If Not Reply.Success Then
                        ErrorAction("Commit failed " & Reply.ErrorContext.Message)
                        Return False
                    End If

                Next
            End Using
        End If


        ' Each queued plan is rebuilt as a view model in a fresh collection on Parent, with one
        ' plan year and its diary schedule. The collection is saved once after the loop, and
        ' Commit later reads plan and year view models from it.
        If Parent.LinkModels.ContainsKey("ActivityPlan") Then

            Dim CurrentListItems As List(Of IImportLinkedList) = Nothing
            CurrentListItems = Parent.LinkModels("ActivityPlan")

            'us ActivityPlanVMCollection to Create Diary items.
            ' to do this we have to create an Activity Plan for each item, which then creates an ActivityPlanYear
            Parent.ActivityPlanViewModelCollection = New ActivityPlanViewModelCollection

            ProgressAction(CurrentListItems.Count, 0, "ActivityPlans")
            For Each ActPlan As ImportActivityPlan In CurrentListItems

                Try
                    ProgressAction(0, -1, "")
                    Dim NewActivityPlan As New ActivityPlanModel
                    NewActivityPlan.ActivityPlan = ActPlan.ActivityPlan
                    NewActivityPlan.ActivityPlanDsc = ActPlan.ActivityPlanDsc
                    ' Imported plans are always of type "L", start at the academic year start,
                    ' progress pupils, and are linked to terms.
                    NewActivityPlan.ActivityPlanType = "L"
                    NewActivityPlan.ServiceType = ActPlan.ServiceType ' CentreDirectServiceType
                    NewActivityPlan.VenueID = ActPlan.VenueID
                    NewActivityPlan.StartDate = AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, EnsembleViewModel.CurrentConfiguration.StartAcademicYearMonth)
                    NewActivityPlan.Activity = CType(ActPlan.Activity, Guid?)
                    NewActivityPlan.ProgressPupils = True
                    NewActivityPlan.LinkedToTerms = True

                    Dim NewActivityPlanVM As New ActivityPlanViewModel(Parent.ActivityPlanViewModelCollection, True, NewActivityPlan, Nothing)

                    NewActivityPlanVM.ActivityPlanYearViewModelCollection = New ActivityPlanYearViewModelCollection
                    ' The plan year takes a new ID and is weekly with status "C", confirmed from
                    ' the plan start date. Its rate is left empty because rates are set for each
                    ' pupil.
                    Dim NewActivityPlanYear As ActivityPlanYearModel = NewActivityPlan.AddActivityPlanYear
                    With NewActivityPlanYear
                        .ActivityPlanYear = Guid.NewGuid
                        .ActivityPlan = NewActivityPlan.ActivityPlan
                        .AcademicYear = Parent.AcademicYearViewModel.AcademicYear
                        .ActivityRate = Nothing    'this is at pupil level NOT at ActivityPlanYear level
                        .Frequency = "W"
                        .Discount = 0
                        .OrderNo = ""
                        .Status = "C"
                        .ConfirmedDate = NewActivityPlan.StartDate
                    End With

                    Dim NewActivityPlanYearVM As New ActivityPlanYearViewModel(NewActivityPlanVM.ActivityPlanYearViewModelCollection, True, NewActivityPlanYear, Nothing)

                    NewActivityPlanYearVM.DiaryViewModelCollection = New DiaryViewModelCollection

                    ' build our dictionaries and lists here
                    ' needed for the nect call

                    Dim TeacherList As New Dictionary(Of Guid, List(Of UnAvailable))
                    Dim VenueList As New List(Of UnAvailable)
                    Dim SessionList As New List(Of Integer)

                    ' For example, weeks of 12, 11, 12, 0, 0 and 0 give {12, 11, 12}, and
                    ' CreateSchedule then expects exactly three terms in the academic year.
                    SessionList.Add(ActPlan.Term1Weeks)
                    SessionList.Add(ActPlan.Term2Weeks)
                    SessionList.Add(ActPlan.Term3Weeks)
                    If ActPlan.Term4Weeks > 0 Then SessionList.Add(ActPlan.Term4Weeks)
                    If ActPlan.Term5Weeks > 0 Then SessionList.Add(ActPlan.Term5Weeks)
                    If ActPlan.Term6Weeks > 0 Then SessionList.Add(ActPlan.Term6Weeks)

                    ' The teacher's unavailability list is empty, and at most one teacher is added
                    ' for each plan.
                    If ActPlan.TeacherID <> Guid.Empty Then TeacherList.Add(ActPlan.TeacherID, New List(Of UnAvailable))

                    ' Imported schedules have no room and an empty venue unavailability list. A
                    ' teacher is included only when the row named one. Validate numbers days from
                    ' 1 (Sunday) with 0 for no day, while CreateSchedule takes 0 (Sunday) to 6 and
                    ' -1 for no day, so one is taken off here.
                    Dim DiaryReply As ServerReplyContext = CreateSchedule(NewActivityPlanVM, NewActivityPlanYearVM, Parent.AcademicYearViewModel, ActPlan.ContactCategory, ActPlan.DayNo - 1, ActPlan.StartTime, ActPlan.Duration, Nothing, ActPlan.VenueName, "", SessionList, TeacherList, VenueList)
                    If Not DiaryReply.Success Then
                        ErrorAction("Commit failed on Diary Create " & DiaryReply.ErrorContext.Message)
                        Return False
                    End If


                Catch ex As Exception
                    ErrorAction("Commit failed on Activity Plan Save " & ex.Message)
                    Return False
                End Try


            Next

            ' Plans and plan years are saved before any diary list, then each plan year's diary
            ' collection is saved in turn.
            ProgressAction(0, 0, "Saving Schedule - Please wait....")
            Dim ActPlanListReply As ServerReplyContext
            ActPlanListReply = Await Parent.ActivityPlanViewModelCollection.UpdateActivityPlans
            If Not ActPlanListReply.Success Then
                ErrorAction("Commit failed on Update " & ActPlanListReply.ErrorContext.Message)
                Return False
            End If

            For Each ActPlan In Parent.ActivityPlanViewModelCollection.vmList
                For Each APYA In ActPlan.ActivityPlanYearViewModelCollection.vmList
                    Dim RecReply As ServerReplyContext = Await APYA.DiaryViewModelCollection.UpdateListAsync
                    If Not RecReply.Success Then
                        ErrorAction("Commit failed on Update " & RecReply.ErrorContext.Message)
                        Return False
                    End If
                Next
            Next

        End If

        Return True
    End Function

#End Region

#Region "Commit Main Transaction"

    ''' <summary>
    ''' Writes this record's own transaction. It creates a tuition application and a billing record,
    ''' adds an invoice line when an invoice ID was set, and gives the pupil diary entries copied
    ''' from the plan year's sessions. It depends on the IDs from CrossRef and on
    ''' Parent.ActivityPlanViewModelCollection from CommitDependencyRecords.
    ''' </summary>
    Public Overrides Async Function Commit(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)

        ' Every call creates a new application ID, so two records for the same pupil and plan give
        ' two applications.
        Dim TuitionApplicantNo As Guid = Guid.NewGuid
        Dim NewTuitionApplicant As New TuitionApplicantModel
        With NewTuitionApplicant
            .TuitionApplicant = TuitionApplicantNo
            .PupilID = PupilID
            .Booker = Nothing
            .Debtor = Debtor
            .ApplicationDateTime = AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, EnsembleViewModel.CurrentConfiguration.StartAcademicYearMonth)
            .ApplicationRef = ""
            .Status = "T"          'Tuition
            .InterestSource = Nothing
            .ProspectusItem = Nothing
            ' FromDate is a mandatory import field, and its value is read without a check.
            .StartDate = FromDate.Value
            .HireRequired = False
            .CurrentLevel = ""
            .AdditionalInformationForm = Nothing
            .AdditionalInformationXML = ""
            .HireInformationForm = Nothing
            .HireInformationXML = ""
            .FinishDate = Nothing
            .LeaveReason = Nothing
            .VenueContactID = VenueID
            .ServiceType = ServiceType
            .Title = ActivityName
            .PriceDetail = ChargeName
        End With

        ' A teacher is set only when Validate resolved a TeacherNo.
        If TeacherID <> Guid.Empty Then NewTuitionApplicant.TeacherID = TeacherID

        Using TuitionApplicantDataProxy As New TuitionApplicantProxy
            Dim TuitionApplicantReply = Await TuitionApplicantDataProxy.UpdateTuitionApplicantAsync(NewTuitionApplicant, False)
            If Not TuitionApplicantReply.Success Then
                ErrorAction("Commit failed creating Tuition Application " & TuitionApplicantReply.ErrorContext.Message)
                Return False
            End If
        End Using

        ' The billing record joins the new application to the plan, rate, package and debtor for
        ' the academic year.
        Dim TuitionBillingNo As Guid = Guid.NewGuid
        Dim NewTuitionBilling As New TuitionBillingModel
        With NewTuitionBilling
            .TuitionBilling = TuitionBillingNo
            .TuitionApplicant = TuitionApplicantNo 'TuitionApplicant
            .ActivityPlan = ActivityPlan
            .ActivityRate = ActivityRate
            .StartDate = FromDate.Value
            .AcademicYear = Parent.AcademicYearViewModel.AcademicYear
            .Debtor = Debtor
            ' The outstanding balance is used both as cost and as goods value.
            .Cost = OutstandingBalance
            .GoodsValue = OutstandingBalance
            .Package = Package
        End With

        ' The remission is attached with a zero amount.
        If Remission <> Guid.Empty Then
            NewTuitionBilling.Remission = Remission
            NewTuitionBilling.RemissionAmt = 0
        End If

        Using TuitionBillingDataProxy As New TuitionBillingProxy
            Dim TuitionBillingReply = Await TuitionBillingDataProxy.UpdateTuitionBillingAsync(NewTuitionBilling, False)
            If Not TuitionBillingReply.Success Then
                ErrorAction("Commit failed creating Tuition Billing " & TuitionBillingReply.ErrorContext.Message)
                Return False
            End If
        End Using


        ' Create Invoice Line 
        If InvoiceTransID <> Nothing Then
            ' The line belongs to the invoice chosen in CrossRef and refers back to the billing
            ' record through SourceID with SourceType 1.
            Dim DLILNo As Guid = Guid.NewGuid
            Dim NewInvLine As New DLInvoiceLineModel
            With NewInvLine
                .TransLineID = DLILNo
                .TransID = InvoiceTransID
                ' Rows of one pupil can share an invoice, so the lines are numbered per invoice.
                .TransLineNo = NextInvoiceLineNo(Parent, InvoiceTransID)
                .VATCode = Parent.VatCode
                .VATRate = 0
                .Cost = 0
                .GoodsValue = OutstandingBalance
                .VATValue = 0
                .Narrative = ActivityName
                .LedgerCode = Parent.LedgerCode
                .SourceID = TuitionBillingNo
                .SourceType = 1
                .CreatedBy = EnsembleViewModel.CurrentUser.UserID
            End With

            If Remission <> Guid.Empty Then NewInvLine.Remission = Remission

            Using InvLineDataProxy As New DLInvoiceLineProxy
                Dim InvLineReply = Await InvLineDataProxy.UpdateDLInvoiceLineAsync(NewInvLine, False)
                If Not InvLineReply.Success Then
                    ErrorAction("Commit failed creating Invoice Line " & InvLineReply.ErrorContext.Message)
                    Return False
                End If
            End Using
        End If

        ' Plans created in this import are already in the collection. A plan reused from the
        ' server is loaded into a new view model through GetItem.
        Dim ActivityPlanViewModel As ActivityPlanViewModel = Parent.ActivityPlanViewModelCollection.vmList.Where(Function(x) x.ActivityPlan = ActivityPlan).FirstOrDefault
        If ActivityPlanViewModel Is Nothing Then
            ActivityPlanViewModel = New ActivityPlanViewModel(Parent.ActivityPlanViewModelCollection, True, Nothing, Nothing)
            Dim ActPlanReply As ServerReplyContext = Await ActivityPlanViewModel.GetItem(ActivityPlan, 1)
            If Not ActPlanReply.Success Then
                ErrorAction("Commit failed reading activity plan " & ActPlanReply.ErrorContext.Message)
                Return False
            End If
        End If

        ' The plan year is the one for the import's academic year. CrossRef reused a server plan
        ' only when such a year existed.
        Dim ActivityPlanYearViewModel As ActivityPlanYearViewModel = ActivityPlanViewModel.ActivityPlanYearViewModelCollection.vmList.Where(Function(x) x.AcademicYear = Parent.AcademicYearViewModel.AcademicYear).FirstOrDefault


        ' Diary Item
        Using DiaryProxy As New DiaryProxy
            ' Each session of the plan year dated after FromDate gets one pupil-owned copy with
            ' the same session number, start time and sub-location.
            Dim DiaryReply As ServerModelListReplyContext(Of LKDiaryModel) = Await DiaryProxy.DiaryLookupByActivityPlanYearAsync(ActivityPlanYearViewModel.ActivityPlanYear, False)
            If Not DiaryReply.Success Then
                ErrorAction("Commit failed reading diary " & DiaryReply.ErrorContext.Message)
                Return False
            End If
            ' SessionsDone holds the session numbers already copied to this pupil.
            Dim SessionsDone As New HashSet(Of Integer)
            For Each DiaryLine As LKDiaryModel In DiaryReply.ModelList
                ' Venue, teacher and pupil entries share a SessionNo, so each session is taken once.
                If Not SessionsDone.Add(DiaryLine.SessionNo) Then Continue For
                Dim LocalDate As Date = DiaryLine.StartDateTime.Value.Date
                ' Only sessions dated strictly after FromDate are copied. With FromDate on the
                ' 10th and sessions on the 3rd, 10th and 17th, only the 17th is added.
                If LocalDate > FromDate Then            'only need to add dates in the pupils schedule
                    Dim NewDiaryLine As New DiaryModel
                    With NewDiaryLine
                        .DiaryID = Guid.NewGuid
                        .Owner = PupilID
                        .Subject = ActivityPlanViewModel.ActivityPlanDsc
                        .Location = VenueName
                        .SubLocation = DiaryLine.SubLocation
                        .Description = ActivityPlanViewModel.ActivityPlanDsc & " at " & ActivityPlanViewModel.VenueID_ContactName
                        .ActivityPlanYear = ActivityPlanYearViewModel.ActivityPlanYear
                        .SessionNo = DiaryLine.SessionNo
                        .ParentSessionNo = 0
                        ' ContactCategory here is the enum member for tuition students, since
                        ' Commit has no local with that name.
                        .ContactCategory = ContactCategory.TuitionStudent
                        .Duration = Duration
                        .StartDateTime = DiaryLine.StartDateTime
                        .TaskResult = Nothing
                        .AllDayEvent = False
                        .Reminder = False
                        .ReminderMinutesBeforeStart = 0
                        .PayClaimProcessed = Nothing
                        .RegisterKey = Nothing
                    End With

                    Dim NewStudentDiaryVM = New DiaryViewModel(ActivityPlanYearViewModel.DiaryViewModelCollection, True) With {.ItemModel = NewDiaryLine}
                End If
            Next
        End Using
        ' The plan year's diary collection is saved after the loop, and it includes the new pupil
        ' entries attached to it above.
        Dim NewDiaryListReply As ServerReplyContext = Await ActivityPlanYearViewModel.DiaryViewModelCollection.UpdateListAsync
        If Not NewDiaryListReply.Success Then
            ErrorAction("Commit failed on Update " & NewDiaryListReply.ErrorContext.Message)
            Return False
        End If


        Return True

    End Function

#End Region

End Class
