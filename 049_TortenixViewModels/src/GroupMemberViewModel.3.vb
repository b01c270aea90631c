' Adds to the group member view model the bindable properties for the Tags, Debtor and
' InvoiceTransID fields, the read-only details of the linked group, and the lookup lists used to
' pick groups, subjects, leave reasons, forms and contact tags. Editable values are read from
' ItemModel when it is present and otherwise from the LKGroupMemberViewModel lookup row. Each
' write goes through ChangePropertyValue, MarkAsModified, the parent collection's Modified flag
' and PropertyModified. Every field has _Label, _Visible and _ToolTip companions that first ask
' the User* hooks and then fall back to built-in text or rules. Whenever a ParentCollection is
' set, lookup lists come from it, so members of one collection share them; GroupID_GroupLK caches
' the group row that matches GroupID, and the GroupID_* properties read from that row.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class GroupMemberViewModel
  Inherits PupilActivityViewModel

  ''' <summary>
  ''' UserCodeCheckVisibility decides first. Hide and Show are final, and Default applies the
  ''' built-in rule. Under Default, View mode hides the field when Tags is empty, and every other
  ''' view mode always shows it. A hook result outside these three cases falls through the Select,
  ''' and the getter then returns Boolean's default of False.
  ''' </summary>
  Public ReadOnly Property Tags_Visible As Boolean
    Get
      Dim _CheckVisibilityEnum As TortenixCoreEnums.CheckVisibilityEnum
      _CheckVisibilityEnum = UserCodeCheckVisibility("Tags")
      Select Case _CheckVisibilityEnum
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          'Default Checking

          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' The VB = operator treats Nothing as equal to "", so Tags of Nothing also hides the
            ' field in View mode.
            If Me.Tags = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' A user-defined tooltip wins. An empty or Nothing result from UserDefinedToolTip falls back to
  ''' the fixed prompt text.
  ''' </summary>
  Public ReadOnly Property Tags_ToolTip As String
    Get
      Dim _tooltip As String
      _tooltip = UserDefinedToolTip("Tags")
      If _tooltip = "" Then
        _tooltip = "Enter Tags"
      End If
      Return _tooltip
    End Get
  End Property

  ''' <summary>
  ''' ItemModel takes precedence over the lookup row. The lookup view model is read only when no
  ''' ItemModel is loaded, and Nothing is returned when neither exists. In design mode a constant
  ''' Guid is returned before either source is touched, so Debtor_IsChecked and Debtor_Visible both
  ''' see a value there.
  ''' </summary>
  <VSEditor("tblGroupMember", "Debtor")> _
  Public Property Debtor As System.Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return New System.Guid("00000000-0000-0000-0000-000000000000")
      End If
      If Not ItemModel Is Nothing Then
        If ItemModel.Debtor.HasValue Then
          Return ItemModel.Debtor
        Else
          Return Nothing
        End If
      ElseIf Not Me.LKGroupMemberViewModel Is Nothing Then
        Return Me.LKGroupMemberViewModel.GetValue(Of System.Guid?)("Debtor")
      Else
        Return Nothing
      End If
    End Get
    Set(value As System.Guid?)
      ' The old value is captured before ChangePropertyValue runs, so PropertyModified receives
      ' the value from before the write.
      Dim oldValue As System.Guid? = ItemModel.Debtor
      ' Only the change notification depends on ChangePropertyValue reporting a change. The
      ' modified bookkeeping below runs on every assignment, so assigning Debtor its current value
      ' still marks the item model, the attached collection and this view model as modified.
      If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
        RaisePropertyChanged("Debtor")
      End If
      Me.ItemModel.MarkAsModified()
      ' The constructor added attached members to ParentCollection.vmList, and only those members
      ' also flag the collection as modified.
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("Debtor", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' When a user label exists, UserGetLabelDsc fills _dsc and returns True. Otherwise the label
  ''' comes from EnsembleViewModel.GetTextString, called with the key Debtor and the readable text
  ''' shown.
  ''' </summary>
  Public ReadOnly Property Debtor_Label As String
    Get
      Dim _dsc As String = ""
      If Not UserGetLabelDsc("Debtor", _dsc) Then
        _dsc = EnsembleViewModel.GetTextString("Debtor", "Debtor")
      End If
      Return _dsc
    End Get
  End Property

  ''' <summary>
  ''' Checked means Debtor has a value. Unchecking clears Debtor through its own setter, so all of
  ''' that setter's modified bookkeeping runs. Setting True leaves Debtor as it is. Both
  ''' notifications are raised in either case, because the View-mode visibility rule follows
  ''' Debtor.HasValue.
  ''' </summary>
  Public Property Debtor_IsChecked As Boolean
    Get
      Return Me.Debtor.HasValue
    End Get
    Set(value As Boolean)
      ' The previous checked state is read before any clearing, so PropertyModified gets the state
      ' from before the change.
      Dim _oldValue As Boolean
      Dim _view As System.Guid? = Debtor
      _oldValue = _view.HasValue
      If value Then
      Else
        _view = Nothing
        Debtor = _view
      End If
      RaisePropertyChanged("Debtor_IsChecked")
      RaisePropertyChanged("Debtor_Visible")
      PropertyModified("Debtor_IsChecked", _oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Uses the same decision order as Tags_Visible. Under Default in View mode, the field counts as
  ''' empty when Debtor has no value.
  ''' </summary>
  Public ReadOnly Property Debtor_Visible As Boolean
    Get
      Dim _CheckVisibilityEnum As TortenixCoreEnums.CheckVisibilityEnum
      _CheckVisibilityEnum = UserCodeCheckVisibility("Debtor")
      Select Case _CheckVisibilityEnum
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          'Default Checking

          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not Debtor.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Falls back to the fixed prompt when UserDefinedToolTip returns an empty or Nothing string.
  ''' </summary>
  Public ReadOnly Property Debtor_ToolTip As String
    Get
      Dim _tooltip As String
      _tooltip = UserDefinedToolTip("Debtor")
      If _tooltip = "" Then
        _tooltip = "Enter Debtor"
      End If
      Return _tooltip
    End Get
  End Property

  ''' <summary>
  ''' Works like Debtor: the same source precedence, design-mode constant and write bookkeeping,
  ''' applied to ItemModel.InvoiceTransID and the lookup column InvoiceTransID.
  ''' </summary>
  <VSEditor("tblGroupMember", "InvoiceTransID")> _
  Public Property InvoiceTransID As System.Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return New System.Guid("00000000-0000-0000-0000-000000000000")
      End If
      If Not ItemModel Is Nothing Then
        If ItemModel.InvoiceTransID.HasValue Then
          Return ItemModel.InvoiceTransID
        Else
          Return Nothing
        End If
      ElseIf Not Me.LKGroupMemberViewModel Is Nothing Then
        Return Me.LKGroupMemberViewModel.GetValue(Of System.Guid?)("InvoiceTransID")
      Else
        Return Nothing
      End If
    End Get
    Set(value As System.Guid?)
      ' As in Debtor, the old value is captured first, and the modified flags below are set even
      ' when ChangePropertyValue reports no change.
      Dim oldValue As System.Guid? = ItemModel.InvoiceTransID
      If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
        RaisePropertyChanged("InvoiceTransID")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("InvoiceTransID", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Checks the user label first. Otherwise the label comes from EnsembleViewModel.GetTextString
  ''' with the key InvoiceTransID and the spaced text.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_Label As String
    Get
      Dim _dsc As String = ""
      If Not UserGetLabelDsc("InvoiceTransID", _dsc) Then
        _dsc = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
      End If
      Return _dsc
    End Get
  End Property

  ''' <summary>
  ''' Checked means InvoiceTransID has a value. Unchecking clears it through its setter.
  ''' InvoiceTransID_Visible is notified as well, because its View-mode rule depends on HasValue.
  ''' </summary>
  Public Property InvoiceTransID_IsChecked As Boolean
    Get
      Return Me.InvoiceTransID.HasValue
    End Get
    Set(value As Boolean)
      Dim _oldValue As Boolean
      Dim _view As System.Guid? = InvoiceTransID
      _oldValue = _view.HasValue
      If value Then
      Else
        _view = Nothing
        InvoiceTransID = _view
      End If
      RaisePropertyChanged("InvoiceTransID_IsChecked")
      RaisePropertyChanged("InvoiceTransID_Visible")
      PropertyModified("InvoiceTransID_IsChecked", _oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Same decision as Debtor_Visible: under Default, View mode hides the field when InvoiceTransID
  ''' has no value.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_Visible As Boolean
    Get
      Dim _CheckVisibilityEnum As TortenixCoreEnums.CheckVisibilityEnum
      _CheckVisibilityEnum = UserCodeCheckVisibility("InvoiceTransID")
      Select Case _CheckVisibilityEnum
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          'Default Checking

          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not InvoiceTransID.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' A user tooltip overrides the fixed prompt whenever it is non-empty.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_ToolTip As String
    Get
      Dim _tooltip As String
      _tooltip = UserDefinedToolTip("InvoiceTransID")
      If _tooltip = "" Then
        _tooltip = "Enter InvoiceTransID"
      End If
      Return _tooltip
    End Get
  End Property
  ''' <summary>
  ''' A positive width from UserGetFormWidth overrides the default, and zero or a negative value
  ''' gives 800. The hook is called twice, once to test and once to return. For example, a hook
  ''' returning 1024 yields 1024, and one returning 0 yields 800.
  ''' </summary>
  Public ReadOnly Property FormWidth() As Integer
    Get
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      Else
        Return 800
      End If
    End Get
  End Property
  ''' <summary>
  ''' Uses the same rule as FormWidth with UserGetFormHeight. A positive result is returned, and
  ''' anything else gives 800.
  ''' </summary>
  Public ReadOnly Property FormHeight() As Integer
    Get
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 800
      End If
    End Get
  End Property

  ''' <summary>
  ''' Typed access to the LKViewModel set by the constructor or by InitLookupViewModel. Debtor and
  ''' InvoiceTransID read from it only when ItemModel is Nothing.
  ''' </summary>
  Public ReadOnly Property LKGroupMemberViewModel As LKGroupMemberViewModel
    Get
      Return LKViewModel
    End Get
  End Property

  ''' <summary>
  ''' Attach True adds this view model to ParentCollection.vmList, so it needs a non-null
  ''' ParentCollection; the Is Nothing guard covers only the CurrentListViewModel assignment. Each
  ''' new member becomes the collection's CurrentListViewModel, attached or not. All four fields are
  ''' assigned before ViewModelInitialisation runs.
  ''' </summary>
  Public Sub New(ParentCollection As GroupMemberViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing)
    MyBase.New()
    Me.ParentCollection = ParentCollection
    Me.ItemModel = ItemModel
    Me.LKViewModel = LKViewModel
    Me.Attached = Attach
    If Attach Then
      Me.ParentCollection.vmList.Add(Me)
    End If
    If Not Me.ParentCollection Is Nothing Then Me.ParentCollection.CurrentListViewModel = Me
    ViewModelInitialisation()

  End Sub

  Private m_MembershipIsExpanded As Boolean = True

  ''' <summary>
  ''' Starts on the first tab and sets the item type text. The menu toolbar is defined only outside
  ''' design mode.
  ''' </summary>
  Private Sub ViewModelInitialisation()
    Me.SelectedTabIndex = 0
    Me.ItemTypeDsc = "GroupMembers"
    If Not Bootstrapper.isDesignMode Then
      DefineMenuToolBar()
    End If
  End Sub
  Protected Overrides Sub LoadLinkedTables()
  End Sub
  ''' <summary>
  ''' Creates the lookup view model with a new LKGroupMemberModel and stores it as LKViewModel,
  ''' which LKGroupMemberViewModel then returns.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    Dim t As New LKGroupMemberViewModel
    t.LKGroupMemberModel = New LKGroupMemberModel
    LKViewModel = t
  End Sub


  ''' <summary>
  ''' When a ParentCollection is set, the getter returns the collection's shared list and ignores
  ''' m_GroupLK, so the setter affects reads only on instances without a collection. A change is
  ''' announced under the name Group, not GroupLK.
  ''' </summary>
  Public Property GroupLK As List(Of LKGroupViewModel)
    Get
      If Not ParentCollection Is Nothing Then
        Return ParentCollection.GroupLK
      End If
      Return m_GroupLK
    End Get
    Set(ByVal value As List(Of LKGroupViewModel))
      If ChangePropertyValue(m_GroupLK, value, "") Then RaisePropertyChanged("Group")
    End Set
  End Property
  ''' <summary>
  ''' GetAvailableLK takes precedence, and any non-Nothing result, even an empty sequence, is
  ''' returned as a new list. Only a Nothing result falls back to GroupLK, keeping rows whose
  ''' IsAvailable is True. When there is no GroupLK either, the result is Nothing. For example, if
  ''' GetAvailableLK returns Nothing and GroupLK holds three rows with one marked unavailable, the
  ''' result is a two-row list.
  ''' </summary>
  Public ReadOnly Property AvailableGroupLK As List(Of LKGroupViewModel)
    Get
      '=== Default Templates available calculations ===
      Dim _list As IEnumerable(Of LKGroupViewModel) = GetAvailableLK(Of LKGroupViewModel)()

      If Not _list Is Nothing Then
        Return _list.ToList
      Else
        'Fall back to using Group list
        If Not GroupLK Is Nothing Then

          Return ((From d In GroupLK Where d.IsAvailable = True Select d)).ToList

        End If
        Return Nothing
      End If
    End Get
  End Property
  ''' <summary>
  ''' Follows the same sharing rule as GroupLK. A change is announced as Subject.
  ''' </summary>
  Public Property SubjectLK As List(Of LKSubjectViewModel)
    Get
      If Not ParentCollection Is Nothing Then
        Return ParentCollection.SubjectLK
      End If
      Return m_SubjectLK
    End Get
    Set(ByVal value As List(Of LKSubjectViewModel))
      If ChangePropertyValue(m_SubjectLK, value, "") Then RaisePropertyChanged("Subject")
    End Set
  End Property
  ''' <summary>
  ''' Uses the same order as AvailableGroupLK, but the fallback keeps rows with Archive False
  ''' instead of testing IsAvailable.
  ''' </summary>
  Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
    Get
      '=== Default Templates available calculations ===
      Dim _list As IEnumerable(Of LKSubjectViewModel) = GetAvailableLK(Of LKSubjectViewModel)()

      If Not _list Is Nothing Then
        Return _list.ToList
      Else
        'Fall back to using Subject list
        If Not SubjectLK Is Nothing Then

          Return ((From d In SubjectLK Where d.Archive = False Select d)).ToList

        End If
        Return Nothing
      End If
    End Get
  End Property
  ''' <summary>
  ''' Follows the same sharing rule as GroupLK. A change is announced as LeaveReason.
  ''' </summary>
  Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Get
      If Not ParentCollection Is Nothing Then
        Return ParentCollection.LeaveReasonLK
      End If
      Return m_LeaveReasonLK
    End Get
    Set(ByVal value As List(Of LKLeaveReasonViewModel))
      If ChangePropertyValue(m_LeaveReasonLK, value, "") Then RaisePropertyChanged("LeaveReason")
    End Set
  End Property
  ''' <summary>
  ''' Returns GetAvailableLK's result when it is non-Nothing. Otherwise it returns the non-archived
  ''' LeaveReasonLK rows, or Nothing when there is no list.
  ''' </summary>
  Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Get
      '=== Default Templates available calculations ===
      Dim _list As IEnumerable(Of LKLeaveReasonViewModel) = GetAvailableLK(Of LKLeaveReasonViewModel)()

      If Not _list Is Nothing Then
        Return _list.ToList
      Else
        'Fall back to using LeaveReason list
        If Not LeaveReasonLK Is Nothing Then

          Return ((From d In LeaveReasonLK Where d.Archive = False Select d)).ToList

        End If
        Return Nothing
      End If
    End Get
  End Property
  ''' <summary>
  ''' Follows the same sharing rule as GroupLK. A change is announced as TortenixForm.
  ''' </summary>
  Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      If Not ParentCollection Is Nothing Then
        Return ParentCollection.TortenixFormLK
      End If
      Return m_TortenixFormLK
    End Get
    Set(ByVal value As List(Of LKTortenixFormViewModel))
      If ChangePropertyValue(m_TortenixFormLK, value, "") Then RaisePropertyChanged("TortenixForm")
    End Set
  End Property
  ''' <summary>
  ''' Returns GetAvailableLK's result when it is non-Nothing. Otherwise it returns the non-archived
  ''' TortenixFormLK rows, or Nothing when there is no list.
  ''' </summary>
  Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      '=== Default Templates available calculations ===
      Dim _list As IEnumerable(Of LKTortenixFormViewModel) = GetAvailableLK(Of LKTortenixFormViewModel)()

      If Not _list Is Nothing Then
        Return _list.ToList
      Else
        'Fall back to using TortenixForm list
        If Not TortenixFormLK Is Nothing Then

          Return ((From d In TortenixFormLK Where d.Archive = False Select d)).ToList

        End If
        Return Nothing
      End If
    End Get
  End Property
  ''' <summary>
  ''' Shared from ParentCollection like the other lists, but the setter assigns the field directly
  ''' and raises no notification.
  ''' </summary>
  Public Property ContactTagLK As List(Of LKContactTagViewModel)
    Get
      If Not ParentCollection Is Nothing Then
        Return ParentCollection.ContactTagLK
      End If
      Return m_ContactTagLK
    End Get
    Set(ByVal value As List(Of LKContactTagViewModel))
      m_ContactTagLK = value
    End Set
  End Property
  ''' <summary>
  ''' With a ParentCollection, the collection's own AvailableContactTagLK is returned, and
  ''' GetAvailableLK is not consulted here. Without one, ContactTagLK is filtered to rows with
  ''' Archive False.
  ''' </summary>
  Public ReadOnly Property AvailableContactTagLK As List(Of LKContactTagViewModel)
    Get
      If Not ParentCollection Is Nothing Then
        Return ParentCollection.AvailableContactTagLK
      End If
      '=== Default Templates available calculations ===
      Return ((From d In ContactTagLK Where d.Archive = False Select d)).ToList
    End Get
  End Property
  ''' <summary>
  ''' When the parent record card is exactly a GroupViewModel, its own lookup row is returned
  ''' without checking GroupID; GetType Is matches the exact type only, so subclasses take the other
  ''' path. Otherwise Nothing is returned when the GroupLK list that applies is missing.
  ''' </summary>
  Public Property GroupID_GroupLK As LKGroupViewModel
    Get
      If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(GroupViewModel) Then
        'Select the single LK row from the search results returned by its parent GroupViewModel
        Return CType(ParentCollection.ParentRecordCardViewModel, GroupViewModel).LKGroupViewModel
      ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.GroupLK Is Nothing Then
        'No LK available
        Return Nothing
      ElseIf ParentCollection Is Nothing AndAlso GroupLK Is Nothing Then
        'No LK available
        Return Nothing
      End If
      ' The cached row is reused while its ID still equals GroupID. An empty cache or a mismatch
      ' clears the cache and scans the list for the first matching ID. For example, if the cache
      ' holds group A and GroupID becomes B, the scan returns B's row, or Nothing when B is
      ' absent; in that case every later get scans again.
      If m_GroupID_GroupLK Is Nothing OrElse m_GroupID_GroupLK.ID <> GroupID Then
        m_GroupID_GroupLK = Nothing
        'Try and find the LK in the LK collection and set it.
        If Not ParentCollection Is Nothing Then
          For Each row As LKGroupViewModel In ParentCollection.GroupLK
            If row.ID = GroupID Then
              m_GroupID_GroupLK = row
              Exit For
            End If
          Next
        Else
          For Each row As LKGroupViewModel In GroupLK
            If row.ID = GroupID Then
              m_GroupID_GroupLK = row
              Exit For
            End If
          Next
        End If
      End If
      Return m_GroupID_GroupLK
    End Get
    Set(ByVal value As LKGroupViewModel)
      ' Storing a row updates GroupID only when the IDs differ, and then flags the collection when
      ' attached or this view model otherwise. Assigning Nothing clears only the cache while
      ' GroupID stays unchanged, so the next get finds the same row again by ID.
      m_GroupID_GroupLK = value
      If Not m_GroupID_GroupLK Is Nothing Then
        If GroupID <> m_GroupID_GroupLK.ID Then
          GroupID = m_GroupID_GroupLK.ID
          If Attached Then ParentCollection.Modified = True Else Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Returns a fixed marker string in design mode. Otherwise it reads the resolved group row and
  ''' gives Nothing when no row matches GroupID.
  ''' </summary>
  Public ReadOnly Property GroupID_DisplayName() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim _LK As LKGroupViewModel = GroupID_GroupLK
      If _LK Is Nothing Then Return Nothing
      Return _LK.DisplayName
    End Get
  End Property

  ''' <summary>
  ''' The GroupID_* detail properties are read-only copies from the GroupID_GroupLK row. Each
  ''' returns a literal marker in design mode and Nothing when no row is found, and each get goes
  ''' through the cache check in GroupID_GroupLK.
  ''' </summary>
  <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
  Public ReadOnly Property GroupID_GroupDsc() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(GroupDsc Value)"
      Dim _LK As LKGroupViewModel = GroupID_GroupLK
      If _LK Is Nothing Then Return Nothing
      Return _LK.GroupDsc
    End Get
  End Property

  ''' <summary>
  ''' The user label hook is keyed GroupID_GroupDsc, while the text lookup uses the plain column key
  ''' GroupDsc.
  ''' </summary>
  Public ReadOnly Property GroupID_GroupDsc_Label As String
    Get
      Dim _dsc As String = ""
      If Not UserGetLabelDsc("GroupID_GroupDsc", _dsc) Then
        _dsc = EnsembleViewModel.GetTextString("GroupDsc", "Group")
      End If
      Return _dsc
    End Get
  End Property

  ''' <summary>
  ''' Under Default in View mode, the field hides when the group description is empty. That includes
  ''' the case where no group row is found, since GroupID_GroupDsc then returns Nothing and Nothing
  ''' = "" holds.
  ''' </summary>
  Public ReadOnly Property GroupID_GroupDsc_Visible As Boolean
    Get
      Dim _CheckVisibilityEnum As TortenixCoreEnums.CheckVisibilityEnum
      _CheckVisibilityEnum = UserCodeCheckVisibility("GroupID_GroupDsc")
      Select Case _CheckVisibilityEnum
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          'Default Checking

          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.GroupID_GroupDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  <VSEditor("tblGroup", "FullDsc", MaxLength:=10000)>
  Public ReadOnly Property GroupID_FullDsc() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(FullDsc Value)"
      Dim _LK As LKGroupViewModel = GroupID_GroupLK
      If _LK Is Nothing Then Return Nothing
      Return _LK.FullDsc
    End Get
  End Property

  ''' <summary>
  ''' Follows the same key split as GroupID_GroupDsc_Label: a prefixed key for the user hook and
  ''' FullDsc for the text lookup.
  ''' </summary>
  Public ReadOnly Property GroupID_FullDsc_Label As String
    Get
      Dim _dsc As String = ""
      If Not UserGetLabelDsc("GroupID_FullDsc", _dsc) Then
        _dsc = EnsembleViewModel.GetTextString("FullDsc", "Full")
      End If
      Return _dsc
    End Get
  End Property

  ''' <summary>
  ''' Hidden under Default in View mode when FullDsc is empty or no group row is found, and shown in
  ''' every other view mode.
  ''' </summary>
  Public ReadOnly Property GroupID_FullDsc_Visible As Boolean
    Get
      Dim _CheckVisibilityEnum As TortenixCoreEnums.CheckVisibilityEnum
      _CheckVisibilityEnum = UserCodeCheckVisibility("GroupID_FullDsc")
      Select Case _CheckVisibilityEnum
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          'Default Checking

          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.GroupID_FullDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  <VSEditor("tblGroup", "Audience", MaxLength:=10000)>
  Public ReadOnly Property GroupID_Audience() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Audience Value)"
      Dim _LK As LKGroupViewModel = GroupID_GroupLK
      If _LK Is Nothing Then Return Nothing
      Return _LK.Audience
    End Get
  End Property

  Public ReadOnly Property GroupID_Audience_Label As String
    Get
      Dim _dsc As String = ""
      If Not UserGetLabelDsc("GroupID_Audience", _dsc) Then
        _dsc = EnsembleViewModel.GetTextString("Audience", "Audience")
      End If
      Return _dsc
    End Get
  End Property

  ''' <summary>
  ''' Hidden under Default in View mode when Audience is empty or no group row is found.
  ''' </summary>
  Public ReadOnly Property GroupID_Audience_Visible As Boolean
    Get
      Dim _CheckVisibilityEnum As TortenixCoreEnums.CheckVisibilityEnum
      _CheckVisibilityEnum = UserCodeCheckVisibility("GroupID_Audience")
      Select Case _CheckVisibilityEnum
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          'Default Checking

          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.GroupID_Audience = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  <VSEditor("tblGroup", "MinimumRequirements", MaxLength:=10000)>
  Public ReadOnly Property GroupID_MinimumRequirements() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(MinimumRequirements Value)"
      Dim _LK As LKGroupViewModel = GroupID_GroupLK
      If _LK Is Nothing Then Return Nothing
      Return _LK.MinimumRequirements
    End Get
  End Property

  Public ReadOnly Property GroupID_MinimumRequirements_Label As String
    Get
      Dim _dsc As String = ""
      If Not UserGetLabelDsc("GroupID_MinimumRequirements", _dsc) Then
        _dsc = EnsembleViewModel.GetTextString("MinimumRequirements", "Minimum Requirements")
      End If
      Return _dsc
    End Get
  End Property

  ''' <summary>
  ''' Hidden under Default in View mode when MinimumRequirements is empty or there is no matching
  ''' group row.
  ''' </summary>
  Public ReadOnly Property GroupID_MinimumRequirements_Visible As Boolean
    Get
      Dim _CheckVisibilityEnum As TortenixCoreEnums.CheckVisibilityEnum
      _CheckVisibilityEnum = UserCodeCheckVisibility("GroupID_MinimumRequirements")
      Select Case _CheckVisibilityEnum
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          'Default Checking

          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.GroupID_MinimumRequirements = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  <VSEditor("tblGroup", "Instructions", MaxLength:=10000)>
  Public ReadOnly Property GroupID_Instructions() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Instructions Value)"
      Dim _LK As LKGroupViewModel = GroupID_GroupLK
      If _LK Is Nothing Then Return Nothing
      Return _LK.Instructions
    End Get
  End Property

  Public ReadOnly Property GroupID_Instructions_Label As String
    Get
      Dim _dsc As String = ""
      If Not UserGetLabelDsc("GroupID_Instructions", _dsc) Then
        _dsc = EnsembleViewModel.GetTextString("Instructions", "Instructions")
      End If
      Return _dsc
    End Get
  End Property

  ''' <summary>
  ''' Hidden under Default in View mode when Instructions is empty or there is no matching group
  ''' row.
  ''' </summary>
  Public ReadOnly Property GroupID_Instructions_Visible As Boolean
    Get
      Dim _CheckVisibilityEnum As TortenixCoreEnums.CheckVisibilityEnum
      _CheckVisibilityEnum = UserCodeCheckVisibility("GroupID_Instructions")
      Select Case _CheckVisibilityEnum
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          'Default Checking

          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.GroupID_Instructions = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns the nullable Guid from the group row, Nothing when no row matches, and a constant Guid
  ''' in design mode.
  ''' </summary>
  <VSEditor("tblGroup", "Genre")>
  Public ReadOnly Property GroupID_Genre() As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
      Dim _LK As LKGroupViewModel = GroupID_GroupLK
      If _LK Is Nothing Then Return Nothing
      Return _LK.Genre
    End Get
  End Property

  Public ReadOnly Property GroupID_Genre_Label As String
    Get
      Dim _dsc As String = ""
      If Not UserGetLabelDsc("GroupID_Genre", _dsc) Then
        _dsc = EnsembleViewModel.GetTextString("Genre", "Genre")
      End If
      Return _dsc
    End Get
  End Property

  ''' <summary>
  ''' This Guid is tested for emptiness with HasValue rather than a string comparison, so a missing
  ''' group row also hides it in View mode.
  ''' </summary>
  Public ReadOnly Property GroupID_Genre_Visible As Boolean
    Get
      Dim _CheckVisibilityEnum As TortenixCoreEnums.CheckVisibilityEnum
      _CheckVisibilityEnum = UserCodeCheckVisibility("GroupID_Genre")
      Select Case _CheckVisibilityEnum
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          'Default Checking

          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not Me.GroupID_Genre.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Both design mode and a missing group row give False, because a Boolean result has no empty
  ''' state to report.
  ''' </summary>
  <VSEditor("tblGroup", "Chargeable")>
  Public ReadOnly Property GroupID_Chargeable() As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Dim _LK As LKGroupViewModel = GroupID_GroupLK
      If _LK Is Nothing Then Return False
      Return _LK.Chargeable
    End Get
  End Property

  Public ReadOnly Property GroupID_Chargeable_Label As String
    Get
      Dim _dsc As String = ""
      If Not UserGetLabelDsc("GroupID_Chargeable", _dsc) Then
        _dsc = EnsembleViewModel.GetTextString("Chargeable", "Chargeable")
      End If
      Return _dsc
    End Get
  End Property

  ''' <summary>
  ''' Under Default the field is shown in every view mode, so only a Hide result from the hook hides
  ''' it.
  ''' </summary>
  Public ReadOnly Property GroupID_Chargeable_Visible As Boolean
    Get
      Dim _CheckVisibilityEnum As TortenixCoreEnums.CheckVisibilityEnum
      _CheckVisibilityEnum = UserCodeCheckVisibility("GroupID_Chargeable")
      Select Case _CheckVisibilityEnum
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          'Default Checking

          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else

            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Reads ActivityRate from the resolved group row. It gives Nothing when no row matches GroupID
  ''' and a constant Guid in design mode.
  ''' </summary>
  <VSEditor("tblGroup", "ActivityRate")>
  Public ReadOnly Property GroupID_ActivityRate() As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
      Dim _LK As LKGroupViewModel = GroupID_GroupLK
      If _LK Is Nothing Then Return Nothing
      Return _LK.ActivityRate
    End Get
  End Property

End Class
