' Extends the diary entry view model with computed display values: owner and teacher names
' resolved from linked view models and from sibling entries in ParentCollection, register-key and
' colour strings, pay-claim visibility flags, academic week numbers and a minute-by-minute time
' list. PropertyModified ties edits to the display: a change to StartDateTime or Duration runs
' RefreshDiaryValues, which re-raises change notices for derived properties and may rebuild the
' term summaries of the current activity plan year. In PupilEdit mode every modification also
' sends the task result to the server in the background and marks the root view model as modified.
' Overrides of the visibility, tooltip and label hooks change how the base class presents
' particular properties. Many getters read ParentCollection and
' XperiosViewModel.CurrentConfiguration, so they need both to be set.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Partial Public Class DiaryViewModel

    'This prevents the TeacherPayClaim Collection from Loading Repeatedly

#Region "Recurrence Property Declarations"

#End Region

#Region "Navigation and Model Properties"

    ''' <summary>
    ''' Display name of the entry's owner, chosen by ContactCategory. A stored m_OwnerName wins;
    ''' otherwise the name is built from the linked LKDiaryViewModel on each read and is not written
    ''' back to m_OwnerName.
    ''' </summary>
    Public ReadOnly Property OwnerName As String
        Get
            ' VB's = treats Nothing as equal to "", so an unset m_OwnerName also takes the
            ' computed branch.
            If m_OwnerName = "" Then
                If ContactCategory = ContactCategoryEnum.Group Then
                    If Not LKDiaryViewModel Is Nothing Then
                        ' A Group entry joins first and last name. When no linked view model is
                        ' present, it falls back to the TeacherLK lookup list, matching the
                        ' teacher whose ID equals Owner.
                        Return StringExtensions.CombineWithSpace(LKDiaryViewModel.FirstName, LKDiaryViewModel.LastName)
                    Else
                        'LKTeacher does not require authorisation
                        Dim LKTeacherVM = TeacherLK.Where(Function(TeacherVM) TeacherVM.ID = Owner).FirstOrDefault
                        ' No matching teacher gives an empty name rather than an error.
                        If LKTeacherVM Is Nothing Then Return ""
                        Return StringExtensions.CombineWithSpace(LKTeacherVM.FirstName, LKTeacherVM.LastName)
                    End If
                ElseIf ContactCategory = ContactCategoryEnum.PupilGroup Then
                    If Not LKDiaryViewModel Is Nothing Then
                        Return StringExtensions.CombineWithSpace(LKDiaryViewModel.FirstName, LKDiaryViewModel.LastName)
                    Else
                        ' The error log runs on the thread pool and is not awaited, so the getter
                        ' returns "" straight away and the log result is never observed.
                        Task.Run(Function() LogErrorAsync("OwnerName : LKViewModel Undefined", Me.GetType.Name, ""))
                        Return ""
                    End If
                Else
                    If Not LKDiaryViewModel Is Nothing Then
                        ' Any category other than Group and PupilGroup uses the linked view
                        ' model's single ContactName instead of first and last name.
                        Return LKDiaryViewModel.ContactName
                    Else
                        Task.Run(Function() LogErrorAsync("OwnerName : LKViewModel Undefined", Me.GetType.Name, ""))
                        Return ""
                    End If
                End If
            Else
                Return m_OwnerName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Diary model property
    ''' </summary>
    ''' <value>The teacher of the diary</value>
    Public Property LKTeacherViewModel() As LKTeacherViewModel
        Get
            ' The setters in this file that call ChangePropertyValue raise PropertyChanged only
            ' when it returns True, so assigning the current value sends no notice.
            Return m_LKTeacherViewModel
        End Get
        Set(ByVal value As LKTeacherViewModel)
            If ChangePropertyValue(Of LKTeacherViewModel)(m_LKTeacherViewModel, value) Then
                RaisePropertyChanged("LKTeacherViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Diary model property
    ''' </summary>
    ''' <value>A Teacher Diary</value>
    ''' <returns>A Token in the Teacher Name Field or Null</returns>
    Public Property SelectedTeacherDiaryViewModel() As DiaryViewModel
        Get
            Return m_SelectedTeacherDiaryViewModel
        End Get
        Set(ByVal value As DiaryViewModel)
            If ChangePropertyValue(Of DiaryViewModel)(m_SelectedTeacherDiaryViewModel, value) Then
                RaisePropertyChanged("SelectedTeacherDiaryViewModel")
            End If
        End Set
    End Property

