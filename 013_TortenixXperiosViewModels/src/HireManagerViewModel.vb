' Backs a dialog that either assigns a resource to a hire or records the return of an assigned
' resource. A caller builds it with a root and a parent view model, then calls one of the
' Define…Async functions, which sets UseAs, the dialog title and ContainerName, and makes sure the
' hire is loaded. For an assignment, a lookup collection is loaded whose selection callback,
' ResourceSelected, builds SelectedResourceViewModel; SaveAssignAsync then hands that resource,
' the provided flag and the optional due date to the hire. Each optional date is paired with an
' _IsChecked flag that sets it to the current time or clears it, and every date change sets
' Modified. UseAs alone decides which date fields are visible.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.DateTime
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core 'Xperios Client Core 
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models.DatasetRecord


Public Class HireManagerViewModel

  Inherits DialogViewModel

  ''' <summary>
  ''' Selects which variant of the dialog is shown. The _Visible properties read it: HireReturn
  ''' shows DateReturned, HireAssign and HireSetReturnDue show DateReturnDue, and HireSetProvided
  ''' shows DateProvided. None and HireOffer show none of the three date fields.
  ''' </summary>
  Public Enum UseAsEnum
    None
    HireOffer
    HireAssign
    HireReturn
    HireSetProvided
    HireSetReturnDue
  End Enum

#Region "Properties"
  Private m_UseAs As UseAsEnum

  ''' <summary>
  ''' The setter does not raise a notification for the _Visible properties, which are worked out
  ''' from this value each time they are read.
  ''' </summary>
  Public Property UseAs As UseAsEnum
    Get
      Return m_UseAs
    End Get
    Set(value As UseAsEnum)
      ChangePropertyValue(m_UseAs, value)
    End Set
  End Property

  Private m_ContainerName As String
  Public Property ContainerName() As String
    Get
      Return m_ContainerName
    End Get
    Set(value As String)
      ' The name is raised explicitly only when ChangePropertyValue reports that the stored value
      ' changed. Assigning the same string again does nothing. The other properties in this region
      ' follow the same pattern.
      If ChangePropertyValue(m_ContainerName, value) Then
        RaisePropertyChanged("ContainerName")
      End If
    End Set
  End Property

  Private m_DLInvoiceLineViewModel As DLInvoiceLineViewModel
  Public Property DLInvoiceLineViewModel As DLInvoiceLineViewModel
    Get
      Return m_DLInvoiceLineViewModel
    End Get
    Set(value As DLInvoiceLineViewModel)
      If ChangePropertyValue(m_DLInvoiceLineViewModel, value) Then
        RaisePropertyChanged("DLInvoiceLineViewModel")
      End If
    End Set
  End Property

  Private m_StartDate As DateTime
  Public Property StartDate As DateTime
    Get
      Return m_StartDate
    End Get
    Set(value As DateTime)
      If ChangePropertyValue(m_StartDate, value) Then
        RaisePropertyChanged("StartDate")
      End If
    End Set
  End Property

  Private Property AcademicYear As Guid

  Private m_HireViewModel As HireViewModel
  Public Property HireViewModel As HireViewModel
    Get
      Return m_HireViewModel
    End Get
    Set(value As HireViewModel)
      If ChangePropertyValue(m_HireViewModel, value) Then
        RaisePropertyChanged("HireViewModel")
      End If
    End Set
  End Property

  Private m_ResourceAssignmentViewModel As ResourceAssignmentViewModel
  ''' <summary>
  ''' reference to the resource assignment being returned
  ''' </summary>
  Public Property ResourceAssignmentViewModel As ResourceAssignmentViewModel
    Get
      Return m_ResourceAssignmentViewModel
    End Get
    Set(value As ResourceAssignmentViewModel)
      If ChangePropertyValue(m_ResourceAssignmentViewModel, value) Then
        RaisePropertyChanged("ResourceAssignmentViewModel")
      End If
    End Set
  End Property

  Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection

  Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Get
      Return m_PupilActivityViewModelCollection
    End Get
    Set(value As PupilActivityViewModelCollection)
      If ChangePropertyValue(m_PupilActivityViewModelCollection, value) Then
        RaisePropertyChanged("PupilActivityViewModelCollection")
      End If
    End Set
  End Property

  Private m_DetailExpanded As Boolean
  Public Property DetailExpanded As Boolean
    Get
      Return m_DetailExpanded
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_DetailExpanded, value) Then
        RaisePropertyChanged("DetailExpanded")
      End If
    End Set
  End Property

  Public ReadOnly Property ExpandDetailTooltip As String
    Get
      Return "Expand or Collapse Detail"
    End Get
  End Property

  Private m_LKResourceViewModelCollection As LKResourceViewModelCollection
  Public Property LKResourceViewModelCollection As LKResourceViewModelCollection
    Get
      Return m_LKResourceViewModelCollection
    End Get
    Set(value As LKResourceViewModelCollection)
      If ChangePropertyValue(m_LKResourceViewModelCollection, value) Then
        RaisePropertyChanged("LKResourceViewModelCollection")
      End If
    End Set
  End Property

  Private m_SelectedResourceViewModel As ResourceViewModel
  Public Property SelectedResourceViewModel As ResourceViewModel
    Get
      Return m_SelectedResourceViewModel
    End Get
    Set(value As ResourceViewModel)
      If ChangePropertyValue(m_SelectedResourceViewModel, value) Then
        RaisePropertyChanged("SelectedResourceViewModel")
        ' A new selection can change which toolbar commands apply, so the toolbar is refreshed
        ' once, and only when the selection actually changed.
        ToolbarCoordinator.RefreshToolbarOnce()
      End If
    End Set
  End Property

  Private m_DateReturned As Date?
  ''' <summary>
  ''' Date resource returned
  ''' </summary>
  Public Property DateReturned As Date?
    Get
      Return m_DateReturned
    End Get
    Set(value As Date?)
      If ChangePropertyValue(m_DateReturned, value) Then
        RaisePropertyChanged("DateReturned")
        ' Any change to a date, including clearing it to Nothing, flags the dialog as modified. A
        ' value equal to the stored one does not.
        Modified = True
      End If
    End Set
  End Property
  Public ReadOnly Property DateReturned_ToolTip As String
    Get
      Dim strToolTip As String

      strToolTip = UserDefinedToolTip("DateReturned")
      ' VB's = treats Nothing and an empty string alike, so a missing user-defined tooltip falls
      ' back to the fixed text. The same applies to the other _ToolTip properties.
      If strToolTip = "" Then strToolTip = "Enter Date Resource Returned"

      Return strToolTip
    End Get
  End Property

  Private m_DateReturned_IsChecked As Boolean
  Public Property DateReturned_IsChecked As Boolean
    Get
      Return m_DateReturned_IsChecked
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_DateReturned_IsChecked, value) Then
        RaisePropertyChanged("DateReturned_IsChecked")
        ' Ticking stores the current date and time, not midnight. Unticking stores Nothing. Either
        ' way the DateReturned setter runs and sets Modified.
        DateReturned = If(value, Date.Now, CType(Nothing, Date?))
      End If
    End Set
  End Property
  Public ReadOnly Property DateReturned_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("DateReturned", "Date Returned")
    End Get
  End Property

  Public ReadOnly Property DateReturned_Visible As Boolean

    Get
      Return (UseAs = UseAsEnum.HireReturn)

    End Get
  End Property


  Private m_DateReturnDue As Date?
  ''' <summary>
  ''' Date by which the resource should be returned
  ''' </summary>
  Public Property DateReturnDue As Date?
    Get
      Return m_DateReturnDue
    End Get
    Set(value As Date?)
      If ChangePropertyValue(m_DateReturnDue, value) Then
        RaisePropertyChanged("DateReturnDue")
        Modified = True
      End If
    End Set
  End Property
  Public ReadOnly Property DateReturnDue_ToolTip As String
    Get
      Dim strToolTip As String

      strToolTip = UserDefinedToolTip("DateReturnDue")
      If strToolTip = "" Then strToolTip = "Enter DateReturnDue"

      Return strToolTip
    End Get
  End Property

  Private m_DateReturnDue_IsChecked As Boolean
  Public Property DateReturnDue_IsChecked As Boolean
    Get
      Return m_DateReturnDue_IsChecked
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_DateReturnDue_IsChecked, value) Then
        RaisePropertyChanged("DateReturnDue_IsChecked")
        ' Enable/disable Return Due Date
        DateReturnDue = If(value, Date.Now, CType(Nothing, Date?))
      End If
    End Set
  End Property
  Public ReadOnly Property DateReturnDue_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("DateReturnDue", "Date Return Due")
    End Get
  End Property

  Public ReadOnly Property DateReturnDue_Visible As Boolean

    Get
      ' Contains is checked against a two-item array, so the due-date field appears for both the
      ' assignment dialog and the set-return-due dialog.
      Return {UseAsEnum.HireSetReturnDue,
              UseAsEnum.HireAssign}.Contains(UseAs)

    End Get
  End Property

  Private m_DateProvided As Date?
  ''' <summary>
  ''' Date the resource was provided
  ''' </summary>
  Public Property DateProvided As Date?
    Get
      Return m_DateProvided
    End Get
    Set(value As Date?)
      If ChangePropertyValue(m_DateProvided, value) Then
        RaisePropertyChanged("DateProvided")
        Modified = True
      End If
    End Set
  End Property
  Public ReadOnly Property DateProvided_ToolTip As String
    Get
      Dim strToolTip As String

      strToolTip = UserDefinedToolTip("DateProvided")
      If strToolTip = "" Then strToolTip = "Enter DateProvided"

      Return strToolTip
    End Get
  End Property

  Private m_DateProvided_IsChecked As Boolean
  Public Property DateProvided_IsChecked As Boolean
    Get
      Return m_DateProvided_IsChecked
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_DateProvided_IsChecked, value) Then
        RaisePropertyChanged("DateProvided_IsChecked")
        ' Enable/disable Provided Date
        DateProvided = If(value, Date.Now, CType(Nothing, Date?))
      End If
    End Set
  End Property
  Public ReadOnly Property DateProvided_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("DateProvided", "Date Provided")
    End Get
  End Property

  Public ReadOnly Property DateProvided_Visible As Boolean

    Get
      Return (UseAs = UseAsEnum.HireSetProvided)

    End Get
  End Property

  Private m_MarkedAsProvided As Boolean
  ''' <summary>
  ''' Connected to a check box - it defines if the selected resource is marked as provided
  ''' </summary>
  Public Property MarkedAsProvided As Boolean
    Get
      Return m_MarkedAsProvided
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_MarkedAsProvided, value) Then
        RaisePropertyChanged("MarkedAsProvided")
      End If
    End Set
  End Property
  Public ReadOnly Property MarkedAsProvided_ToolTip As String
    Get
      Return "Mark This Resources As Delivered or Collected"
    End Get
  End Property
  Public ReadOnly Property MarkedAsProvided_Label As String
    Get
      Return "Marked As Provided"
    End Get
  End Property

  Private m_DateReturnedMinDate As Date
  ''' <summary>
  ''' Min Date of resource loan
  ''' </summary>
  Public Property DateReturnedMinDate As Date
    Get
      Return m_DateReturnedMinDate
    End Get
    Set(value As Date)
      If ChangePropertyValue(m_DateReturnedMinDate, value) Then
        RaisePropertyChanged("DateReturnedMinDate")
      End If
    End Set
  End Property

  Private m_DateReturnedMaxDate As Date
  ''' <summary>
  ''' Max date of resource loan
  ''' </summary>
  Public Property DateReturnedMaxDate As Date
    Get
      Return m_DateReturnedMaxDate
    End Get
    Set(value As Date)
      If ChangePropertyValue(m_DateReturnedMaxDate, value) Then
        RaisePropertyChanged("DateReturnedMaxDate")
      End If
    End Set
  End Property

