' Drives a dialog that transfers a pupil's tuition enrolment to a new enrolment starting on a
' chosen date, optionally at another venue or activity. InitialiseDataloadAsync loads the existing
' applicant, clones its model and lookup model under a fresh ID, and wraps the copies in
' TransferTuitionApplicantViewModel with their invoice links cleared. The TransferDate setter
' checks the date against the existing applicant's academic year and pushes it into the copy's
' start date, recalculating fees for direct tuition. ShowVenueSelect switches the toolbar between
' the normal save and exit buttons and a venue mode. In that mode FindVenue loads venues, picking
' a venue loads its activity plans, and ChangeActivity copies the chosen plan onto the transfer.
#Region "Imports directives"
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels.ActivityPlanViewModelCollection
#End Region


Partial Public Class TuitionTransferViewModel : Inherits DialogViewModel

#Region "Constructor"
    ''' <summary>
    ''' The applicant view-models are not passed in here, so TuitionApplicantViewModel must be
    ''' assigned before InitialiseDataloadAsync runs, because that method reads it without a Nothing
    ''' check.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        Call Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel

        ' Initialise the view-model
        Call Me.InitialiseViewModel()
    End Sub

    Public Overrides Sub InitialiseViewModel()
        ' Defaults the transfer to today; the Nothing checks in the TransferDate setter let this
        ' run before the applicant view-models are assigned.
        Me.TransferDate = DateTime.Now
        Call MyBase.InitialiseViewModel()

    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Plain auto-properties like this one and the next raise no change notification when assigned.
    ''' </summary>
    Public Property ExistingDLInvoiceLineViewModel As DLInvoiceLineViewModel

    Public Property DLAdjustmentViewModel As DLAdjustmentViewModel


    ''' <summary>
    ''' Starts as TransferFromDate; nothing in this class reads or changes the option.
    ''' </summary>
    Private m_TransferFromOption As TransferFromOptionEnum = TransferFromOptionEnum.TransferFromDate
    Public Property TransferFromOption As TransferFromOptionEnum
        Get
            Return Me.m_TransferFromOption
        End Get
        Set(value As TransferFromOptionEnum)
            If MyBase.ChangePropertyValue(Of TransferFromOptionEnum)(Me.m_TransferFromOption, value) = True Then
                Call Me.RaisePropertyChanged(NameOf(TransferFromOption))
            End If
        End Set
    End Property

    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
        Get
            Return Me.m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If MyBase.ChangePropertyValue(Of PupilActivityViewModelCollection)(Me.m_PupilActivityViewModelCollection, value) = True Then
                Call Me.RaisePropertyChanged(NameOf(PupilActivityViewModelCollection))
            End If
        End Set
    End Property

    Public Property TuitionApplicantViewModel As TuitionApplicantViewModel

    Public Property TransferTuitionApplicantViewModel As TuitionApplicantViewModel


    ''' <summary>
    ''' Stores through the m_ActivityPlanViewModelCollection property, not a field. VB copies the
    ''' property into a temporary for the ByRef argument and writes it back through that property's
    ''' setter after ChangePropertyValue returns. A new value therefore also raises the inner
    ''' property's notification.
    ''' </summary>
    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
        Get
            Return Me.m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If MyBase.ChangePropertyValue(Of ActivityPlanViewModelCollection)(Me.m_ActivityPlanViewModelCollection, value) = True Then
                Call Me.RaisePropertyChanged(NameOf(ActivityPlanViewModelCollection))
            End If
        End Set
    End Property

    Private m_m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    Public Property m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
        Get
            Return Me.m_m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If MyBase.ChangePropertyValue(Of ActivityPlanViewModelCollection)(Me.m_m_ActivityPlanViewModelCollection, value) = True Then
                Call Me.RaisePropertyChanged(NameOf(m_ActivityPlanViewModelCollection))
            End If
        End Set
    End Property

    Private m_LKContactViewModelCollection As LKContactViewModelCollection
    Public Property LKContactViewModelCollection As LKContactViewModelCollection
        Get
            Return Me.m_LKContactViewModelCollection
        End Get
        Set(value As LKContactViewModelCollection)
            If MyBase.ChangePropertyValue(Of LKContactViewModelCollection)(Me.m_LKContactViewModelCollection, value) = True Then
                Call Me.RaisePropertyChanged(NameOf(LKContactViewModelCollection))
            End If
        End Set
    End Property

    Private m_LKAcademicYearTermViewModel As LKAcademicYearTermViewModel
    Public Property LKAcademicYearTermViewModel As LKAcademicYearTermViewModel
        Get
            Return Me.m_LKAcademicYearTermViewModel
        End Get
        Set(value As LKAcademicYearTermViewModel)
            If MyBase.ChangePropertyValue(Of LKAcademicYearTermViewModel)(Me.m_LKAcademicYearTermViewModel, value) = True Then
                Call Me.RaisePropertyChanged(NameOf(LKAcademicYearTermViewModel))
                ' AcademicYearTermDsc is derived from this term, so bound views are told to
                ' re-read it as well.
                Call Me.RaisePropertyChanged(NameOf(AcademicYearTermDsc))
            End If
        End Set
    End Property


    Private m_TransferDate As Date
    Public Property TransferDate As Date
        Get
            Return m_TransferDate
        End Get
        Set(value As Date)

            ' Validate the TuitionApplicantViewModel
            If Me.TuitionApplicantViewModel IsNot Nothing Then
                ' A date outside the existing applicant's academic year shows an error and returns
                ' before storing, so the previous transfer date stays in place.
                If value < Me.TuitionApplicantViewModel.AcademicYear_AcademicYearLK.YearStart Then
                    DisplayErrorMessage("Transfer Date", "The transfer date cannot be before the start of the Academic Year", True)
                    Return

                ElseIf value > Me.TuitionApplicantViewModel.AcademicYear_AcademicYearLK.YearEnd Then
                    DisplayErrorMessage("Transfer Date", "The transfer date cannot be after the end of the Academic Year", True)
                    Return
                End If
            End If
            ' Only an actual change reaches the transfer enrolment, which keeps its StartDate
            ' equal to TransferDate after the initial copy in InitialiseDataloadAsync.
            If MyBase.ChangePropertyValue(Of DateTime)(Me.m_TransferDate, value) = True Then
                Call Me.RaisePropertyChanged(NameOf(TransferDate))
                If Me.TransferTuitionApplicantViewModel IsNot Nothing Then
                    TransferTuitionApplicantViewModel.StartDate = value
                    If TransferTuitionApplicantViewModel.IsDirectTuitionServiceType Then
                        ' GetInvoiceDetails is an Async Sub, so the setter finishes without
                        ' waiting for the fee recalculation.
                        Call GetInvoiceDetails()
                    End If
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property TransferDate_Label As String
        Get
            Return "Transfer Date"
        End Get
    End Property

    Public ReadOnly Property TransferDate_ToolTip As String
        Get
            Return "Date of the Transfer"
        End Get
    End Property

    Private m_ShowVenueSelect As Boolean
    Public Property ShowVenueSelect As Boolean
        Get
            Return m_ShowVenueSelect
        End Get
        Set(value As Boolean)
            If MyBase.ChangePropertyValue(Of Boolean)(Me.m_ShowVenueSelect, value) = True Then
                Call Me.RaisePropertyChanged(NameOf(ShowVenueSelect))
                ' ShowActivityPlans is raised by its literal name, so that string must match the
                ' bound property's name.
                Call Me.RaisePropertyChanged("ShowActivityPlans")
            End If
        End Set
    End Property

    Public ReadOnly Property DisplayDateEnd As Date
        Get
            ' Has no Nothing check, so it needs TuitionApplicantViewModel to be assigned before a
            ' view reads it.
            Return Me.TuitionApplicantViewModel.AcademicYear_AcademicYearLK.YearEnd
        End Get
    End Property

    Public ReadOnly Property AcademicYearTermDsc As String
        Get
            ' Only termly invoicing ("T") shows a term. Any other frequency, or no term selected,
            ' gives an empty string.
            If Me.TuitionApplicantViewModel.ServiceType_InvoiceFrequency <> "T" Then
                Return ""
            Else
                If Me.LKAcademicYearTermViewModel Is Nothing Then
                    Return ""
                Else
                    Return Me.LKAcademicYearTermViewModel.AcademicYearTermDsc
                End If
            End If
        End Get
    End Property

    Private m_TermNo As Integer

    Public Property TermNo As Integer
        Get
            Return Me.m_TermNo
        End Get
        Set(value As Integer)
            If MyBase.ChangePropertyValue(Of Integer)(Me.m_TermNo, value) = True Then
                Call Me.RaisePropertyChanged(NameOf(TermNo))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Choices for where the transfer starts; the default is TransferFromDate.
    ''' </summary>
    Enum TransferFromOptionEnum
        TransferAll
        TransferFromCurrentTermStart
        TransferFromNextTermStart
        TransferFromDate
    End Enum

#End Region

#Region "Methods"

    ''' <summary>
    ''' Recalculates the transfer enrolment's fees from its new start date; a failed calculation is shown.
    ''' </summary>
    Private Async Sub GetInvoiceDetails()
        ' Uses the transfer enrolment's own calculation term, so fees are worked out from its new
        ' StartDate.
        Dim CalculationReply = Await Me.TransferTuitionApplicantViewModel.CalculateValuesAsync(Me.TransferTuitionApplicantViewModel.CalculationAcademicYearTerm)
        If Not CalculationReply.Success Then Me.DisplayErrorMessage("Calculate Tuition Fees", CalculationReply.ErrorContext.Message)
    End Sub

    ''' <summary>
    ''' Loads the activity plans held at the venue picked in the venue lookup, for ChangeActivity to take.
    ''' </summary>
    Private Async Function VenueSelectedAsync(LKContactViewModel As LKContactViewModel) As Task
        ' ClearList:=True replaces the previous venue's plans rather than appending to them.
        Await Me.ActivityPlanViewModelCollection.GetItemsByVenueIDAsync(LKContactViewModel.ID, ClearList:=True)
        Me.ActivityPlanViewModelCollection.RefreshCollectionList()
        ' Refreshes the toolbar so ChangeActivity's visibility is re-evaluated against the new
        ' list.
        ToolbarCoordinator.RefreshToolbarOnce()
    End Function

    ''' <summary>
    ''' Adds in the toolbar
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call fills ToolBarItems, and the two venue-mode buttons are appended after it.
        Call MyBase.DefineMenuToolBar()

        ' The item keys double as command names, so they must match the cases in ShowToolBarTool
        ' and ProcessCommandAsync.
        ToolBarItems.Add(New ToolBarItem() With
                                        {
                                             .ToolBarItemKey = "ExitVenue",
                                             .ToolBarToolTip = "Exit Venue",
                                             .ButtonPath = "ExitWindow",
                                             .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ExitVenue")
                                        }
                                        )

        ToolBarItems.Add(New ToolBarItem() With
                                        {
                                             .ToolBarItemKey = "ChangeActivity",
                                             .ToolBarToolTip = "Change Venue/Activity",
                                             .ButtonPath = "Swap",
                                             .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ChangeActivity")
                                        }
                                        )


        Return ToolBarItems

    End Function

    ''' <summary>
    ''' determines whether to show a toolbar item, args are the toolbar item key
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The venue mode and normal mode are mutually exclusive. With ShowVenueSelect True,
        ' SaveRecord and ExitWindow hide and ExitVenue shows. ChangeActivity shows only if a plan
        ' is current. SaveAndCloseRecord is hidden in both modes.
        Select Case ToolBarItemKey

            Case "SaveAndCloseRecord"
                Return False

            Case "SaveRecord"
                Return Not Me.ShowVenueSelect

            Case "ExitWindow"
                Return Not Me.ShowVenueSelect

            Case "ExitVenue"
                Return Me.ShowVenueSelect

            Case "ChangeActivity"
                ' This visibility check is what guarantees ProcessCommandAsync's ChangeActivity
                ' case a non-null CurrentListViewModel.
                Return Me.ShowVenueSelect AndAlso Me.ActivityPlanViewModelCollection IsNot Nothing AndAlso Me.ActivityPlanViewModelCollection.CurrentListViewModel IsNot Nothing

            Case Else 'Pass back to the Base class
                Return MyBase.ShowToolBarTool(ToolBarItemKey)

        End Select
    End Function

    ''' <summary>
    ''' Performs the actual processing when a toolbar button is clicked
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' The base class gets the first chance at every command, and only commands it leaves
        ' unprocessed fall through to the cases here.
        Dim CommandReply As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)

        ' If the command was processed by the base class command procedures, then drop out now
        If CommandReply.CommandProcessed Then Return CommandReply

        ' Work out what we need to do
        Select Case CType(Param, String)

            Case "FindVenue"
                ShowVenueSelect = True
                ' Limits the venue lookup to the existing enrolment's venue, for example
                ' VenueContactID 42 gives the filter ContactID='42'.
                Dim FilterString As String = String.Format("ContactID='{0}'",
                 Me.TuitionApplicantViewModel.VenueContactID)
                ' The plan collection is built once per dialog. Its SelectedAction refreshes the
                ' toolbar so ChangeActivity appears as soon as a plan is picked. On later searches
                ' the list is only cleared, so the previous venue's plans don't linger.
                If Me.ActivityPlanViewModelCollection Is Nothing Then
                    Me.ActivityPlanViewModelCollection = New ActivityPlanViewModelCollection(Me.TuitionApplicantViewModel.RootViewModel, Me, False) With {.ActivityPlanMode = ActivityPlanModeEnum.FindVenueMode,
                     .SelectedAction = Sub(ActivityPlanViewModel) ToolbarCoordinator.RefreshToolbarOnce()}

                    ' Lookups are loaded only when the collection is first created.
                    Await Me.ActivityPlanViewModelCollection.LoadLookupsAsync()
                Else
                    Me.ActivityPlanViewModelCollection.ClearCollection(True)
                End If
                Await Me.LKContactViewModelCollection.LoadLookupItemsAsync(FilterString)
                Call Me.LKContactViewModelCollection.RefreshLookupList()
                ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case "ExitVenue"
                ShowVenueSelect = False
                ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)

            Case "ChangeActivity"
                ' Copies the picked plan's venue, plan, service type and primary teacher onto the
                ' transfer enrolment, leaving the original untouched.
                TransferTuitionApplicantViewModel.VenueContactID = Me.ActivityPlanViewModelCollection.CurrentListViewModel.VenueID
                TransferTuitionApplicantViewModel.ActivityPlan = Me.ActivityPlanViewModelCollection.CurrentListViewModel.ActivityPlan
                TransferTuitionApplicantViewModel.ServiceType = Me.ActivityPlanViewModelCollection.CurrentListViewModel.ServiceType
                TransferTuitionApplicantViewModel.TeacherID = Me.ActivityPlanViewModelCollection.CurrentListViewModel.PrimaryTeacher
                ' Builds the narrative as the plan description, " at ", then the venue name, for
                ' example "Piano at Hall".
                TransferTuitionApplicantViewModel.Narrative = Me.ActivityPlanViewModelCollection.CurrentListViewModel.ActivityPlanDsc & " at " & Me.ActivityPlanViewModelCollection.CurrentListViewModel.VenueID_DisplayName

                ' This writes straight into the lookup model, so no notification is raised. The
                ' two RaisePropertyChanged calls that follow make the displayed activity and venue
                ' names refresh.
                TransferTuitionApplicantViewModel.LKTuitionApplicantViewModel.LKTuitionApplicantModel.ActivityPlanDsc = Me.ActivityPlanViewModelCollection.CurrentListViewModel.ActivityPlanDsc
                TransferTuitionApplicantViewModel.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.ActivityDsc))
                TransferTuitionApplicantViewModel.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.VenueContactID_DisplayName))

                ' Returns to normal mode, so Save and Exit become visible again.
                ShowVenueSelect = False
                ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case Else
                ' Reports the command as unhandled so callers can tell it was not processed.
                Return New CommandReplyContext(False)
        End Select
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        ' The venue lookup is created here so FindVenue can load and filter it later.
        Me.LKContactViewModelCollection = New LKContactViewModelCollection() With
                                         {
                                             .ShowAdditionalFilterArea = False,
                                             .FilterByType = True,
                                             .IncludeCentres = True,
                                             .IncludeSchools = True,
                                             .SelectedAction = Async Function(LKContactViewModel As LKContactViewModel)
                                                                   'Wait 500ms, enough to let the list close down, then change activities.
                                                                   Await Task.Delay(500)
                                                                   ' After the 500ms pause, plans load only if the plan
                                                                   ' collection exists and the picked contact is still
                                                                   ' the current one. A quick second pick therefore
                                                                   ' doesn't load the first venue's plans.
                                                                   If Me.ActivityPlanViewModelCollection IsNot Nothing AndAlso Me.LKContactViewModelCollection.CurrentLKModel Is LKContactViewModel Then
                                                                       Await Me.VenueSelectedAsync(LKContactViewModel)
                                                                   End If
                                                               End Function
                                         }
        ' Load the current year student details
        Await TuitionApplicantViewModel.EnsureItemLoadedAsync()

        ' Now create a new model
        Dim NewTuitionApplicantModel = DirectCast(TuitionApplicantViewModel.ItemModel.Clone(), TuitionApplicantModel)
        ' A fresh ID together with MarkAsAdded makes the clone a new enrolment record, not a
        ' second copy of the existing one.
        NewTuitionApplicantModel.TuitionApplicant = Guid.NewGuid()
        NewTuitionApplicantModel.MarkAsAdded()

        ' Now create a new LKModel
        Dim NewLKTuitionApplicantModel = DirectCast(TuitionApplicantViewModel.LKTuitionApplicantViewModel.LKTuitionApplicantModel.Clone, LKTuitionApplicantModel)
        ' The lookup model is cloned too and given the same new ID just below, so the transfer's
        ' lookup row refers to the new enrolment.
        Dim NewLKTuitionApplicantViewModel As New LKTuitionApplicantViewModel() With
        {
            .LKTuitionApplicantModel = NewLKTuitionApplicantModel
        }

        ' Paste in the Applicant ID
        NewLKTuitionApplicantModel.TuitionApplicant = NewTuitionApplicantModel.TuitionApplicant


        ' The copy starts from the current TransferDate and records the enrolment it came from.
        ' Its progression and all six term invoice line links are cleared so it does not point at
        ' the original's invoices. PerformCalculationOnChange lets later edits recalculate fees.
        Me.TransferTuitionApplicantViewModel = New TuitionApplicantViewModel(Me.PupilActivityViewModelCollection, False, NewTuitionApplicantModel, NewLKTuitionApplicantViewModel, False) With
        {
        .DisplayMode = IPupilActivityViewModel.DisplayModeEnum.Transfer,
        .TransferedFrom = TuitionApplicantViewModel.TuitionApplicant,
        .PerformCalculationOnChange = True,
        .StartDate = Me.TransferDate,
        .ProgressedFrom = Nothing,
        .InvoiceTransID = Nothing,
        .Term1InvoiceLineID = Nothing,
        .Term2InvoiceLineID = Nothing,
        .Term3InvoiceLineID = Nothing,
        .Term4InvoiceLineID = Nothing,
        .Term5InvoiceLineID = Nothing,
        .Term6InvoiceLineID = Nothing
        }


        ' Show which ones we have
        Call Me.RaisePropertyChanged("ShowActivityPlans")
        ' Marks the dialog as modified before any user edit, since the transfer enrolment exists
        ' only in memory at this point.
        Me.Modified = True
        ToolbarCoordinator.RefreshToolbarOnce()
        Return New ServerReplyContext()
    End Function


#End Region

End Class