#End Region

#Region "Colour Property Accessors"

    ''' <summary>
    ''' Colour accessor getting colour 
    ''' </summary>
    ''' <value>a string containing the HEX value of the colour</value>
    ''' <returns>a string containing the HEX value of the colour 
    ''' or default values
    ''' </returns>
    ''' <remarks>
    ''' If ColourHex is nothing, transparent returned.
    ''' If it is an empty string - black returned
    ''' </remarks>
    Public ReadOnly Property TaskResult_ColourHex_Formatted() As String
        Get
            If TaskResult_ColourHex Is Nothing Then
                Return "Transparent"
            ElseIf TaskResult_ColourHex <> "" Then
                Return Me.TaskResult_ColourHex
            Else
                Return "#FF000000"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Names of the teachers of the diary, separated by commas
    ''' </summary>
    Public Property TeacherNames As String
        Get
            ' Built once and cached in m_TeacherNames. It is rebuilt only when the setter clears
            ' the field. If no name is found, the field stays Nothing and the lookup runs again on
            ' the next read.
            If m_TeacherNames Is Nothing Then
                Dim PupilTeacher As Boolean? = ContactCategory = ContactCategoryEnum.PupilTeacher
                Dim ContactTeacher As Boolean? = ContactCategory = ContactCategoryEnum.ContactTeacher

                ' Teacher-type entries list the owners of their child teacher diaries.
                If PupilTeacher OrElse ContactTeacher Then

                    For Each DiaryVM In Me.AvailableChildTeacherDiaryViewModelList
                        m_TeacherNames = StringExtensions.CombineWithComma(m_TeacherNames, DiaryVM.OwnerName)
                    Next

                ElseIf ContactCategory = ContactCategoryEnum.PupilGroup Then
                    ' A PupilGroup entry collects its teachers from sibling Group entries in the
                    ' same collection that share ActivityPlanYear and SessionNo, skipping make-up
                    ' sessions and entries marked deleted. Each owner name is appended through
                    ' CombineWithComma.
                    For Each Diary In ParentCollection.VmList.Where(Function(x) x.ActivityPlanYear = ActivityPlanYear AndAlso
                                                          x.SessionNo = SessionNo AndAlso
                                                          x.ContactCategory = ContactCategoryEnum.Group AndAlso
                                                          x.MakeUp = False AndAlso
                                                          x.ObjectState <> ObjectStateEnum.Deleted)
                        m_TeacherNames = StringExtensions.CombineWithComma(m_TeacherNames, Diary.OwnerName)

                    Next
                End If
            End If
            Return m_TeacherNames
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(Of String)(m_TeacherNames, value) Then
                RaisePropertyChanged("TeacherNames")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Concatenates the pay-related fields of a Group entry, with no separator, so entries with
    ''' equal fields produce equal strings. Every other category returns "".
    ''' </summary>
    Public ReadOnly Property TeacherHash As String
        Get
            If Me.ContactCategory = ContactCategoryEnum.Group Then
                ' PaymentType "N" leaves out both the contract and the ad hoc payment.
                If PaymentType = "N" Then
                    Return $"{TeacherID}{TravelAllowance}{BreakAllowance}{PaymentType}"
                ElseIf PaymentType = "C" Then
                    'If the Pupil Teacher has left the data cannot be loaded
                    If TeacherContract.HasValue Then
                        ' PaymentType "C" appends TeacherContract only when it has a value. A "C"
                        ' entry without a contract falls through to the ad hoc form below.
                        Return $"{TeacherID}{TravelAllowance}{BreakAllowance}{PaymentType}{TeacherContract}"
                    End If
                End If
                ' Reached by every other PaymentType value and by "C" without a contract. For
                ' example, TeacherID 7, TravelAllowance 0, BreakAllowance 0, PaymentType "A" and
                ' AdhocPayment 5 concatenate to "700A5".
                Return $"{TeacherID}{TravelAllowance}{BreakAllowance}{PaymentType}{AdhocPayment}"
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property RegisterKeySymbol() As String
        Get
            ' "?" stands in when there is no register key or its character field is Nothing or
            ' empty.
            If RegisterKey Is Nothing = True OrElse String.IsNullOrEmpty(RegisterKey_RegisterKeyChar) Then
                Return "?"
            Else
                ' Only the first character is shown, so a multi-character value such as "AB"
                ' displays as "A".
                Return RegisterKey_RegisterKeyChar.Substring(0, 1)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Accessor to obtain the Colour
    ''' </summary>
    ''' <value>The HEXadecimal value of the Colour</value>
    ''' <returns>The HEXadecimal value of the Colour</returns>
    Public ReadOnly Property RegisterKeyColour() As String
        Get
            ' The = "" test is also True when RegisterKey_ColourHex is Nothing, so a missing
            ' colour gives "Transparent" without reaching Substring.
            If RegisterKey Is Nothing OrElse RegisterKey_ColourHex = "" Then
                Return "Transparent"
            Else
                ' Only values starting with "#" are passed through; a named colour such as "Red"
                ' also gives "Transparent".
                Select Case RegisterKey_ColourHex.Substring(0, 1)
                    Case "#"
                        Return RegisterKey_ColourHex
                    Case Else
                        Return "Transparent"
                End Select
            End If
        End Get
    End Property

#End Region

#Region "RegisterKey"

    ''' <summary>
    ''' Text is produced only for PupilGroup entries. It is built from the pupil activity in the
    ''' parent view model whose ActivityID equals this entry's Owner.
    ''' </summary>
    Public Overridable ReadOnly Property RegisterSummary As String
        Get
            If ContactCategory = ContactCategoryEnum.PupilGroup Then
                Try
                    ' Requires ParentCollection.ParentViewModel to implement
                    ' IActivityServiceViewModel. A failed cast or any other exception ends in the
                    ' Catch and the property returns "".
                    Dim PupilActivityVM = CType(Me.ParentCollection.ParentViewModel, IActivityServiceViewModel).PupilActivityViewModelCollection.VmList.Where(Function(x) x.ActivityID = Owner).FirstOrDefault
                    If PupilActivityVM Is Nothing Then Return ""
                    ' The labels are padded so the colons line up across lines, and :d formats the
                    ' dates as short dates in the current culture.
                    Dim StartText As String = $"    Start : {PupilActivityVM.StartDate:d}"
                    ' The finish date and register lines are added only when each has a value,
                    ' giving between one and three lines joined by CRLF.
                    If PupilActivityVM.FinishDate IsNot Nothing Then StartText &= vbCrLf & $"  Finish : {PupilActivityVM.FinishDate:d}"
                    If Me.RegisterKey IsNot Nothing Then StartText &= vbCrLf & $"Register : {Me.RegisterKey_DisplayName}"
                    Return StartText
                Catch ex As Exception

                End Try
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Register Key Variable is used to display a change
    ''' </summary>
    ''' <value>Boolean - Used to handle Register Key Change Visibility</value>
    ''' <returns>Register Key Change Visibility</returns>
    Public Property RegisterKeyList_Visible() As Boolean
        Get
            Return m_RegisterKeyList_Visible
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_RegisterKeyList_Visible, value) Then
                RaisePropertyChanged("RegisterKeyList_Visible")
            End If
        End Set
    End Property

    Public ReadOnly Property UpdatedRegisterKey As LKRegisterKeyViewModel
        Get
            Return m_UpdatedRegisterKey
        End Get
    End Property

