' Runs a dialog that lists tuition applicants with status "V" so their remissions and subsidies
' can be reviewed and saved. Almost all list work is handed to a PupilActivityViewModelCollection.
' InitialiseViewModel must run first, because it creates the pupil activity, ledger, resource
' assignment and contact activity collections that every later member uses.
' InitialiseDataloadAsync then loads the ledger, followed by the lookups and the applicant list.
' Toolbar contents, tool visibility and any command other than SaveRecord are passed on to the
' pupil activity collection.
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


''' <summary>
''' Implementing IActivityServiceViewModel lets shared activity code reach the collections and view
''' flags below through one interface.
''' </summary>
Public Class BusManTuitionApplicantRemissionSubsidyApprovalListViewModel
   Inherits DialogViewModel
   Implements IActivityServiceViewModel

   Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection

   Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
      Get
         Return Me.m_ContactLedgerViewModelCollection
      End Get
      Set(value As ContactLedgerViewModelCollection)
         ' PropertyChanged is raised only when ChangePropertyValue returns True, so bindings are
         ' notified only when the setter reports a change.
         If Me.ChangePropertyValue(Me.m_ContactLedgerViewModelCollection, value) Then
            Me.RaisePropertyChanged("ContactLedgerViewModelCollection")
         End If
      End Set
   End Property

   Private m_DiaryViewModelCollection As DiaryViewModelCollection

   Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
      Get
         Return Me.m_DiaryViewModelCollection
      End Get
      Set(value As DiaryViewModelCollection)
         If Me.ChangePropertyValue(Me.m_DiaryViewModelCollection, value) Then
            Me.RaisePropertyChanged("DiaryViewModelCollection")
         End If
      End Set
   End Property

   Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection

   Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
      Get
         Return Me.m_ContactActivityViewModelCollection
      End Get
      Set(value As ContactActivityViewModelCollection)
         If Me.ChangePropertyValue(Me.m_ContactActivityViewModelCollection, value) Then
            Me.RaisePropertyChanged("ContactActivityViewModelCollection")
         End If
      End Set
   End Property

   Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection

   Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
      Get
         Return Me.m_ActivityPlanViewModelCollection
      End Get
      Set(value As ActivityPlanViewModelCollection)
         If Me.ChangePropertyValue(Me.m_ActivityPlanViewModelCollection, value) Then
            Me.RaisePropertyChanged("ActivityPlanViewModelCollection")
         End If
      End Set
   End Property

   Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection

   Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
      Get
         Return Me.m_PupilActivityViewModelCollection
      End Get
      Set(value As PupilActivityViewModelCollection)
         If Me.ChangePropertyValue(Me.m_PupilActivityViewModelCollection, value) Then
            Me.RaisePropertyChanged("PupilActivityViewModelCollection")
         End If
      End Set
   End Property

   Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection

   Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
      Get
         Return Me.m_ResourceAssignmentViewModelCollection
      End Get
      Set(value As ResourceAssignmentViewModelCollection)
         If Me.ChangePropertyValue(Me.m_ResourceAssignmentViewModelCollection, value) Then
            Me.RaisePropertyChanged("ResourceAssignmentViewModelCollection")
         End If
      End Set
   End Property

   ''' <summary>
   ''' The schedule, diary and payment schedule flags are fixed at False, so shared activity code
   ''' never treats this dialog as one of those views.
   ''' </summary>
   Public ReadOnly Property IsChildOnScheduleView As Boolean Implements IActivityServiceViewModel.IsChildOnScheduleView
      Get
         Return False
      End Get
   End Property

   Public ReadOnly Property IsChildOnDiaryView As Boolean Implements IActivityServiceViewModel.IsChildOnDiaryView
      Get
         Return False
      End Get
   End Property

   Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
      Get
         ' Finance mode follows the selected applicant: with no current list item, AndAlso
         ' short-circuits to False before OnFinanceTab is read.
         Return Me.PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso Me.PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab
      End Get
   End Property

   Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
      Get
         Return False
      End Get
   End Property


   Private m_PupilActivityLoaded As Boolean

   ''' <summary>
   ''' Set to True once a list load has been attempted, whether or not the read succeeded.
   ''' </summary>
   Public Property PupilActivityLoaded As Boolean
      Get
         Return Me.m_PupilActivityLoaded
      End Get
      Set(value As Boolean)
         If Me.ChangePropertyValue(Me.m_PupilActivityLoaded, value) Then
            Me.RaisePropertyChanged("PupilActivityLoaded")
         End If
      End Set
   End Property


   Public Overrides Sub InitialiseViewModel()

      ' The base class's standard menu actions are turned off, and DefineMenuToolBar fills the
      ' toolbar from the pupil activity collection instead.
      Me.UseStandardMenuActions = False

      ' Filter "V" is the same status that LoadRemissionSubsidyListAsync queries with, but
      ' FilterOn is False. The grid shows venue, pupil details and status, hides the activity
      ' type, and always loads the debtor.
      Me.PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me, False) With {
         .FilterOn = False,
         .Filter = "V",
         .ShowActivityTypeInGrid = False,
         .ShowVenueInGrid = True,
         .ShowPupilDetailsInGrid = True,
         .ShowStatusInGrid = True,
         .ShowPupil = True,
         .ShowDebtor = True,
         .ShowBooker = True,
         .AlwaysLoadDebtor = True,
         .OnPupilActivityListTab = True
      }

      Me.ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)
      Me.ResourceAssignmentViewModelCollection = New ResourceAssignmentViewModelCollection(Me, Me, False)
      Me.ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)

      ' All collections are assigned before the base call. If this call moved first, base
      ' initialisation would run while the collection properties are still Nothing.
      MyBase.InitialiseViewModel()

   End Sub


   Public Overrides Function DefineMenuToolBar() As System.Collections.Generic.List(Of ToolBarItem)
      ' The list returned by the base is ignored. Only its effect on ToolBarItems is kept, and the
      ' pupil activity tools for the Tuition category are then appended to it.
      MyBase.DefineMenuToolBar()
      Me.ToolBarItems.AddRange(Me.PupilActivityViewModelCollection.DefinePupilActivityMenuToolBar(ServiceTypeModel.ServiceTypeCategorySetEnum.Tuition, True))

      Return Me.ToolBarItems
   End Function

   Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
      ' The answer has three states. The base decides first, SaveAndCloseRecord is forced to
      ' False, and only a key still at Nothing goes to the collection. For example,
      ' SaveAndCloseRecord gives False even if the base returned True.
      Dim wReturn As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)

      Select Case ToolBarItemKey
         Case "SaveAndCloseRecord"
            wReturn = False
      End Select
      If Not wReturn.HasValue Then
         wReturn = Me.PupilActivityViewModelCollection.ShowToolBarTool(ToolBarItemKey)
      End If
      Return wReturn
   End Function

   Public Overrides Async Function InitialiseDataloadAsync() As Task(Of Core.ServerReplyContext)
      ' The ledger loads before the list, and the list still loads if the ledger fails. If the
      ' ledger reply fails it is returned in place of the list reply; otherwise the list reply is
      ' returned.
      Dim wLedgerReply = Await Me.ContactLedgerViewModelCollection.InitialiseDataloadAsync()
      Dim wReply = Await Me.LoadRemissionSubsidyListAsync()
      If Not wLedgerReply.Success Then Return wLedgerReply
      Return wReply
   End Function

   Public Async Function LoadRemissionSubsidyListAsync() As Task(Of Core.ServerReplyContext)

      Dim wReply = Await Me.PupilActivityViewModelCollection.LoadLookupsAsync()
      ' Each list lookup is awaited before the next one starts, and all of them finish before the
      ' applicants are queried.
      Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.AcademicYear)
      Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.AcademicYearTerm)
      Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ActivityRate)
      Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.DiscountCode)
      Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.InterestSource)
      Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Pupil)
      Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ServiceType)
      Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Teacher)
      Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Subject)
      Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Activity)
      Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Remission)
      Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Subsidy)

      ' Status "V" selects the applicants shown in this dialog.
      Dim wLoadReply = Await Me.PupilActivityViewModelCollection.TuitionApplicantsLookupByStatusAsync("V")

      If wLoadReply.Success Then
         ' The collection object itself is unchanged, so its setter would not notify. The property
         ' change is raised directly so bindings re-read the newly loaded list.
         Me.RaisePropertyChanged("PupilActivityViewModelCollection")
      Else
         DisplayErrorMessage("Read Request List", wLoadReply.ErrorContext, True, Nothing)
      End If

      ' Set even after a failed read, so anything waiting on this flag proceeds either way.
      Me.PupilActivityLoaded = True

      Await Me.PupilActivityViewModelCollection.SetCurrentListItemAsync(SetCurrentRecordEnum.First, True)

      ' Refreshing the toolbar after the first item is selected lets ShowToolBarTool re-evaluate
      ' against the current record.
      Me.ToolbarCoordinator.RefreshToolbarOnce()

      ' Only the list query reply is returned; the lookup replies are not passed back.
      Return wLoadReply

   End Function

   ''' <summary>
   ''' Changes are written in a fixed order: the applicant list, then each changed hire collection,
   ''' then contact activities. The first failed reply is returned at once, and writes already made
   ''' are not undone.
   ''' </summary>
   Public Overrides Async Function SaveDataAsync() As Task(Of Core.ServerReplyContext)
      Dim wReply = Await Me.PupilActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateChildren)
      If Not wReply.Success Then Return wReply

      ' For Each casts every VmList item to TuitionApplicantViewModel, so an item of any other
      ' type raises InvalidCastException.
      For Each wActivityApplicantViewModel As TuitionApplicantViewModel In Me.PupilActivityViewModelCollection.VmList

         ' A hire collection is written only when the applicant has a hire view model with an item
         ' model that needs an UpdateChildren update.
         If wActivityApplicantViewModel.HireViewModel IsNot Nothing AndAlso wActivityApplicantViewModel.HireViewModel.ItemModel IsNot Nothing AndAlso wActivityApplicantViewModel.HireViewModel.ItemModel.IsUpdateRequired(ObjectStateActionEnum.UpdateChildren) Then

            wReply = Await wActivityApplicantViewModel.HireViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateChildren)
            If Not wReply.Success Then Return wReply
         End If
      Next

      ' Contact activities are written even when no applicant or hire record changed.
      wReply = Await Me.ContactActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateChildren)
      If Not wReply.Success Then Return wReply

      Return wReply
   End Function


   Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of Core.CommandReplyContext)

      Select Case CStr(Param)

         Case "SaveRecord"

            ' CType of Nothing yields Nothing when no item is selected, and the check below
            ' handles that case.
            Dim wCurrentForm As TuitionApplicantViewModel = CType(Me.PupilActivityViewModelCollection.CurrentListViewModel, TuitionApplicantViewModel)

            ' The list, and the current applicant's hire collection, are switched to Summary mode
            ' before saving.
            Me.PupilActivityViewModelCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary
            If wCurrentForm IsNot Nothing AndAlso wCurrentForm.HireViewModel IsNot Nothing Then
               wCurrentForm.HireViewModelCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary
            End If

            Dim wReply = Await Me.SaveDataAsync()
            If Not wReply.Success Then
               DisplayErrorMessage("Update Changes", wReply.ErrorContext, False, Nothing)
            Else
               ' Modified is cleared only after a successful save, so a failed save leaves the
               ' dialog marked as changed.
               Me.Modified = False
            End If

            ' The reply reports success even when the save failed; a failure is shown only through
            ' the error message above.
            Return New Core.CommandReplyContext(True)

         Case Else

            ' Every other command is handled entirely by the pupil activity collection.
            Return Await Me.PupilActivityViewModelCollection.ProcessCommandAsync(Param)

      End Select

   End Function

End Class
