' Holds the list of a pupil's activities across several service categories, such as audition,
' event, exam, study, group, tuition and membership entries. It also carries the grid column
' switches, localised captions and a view mode (Summary, AddPupil, EditPupil) that decides which
' toolbar buttons show. The PupilActivityViewMode value is shared state: its setter raises the
' ShowAddPupil/ShowEditPupil notifications, refreshes the toolbar and calls an overridable hook.
' The toolbar items are built once by DefineMenuToolBar, and their visibility lambdas read that
' mode later through ShowToolBarTool. Saving goes through IncrementUpdatePupilActivityStages,
' which counts pending work on the parent record card, and UpdateListAsync, which splits changed
' items by category and sends each group in a fixed order, stopping at the first failure.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' Items are typed as IPupilActivityViewModel, but UpdateListAsync casts each one to a concrete
''' view model chosen by its ActivityServiceTypeCategory, so items must match their category's type.
''' </summary>
Public Class PupilActivityViewModelCollection
  Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
  Implements IPupilActivityCollectionViewModel

  ''' <summary>
  ''' When assigned, its update stages are counted together with this list's in
  ''' IncrementUpdatePupilActivityStages; when Nothing, that step is skipped.
  ''' </summary>
  Protected Friend ContactActivityViewModelCollection As ContactActivityViewModelCollection
  ''' <summary>
  ''' When assigned, its IncrementUpdateStages runs first in IncrementUpdatePupilActivityStages;
  ''' when Nothing, finance adds no stage.
  ''' </summary>
  Protected Friend FinanceManager As FinanceManager

  Protected Friend ucFinishPupil As Object
  Protected Friend PupilActivitiesLoaded As Boolean
  ''' <summary>
  ''' Use as a control property for when manual addition of a pupil is permitted: Pupil, Contact and Member
  ''' </summary>
  Private m_AllowAddPupil As Boolean
  ''' <summary>
  ''' Use as a control property for when manual addition of a pupil is permitted: Pupil, Contact and Member
  ''' </summary>
  Public Property AllowAddPupil As Boolean
    Get
      Return m_AllowAddPupil
    End Get
    Set(value As Boolean)
      ' The notification is raised only when ChangePropertyValue reports a change. The setter does
      ' not refresh the toolbar, so the AddPupil button reflects a new value only the next time
      ' visibility is evaluated.
      If ChangePropertyValue(Of Boolean)(m_AllowAddPupil, value, "") Then
        RaisePropertyChanged("AllowAddPupil")
      End If
    End Set
  End Property
  ''' <summary>
  ''' At the PupilActivityViewModelCollection level we simply tell which action decides whether withdrawing is permitted in the current context.
  ''' </summary>
  Public Property AllowWithdrawalAction As System.Func(Of Boolean)
  ''' <summary>
  ''' This property is used to decide whether or not to show the toolbar.
  ''' </summary>
  Public Property OnPupilistTab As Boolean
  ''' <summary>
  ''' Derived from PupilActivityViewMode with no backing field; its change notification is raised
  ''' from the PupilActivityViewMode setter.
  ''' </summary>
  Public ReadOnly Property ShowAddPupil As Boolean Implements IPupilActivityCollectionViewModel.ShowAddPupil
    Get
      Return PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.AddPupil
    End Get
  End Property
  Public ReadOnly Property ShowEditPupil As Boolean Implements IPupilActivityCollectionViewModel.ShowEditPupil
    Get
      Return PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.EditPupil
    End Get
  End Property
  ''' <summary>
  ''' Defaults to False, so finance columns are hidden until a caller turns them on.
  ''' </summary>
  Private m_ShowFinanceInGrid As Boolean
  Public Property ShowFinanceInGrid() As Boolean Implements IPupilActivityCollectionViewModel.ShowFinanceInGrid
    Get
      Return m_ShowFinanceInGrid
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_ShowFinanceInGrid, value, "") Then
        RaisePropertyChanged("ShowFinanceInGrid")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Pupil detail columns start hidden, while activity description columns start shown.
  ''' </summary>
  Private m_ShowPupilDetailsInGrid As Boolean = False
  Public Property ShowPupilDetailsInGrid() As Boolean Implements IPupilActivityCollectionViewModel.ShowPupilDetailsInGrid
    Get
      Return m_ShowPupilDetailsInGrid
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_ShowPupilDetailsInGrid, value, "") Then
        RaisePropertyChanged("ShowPupilDetailsInGrid")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Defaults to True, the only grid switch in this class that starts on.
  ''' </summary>
  Private m_ShowActivityDscInGrid As Boolean = True
  Public Property ShowActivityDscInGrid() As Boolean Implements IPupilActivityCollectionViewModel.ShowActivityDscInGrid
    Get
      Return m_ShowActivityDscInGrid
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_ShowActivityDscInGrid, value, "") Then
        RaisePropertyChanged("ShowActivityDscInGrid")
      End If
    End Set
  End Property

  Private m_PupilActivityViewMode As IPupilActivityCollectionViewModel.PupilActivityViewModeEnum
  Public Property PupilActivityViewMode As IPupilActivityCollectionViewModel.PupilActivityViewModeEnum Implements IPupilActivityCollectionViewModel.PupilActivityViewMode
    Get
      Return m_PupilActivityViewMode
    End Get
    Set(value As IPupilActivityCollectionViewModel.PupilActivityViewModeEnum)
      ' The mode itself is announced first, then the two flags derived from it, so bindings on
      ' ShowAddPupil/ShowEditPupil re-read the new mode.
      If ChangePropertyValue(Of IPupilActivityCollectionViewModel.PupilActivityViewModeEnum)(m_PupilActivityViewMode, value, "") Then
        RaisePropertyChanged("PupilActivityViewMode")
        RaisePropertyChanged("ShowAddPupil")
        RaisePropertyChanged("ShowEditPupil")
        ' The toolbar refresh comes after the notifications, so the visibility lambdas built in
        ' DefineMenuToolBar call ShowToolBarTool against the new mode.
        RefreshToolBar()
        ' The overridable hook runs last, so an override sees the new mode and an already
        ' refreshed toolbar.
        PupilActivityViewModeChanged()
      End If
    End Set
  End Property
  ''' <summary>
  ''' Defaults to False; like the other switches, a notification is raised only on an actual change.
  ''' </summary>
  Private m_ShowDebtor As Boolean = False
  Public Property ShowDebtor() As Boolean Implements IPupilActivityCollectionViewModel.ShowDebtor
    Get
      Return m_ShowDebtor
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_ShowDebtor, value, "") Then
        RaisePropertyChanged("ShowDebtor")
      End If
    End Set
  End Property
  Private m_ShowPupil As Boolean
  Public Property ShowPupil() As Boolean Implements IPupilActivityCollectionViewModel.ShowPupil
    Get
      Return m_ShowPupil
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_ShowPupil, value, "") Then
        RaisePropertyChanged("ShowPupil")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Requires ParentRecordCardViewModel to be set. The check compares exact types, so only a parent
  ''' whose runtime type is EventViewModel itself takes its ApplicantsRequireApproval value; every
  ''' other parent, including a subclass of EventViewModel, shows deposit columns.
  ''' </summary>
  Public ReadOnly Property ShowDepositColumns() As Boolean Implements IPupilActivityCollectionViewModel.ShowDepositColumns
    Get
      If ParentRecordCardViewModel.GetType = GetType(EventViewModel) Then
        Return CType(ParentRecordCardViewModel, EventViewModel).ApplicantsRequireApproval
      Else
        Return True
      End If
    End Get
  End Property
  Private m_LKContactViewModelCollection As LKContactViewModelCollection
  Public Property LKContactViewModelCollection() As LKContactViewModelCollection
    Get
      Return m_LKContactViewModelCollection
    End Get
    Set(value As LKContactViewModelCollection)
      If ChangePropertyValue(Of LKContactViewModelCollection)(m_LKContactViewModelCollection, value, "") Then
        RaisePropertyChanged("LKContactViewModelCollection")
      End If
    End Set
  End Property
  Private m_AddPupilActivityViewModel As IPupilActivityViewModel
  Public Property AddPupilActivityViewModel() As IPupilActivityViewModel
    Get
      Return m_AddPupilActivityViewModel
    End Get
    Set(value As IPupilActivityViewModel)
      If ChangePropertyValue(Of IPupilActivityViewModel)(m_AddPupilActivityViewModel, value, "") Then
        RaisePropertyChanged("AddPupilActivityViewModel")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Each caption calls Language.GetLanguageString with a key and a fallback text; the fallback
  ''' shown here is the caption when the key has no localised entry.
  ''' </summary>
  Public ReadOnly Property ApplicationRef_Label As String
    Get
      Return Language.GetLanguageString("ApplicationRef_Label", "Application Ref : ")
    End Get
  End Property

  Public ReadOnly Property Date_Label As String
    Get
      ' The fallback keeps its leading spaces, so the spacing in front of the caption is part of
      ' the returned string.
      Return Language.GetLanguageString("Date_Label", "     Date : ")
    End Get
  End Property

  Public ReadOnly Property Pupil_Header() As String
    Get
      Return Language.GetLanguageString("Pupil_Header", "Pupil Details")
    End Get
  End Property

  Public ReadOnly Property Booker_Header() As String
    Get
      Return Language.GetLanguageString("Booker_Header", "Booker")
    End Get
  End Property

  Public ReadOnly Property Membership_Header() As String
    Get
      Return Language.GetLanguageString("Membership_Header", "Membership")
    End Get
  End Property

  Public ReadOnly Property Information_Header() As String
    Get
      Return Language.GetLanguageString("Information_Header", "Information")
    End Get
  End Property

  Public ReadOnly Property Billing_Header() As String
    Get
      Return Language.GetLanguageString("Billing_Header", "Billing")
    End Get
  End Property

  ''' <summary>
  ''' The column captions below also implement the interface members, so any consumer of
  ''' IPupilActivityCollectionViewModel gets the same localised headings.
  ''' </summary>
  Public ReadOnly Property FirstName_ColLabel() As String Implements IPupilActivityCollectionViewModel.FirstName_ColLabel
    Get
      Return Language.GetLanguageString("FirstName_ColLabel", "First Name")
    End Get
  End Property

  Public ReadOnly Property LastName_ColLabel() As String Implements IPupilActivityCollectionViewModel.LastName_ColLabel
    Get
      Return Language.GetLanguageString("LastName_ColLabel", "Last Name")
    End Get
  End Property

  Public ReadOnly Property ActivityType_ColLabel() As String Implements IPupilActivityCollectionViewModel.ActivityType_ColLabel
    Get
      Return Language.GetLanguageString("ActivityType_ColLabel", "Type")
    End Get
  End Property

  Public ReadOnly Property ActivityDsc_ColLabel() As String Implements IPupilActivityCollectionViewModel.ActivityDsc_ColLabel
    Get
      Return Language.GetLanguageString("ActivityDsc_ColLabel", "Activity")
    End Get
  End Property

  Public ReadOnly Property ActivityDate_ColLabel() As String Implements IPupilActivityCollectionViewModel.ActivityDate_ColLabel
    Get
      Return Language.GetLanguageString("ActivityDate_ColLabel", "Applied/Start")
    End Get
  End Property
  Public ReadOnly Property ActivityTransValue_ColLabel() As String Implements IPupilActivityCollectionViewModel.ActivityTransValue_ColLabel
    Get
      Return Language.GetLanguageString("ActivityTransValue_ColLabel", "Fee")
    End Get
  End Property
  Public ReadOnly Property ActivityBalance_ColLabel() As String Implements IPupilActivityCollectionViewModel.ActivityBalance_ColLabel
    Get
      Return Language.GetLanguageString("ActivityBalance_ColLabel", "Balance")
    End Get
  End Property
  Public ReadOnly Property ActivityStatusDsc_ColLabel() As String Implements IPupilActivityCollectionViewModel.ActivityStatusDsc_ColLabel
    Get
      Return Language.GetLanguageString("ActivityStatusDsc_ColLabel", "Status")
    End Get
  End Property
  ''' <summary>
  ''' Runs when the selected item changes and pushes collection-level state down to it before asking
  ''' the item to register itself with its parent.
  ''' </summary>
  Public Overrides Sub CurrentListViewModelChanged()
    'Pupil Activities are listed using Summary view only
    If CurrentListViewModel IsNot Nothing Then
      ' The selected item inherits the collection's ViewMode, so a read-only list yields a
      ' read-only item.
      CurrentListViewModel.ViewMode = MyBase.ViewMode
      ' Only the None mode is replaced. Going through the property setter means this first
      ' selection also raises the mode notifications and refreshes the toolbar; an existing
      ' AddPupil or EditPupil mode is kept.
      If PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.None Then PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary
      ' The item's invoice list gets the same ViewMode. The item's tab is reset to the first one
      ' only when an invoice collection exists; otherwise SelectedTabIndex is left as it was.
      If CurrentListViewModel.DLInvoiceViewModelCollection IsNot Nothing Then
        CurrentListViewModel.DLInvoiceViewModelCollection.ViewMode = MyBase.ViewMode
        CurrentListViewModel.SelectedTabIndex = 0
      End If
      ' The parent record card's toolbar is refreshed as well, since its buttons can depend on
      ' which activity is selected.
      If ParentRecordCardViewModel IsNot Nothing Then ParentRecordCardViewModel.RefreshToolBar()
      CurrentListViewModel.SetPupilActivityParentCurrentViewModel()
    End If
  End Sub

  ''' <summary>
  ''' Each call appends four items to ToolBarItems and returns that same list, so calling it twice
  ''' adds the buttons twice. Visibility is not fixed here: each item keeps a lambda that calls
  ''' ShowToolBarTool with its own key whenever the toolbar is evaluated.
  ''' </summary>
  Public Overrides Function DefineMenuToolBar() As List(Of Tortenix.Core.ViewModels.ToolBarItem)
    'Implemented for a consistent look and feel
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "EditPupil",
                                           .ToolBarToolTip = Language.GetLanguageString("EditPupil", "Edit details"),
                                           .ButtonPath = "M3.3997434,22.001989L7.9999695,26.764826 7.9999695,22.001989z M16.362266,16.640196L16.129938,16.869006 15.510936,20.33301 18.937945,19.346009 19.062141,19.223697z M5.0069956,12L15.000996,12 15.000996,14 5.0069956,14z M23.762037,9.3524799L17.787971,15.23608 20.487872,17.819603 26.379948,12.016942z M5.0069998,8L16.999958,8 16.999958,10 5.0069998,10z M26.498966,6.6569958L25.186848,7.9492459 27.804781,10.613731 29.152973,9.2859983z M5.0070003,4L16.999958,4 16.999958,6 5.0070003,6z M2.8839929,2C2.6389937,2 2.4119945,2.0930004 2.2429948,2.2620001 2.0859954,2.4189997 1.9999957,2.625 1.9999955,2.842L2.033838,20.001986 9.999958,20.001986 9.999958,28 19.113941,28C19.60094,28,19.996939,27.623,19.996939,27.16L19.996939,21.110278 19.979948,21.12701 12.976929,23.146012 14.273932,15.890005 19.996939,10.254055 19.996939,2.8400002C19.996939,2.3769999,19.60094,2,19.113941,2z M2.8839929,0L19.113941,0C20.703936,0,21.996931,1.2740002,21.996931,2.8400002L21.996931,8.2844851 26.502966,3.8469934 31.999981,9.2899985 21.996931,19.140739 21.996931,27.16C21.996931,28.726,20.703936,30,19.113941,30L8.3439753,30 0.037002087,21.399 2.3841858E-06,2.8459997C-0.00099802017,2.0939999 0.29300117,1.3850002 0.82699966,0.84899998 1.3739977,0.30200005 2.1039953,0 2.8839929,0z",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("EditPupil")})
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ViewPupil",
                                           .ToolBarToolTip = Language.GetLanguageString("ViewPupil", "View details"),
                                           .ButtonPath = "M18.277003,20.78302C16.674008,20.78302 15.374005,22.082031 15.374005,23.684998 15.374005,25.289001 16.674008,26.588013 18.277003,26.588013 19.879999,26.588013 21.178995,25.289001 21.178995,23.684998 21.178995,22.082031 19.879999,20.78302 18.277003,20.78302z M18.277003,19.090027C20.816004,19.090027 22.872996,21.147034 22.872996,23.684998 22.872996,24.637024 22.584009,25.520996 22.088007,26.255005L22.042002,26.321045 25.960001,30.588989 24.422007,32 20.487009,27.716003 20.467997,27.726013C19.816996,28.080017 19.070002,28.281006 18.277003,28.281006 15.73901,28.281006 13.680004,26.223999 13.680004,23.684998 13.680004,21.147034 15.73901,19.090027 18.277003,19.090027z M1.8319998,16.877014L1.8319998,17.822021 17.784008,17.822021 17.784008,16.877014z M1.8319998,14.122009L1.8319998,15.06604 17.784008,15.06604 17.784008,14.122009z M1.8319998,7.1890259L1.8319998,8.1350098 11.284009,8.1350098 11.284009,7.1890259z M1.8319998,3.4089966L1.8319998,5.2990112 15.90501,5.2990112 15.90501,3.4089966z M0,0L17.374996,0 21.765009,4.5650024 21.765009,19.312988 21.585001,19.157043C20.622004,18.362 19.387995,17.884033 18.045008,17.884033 16.508999,17.884033 15.116009,18.507996 14.107998,19.517029L13.997998,19.632019 1.8319998,19.632019 1.8319998,20.577026 13.277004,20.577026 13.148007,20.799988C12.891003,21.273987,12.700009,21.788025,12.588009,22.332031L12.579006,22.387024 1.8319998,22.387024 1.8319998,23.332031 12.478009,23.332031 12.475003,23.453003C12.475003,24.796997,12.952999,26.031006,13.747998,26.994019L13.818005,27.074036 0,27.074036z",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("ViewPupil")})
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddPupil",
                                           .ToolBarToolTip = Language.GetLanguageString("AddPupil", "Add new Pupil"),
                                           .ButtonPath = "M23.930958,16.5L25.925001,16.5 25.925001,19 28.417959,19 28.417959,21 25.925001,21 25.925001,23.5 23.930958,23.5 23.930958,21 21.438001,21 21.438001,19 23.930958,19z M24.999989,15.000008C22.24297,15.000008 19.999989,17.242989 19.999989,20.000008 19.999989,22.756996 22.24297,25.000008 24.999989,25.000008 27.757008,25.000008 29.999989,22.756996 29.999989,20.000008 29.999989,17.242989 27.757008,15.000008 24.999989,15.000008z M24.999989,13.000007C28.859974,13.000008 31.999989,16.140999 31.999989,20.000008 31.999989,23.858986 28.859974,27.000008 24.999989,27.000008 21.140003,27.000008 17.999989,23.858986 17.999988,20.000008 17.999989,16.140999 21.140003,13.000008 24.999989,13.000007z M1.9939995,3.9999943L1.9939995,8 23.999983,8 23.999983,3.9999943 19.999989,3.9999943 19.999989,6 17.999988,6 17.999988,3.9999943 7.9999886,3.9999943 7.9999886,6 5.9999886,6 5.9999886,3.9999943z M5.9999886,0L7.9999886,0 7.9999886,1.9999943 17.999988,1.9999943 17.999988,0 19.999989,0 19.999989,1.9999943 25.993982,1.9999943 25.993982,10.959995C25.695982,10.929995 25.393982,10.913995 25.088983,10.913995 24.719983,10.913995 24.356983,10.942995 23.999983,10.986995L23.999983,9.9999998 1.9939995,9.9999998 1.9939995,23.999994 17.033988,23.999994C17.406988,24.730994,17.877988,25.400994,18.427987,25.999994L0,25.999994 0,1.9999943 5.9999886,1.9999943z",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddPupil")})
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SavePupil",
                                           .ToolBarToolTip = Language.GetLanguageString("SavePupil", "Save Pupil"),
                                           .ButtonPath = "M24,25.999994L24,27.999994 26,27.999994 26,25.999994z M20,17.999994L20,27.999994 22,27.999994 22,23.999994 28,23.999994 28,27.999994 30,27.999994 30,21.327995 26.929001,17.999994z M18,15.999994L27.805,15.999994 32,20.546995 32,29.999994 29,29.999994 22,29.999994 18,29.999994z M2,4.0000081L2,8 24,8 24,4.0000081 19.969006,4.0000081 19.969006,5.9540205 17.983992,5.9540205 17.983992,4.0000081 8.0610256,4.0000081 8.0610256,5.9540205 6.0760112,5.9540205 6.0760112,4.0000081z M6.0760112,0L8.0610256,0 8.0610256,2.0000075 17.983992,2.0000075 17.983992,0 19.969006,0 19.969006,2.0000075 26,2.0000075 26,14.000008 24,14.000008 24,10 2,10 2,23.000008 16,23.000008 16,25.000008 0,25.000008 0,2.0000075 6.0760112,2.0000075z",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("SavePupil")})
    Return ToolBarItems
  End Function

  ''' <summary>
  ''' Every key returns False when the list is read-only, when BaseProxy reports no live connection,
  ''' or while the select check boxes are shown. Otherwise the named keys get True or False, and any
  ''' other key falls through to Nothing. For example, in edit mode on the pupil tab in Summary with
  ''' an item selected, EditPupil is True, AddPupil follows AllowAddPupil, and ViewPupil and
  ''' SavePupil are False. After switching to EditPupil, ViewPupil and SavePupil turn True and the
  ''' other two turn False.
  ''' </summary>
  Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
    If ((ViewMode <> TortenixCoreEnums.ViewModeEnum.Read) AndAlso (BaseProxy.LiveConnection)) AndAlso Not ShowSelectCheckBox Then
      Select Case ToolBarItemKey
        Case "EditPupil"
          ' EditPupil is the only key that also needs a selected item, since it edits
          ' CurrentListViewModel.
          If OnPupilistTab AndAlso CurrentListViewModel IsNot Nothing AndAlso PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary Then Return True Else Return False
        Case "ViewPupil"
          ' ViewPupil and SavePupil share one rule, any mode other than Summary, so they appear
          ' and disappear together.
          If OnPupilistTab AndAlso PupilActivityViewMode <> IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary Then Return True Else Return False
        Case "AddPupil"
          If AllowAddPupil AndAlso OnPupilistTab AndAlso PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary Then Return True Else Return False
        Case "SavePupil"
          If OnPupilistTab AndAlso PupilActivityViewMode <> IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary Then Return True Else Return False
        Case "Withdrawal"
          ' Because of AndAlso, AllowWithdrawalAction is invoked only after the tab and
          ' Summary-mode checks pass, so the delegate must be assigned by the time those two are
          ' true.
          If OnPupilistTab AndAlso PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary AndAlso AllowWithdrawalAction.Invoke() Then Return True Else Return False
      End Select
    Else
      Return False
    End If
    Return Nothing
  End Function
  ''' <summary>
  ''' Empty here; called from the PupilActivityViewMode setter after each real change and the
  ''' toolbar refresh.
  ''' </summary>
  Public Overridable Sub PupilActivityViewModeChanged()
    'Should be override
  End Sub
  ''' <summary>
  ''' Empty here; called from IncrementUpdatePupilActivityStages after the finance, invoice and
  ''' contact activity stages, and only when a parent record card is set.
  ''' </summary>
  Public Overridable Sub IncrementAdditionalUpdateStages()
    'Should be override
  End Sub
  ''' <summary>
  ''' Leaves every parent unset, so members that read ParentRecordCardViewModel, such as
  ''' ShowDepositColumns, need the parents assigned before use.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Wires the list into its owning record card and container. When no separate ParentViewModel is
  ''' given, the record card itself is used, cast to ICommonViewModel.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As ICommonViewModel = Nothing,
                 Optional IsDependancyViewModel As Boolean = True)

    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = CType(ParentRecordCardViewModel, ICommonViewModel)
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub
  ''' <summary>
  ''' Counts pending save work before an update, and does nothing without a parent record card.
  ''' Dependent collections add their own stages in a fixed order: finance, the selected item's
  ''' current invoice, contact activities, then the subclass hook.
  ''' </summary>
  Public Sub IncrementUpdatePupilActivityStages()
    If ParentRecordCardViewModel IsNot Nothing Then

      If FinanceManager IsNot Nothing Then
        FinanceManager.IncrementUpdateStages()
      End If
      ' Every link in the chain is checked for Nothing first. The invoice stage is added only when
      ' the current invoice item is actually modified, not merely present.
      If CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.DLInvoiceViewModelCollection IsNot Nothing _
       AndAlso CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel IsNot Nothing _
       AndAlso CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel IsNot Nothing Then
        If CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel.IsModified Then
          CurrentListViewModel.DLInvoiceViewModelCollection.IncrementUpdateStages()
        End If
      End If
      If ContactActivityViewModelCollection IsNot Nothing Then
        ContactActivityViewModelCollection.IncrementUpdateStages()
      End If
      IncrementAdditionalUpdateStages()
    End If
    If ParentRecordCardViewModel IsNot Nothing Then
      ' The parent gets exactly one extra stage however many items changed. For example, three
      ' added or modified items and one deleted item raise UpdateStages by 1, and no changed items
      ' leave it unchanged. Items with no ItemModelBase are ignored.
      If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub

  ''' <summary>
  ''' Saves changed items in six passes: auditions, events, exam sessions, study members, group
  ''' members, and a last pass that merges tuition, local membership and national register
  ''' membership. Each pass copies only the items whose ItemModel is added, modified or deleted into
  ''' a new collection of the matching type and awaits its UpdateListAsync. The first failing result
  ''' is returned at once, so later categories are not sent.
  ''' </summary>
  Public Overridable Async Function UpdateListAsync() As Threading.Tasks.Task(Of ServerReplyContext)
    Dim CResult As New ServerReplyContext

    'BookerGroupMembers
    Dim AVMC As New AuditionApplicantViewModelCollection
    ' The cast requires every item of this category to be an AuditionApplicantViewModel; any other
    ' runtime type throws InvalidCastException.
    For Each IX As IPupilActivityViewModel In vmList.Where(Function(x) x.ActivityServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.AuditionApplicant)
      Dim AVM As AuditionApplicantViewModel = CType(IX, AuditionApplicantViewModel)
      If AVM.ItemModel IsNot Nothing AndAlso AVM.ItemModel.IsAddedOrModifiedOrDeleted Then
        AVMC.vmList.Add(IX)
      End If
    Next
    ' The pass is awaited even when no audition item changed, so each of the six collections is
    ' always asked to update unless an earlier pass fails.
    CResult = Await AVMC.UpdateListAsync
    If Not CResult.Success Then Return CResult
    'DlEvents
    Dim EVMC As New EventDelegateViewModelCollection
    ' The same filter and cast pattern as the audition pass, here for EventDelegateViewModel
    ' items.
    For Each IX As IPupilActivityViewModel In vmList.Where(Function(x) x.ActivityServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Event)
      Dim EVM As EventDelegateViewModel = CType(IX, EventDelegateViewModel)
      If EVM.ItemModel IsNot Nothing AndAlso EVM.ItemModel.IsAddedOrModifiedOrDeleted Then
        EVMC.vmList.Add(IX)
      End If
    Next
    CResult = Await EVMC.UpdateListAsync
    If Not CResult.Success Then Return CResult
    'Dl Exam
    Dim ESVMC As New ExamSessionApplicantViewModelCollection
    ' Exam session items must be ExamSessionApplicantViewModel instances for the cast below to
    ' succeed.
    For Each IX As IPupilActivityViewModel In vmList.Where(Function(x) x.ActivityServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.ExamSession)
      Dim ESVM As ExamSessionApplicantViewModel = CType(IX, ExamSessionApplicantViewModel)
      If ESVM.ItemModel IsNot Nothing AndAlso ESVM.ItemModel.IsAddedOrModifiedOrDeleted Then
        ESVMC.vmList.Add(IX)
      End If
    Next
    CResult = Await ESVMC.UpdateListAsync
    If Not CResult.Success Then Return CResult
    'StudyMembers
    Dim SMVMC As New StudyMemberViewModelCollection
    ' Study member items must be StudyMemberViewModel instances for the cast below to succeed.
    For Each IX As IPupilActivityViewModel In vmList.Where(Function(x) x.ActivityServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.StudyMember)
      Dim SMVM As StudyMemberViewModel = CType(IX, StudyMemberViewModel)
      If SMVM.ItemModel IsNot Nothing AndAlso SMVM.ItemModel.IsAddedOrModifiedOrDeleted Then
        SMVMC.vmList.Add(IX)
      End If
    Next
    CResult = Await SMVMC.UpdateListAsync
    If Not CResult.Success Then Return CResult
    'GroupMembers
    Dim GMVMC As New GroupMemberViewModelCollection
    ' Group member items must be GroupMemberViewModel instances for the cast below to succeed.
    For Each IX As IPupilActivityViewModel In vmList.Where(Function(x) x.ActivityServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.GroupMember)
      Dim GMVM As GroupMemberViewModel = CType(IX, GroupMemberViewModel)
      If GMVM.ItemModel IsNot Nothing AndAlso GMVM.ItemModel.IsAddedOrModifiedOrDeleted Then
        GMVMC.vmList.Add(IX)
      End If
    Next
    CResult = Await GMVMC.UpdateListAsync
    If Not CResult.Success Then Return CResult
    'TuitionApplicants - TuitionApplications, LocalMemberships, NationalRegisterMemberships
    Dim TAVMC As New TuitionApplicantViewModelCollection
    ' The loop variable's type makes For Each convert every matching item to
    ' TuitionApplicantViewModel, so all three categories must hold that type. They are combined
    ' into one collection and sent in a single update.
    For Each IX As TuitionApplicantViewModel In vmList.Where(Function(x) x.ActivityServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuition _
                                                             Or x.ActivityServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.LocalMembership _
                                                             Or x.ActivityServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.NationalRegisterMembership)
      If IX.ItemModel IsNot Nothing AndAlso IX.ItemModel.IsAddedOrModifiedOrDeleted Then
        TAVMC.vmList.Add(IX)
      End If
    Next
    CResult = Await TAVMC.UpdateListAsync
    If Not CResult.Success Then Return CResult

    ' On full success this is the result of the last pass, the tuition pass; results of earlier
    ' successful passes are overwritten.
    Return CResult
  End Function

End Class