#End Region

#Region "Pay Claim Declarations"

    ''' <summary>
    ''' Pay Claim Model Property
    ''' </summary>
    ''' <value>The Pay Claims of the diary</value>
    ''' <returns>TeacherPayClaimViewModelCollection</returns>
    Public Property TeacherPayClaimViewModelCollection As TeacherPayClaimViewModelCollection
        Get
            Return m_TeacherPayClaimViewModelCollection
        End Get
        Set(ByVal value As TeacherPayClaimViewModelCollection)
            If ChangePropertyValue(Of TeacherPayClaimViewModelCollection)(m_TeacherPayClaimViewModelCollection, value) Then
                RaisePropertyChanged("TeacherPayClaimViewModelCollection")
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherPayClaimViewModelCollection_Visible As Boolean
        Get
            ' False both when no collection is assigned and when it has no items.
            Return Me.TeacherPayClaimViewModelCollection IsNot Nothing AndAlso
                   Me.TeacherPayClaimViewModelCollection.VmList.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' Used to determine if the Pay Claim Controls should be Visible
    ''' on XAML
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property ShowPayClaim As Boolean
        Get
            ' All three conditions must hold: a Group entry, a contract is present, and that
            ' contract's basis is Pay_Claim.
            Return Me.ContactCategory = ContactCategoryEnum.Group AndAlso
                   Me.TeacherContract IsNot Nothing AndAlso
                   Me.TeacherContract_ContractBasis = ContractBasisEnum.Pay_Claim
        End Get
    End Property

    ''' <summary>
    ''' Pay Claim Model Property
    ''' </summary>
    ''' <value>Flag is set to True if the Pay Claim Controls are Loaded</value>
    ''' <returns>Boolean</returns>
    Public Property TeacherPayClaimLoaded As Boolean
        Get
            Return m_TeacherPayClaimLoaded
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_TeacherPayClaimLoaded, value) Then
                RaisePropertyChanged("TeacherPayClaimLoaded")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Pay Claim Model Property
    ''' </summary>
    ''' <value>Flag is set to Expand Collection of Pay Claim</value>
    ''' <returns>Boolean</returns>
    Public Property TeacherPayClaimExpanded As Boolean
        Get
            Return m_TeacherPayClaimExpanded
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_TeacherPayClaimExpanded, value) Then
                RaisePropertyChanged("TeacherPayClaimExpanded")
            End If
        End Set
    End Property

