' Supplies the tuition-applicant part of a pupil activity view model: display text for teachers,
' tab headers and status, the date and reference used to list the activity, and filtering against
' the academic year shown by an activity plan. Changing tabs starts background loads of journal,
' tuition, contact journal or evidence data, then passes the index to the base class. Labels,
' formatted values and field visibility are decided per property name, and anything not handled
' falls back to the base behaviour or the default label and value.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.Reflection
Imports Tortenix.Core.ViewModels
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.Shared
Imports Tortenix.Galsania.Shared.ViewModels
Imports System.ComponentModel
Imports Tortenix.Galsania.ClientServices.PupilService
Imports Tortenix.Galsania.ViewModels.ActivityJournalViewModel
Imports Tortenix.Galsania.Models.ServiceTypeModel

Namespace Global.Tortenix.Xperios.ViewModels

    Partial Public Class TuitionApplicantViewModel
        Inherits PupilActivityViewModel

#Region "Public Properties"
#Region "Lookup Properties"
        ''' <summary>
        ''' With a teacher summary list, each teacher's first and last name are combined by
        ''' CombineWithSpace and joined with "|", so teachers Ann Lee and Bo Ng give "Ann Lee|Bo
        ''' Ng", and an empty list gives "". Without a list, the teacher lookup's display name is
        ''' returned, or Nothing when there is no lookup.
        ''' </summary>
        Public Overrides ReadOnly Property ResolvedTeacherNames As String
            Get
                If Me.TeacherSummaryList IsNot Nothing Then
                    ResolvedTeacherNames = ""
                    For Each tsVM As ITeacherSummary In Me.TeacherSummaryList
                        If ResolvedTeacherNames <> "" Then ResolvedTeacherNames &= "|"
                        ResolvedTeacherNames &= tsVM.FirstName.CombineWithSpace(tsVM.LastName)
                    Next
                Else
                    Return TeacherID_TeacherLK?.DisplayName
                End If
            End Get
        End Property










#End Region