#End Region 'Properties

  ''' <summary>
  ''' Root and parent are assigned before InitialiseViewModel and DefineMenuToolBar run, so both are
  ''' already in place when those two calls execute.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel,
                 ParentViewModel As IUpdateableViewModel)

    Me.SetRootViewModel(RootViewModel)

    Me.ParentViewModel = ParentViewModel

    Me.InitialiseViewModel()
    Me.DefineMenuToolBar()

  End Sub

#Region "Define ViewModel"
  ''' <summary>
  ''' define a Hire view model for an Assign_Hire Call 
  ''' </summary>
  ''' <param name="HireViewModel"></param>
  ''' <returns></returns>
  Public Async Function DefineForHireAssignAsync(HireViewModel As HireViewModel) As Task(Of Boolean)

    ' UseAs is set first so that the date-field visibility matches the assign variant. The title
    ' comes out as "Assign <resource group> to <first name> <last name>".
    Me.UseAs = UseAsEnum.HireAssign
    Me.DialogName = "Assign Hire"
    Me.ContainerName = $"Assign {HireViewModel.ResourceGroup_DisplayName} to {HireViewModel.FirstName} {HireViewModel.LastName}"

    'Save 
    Me.HireViewModel = HireViewModel

    'make sure the hire viewmodel is available as records and lookups are needed
    Dim srcRecordSet As ServerReplyContext = Nothing

    ' The hire is fetched only when its ItemModel is absent. On failure the error is shown and
    ' False is returned before any lookup collection is created, so LKResourceViewModelCollection
    ' keeps its previous value.
    If HireViewModel.ItemModel Is Nothing Then

      srcRecordSet = Await HireViewModel.GetItemAsync
      'Process any error
      If srcRecordSet.Success = False Then
        DisplayErrorMessage("Get Hire", srcRecordSet.ErrorContext.Message)
        Return False

      End If
    End If

    'create the assignment table rows
    Me.LKResourceViewModelCollection =
                New LKResourceViewModelCollection With {
                    .ResourceGroup = HireViewModel.ResourceGroup,
                    .ResourceType = HireViewModel.ResourceType,
                    .IncludeAvailable = True,
                    .SelectedAction = AddressOf ResourceSelected}

    ' The collection is limited to the hire's resource group and type, with IncludeAvailable set.
    ' Choosing a row calls ResourceSelected. True is returned only after the rows have loaded.
    Await Me.LKResourceViewModelCollection.LoadLargeTableLKRecordsAsync
    Return True

  End Function

  Public Async Function DefineForResourceReturnAsync(HireViewModel As HireViewModel) As Task(Of Boolean)

    Me.UseAs = UseAsEnum.HireReturn
    Me.HireViewModel = HireViewModel
    ' The assignment being returned is whichever row is current in the parent collection's
    ' assignment list. It must be non-null here, because the title on the next lines reads its
    ' group description and reference ID.
    Me.ResourceAssignmentViewModel = HireViewModel.ParentCollection.ResourceAssignmentViewModelCollection.CurrentListViewModel
    Me.DialogName = "Return Resource"
    Me.ContainerName = $"Return Resource {ResourceAssignmentViewModel.ResourceID_ResourceGroupDsc} - {ResourceAssignmentViewModel.ResourceID_RefID} from {HireViewModel.FirstName} {HireViewModel.LastName}"

    'make sure the hire view model is loaded as we need the sub-collections at the parent level
    Dim srcRecordSet As ServerReplyContext = Await HireViewModel.EnsureItemLoadedAsync

    'Process any error
    If srcRecordSet.Success = False Then
      DisplayErrorMessage("Get Hire", srcRecordSet.ErrorContext.Message)
      Return False

    End If

    ' The flag starts False. If the assignment already has a return date, setting it to True runs
    ' the setter, which puts the current time into DateReturned rather than the stored date. If
    ' the assignment has no return date, nothing changes.
    Me.DateReturned_IsChecked = Me.ResourceAssignmentViewModel.DateReturned.HasValue

    Return True

  End Function

  ''' <summary>
  ''' Assign the selected resource to the hire
  ''' </summary>
  ''' <returns></returns>
  Public Async Function SaveAssignAsync() As Task(Of ServerReplyContext)

    ' The due date is passed only when its box is ticked. Otherwise Nothing is sent, even if
    ' DateReturnDue still holds a value.
    Await Me.HireViewModel.AssignResourceAsync(Me.SelectedResourceViewModel,
                                               Me.MarkedAsProvided,
                                               If(Me.DateReturnDue_IsChecked, Me.DateReturnDue, CType(Nothing, Date?)))
    'Send email
    If Me.HireViewModel.ServiceType_ServiceTypeLK.SendResourceAssignedEmail Then

      ' The email is published only after the assignment call has completed, and only when the
      ' hire's service type has SendResourceAssignedEmail set.
      Await Me.HireViewModel.ParentCollection.PublishAssignmentEmailAsync(Me.HireViewModel)

    End If
    ' The caller always receives a newly created ServerReplyContext here, not a reply taken from
    ' the assignment or email calls.
    Return New ServerReplyContext

  End Function

  ''' <summary>
  ''' get all debtor activitied up until the end date of the pupil tab or in the current year
  ''' </summary>
  ''' <returns></returns>
  Public Async Function LoadDebtorActivityAsync() As Task(Of ServerReplyContext)

    Dim sbpParams As SPB_SelectPupilActivityForHire

    Dim srcReplyContext As ServerReplyContext


    Return srcReplyContext


  End Function