#End Region

#Region "IECC Diary Support Views"

    ''' <summary>
    ''' Zero-based week of the academic year, counted in Sunday-to-Saturday weeks. It requires
    ''' StartDateTime to have a value.
    ''' </summary>
    ReadOnly Property WeekNo As Integer
        Get
            ' If the academic year starts in month 9, an entry in month 3 belongs to the academic
            ' year that began in the previous calendar year, while an entry in month 10 uses its
            ' own year.
            Dim CurrentAcademicYear As Integer = If(Me.StartDateTime.Value.Month >= XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, Me.StartDateTime.Value.Year, Me.StartDateTime.Value.Year - 1)
            Dim StartDate As DateTime = New DateTime(CurrentAcademicYear, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)
            ' Moves the first day of the academic year back to the preceding Sunday. Sunday is 0,
            ' so a 1st that falls on a Wednesday (3) moves back 3 days, and a 1st on a Sunday
            ' stays put.
            StartDate = StartDate.Date.AddDays(-(CInt(StartDate.DayOfWeek) - CInt(System.DayOfWeek.Sunday) + 7) Mod 7)
            ' Integer division of the whole days elapsed since that Sunday. Day 0 to 6 gives week
            ' 0, and an entry 10 days later gives week 1.
            Return (Me.StartDateTime.Value.Date - StartDate.Date).Days \ 7
        End Get
    End Property

    ''' <summary>
    ''' Sunday that begins the entry's week. It repeats the WeekNo calculation and adds WeekNo whole
    ''' weeks to the academic year's starting Sunday.
    ''' </summary>
    ReadOnly Property WeekStart As DateTime
        Get
            Dim CurrentAcademicYear As Integer = If(Me.StartDateTime.Value.Month >= XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, Me.StartDateTime.Value.Year, Me.StartDateTime.Value.Year - 1)
            Dim StartDate As DateTime = New DateTime(CurrentAcademicYear, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)
            StartDate = StartDate.Date.AddDays(-(CInt(StartDate.DayOfWeek) - CInt(System.DayOfWeek.Sunday) + 7) Mod 7)
            'Get Week Number
            Dim WeekNo As Integer = (Me.StartDateTime.Value.Date - StartDate.Date).Days \ 7
            ' With the starting Sunday as day 0, an entry on day 10 is in week 1 and returns day
            ' 7.
            Return StartDate.AddDays(WeekNo * 7)
        End Get
    End Property
#End Region

