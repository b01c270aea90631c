' Holds the view state for a list of pupil activities: flags that show or hide grid columns and
' panels, column and header captions, and the fields used for Excel export. Each settable flag
' keeps its value in an m_ field and raises a change notification only when ChangePropertyValue
' returns True, so writing the same value again notifies no binding. The read-only flags are
' worked out on every read from the current list item, the view mode, the root view model or the
' academic year filter. Setting the view mode runs through PupilActivityViewModeChanged, which
' starts a background reload of the items for transfer, progress and invite modes and sets
' AllowDrag to match. Changing Filter clears the selection and rebuilds the list with the first
' record current.
Imports System.Text.RegularExpressions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Extensions
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
  Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
  Implements IPupilActivityViewModelCollection
  Implements IActivityClientViewModel
  Implements IExcelViewModel

  ''' <summary>
  ''' The reason tab shows only for event or group items whose flag asks for a reason. The category
  ''' picks the cast, so an item that reports Event must be an EventDelegateViewModel and one that
  ''' reports Group must be a GroupMemberViewModel, or DirectCast throws InvalidCastException.
  ''' </summary>
  Public ReadOnly Property TabReason_Visible As Boolean
    Get
      ' With no current item there is nothing to ask, so the tab stays hidden.
      If CurrentListViewModel Is Nothing Then
        Return False
      ElseIf CurrentListViewModel.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Event Then
        Return DirectCast(CurrentListViewModel, EventDelegateViewModel).EventID_RequestReason
      ElseIf CurrentListViewModel.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Group Then
        Return DirectCast(CurrentListViewModel, GroupMemberViewModel).GroupID_RequestReason
      Else
        Return False
      End If
    End Get
  End Property

  ''' <summary>
  ''' The information tab appears in Summary mode only, and in every other mode it is hidden.
  ''' </summary>
  Public ReadOnly Property TabInformation_Visible As Boolean
    Get
      Return PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary
    End Get
  End Property

  ''' <summary>
  ''' ListViewModelVisible returns this flag, so the list shows only while this tab flag is True.
  ''' </summary>
  Property OnPupilActivityListTab As Boolean
    Get
      Return m_OnPupilActivityListTab
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_OnPupilActivityListTab, value) Then
        RaisePropertyChanged("OnPupilActivityListTab")
      End If
    End Set
  End Property

  Property ShowRegister As Boolean
    Get
      Return m_ShowRegister
    End Get
    Set(Value As Boolean)
      If ChangePropertyValue(m_ShowRegister, Value) Then
        RaisePropertyChanged("ShowRegister")
        ' Also notifies VmTuitionActiveList, so anything bound to that list is read again whenever
        ' the register flag changes.
        RaisePropertyChanged("VmTuitionActiveList")
      End If
    End Set
  End Property

  Property ShowActivityGrid As Boolean
    Get
      Return m_ShowActivityGrid
    End Get
    Set(Value As Boolean)
      If ChangePropertyValue(m_ShowActivityGrid, Value) Then
        RaisePropertyChanged("ShowActivityGrid")
        ' Turning the grid on clears the loading indicator, while turning it off leaves
        ' ShowLoadingProgress as it was.
        If Value Then
          ShowLoadingProgress = False
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Always True, so adding a pupil is offered in every view mode.
  ''' </summary>
  ReadOnly Property ShowAddPupil As Boolean Implements IPupilActivityViewModelCollection.ShowAddPupil
    Get
      Return True
    End Get
  End Property

  ReadOnly Property ShowEditDetail As Boolean Implements IPupilActivityViewModelCollection.ShowEditDetail
    Get
      ' True only in EditDetail mode, so it follows PupilActivityViewMode with no field of its
      ' own.
      Return PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.EditDetail
    End Get
  End Property

  ''' <summary>
  ''' The InGrid flags below each switch one grid column and notify only their own property name.
  ''' </summary>
  Public Property ShowFinanceInGrid As Boolean Implements IPupilActivityViewModelCollection.ShowFinanceInGrid
    Get
      Return m_ShowFinanceInGrid
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowFinanceInGrid, value) Then
        RaisePropertyChanged("ShowFinanceInGrid")
      End If
    End Set
  End Property

  Public Property ShowDebtorContactNameInGrid As Boolean Implements IPupilActivityViewModelCollection.ShowDebtorContactNameInGrid
    Get
      Return m_ShowDebtorContactNameInGrid
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowDebtorContactNameInGrid, value) Then
        RaisePropertyChanged("ShowDebtorContactNameInGrid")
      End If
    End Set
  End Property

  Public Property ShowPupilDetailsInGrid As Boolean Implements IPupilActivityViewModelCollection.ShowPupilDetailsInGrid
    Get
      Return m_ShowPupilDetailsInGrid
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowPupilDetailsInGrid, value) Then
        RaisePropertyChanged("ShowPupilDetailsInGrid")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The column shows when the academic year filter is offered but not checked. For example,
  ''' ShowAcademicYearFilter True with AcademicYearFilter_IsChecked False gives True, and checking
  ''' the filter gives False.
  ''' </summary>
  Public ReadOnly Property ShowAcademicYearInGrid As Boolean Implements IPupilActivityViewModelCollection.ShowAcademicYearInGrid
    Get
      Return ShowAcademicYearFilter AndAlso Not AcademicYearFilter_IsChecked
    End Get
  End Property

  Public Property ShowTeacherDetailsInGrid As Boolean Implements IPupilActivityViewModelCollection.ShowTeacherDetailsInGrid
    Get
      Return m_ShowTeacherDetailsInGrid
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowTeacherDetailsInGrid, value) Then
        RaisePropertyChanged("ShowTeacherDetailsInGrid")
      End If
    End Set
  End Property

  Public Property ShowVenueInGrid As Boolean Implements IPupilActivityViewModelCollection.ShowVenueInGrid
    Get
      Return m_ShowVenueInGrid
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowVenueInGrid, value) Then
        RaisePropertyChanged("ShowVenueInGrid")
      End If
    End Set
  End Property

  Public Property ShowActivityTypeInGrid As Boolean Implements IPupilActivityViewModelCollection.ShowActivityTypeInGrid
    Get
      Return m_ShowActivityTypeInGrid
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowActivityTypeInGrid, value) Then
        RaisePropertyChanged("ShowActivityTypeInGrid")
      End If
    End Set
  End Property

  Public Property ShowActivityDscInGrid As Boolean Implements IPupilActivityViewModelCollection.ShowActivityDscInGrid
    Get
      Return m_ShowActivityDscInGrid
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowActivityDscInGrid, value) Then
        RaisePropertyChanged("ShowActivityDscInGrid")
      End If
    End Set
  End Property

  Public Property ShowStatusInGrid As Boolean Implements IPupilActivityViewModelCollection.ShowStatusInGrid
    Get
      Return m_ShowStatusInGrid
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowStatusInGrid, value) Then
        RaisePropertyChanged("ShowStatusInGrid")
      End If
    End Set
  End Property

  Public Property ShowDebtor As Boolean Implements IPupilActivityViewModelCollection.ShowDebtor
    Get
      Return m_ShowDebtor
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowDebtor, value) Then
        RaisePropertyChanged("ShowDebtor")
      End If
    End Set
  End Property

  Public Property ShowFinance As Boolean
    Get
      Return m_ShowFinance
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowFinance, value) Then
        RaisePropertyChanged("ShowFinance")
      End If
    End Set
  End Property

  Public Property ShowBooker As Boolean Implements IPupilActivityViewModelCollection.ShowBooker
    Get
      Return m_ShowBooker
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowBooker, value) Then
        RaisePropertyChanged("ShowBooker")
      End If
    End Set
  End Property

  Public Property ShowPupil As Boolean Implements IPupilActivityViewModelCollection.ShowPupil
    Get
      Return m_ShowPupil
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowPupil, value) Then
        RaisePropertyChanged("ShowPupil")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Compares exact runtime types, so any root that is not exactly EventViewModel shows deposit
  ''' columns, a subclass of EventViewModel included. An EventViewModel root shows them only when
  ''' ApplicantsRequireApproval is set.
  ''' </summary>
  Public ReadOnly Property ShowDepositColumns As Boolean Implements IPupilActivityViewModelCollection.ShowDepositColumns
    Get
      Return RootViewModel.GetType IsNot GetType(EventViewModel) OrElse DirectCast(RootViewModel, EventViewModel).ApplicantsRequireApproval
    End Get
  End Property

  Public Property ShowTeacher As Boolean Implements IPupilActivityViewModelCollection.ShowTeacher
    Get
      Return m_ShowTeacher
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowTeacher, value) Then
        RaisePropertyChanged("ShowTeacher")
      End If
    End Set
  End Property

  Public ReadOnly Property ShowActivityIDInGrid As Boolean
    Get
      ' Read from Bootstrapper on every get, so the ID column follows that mode with no
      ' notification from here.
      Return Bootstrapper.InShowIDsMode
    End Get
  End Property

  ReadOnly Property DragMembers_ToolTip As String
    Get
      ' Only the four transfer and progress modes get a hint, and every other mode returns an
      ' empty string.
      Select Case PupilActivityViewMode
        Case IPupilActivityViewModelCollection.PupilActivityViewModeEnum.ProgressStudy : Return "Drag members across to the selected Study"
        Case IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferStudyToStudy : Return "Drag members across to the selected Study"
        Case IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferAuditionToGroup : Return "Drag members across to the selected Group"
        Case IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferAuditionToStudy : Return "Drag members across to the selected Study"
        Case Else : Return ""
      End Select
    End Get
  End Property

  ReadOnly Property TransferAction_Label As String
    Get
      ' Uses the same four modes as DragMembers_ToolTip, so the label and the tooltip are empty in
      ' exactly the same modes.
      Select Case PupilActivityViewMode
        Case IPupilActivityViewModelCollection.PupilActivityViewModeEnum.ProgressStudy : Return "Progress Study Members"
        Case IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferStudyToStudy : Return "Transfer Study Members"
        Case IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferAuditionToGroup : Return "Transfer Applicant To Group"
        Case IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferAuditionToStudy : Return "Transfer Applicant To Study"
        Case Else : Return ""
      End Select
    End Get
  End Property

  ReadOnly Property DragApplicant_Label As String
    Get
      ' Each caption below goes through XperiosLanguage.GetLanguageString with a key and English
      ' fallback text. Key and property name do not always match: Pupil_Header reads
      ' PupilDetails_Label, and DebtorContactName_ColLabel reads Debtor.
      Return XperiosLanguage.GetLanguageString("DragApplicant", "Drag the Applicant to the Activity Plan")
    End Get
  End Property


  Public ReadOnly Property ApplicationRef_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref : ")
    End Get
  End Property
  Public ReadOnly Property AcademicYear_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("AcademicYear_ColLabel", "Academic Year")
    End Get
  End Property
  Public ReadOnly Property Date_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("Date_Label", "Date")
    End Get
  End Property
  Public ReadOnly Property Pupil_Header As String
    Get
      Return XperiosLanguage.GetLanguageString("PupilDetails_Label", "Pupil Details")
    End Get
  End Property
  Public ReadOnly Property Booker_Header As String
    Get
      Return XperiosLanguage.GetLanguageString("Booker", "Booker")
    End Get
  End Property
  Public ReadOnly Property Membership_Header As String
    Get
      Return XperiosLanguage.GetLanguageString("Membership_Header", "Membership")
    End Get
  End Property
  Public ReadOnly Property Information_Header As String
    Get
      Return XperiosLanguage.GetLanguageString("Information_Label", "Information")
    End Get
  End Property
  Public ReadOnly Property Billing_Header As String
    Get
      Return XperiosLanguage.GetLanguageString("Billing_Header", "Billing")
    End Get
  End Property
  Public ReadOnly Property TeacherFirstName_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
    End Get
  End Property
  Public ReadOnly Property TeacherLastName_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
    End Get
  End Property
  Public ReadOnly Property TeacherName_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("TeacherName", "Teacher Name")
    End Get
  End Property
  Public ReadOnly Property FirstName_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
    End Get
  End Property
  Public ReadOnly Property LastName_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
    End Get
  End Property
  Public ReadOnly Property DebtorContactName_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
    End Get
  End Property
  Public ReadOnly Property ActivityType_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Type_Label", "Type")
    End Get
  End Property
  Public ReadOnly Property ActivityDsc_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Activity", "Activity")
    End Get
  End Property
  Public ReadOnly Property ActivityDate_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("ActivityDate_ColLabel", "Date")
    End Get
  End Property
  Public ReadOnly Property TransValue_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Fee", "Fee")
    End Get
  End Property
  Public ReadOnly Property Balance_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Balance_Label", "Balance")
    End Get
  End Property
  Public ReadOnly Property TransDate_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("TransDate", "Date")
    End Get
  End Property
  Public ReadOnly Property Status_ColLabel As String
    Get
      ' Starts empty and is filled by UserGetLabelDsc when that call returns True.
      Dim LabelDsc As String = ""
      ' A user-defined label for Status wins, and the language string is used only when no user
      ' label is found.
      If Not UserGetLabelDsc("Status", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Status", "Status")
      End If
      Return LabelDsc
    End Get
  End Property
  Public ReadOnly Property VenueContactID_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Venue", "Venue")
    End Get
  End Property
  Public ReadOnly Property DayName_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("DayName", "Day")
    End Get
  End Property
  Public ReadOnly Property SchoolYear_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("SchoolYear", "School Year")
    End Get
  End Property
  Public ReadOnly Property CurrentLevel_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
    End Get
  End Property
  Public ReadOnly Property ActivityPlanType_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Type")
    End Get
  End Property
  Public ReadOnly Property Remission_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Remission", "Remission")
    End Get
  End Property
  ''' <summary>
  ''' The instalment captions below are fixed English text and are not passed through the language
  ''' lookup.
  ''' </summary>
  Public ReadOnly Property InstallmentAmount_Label As String
    Get
      Return "Amount"
    End Get
  End Property
  Public ReadOnly Property NoOfSessions_Label As String
    Get
      Return "Sessions"
    End Get
  End Property

  Public ReadOnly Property InstallmentDate_Label As String
    Get
      Return "Date"
    End Get
  End Property
  Public ReadOnly Property InstallmentNo_Label As String
    Get
      Return "No"
    End Get
  End Property
  Public ReadOnly Property InstallmentTerm_Label As String
    Get
      Return "Term"
    End Get
  End Property

  ''' <summary>
  ''' Names the grid whose rows the Excel export reads.
  ''' </summary>
  Property DataGridUID As String Implements IExcelViewModel.DataGridUID ' Excel Field
    Get
      Return m_DataGridUID
    End Get
    Set(value As String)
      If ChangePropertyValue(m_DataGridUID, value) Then
        RaisePropertyChanged("DataGridUID")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Progress counter of the export, raised only when the record number changes.
  ''' </summary>
  Property CurrentExportRecord As Integer Implements IExcelViewModel.CurrentExportRecord
    Get
      Return m_CurrentExportRecord
    End Get
    Set(Value As Integer)
      If ChangePropertyValue(m_CurrentExportRecord, Value) Then
        RaisePropertyChanged("CurrentExportRecord")
      End If
    End Set
  End Property

  Public Overrides Sub ModifiedChanged()
    ' Copies this collection's Modified state up to the root on every change, so the root's
    ' modified flag mirrors the list. RootViewModel must be set by then.
    RootViewModel.Modified = Modified
  End Sub

  Public Overrides Function ShowSelectCheckBoxTool() As Boolean
    ' Always True, so the list always offers the select check box tool.
    Return True
  End Function

  Public Overrides Function BeforeCurrentListViewModelChanged(OriginalListViewModel As IPupilActivityViewModel, NewListViewModel As IPupilActivityViewModel) As Boolean
    ' Vetoes moving to another record only when the item being left is in edit mode and has
    ' unsaved changes. An unmodified edit, or no original item, lets the change go ahead.
    If (OriginalListViewModel IsNot Nothing) AndAlso OriginalListViewModel.EditActivity AndAlso OriginalListViewModel.Modified Then
      ' Do Not Change
      DisplayMessage("Edit Mode", "Please Click on Apply Changes or exit Edit Mode before selecting another record")
      ' False tells the base class to keep the original item current.
      Return False ' Prevent Change
    End If
    Return True
  End Function

  Public Overridable Sub PupilActivityViewModeChanged()
    If RootViewModel IsNot Nothing Then
      ' Asks the root to re-read TabVisible, since the mode can decide which tabs appear.
      RootViewModel.RaisePropertyChanged("TabVisible")
    End If
    ' In these three modes the items are reloaded and dragging is enabled. The Return stops the
    ' code from falling through to the AllowDrag = False at the end.
    If (PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferAuditionToStudy) OrElse (PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.ProgressStudy) OrElse (PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferStudyToStudy) Then
      ' The reload is started without awaiting it, so AllowDrag is set and the method returns
      ' before the reload finishes.
      Task.Run(
            Async Function() As Task
              Await RefetchCollection(False) ' Reload Data from Database & Update View Model
            End Function)
      AllowDrag = True
      Return
    End If

    ' Transfer from audition to group gets the same background reload and drag enabling as the
    ' study modes above.
    If PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferAuditionToGroup Then
      Task.Run(
            Async Function() As Task
              Await RefetchCollection(False) ' Reload Data from Database & Update View Model
            End Function)
      AllowDrag = True
      Return
    End If

    If PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferAuditionToGroup Then
      Task.Run(
            Async Function() As Task
              Await RefetchCollection(False) ' Reload Data from Database & Update View Model
            End Function)
      Return
    End If

    ' Invite mode reloads but returns before touching AllowDrag, so dragging keeps whatever value
    ' it had before.
    If PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.InviteAudition Then

      Task.Run(
          Async Function() As Task
            Await RefetchCollection(False) ' Reload Data from Database & Update View Model
          End Function)
      Return
    End If
    ' Every other mode disables dragging and starts no reload.
    AllowDrag = False
  End Sub

  ''' <summary>
  ''' Reads each activity of the list again from the database (only those whose record is loaded,
  ''' unless IncludeNotLoaded), then refreshes the list so the view shows the stored values. A
  ''' failed read leaves that activity as it was.
  ''' </summary>
  Public Async Function RefetchCollection(IncludeNotLoaded As Boolean) As Task
    ' ToList iterates over a snapshot, so changes to VmList while awaiting do not break the loop.
    ' Items are read one after another, so ten loaded items mean ten reads in sequence.
    For Each PupilActivityViewModel In VmList.ToList
      ' With IncludeNotLoaded False, items that were never loaded or were deleted are skipped.
      If IncludeNotLoaded OrElse PupilActivityViewModel.ItemLoadedAndNotDeleted Then
        Await PupilActivityViewModel.GetItemAsync()
      End If
    Next
    ' Refreshes once after all the reads and passes the current item, whereas the Filter setter
    ' passes FirstRecordSelected.
    RefreshCollectionList(CurrentListViewModel)
  End Function

  Public Overridable ReadOnly Property DefaultFilter As String Implements IPupilActivityViewModelCollection.DefaultFilter
    Get
      ' "*" is the base value, and derived classes may override it.
      Return "*"
    End Get
  End Property

  Property Filter As String Implements IPupilActivityViewModelCollection.Filter ' Customisable Field
    Get
      Return m_Filter
    End Get
    Set(value As String)
      ' The selection is cleared before the list is rebuilt, so rows picked under the old filter
      ' are not carried into the new one. The refresh then makes the first record current.
      If ChangePropertyValue(m_Filter, value) Then
        RaisePropertyChanged("Filter")
        SelectAll(False)
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstRecordSelected)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Empty in this class. It does nothing unless a derived class overrides it.
  ''' </summary>
  Public Overridable Sub IncrementAdditionalUpdateStages()
  End Sub

  Public Overrides Function ListViewModelVisible() As Boolean
    ' List visibility follows OnPupilActivityListTab alone.
    Return OnPupilActivityListTab
  End Function

  Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
    ' Builds the toolbar for every service type category rather than for a single one.
    Return DefinePupilActivityMenuToolBar(ServiceTypeModel.ServiceTypeCategorySetEnum.All, True)
  End Function
End Class