#End Region 'Define ViewModel

  Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

    ' The base class gets the first chance at the command. Only commands it leaves unprocessed
    ' reach the Select below.
    Dim crcReply = Await MyBase.ProcessCommandAsync(Param)

    If crcReply.CommandProcessed Then

      Return crcReply

    End If

    ' CStr on a Nothing parameter gives Nothing, which matches neither name and falls to Case
    ' Else.
    Select Case CStr(Param)

      Case "ExpandWindow",
           "CollapseWindow"    'Is handled in the window

        ' Both command names land here. Activities are loaded only while the detail is collapsed,
        ' that is, when this command is about to expand it. A load error is shown but does not
        ' stop the toggle.
        If Me.DetailExpanded = False Then

          'Load the debtor activities
          Dim srcReplyContext = Await Me.LoadDebtorActivityAsync

          'Process any error
          If srcReplyContext.Success = False Then
            DisplayErrorMessage("Assign Pupil - Get Activities", srcReplyContext.ErrorContext.Message, True)

          End If

        End If

        ' The panel state is flipped whichever of the two names arrived, so ExpandWindow and
        ' CollapseWindow behave identically and simply alternate the state.
        Me.DetailExpanded = Not Me.DetailExpanded
        Return New CommandReplyContext(True)

      Case Else

        Return New CommandReplyContext(False)

    End Select


  End Function

  ''' <summary>
  ''' Used as the lookup collection's SelectedAction. Each pick replaces the previous selection with
  ''' a new view-mode ResourceViewModel wrapping the chosen lookup row.
  ''' </summary>
  Private Async Function ResourceSelected(LKBaseViewModel As ILKBaseViewModel) As Task

    Me.SelectedResourceViewModel = New ResourceViewModel With {
                                      .LKViewModel = LKBaseViewModel,
                                      .ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode}

    ' The selection is published, which refreshes the toolbar, before its resource-category list
    ' lookups and general lookups are loaded. Bindings may therefore briefly see it without those
    ' lookups.
    Await Me.SelectedResourceViewModel.LoadListLookupsAsync(ResourceViewModel.VMResourceListLookupEnum.ResourceCategory)
    Await Me.SelectedResourceViewModel.LoadLookupsAsync

    ' Modified is set only after both lookup loads have completed.
    Me.Modified = True

  End Function


End Class