#Region "XObject Extension Model Properties 1/8/2014"
    ''' <summary>Model Property (IXcalField)</summary>
    ''' <returns>String</returns>
    ''' <remarks>RootActivityId</remarks>
    Public Overloads Property RootActivityId() As String
        Get
            ' These properties store straight into their backing fields and raise no
            ' PropertyChanged, unlike the ChangePropertyValue setters above. Overloads hides any
            ' inherited member with the same name and signature.
            Return _RootActivityId
        End Get
        Set(ByVal value As String)
            _RootActivityId = value
        End Set
    End Property

    ''' <summary>Model Property (IXcalField)</summary>
    ''' <returns>DateTime</returns>
    ''' <remarks>OriginalOccurrenceStart</remarks>
    Public Overloads Property OriginalOccurrenceStart() As System.DateTime
        Get
            Return _OriginalOccurrenceStart
        End Get
        Set(ByVal value As System.DateTime)
            _OriginalOccurrenceStart = value
        End Set
    End Property

    ''' <summary>Model Property (IXcalField)</summary>
    ''' <returns>DateTime</returns>
    ''' <remarks>OriginalOccurrenceEnd</remarks>
    Public Overloads Property OriginalOccurrenceEnd() As System.DateTime
        Get
            Return _OriginalOccurrenceEnd
        End Get
        Set(ByVal value As System.DateTime)
            _OriginalOccurrenceEnd = value
        End Set
    End Property

    ''' <summary>Model Property (IXcalField)</summary>
    ''' <value>Boolean representing whether the occurrence is deleted</value>
    ''' <remarks>IsOccurrenceDeleted</remarks>
    Public Overloads Property IsOccurrenceDeleted() As System.Boolean
        Get
            Return _IsOccurrenceDeleted
        End Get
        Set(ByVal value As System.Boolean)
            _IsOccurrenceDeleted = value
        End Set
    End Property

    ''' <summary>Model Property (IXcalField)</summary>
    ''' <returns>json string representing variant object updates</returns>
    ''' <remarks>VariantProperties</remarks>
    Public Overloads Property VariantProperties() As String
        Get
            Return _VariantProperties
        End Get
        Set(ByVal value As String)
            _VariantProperties = value
        End Set
    End Property

    ''' <summary>Model Property (IXcalField)</summary>
    ''' <returns>String</returns>
    ''' <remarks>RecurrenceVersion</remarks>
    Public Overloads Property RecurrenceVersion() As String
        Get
            Return _RecurrenceVersion
        End Get
        Set(ByVal value As String)
            _RecurrenceVersion = value
        End Set
    End Property

    ''' <summary>Model Property (IXcalField)</summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>ReminderEnabled</remarks>
    Public Overloads Property ReminderEnabled() As System.Boolean
        Get
            Return _ReminderEnabled
        End Get
        Set(ByVal value As System.Boolean)
            _ReminderEnabled = value
        End Set
    End Property

    ''' <summary>Model Property (IXcalField)</summary>
    ''' <returns>Integer</returns>
    ''' <remarks>ReminderInterval</remarks>
    Public Overloads Property ReminderInterval() As Integer
        Get
            Return _ReminderInterval
        End Get
        Set(ByVal value As Integer)
            _ReminderInterval = value
        End Set
    End Property

    ''' <summary>Model Property (IXcalField)</summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>IsTimeZoneNeutral</remarks>
    Public Overloads Property IsTimeZoneNeutral() As System.Boolean
        Get
            Return _IsTimeZoneNeutral
        End Get
        Set(ByVal value As System.Boolean)
            _IsTimeZoneNeutral = value
        End Set
    End Property

    ''' <summary>Model Property (IXcalField)</summary>
    ''' <value>Json formatted string containing the recurrence information</value>
    ''' <remarks>Recurrence</remarks>
    Public Overloads Property Recurrence() As String
        Get
            Return _Recurrence
        End Get
        Set(ByVal value As String)
            _Recurrence = value
        End Set
    End Property