#Region "Header Properties"
        ''' <summary>
        ''' Each header is a localised string looked up by key, with the English text as the
        ''' fallback.
        ''' </summary>
        Public ReadOnly Property Details_Header
            Get
                Return GalsaniaLanguage.GetLanguageString("Details_Header", "Detail")
            End Get
        End Property

        Public ReadOnly Property Journal_Header
            Get
                Return GalsaniaLanguage.GetLanguageString("Journal_Header", "Journal")
            End Get
        End Property

        Public ReadOnly Property Tuition_Header
            Get
                Return GalsaniaLanguage.GetLanguageString("Tuition_Header", "Tuition")
            End Get
        End Property

        ''' <summary>
        ''' Uses the key Evidence_Label, not Evidence_Header.
        ''' </summary>
        Public ReadOnly Property Evidence_Header As String
            Get
                Return GalsaniaLanguage.GetLanguageString("Evidence_Label", "Evidence")
            End Get
        End Property

        Public ReadOnly Property Diary_Header As String
            Get
                Return GalsaniaLanguage.GetLanguageString("Diary_Header", "Diary")
            End Get
        End Property











#End Region

#End Region

#Region "Public Override Methods"

        ''' <summary>
        ''' Withdrawal is allowed for an activity that is in progress or has status "Q", but only
        ''' when it has no finish date and is not being edited.
        ''' </summary>
        Public Overrides Function AllowWithdrawal() As Boolean
            Return (Me.IsInActivity OrElse Me.Status = "Q") AndAlso Not Me.FinishDate.HasValue AndAlso Not Me.EditActivity
        End Function

#End Region


        ''' <summary>
        ''' Picks the date that represents the activity from its status: start date for "A", finish
        ''' date for "C", offer date for "O" and "D", and application date otherwise. Missing finish
        ''' or offer dates fall back to the application date.
        ''' </summary>
        Public Overrides ReadOnly Property ActivityDate As Date
            Get
                ' StartDate.Value throws when an active record has no start date; the catch then
                ' returns the application date.
                Try
                    Select Case Me.Status
                        Case "A"
                            Return Me.StartDate.Value
                        Case "C"
                            Return If(Me.FinishDate, Me.ApplicationDateTime)
                        Case "O"
                            Return If(Me.OfferDate, Me.ApplicationDateTime)
                        Case "D"
                            Return If(Me.OfferDate, Me.ApplicationDateTime)
                        Case "W"
                            Return Me.ApplicationDateTime
                        Case "V"
                            Return Me.ApplicationDateTime
                        Case Else
                            Return Me.ApplicationDateTime
                    End Select
                Catch ex As Exception
                    Return Me.ApplicationDateTime
                End Try
            End Get

        End Property



        ''' <summary>
        ''' Exposes the application reference as the activity's reference.
        ''' </summary>
        Public ReadOnly Property ActivityRef As String
            Get
                Return Me.ApplicationRef
            End Get
        End Property

        ''' <summary>
        ''' Starts as included and can only be narrowed by the academic-year check and the
        ''' completed-status filter below.
        ''' </summary>
        Public Overrides Function IncludeInFilteredList() As Boolean
            IncludeInFilteredList = True

            ' The exact type is compared, so the year window applies only when the parent is an
            ' ActivityPlanViewModel itself.
            If ParentCollection.ParentViewModel.GetType() Is GetType(ActivityPlanViewModel) Then
                ' The year runs from day 1 of the configured start month. For example, year number
                ' 2023 with start month 9 gives 1 Sep 2023 up to, but not including, 1 Sep 2024.
                Dim activityYearStartDate As Date = New Date(CType(ParentCollection.ParentViewModel, ActivityPlanViewModel).CurrentActivityPlanYearViewModel.AcademicYear_AcademicYearNo, CurrentConfiguration.StartAcademicYearMonth, 1)
                Dim activityYearFinishDate As Date = activityYearStartDate.AddYears(1)

                If Me.StartDate >= activityYearFinishDate Then IncludeInFilteredList = False
                ' A finish date before the year start excludes the record. With no finish date the
                ' result is set to True whatever the start-date check decided.
                If Me.FinishDate IsNot Nothing Then
                    If Me.FinishDate < activityYearStartDate Then IncludeInFilteredList = False
                Else
                    IncludeInFilteredList = True
                End If
            Else
                IncludeInFilteredList = True

            End If

            If IncludeInFilteredList Then
                ' When the collection's filter is on, completed records (status "C") are dropped.
                IncludeInFilteredList = (Not Me.ParentCollection.FilterOn OrElse Me.Status <> "C")
            End If


        End Function

#Region "ViewModel Specific Implemnetation"

        ''' <summary>
        ''' Tab 1 loads tuition, 2 the journal, 3 the contact journal (only until it is marked
        ''' loaded) and 5 evidence. Each load runs through Task.Run without being awaited, so this
        ''' method returns before the data arrives.
        ''' </summary>
        Public Overrides Sub TabIndexChanged(NewTabIndex As Integer)
            Select Case NewTabIndex
                Case 2
                    System.Threading.Tasks.Task.Run(Async Function()
                                                        Await Me.LoadJournalAsync

                                                    End Function)
                Case 1
                    System.Threading.Tasks.Task.Run(Async Function()
                                                        Await Me.LoadTuitionAsync

                                                    End Function)
                Case 3
                    If Not Me.Contact_ActivityJournalLoaded Then
                        ' Raises a change notification for the contact journal collection before
                        ' its load starts.
                        RaisePropertyChanged(NameOf(Contact_ActivityJournalViewModelCollection))
                        System.Threading.Tasks.Task.Run(Async Function()
                                                            Await Me.LoadContactJournalAsync()
                                                        End Function)
                    End If

                Case 5
                    System.Threading.Tasks.Task.Run(Async Function()
                                                        Await LoadEvidenceAsync()

                                                    End Function)
            End Select
            ' Any tab change puts the diary collection back into View mode.
            If ParentCollection.DiaryViewModelCollection IsNot Nothing Then
                ParentCollection.DiaryViewModelCollection.DisplayMode = Global.Tortenix.Xperios.ViewModels.DiaryViewModelCollection.DisplayModeEnum.View
            End If
            MyBase.TabIndexChanged(NewTabIndex)
        End Sub

        ' The journals are keyed on Booker, falling back to Debtor and then PupilID, as for the
        ' other pupil activities.
        Friend Async Function LoadJournalAsync() As Task
            ' .Value throws if Booker, Debtor and PupilID are all Nothing.
            Await Me.ProcessLoadJournalAsync(If(Me.Booker, If(Me.Debtor, Me.PupilID)).Value)
        End Function

        Private Async Function LoadContactJournalAsync() As Task
            ' Uses the same key and loader as the main journal.
            Await Me.ProcessLoadJournalAsync(If(Me.Booker, If(Me.Debtor, Me.PupilID)).Value)
        End Function

        ' The tuition tab shows the applicant with its hire.
        Private Async Function LoadTuitionAsync() As Task
            Await Me.EnsureItemAndHireLoadedAsync()
        End Function

        Private Async Function LoadEvidenceAsync() As Task
            Await Me.EnsureRemissionEvidenceLoadedAsync()
        End Function
        ''' <summary>
        ''' Returning True supplies a replacement label; False keeps the default. The venue field is
        ''' always labelled "Venue", and the leave-request fields are relabelled as declined details
        ''' only for status "D".
        ''' </summary>
        Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
            Select Case PropertyName
                Case NameOf(VenueContactID_ContactName)
                    FormattedValue = "Venue"
                    Return True
                Case NameOf(Me.LeaveRequestDate)
                    If Me.Status = "D" Then
                        FormattedValue = "Declined Date"
                        Return True
                    Else
                        Return False
                    End If
                Case NameOf(Me.LeaveRequestInfo)
                    If Me.Status = "D" Then
                        FormattedValue = "Declined Reason"
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        End Function
        ''' <summary>
        ''' Only status "A" gets custom text; all other properties and statuses return False so the
        ''' default formatting is used.
        ''' </summary>
        Public Overrides Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean
            Select Case propertyName
                Case NameOf(Status)
                    Select Case Me.Status
                        Case "A"    ' Active
                            If Me.TransferInProgress Then
                                ' During a transfer the text is "(Transferred)" once a finish date
                                ' is set, otherwise "(Active)".
                                FormattedValue = If(Me.FinishDate.HasValue, "(Transferred)", "(Active)")
                                Return True
                            Else

                                If Me.FinishDate.HasValue Then
                                    ' Looks for a sibling that is a direct tuition service, has no
                                    ' model or an undeleted one, and records this activity as its
                                    ' TransferedFrom. If one exists, the text is "Withdrawn" for a
                                    ' past finish date or "Withdrawing" for a future one;
                                    ' otherwise it is "Transferred". AndAlso limits the cast to
                                    ' TuitionApplicantViewModel to direct tuition items.
                                    FormattedValue = If(ParentCollection.VmList.Any(Function(x) ((CType(x, IPupilActivityViewModel).IsDirectTuitionServiceType) AndAlso ((CType(x, IUpdateableViewModel).ItemModelBase Is Nothing) OrElse Not CType(x, IUpdateableViewModel).ItemModelBase.IsDeleted)) AndAlso
                                                                                            CType(x, TuitionApplicantViewModel).TransferedFrom = Me.ActivityID),
                                                    If(Me.FinishDate < Date.Now, "Withdrawn", "Withdrawing"),
                                                    "Transferred")

                                    Return True
                                Else
                                    Return False
                                End If

                            End If
                        Case Else
                            Return False
                    End Select
                Case Else
                    Return False
            End Select

        End Function

        ''' <summary>
        ''' Subject is Mandatory when an activity is being added in the EditDetail view and Visible
        ''' otherwise. TeacherID and StartDate are Mandatory in that same case for statuses "W", "D"
        ''' and "V", are hidden for other statuses, and are Visible outside it. Every other property
        ''' goes to the base class.
        ''' </summary>
        Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
            Dim EditDetail As Boolean = If(ParentCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.EditDetail OrElse ParentCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.AddPupil, True, DisplayMode = IPupilActivityViewModel.DisplayModeEnum.OfferMode)

            Select Case PropertyName
                Case NameOf(Subject)
                    Return If(Me.DisplayMode = IPupilActivityViewModel.DisplayModeEnum.AddActivity AndAlso ParentCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.EditDetail,
                    TortenixCoreEnums.CheckVisibilityEnum.Mandatory, TortenixCoreEnums.CheckVisibilityEnum.Visible)

                Case NameOf(TeacherID)
                    Return If(Me.DisplayMode = IPupilActivityViewModel.DisplayModeEnum.AddActivity AndAlso ParentCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.EditDetail,
             If(Me.Status = "W" OrElse Me.Status = "D" OrElse Me.Status = "V", TortenixCoreEnums.CheckVisibilityEnum.Mandatory, TortenixCoreEnums.CheckVisibilityEnum.NotVisible),
             TortenixCoreEnums.CheckVisibilityEnum.Visible)

                Case NameOf(StartDate)
                    Return If(Me.DisplayMode = IPupilActivityViewModel.DisplayModeEnum.AddActivity AndAlso ParentCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.EditDetail,
                If(Me.Status = "W" OrElse Me.Status = "D" OrElse Me.Status = "V", TortenixCoreEnums.CheckVisibilityEnum.Mandatory, TortenixCoreEnums.CheckVisibilityEnum.NotVisible),
                TortenixCoreEnums.CheckVisibilityEnum.Visible)

                Case Else
                    Return MyBase.UserCodeCheckVisibility(PropertyName)
            End Select


        End Function
#End Region

    End Class

End Namespace