#End Region

    Public ReadOnly Property SetTime_Label As String
        Get
            ' Fetched by key with a default English text, so the label can be translated.
            Return XperiosLanguage.GetLanguageString("SetTime_Label", "Time")
        End Get
    End Property

    Public ReadOnly Property PupilTime_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PupilTime_Label", "Pupil Time")
        End Get
    End Property

    ''' <summary>
    ''' Every minute at which a pupil slot of PupilDuration can start inside the session, formatted
    ''' as 24-hour "HH:mm" in local time.
    ''' </summary>
    ReadOnly Property TimeList As List(Of String)
        Get
            Dim Values As New List(Of String)
            ' No start time or a non-positive Duration gives an empty list.
            If Me.StartDateTime Is Nothing OrElse Me.Duration <= 0 Then
                Return Values

            Else
                Dim StartOfSession As DateTime = Me.StartDateTime.Value.ToLocalTime
                ' The last start time is PupilDuration minutes before the session ends, so the
                ' whole slot fits inside the session.
                Dim EndOfSession As DateTime = StartOfSession.AddMinutes(Me.Duration).AddMinutes(-PupilDuration)
                Dim RunTime As DateTime = StartOfSession
                ' Inclusive bounds. A 30-minute session starting at 09:00 with PupilDuration 20
                ' yields 11 entries, 09:00 through 09:10. If PupilDuration exceeds Duration, the
                ' list is empty.
                While RunTime <= EndOfSession
                    Values.Add(RunTime.ToString("HH:mm"))
                    RunTime = RunTime.AddMinutes(1)
                End While
                Return Values
            End If
        End Get
    End Property

    ''' <summary>
    ''' Runs the base handling first, then updates dependent display properties for the property
    ''' that changed.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(ByVal PropertyName As String, ByVal OldValue As P, Optional ByVal SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case "StartDateTime", "Duration"
                ' Any change to the timing affects many derived values, so they are all
                ' re-announced together.
                RefreshDiaryValues()
            Case "Assessment"
                RaisePropertyChanged("Assessment_DisplayName")
            Case "RegisterKey"
                RaisePropertyChanged("RegisterKey_DisplayName")
        End Select

        ' In PupilEdit mode this runs for every modified property, not only TaskResult.
        ' SetTaskResultAsync itself returns early when there is nothing to send.
        If Me.ParentCollection.DisplayMode = Global.Tortenix.Xperios.ViewModels.DiaryViewModelCollection.DisplayModeEnum.PupilEdit Then
            ' Started on the thread pool and not awaited, so the caller continues while the server
            ' update runs. A failure is reported through the error message inside
            ' SetTaskResultAsync.
            Task.Run(Function() Me.SetTaskResultAsync())
            Me.RootViewModel.Modified = True
        End If
    End Sub

    ''' <summary>
    ''' Sends the entry's task result to the server (Diary/UpdateTaskResult); an entry with no task
    ''' result or one not saved yet sends nothing.
    ''' </summary>
    Private Async Function SetTaskResultAsync() As Task
        ' An Added entry has not been saved yet, and is skipped along with entries that have no
        ' model or no task result.
        If Me.ItemModel Is Nothing OrElse Not Me.TaskResult.HasValue OrElse Me.ItemModel.ObjectState = ObjectStateEnum.Added Then Return
        ' The second constructor argument is passed as False, and the entry's DiaryID identifies
        ' the record being updated.
        Dim Reply = Await New DiaryProxy(Me.UseMaster, False).UpdateTaskResultAsync(Me.DiaryID, Me.TaskResult.Value)
        ' A failed reply is shown to the user with the server's ErrorContext. There is no retry.
        If Not Reply.Success Then BaseViewModel.DisplayErrorMessage("Update Task Result", Reply.ErrorContext)
    End Function


    ''' <summary>
    ''' MakeupDiaryID is always hidden. The two allowances are editable only on teacher diaries when
    ''' the matching configuration switch is on, and hidden otherwise. All other properties defer to
    ''' the base rules.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(ByVal PropertyName As String) As CheckVisibilityEnum
        Select Case PropertyName
            Case "MakeupDiaryID"
                Return CheckVisibilityEnum.Hide

            Case "TravelAllowance"
                Return If(Me.IsTeacherDiary AndAlso XperiosViewModel.CurrentConfiguration.UseTeacherTravelAllowance, CheckVisibilityEnum.Edit, CheckVisibilityEnum.Hide)

            Case "BreakAllowance"
                Return If(Me.IsTeacherDiary AndAlso XperiosViewModel.CurrentConfiguration.UseTeacherBreakAllowance, CheckVisibilityEnum.Edit, CheckVisibilityEnum.Hide)
            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function

    Public Overrides Function UserDefinedToolTip(ByVal PropertyName As String) As String
        Select Case PropertyName
            Case "TaskResult"
                ' Shows "Not Set" when no task result is chosen; otherwise shows its description.
                Return If(Me.TaskResult Is Nothing, "Not Set", Me.TaskResult_TaskResultDsc)
            Case "MadeUp"
                If Me.MadeUp = False Then Return ""
                ' A made-up entry looks for the sibling make-up entry with the same plan year,
                ' session number and contact category. With several matches, the first in VmList
                ' is used.
                Dim MadeUpDiary = Me.ParentCollection.VmList.Where(Function(x) x.ActivityPlanYear = Me.ActivityPlanYear AndAlso
                                                            x.SessionNo = Me.SessionNo AndAlso
                                                            x.ContactCategory = Me.ContactCategory AndAlso
                                                            x.MakeUp).FirstOrDefault
                Return If(MadeUpDiary Is Nothing, "", $"Made up on {MadeUpDiary.StartDateTime:d}")
            Case "MakeUp"
                ' The reverse lookup: a make-up entry finds the original, non-make-up entry of the
                ' same session and names its date.
                If Me.MakeUp = False Then Return ""
                Dim MakeUpDiary = Me.ParentCollection.VmList.Where(Function(x) x.ActivityPlanYear = Me.ActivityPlanYear AndAlso
                                                            x.SessionNo = Me.SessionNo AndAlso
                                                            x.ContactCategory = Me.ContactCategory AndAlso
                                                            Not x.MakeUp).FirstOrDefault
                ' If no original entry is present, the tooltip is empty rather than an error.
                Return If(MakeUpDiary Is Nothing, "", $"Make up from {MakeUpDiary.StartDateTime:d}")
            Case Else
                Return MyBase.UserDefinedToolTip(PropertyName)
        End Select
    End Function

    ''' <summary>
    ''' Returning True tells the caller that FormattedValue holds the label. Here only StartDateTime
    ''' gets the label "Start Time".
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "StartDateTime"
                FormattedValue = XperiosLanguage.GetLanguageString("StartTime", "Start Time")
                Return True
            Case Else
                Return MyBase.UserGetLabelDsc(PropertyName, FormattedValue)
        End Select
    End Function

    ''' <summary>
    ''' Sets Diary Model properties that are displayed on the Heading
    ''' and Content of the Page and sets flags that will affect 
    ''' Heading Bindings
    ''' </summary>
    Sub RefreshDiaryValues()

        ' Each name re-raised here lets bindings re-read a value that depends on StartDateTime or
        ' Duration.
        RaisePropertyChanged("DayOfWeek")
        RaisePropertyChanged("AppointmentStart")
        RaisePropertyChanged("AppointmentStartTime")
        RaisePropertyChanged("AppointmentStartUTC")
        RaisePropertyChanged("AppointmentEndUTC")
        RaisePropertyChanged("StartTime")
        RaisePropertyChanged("EndTime")
        RaisePropertyChanged("Duration")
        RaisePropertyChanged("Duration_Formatted")
        RaisePropertyChanged("ScheduledTimeAsMinutes")
        ' TeacherNames is re-raised, but its getter returns the cached m_TeacherNames once that
        ' has been built.
        RaisePropertyChanged("TeacherNames")
        RaisePropertyChanged("TaskResult")

        ' Only teacher entries under a contact's or a pupil's session refresh the term summaries.
        ' Term summaries are not refreshed while the year collection is diarising.
        If Me.ActivityPlanViewModel IsNot Nothing AndAlso
           Me.ActivityPlanViewModel.CurrentActivityPlanYearViewModel IsNot Nothing AndAlso
           Not Me.ActivityPlanViewModel.CurrentActivityPlanYearViewModel.ParentCollection.Diarising AndAlso
          (Me.ContactCategory = ContactCategoryEnum.ContactTeacher OrElse
           Me.ContactCategory = ContactCategoryEnum.PupilTeacher) Then

            Me.ActivityPlanViewModel.CurrentActivityPlanYearViewModel.RefreshDiaryTermSummaryViewModelList()

        End If

    End Sub

#Region "User Command Support"
    ''' <summary>
    ''' The command is created on first read through the ICommandFactory resolved from Bootstrapper,
    ''' then reused.
    ''' </summary>
    Public ReadOnly Property DiaryCommand() As Object
        Get
            If m_DiaryCommand Is Nothing Then
                Dim xFac As ICommandFactory = Bootstrapper.Resolve(GetType(ICommandFactory))
                m_DiaryCommand = xFac.CreateCommandInstance(Sub(Param)
                                                                ' Execution hands the parameter to the base
                                                                ' ProcessCommandAsync on the thread pool without
                                                                ' awaiting it, so the command returns before
                                                                ' processing finishes.
                                                                Task.Run(Function() MyBase.ProcessCommandAsync(Param))
                                                            End Sub,
                                                             AddressOf DiaryCommandCanExecute)
            End If
            Return m_DiaryCommand
        End Get
    End Property

    Private Function DiaryCommandCanExecute() As Boolean
        ' The command is always executable; no state is checked.
        Return True
    End Function

#End Region

End Class
