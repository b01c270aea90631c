' Wraps one team-membership record, which pairs a team Guid with a user Guid, for editing and
' display, and keeps its data in an IssueTeamMemberModel held by the base class. The editable Guid
' properties write straight into that model and then flag the model, this view model and the
' parent collection as modified. The read-only UserID_* properties resolve the matching user
' lookup entry and expose its fields, each with label, visibility and sometimes tooltip
' companions. GetItem loads the record through IssueTeamMemberProxy, loading lookups first only
' when there is no parent collection. Save validates, runs the before and after hooks around the
' proxy update, then pushes a sync record through UpdateLKData.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' An instance either stands alone or belongs to an IssueTeamMemberViewModelCollection, and that
''' choice changes where lookup lists come from and which modified flags are set.
''' </summary>
Public Class IssueTeamMemberViewModel
  Inherits ListModifyItemBaseViewModel

#Region "ViewModel Properties"

#Region "Parent Properties"

  ''' <summary>
  ''' Backing field for ParentCollection; Nothing means the view model is standalone, which makes
  ''' GetItem load its own lookups and lets IssueTeamLK be read.
  ''' </summary>
  Private m_ParentCollection As IssueTeamMemberViewModelCollection

  ''' <summary>
  ''' Gets or Sets the ParentCollection
  ''' </summary>
  Public Property ParentCollection As IssueTeamMemberViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(value As IssueTeamMemberViewModelCollection)

      'Update the ParentCollection property
      If ChangePropertyValue(Of IssueTeamMemberViewModelCollection)(m_ParentCollection,
                                                                    value, "") Then

        ' Only runs when ChangePropertyValue reports a change, so assigning the same collection
        ' again does not raise a notification and does not reset the base ParentListCollection.
        RaisePropertyChanged(NameOf(ParentCollection))

        'Also reset the standard ListCollection list property to match
        ParentListCollection = value

      End If


    End Set
  End Property

#End Region

  'Holds main data stored in the Model
  Public Property ItemModel As IssueTeamMemberModel
    Get
      ' ItemModel has no storage of its own; it is a typed view of the base ItemModelBase, so
      ' assigning either one replaces the same model.
      Return MyBase.ItemModelBase
    End Get
    Set(value As IssueTeamMemberModel)
      MyBase.ItemModelBase = value
    End Set
  End Property

#Region "Standard Properties"


#Region "IssueTeamMember Property Block"

  <VSEditor("tblIssueTeamMember", "IssueTeamMember")>
  Public Property IssueTeamMember() As Guid
    Get
      ' Values are taken in this order: the design-time value, then the loaded model, then the
      ' "ID" column of the lookup view model set up by InitLookupViewModel, and finally Nothing
      ' when neither object exists.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.IssueTeamMember
      End If
      If LKIssueTeamMemberViewModel IsNot Nothing Then
        Return LKIssueTeamMemberViewModel.GetValue(Of Guid)("ID")
      End If
      Return Nothing
    End Get
    Set(value As Guid)
      ' The setter reads ItemModel directly, so a model must be loaded or assigned before any
      ' write; Before keeps the old value so PropertyModified can be told what it changed from.
      Dim Before As Guid = ItemModel.IssueTeamMember
      If ChangePropertyValue(Of Guid)(ItemModel.IssueTeamMember, value, NameOf(IssueTeamMember)) Then
        RaisePropertyChanged(NameOf(IssueTeamMember))
      End If

      ' These steps run on every assignment, even when ChangePropertyValue reports no change, so
      ' writing back the current value still marks the model and the view model as modified.
      ItemModel.MarkAsModified

      ' Attached is only set by the constructor, which also adds this item to the parent's vmList,
      ' so an attached item is expected to have a non-null ParentCollection here.
      If Attached Then
        ParentCollection.Modified = True ' Flag in parent that property has been modified
      End If
      Modified = True

      ' Called last, after the model and every flag have been updated, so a handler sees the new
      ' value alongside the old one in Before.
      PropertyModified(Of Guid)(NameOf(IssueTeamMember), Before, True)
    End Set
  End Property

  ''' <summary>
  ''' UserGetLabelDsc fills LabelDsc through its reference argument and returns True when user code
  ''' overrides the label; otherwise the localised text for the key is used, with the English
  ''' default as fallback.
  ''' </summary>
  Public ReadOnly Property IssueTeamMember_Label As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("IssueTeamMember", LabelDsc) = False Then
        'If property label has not been re-defined then use the locale default
        LabelDsc = EnsembleViewModel.GetTextString("IssueTeamMember", "Issue Team Member")
      End If
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' User code decides first: ForceInvisible and ForceVisible return at once, DefaultFieldRules
  ''' shows the field in both view modes, and any other result falls through to the False below.
  ''' </summary>
  Public ReadOnly Property IssueTeamMember_Visible As Boolean
    Get

      'If forced invisible no further checks are needed
      Select Case UserCodeCheckVisibility("IssueTeamMember")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultFieldRules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            Return True
          Else
            Return True
          End If
      End Select

      'Default to invisible
      Return False

    End Get
  End Property

  ''' <summary>
  ''' In VB a String compared with = treats Nothing as equal to "", so a missing user tooltip and an
  ''' empty one both fall back to the fixed text.
  ''' </summary>
  Public ReadOnly Property IssueTeamMember_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("IssueTeamMember")
      If ToolTip = "" Then
        ToolTip = "Enter IssueTeamMember"
      End If

      Return ToolTip

    End Get

  End Property

#End Region

#Region "IssueTeam Property Block"

  <VSEditor("tblIssueTeamMember", "IssueTeam")>
  Public Property IssueTeam() As Guid
    Get
      ' Same lookup order as IssueTeamMember, except that the fallback reads the "IssueTeam"
      ' column of the lookup view model.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.IssueTeam
      End If
      If LKIssueTeamMemberViewModel IsNot Nothing Then
        Return LKIssueTeamMemberViewModel.GetValue(Of Guid)("IssueTeam")
      End If
      Return Nothing
    End Get
    Set(value As Guid)
      ' Same write path as IssueTeamMember: it needs a non-null ItemModel and flags the model, the
      ' parent and this view model on every assignment.
      Dim Before As Guid = ItemModel.IssueTeam
      If ChangePropertyValue(Of Guid)(ItemModel.IssueTeam, value, NameOf(IssueTeam)) Then
        RaisePropertyChanged(NameOf(IssueTeam))
      End If

      ItemModel.MarkAsModified

      If Attached Then
        ParentCollection.Modified = True ' Flag in parent that property has been modified
      End If
      Modified = True

      PropertyModified(Of Guid)(NameOf(IssueTeam), Before, True)
    End Set
  End Property

  ''' <summary>
  ''' The override key is "IssueTeam" and the locale fallback is "Issue Team".
  ''' </summary>
  Public ReadOnly Property IssueTeam_Label As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("IssueTeam", LabelDsc) = False Then
        'If property label has not been re-defined then use the locale default
        LabelDsc = EnsembleViewModel.GetTextString("IssueTeam", "Issue Team")
      End If
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Follows the same rules as IssueTeamMember_Visible: forced results win, default rules show the
  ''' field, anything else hides it.
  ''' </summary>
  Public ReadOnly Property IssueTeam_Visible As Boolean
    Get

      'If forced invisible no further checks are needed
      Select Case UserCodeCheckVisibility("IssueTeam")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultFieldRules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            Return True
          Else
            Return True
          End If
      End Select

      'Default to invisible
      Return False

    End Get
  End Property

  ''' <summary>
  ''' Falls back to fixed text when user code returns Nothing or "".
  ''' </summary>
  Public ReadOnly Property IssueTeam_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("IssueTeam")
      If ToolTip = "" Then
        ToolTip = "Enter IssueTeam"
      End If

      Return ToolTip

    End Get

  End Property

#End Region

#Region "UserID Property Block"

  <VSEditor("tblIssueTeamMember", "UserID")>
  Public Property UserID() As Guid
    Get
      ' Same lookup order as the other Guid properties, reading the "UserID" column when no model
      ' is loaded.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.UserID
      End If
      If LKIssueTeamMemberViewModel IsNot Nothing Then
        Return LKIssueTeamMemberViewModel.GetValue(Of Guid)("UserID")
      End If
      Return Nothing
    End Get
    Set(value As Guid)
      ' Changing UserID also changes which lookup entry UserID_UserLK resolves, since that getter
      ' rescans whenever its cached entry's ID differs from UserID.
      Dim Before As Guid = ItemModel.UserID
      If ChangePropertyValue(Of Guid)(ItemModel.UserID, value, NameOf(UserID)) Then
        RaisePropertyChanged(NameOf(UserID))
      End If

      ItemModel.MarkAsModified

      If Attached Then
        ParentCollection.Modified = True ' Flag in parent that property has been modified
      End If
      Modified = True

      PropertyModified(Of Guid)(NameOf(UserID), Before, True)
    End Set
  End Property

  ''' <summary>
  ''' The override key is "UserID" and the locale fallback is "User ID".
  ''' </summary>
  Public ReadOnly Property UserID_Label As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("UserID", LabelDsc) = False Then
        'If property label has not been re-defined then use the locale default
        LabelDsc = EnsembleViewModel.GetTextString("UserID", "User ID")
      End If
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Forced results win and the default rules show the field in both view modes.
  ''' </summary>
  Public ReadOnly Property UserID_Visible As Boolean
    Get

      'If forced invisible no further checks are needed
      Select Case UserCodeCheckVisibility("UserID")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultFieldRules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            Return True
          Else
            Return True
          End If
      End Select

      'Default to invisible
      Return False

    End Get
  End Property

  ''' <summary>
  ''' Falls back to fixed text when user code returns Nothing or "".
  ''' </summary>
  Public ReadOnly Property UserID_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("UserID")
      If ToolTip = "" Then
        ToolTip = "Enter UserID"
      End If

      Return ToolTip

    End Get

  End Property

#End Region


#End Region

  'Returns the FormWidth as User defined
  Public ReadOnly Property FormWidth As Integer
    Get
      ' A user-defined width is used only when positive, so zero or a negative value gives 800;
      ' UserGetFormWidth is called a second time to return the value.
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      End If
      Return 800
    End Get
  End Property

  'Returns the FormHeight as User defined
  Public ReadOnly Property FormHeight As Integer
    Get
      ' Same rule as FormWidth with a default of 300: for example, a user value of 0 gives 300 and
      ' a value of 450 gives 450.
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      End If
      Return 300
    End Get
  End Property

  Private WithEvents vmLK As ObservableCollection(Of ILKIssueTeamMemberViewModel)

  ''' <summary>
  ''' Casts the base LKViewModel, which InitLookupViewModel fills with an LKIssueTeamMemberViewModel
  ''' that has an empty model.
  ''' </summary>
  Public ReadOnly Property LKIssueTeamMemberViewModel As LKIssueTeamMemberViewModel
    Get
      Return MyBase.LKViewModel

    End Get
  End Property

#End Region

#Region "Constructor and Shared Factory Methods"

  ''' <summary>
  ''' Returns the ParentRecordCardViewModel declared in the ParentCollection
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      ' Delegates to the parent collection and returns Nothing for a standalone view model.
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentRecordCardViewModel
      End If

    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentContainerViewModel
      End If

    End Get
  End Property

  ''' <summary>
  ''' ParentCollection is assigned through the property so ParentListCollection is kept in step;
  ''' with Attach True the instance joins the parent's vmList before initialisation, so Attach True
  ''' needs a non-null collection.
  ''' </summary>
  Public Sub New(ParentCollection As IssueTeamMemberViewModelCollection, Attach As Boolean)

    'Set reference to parent collection
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach

    If Attach = True Then
      'Add to the list
      Me.ParentCollection.vmList.Add(Me)
    End If

    ViewModelInitialisation()

  End Sub

  ''' <summary>
  ''' Resets the tab selection and item type text; DefineMenuToolBar is skipped at design time.
  ''' </summary>
  Private Sub ViewModelInitialisation()
    Me.SelectedTabIndex = 0 'Set first tabitem active
    ItemTypeDsc = "IssueTeamMembers"

    'Define the menu items for this viewmodel
    If Bootstrapper.isDesignMode = False Then
      Me.DefineMenuToolBar()
    End If
  End Sub

#End Region

#Region "Shared Factory Methods"

#Region "DesignMode Factory Method"

  ''' <summary>
  ''' Each read builds a new instance, attached to a throwaway empty collection and holding an empty
  ''' model, so designer bindings have a model to read.
  ''' </summary>
  Public Shared ReadOnly Property IssueTeamMemberViewModel_DesignMode As IssueTeamMemberViewModel
    Get
      'Creates an instance of the ViewModel populated with dummy data 
      'when the system is in DesignMode i.e. being shown in the Visual Studio Designer

      'Create a ViewModel passing a new empty Model
      Dim ViewModel As IssueTeamMemberViewModel = New IssueTeamMemberViewModel(New IssueTeamMemberViewModelCollection, True)

      Dim NewModel As New IssueTeamMemberModel

      'Stick the model in the Viewmodel
      ViewModel.ItemModelBase = NewModel

      Return ViewModel

    End Get
  End Property

#End Region

#End Region

#Region "Custom Functions"

  ''' <summary>
  ''' Joins the resolved user's first and last names; with no linked user both parts are Nothing,
  ''' which VB's &amp; treats as empty, so the result is a single space.
  ''' </summary>
  Public ReadOnly Property IssueTeamMemberName As String
    Get
      Return UserID_FirstName & " " & UserID_LastName
    End Get
  End Property

#End Region

#Region "Overrides"

  ''' <summary>
  ''' Nothing to load for this record; GetItem still calls it after the model is assigned, so
  ''' loading added here would run at that point.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
  End Sub

  ''' <summary>
  ''' Creates the lookup view model with an empty model and stores it in the base LKViewModel, which
  ''' the Guid getters fall back to when ItemModel is Nothing.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    Dim LKVM As New LKIssueTeamMemberViewModel
    LKVM.LKIssueTeamMemberModel = New LKIssueTeamMemberModel
    LKViewModel = LKVM
  End Sub

  ''' <summary>
  ''' Stores the ID first because the parameterless overload reads Me.ID for the proxy call and for
  ''' the not-found message.
  ''' </summary>
  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' The mask is stored before the UpdateRequired check, so it is kept even when no load happens
  ''' and a new empty ServerReplyContext is returned.
  ''' </summary>
  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    'Load up the linked table records
    Me.IncludeDependantsMask = IncludeDependantsMask

    'Only do this if actually needed
    If Not UpdateRequired() Then
      Return New ServerReplyContext
    End If

    'Only load the lookups when viewmodel is the main entry
    If ParentCollection Is Nothing Then
      ' Lookups are loaded only when standalone, because the IssueTeamLK getter throws when a
      ' parent collection is set.
      LookupsLoaded = Await LoadLookups()
    End If

    BeforeGetItem()

    Dim IssueTeamMemberProxy As New IssueTeamMemberProxy

    Dim ServerReply = Await IssueTeamMemberProxy.GetIssueTeamMemberAsync(ID, False)

    If ServerReply.Success Then
      ' A successful reply with no model is turned into a failure that carries a not-found
      ' message, so callers only need to test Success.
      If ServerReply.Model Is Nothing Then
        ServerReply.ResultInformation = ""
        ServerReply.Success = False
        ServerReply.ErrorContext = New ErrorContext($"IssueTeamMember with ID {Me.ID} not found", "", "")
        Return ServerReply.ToServerReplyContext
      End If

      ' The model is assigned before LoadLinkedTables and AfterGetItem so both see the loaded
      ' record.
      Me.ItemModel = ServerReply.Model

      LoadLinkedTables()

      AfterGetItem()
      ' An empty property name asks listeners to re-read every property; Modified is cleared after
      ' this so the load itself does not leave the item flagged.
      RaisePropertyChanged("")
      Me.Modified = False

    End If

    ' A failed proxy reply is returned unchanged and the current model is left in place.
    Return ServerReply.ToServerReplyContext

  End Function

#End Region

#Region "Save"

  ''' <summary>
  ''' Saves the model in the edit form
  ''' </summary>
  ''' <returns></returns>
  Public Overrides Async Function Save() As Task(Of ServerReplyContext)

    'This is the code that should be run to validate the passed information - 
    'this should call the model validation routines too
    Dim Ctx As ServerReplyContext = OKToSave()

    ' Each stage returns its context at the first failure, so a failed validation or hook stops
    ' the save before the proxy update is sent.
    If Not Ctx.Success Then
      Return Ctx
    End If

    'Call any Pre Update User Code in the Zendevio user Code Modules
    Ctx = Await BeforeUpdateUserCode()

    If Not Ctx.Success Then
      Return Ctx
    End If

    Dim IssueTeamMemberProxy As New IssueTeamMemberProxy

    'Run the Proxy Update request
    'To update the TimeStamped details on the web server (needed for the LK table update later)
    Ctx = Await IssueTeamMemberProxy.UpdateIssueTeamMemberAsync(ItemModel, False)

    ' When the server update fails, the after hook, the flag reset and the sync update are all
    ' skipped and Modified stays set.
    If Not Ctx.Success Then
      Return Ctx
    End If

    'Call any Post Update User Code in the Zendevio user Code Modules
    Ctx = Await AfterUpdateUserCode()
    If Not Ctx.Success Then
      Return Ctx
    End If
    'Reset the Modification Flag if Update routine was successful
    Me.Modified = False

    ' Runs only after the after hook succeeds and reuses the same proxy; its outcome is not
    ' checked and Ctx from the after hook is what Save returns.
    Await UpdateLKData(IssueTeamMemberProxy)

    Return Ctx

  End Function

  ''' <summary>
  ''' Chooses the sync call from the model's own flags: added or modified sends an upsert of the
  ''' three Guids, deleted sends a delete by IssueTeamMember, and neither sends nothing.
  ''' </summary>
  Public Async Function UpdateLKData(IssueTeamMemberProxy As IssueTeamMemberProxy) As Task

    'Run the Proxy Sync Update request
    'To update the LK table
    If ItemModel.WasAddedOrModified Then
      ' Values are read through the properties, so they come from the saved ItemModel.
      Dim LKIssueTeamMember As New syncIssueTeamMemberModel With {
          .IssueTeamMember = Me.IssueTeamMember,
                                          .IssueTeam = Me.IssueTeam,
                                          .UserID = Me.UserID}

      Await IssueTeamMemberProxy.UpdateIssueTeamMemberToSyncAsync(True, LKIssueTeamMember, False)
    ElseIf ItemModel.WasDeleted Then
      Await IssueTeamMemberProxy.DeleteIssueTeamMemberToSyncAsync(True, Me.IssueTeamMember, False)
    End If

  End Function

#End Region

#Region "Lookup Lists"

#Region "Load Lookup Lists"

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)

    ' The flag is set before the first await, so a second call made while loading is in progress
    ' returns True straight away instead of loading again.
    If LookupsLoaded = True Then
      Return True
    End If

    LookupsLoaded = True

    'IssueTeam Lookup List - This loads it direct from the server
    Dim IssueTeamProxy As New IssueTeamProxy

    ' ConfigureAwait(False) lets the rest of the method continue on a thread-pool thread, so the
    ' list assignments and notifications below may be raised off the calling thread.
    Dim LookupListCtx = Await IssueTeamProxy.IssueTeamLookupAsync("", False).ConfigureAwait(False)

    ' A failed lookup gives an empty list rather than Nothing, so AvailableIssueTeamLK then
    ' returns an empty list.
    If LookupListCtx.Success Then

      Dim List As New List(Of LKIssueTeamViewModel)

      For Each item In LookupListCtx.ModelList

        ' Each returned model is wrapped in its own lookup view model, keeping the server order.
        Dim ViewModel As New LKIssueTeamViewModel
        ViewModel.LKIssueTeamModel = item

        List.Add(ViewModel)
      Next

      IssueTeamLK = List
    Else
      IssueTeamLK = New List(Of LKIssueTeamViewModel)
    End If

    ' Notifies the filtered list and the display name so bound selectors refresh.
    RaisePropertyChanged(NameOf(AvailableIssueTeamLK))
    RaisePropertyChanged("IssueTeam_DisplayName")
    RaisePropertyChanged("IssueTeam_DisplayName")
    'User Lookup List - This loads it direct from the server
    Dim UserProxy As New UserProxy

    ' The user list loads after the team list and follows the same rules: a failed call gives an
    ' empty list.
    Dim LookupListCtx2 = Await UserProxy.UserLookupAsync("", False).ConfigureAwait(False)

    If LookupListCtx2.Success Then

      Dim List As New List(Of LKUserViewModel)

      ' Each user model is wrapped in an LKUserViewModel, which UserID_UserLK later scans by ID.
      For Each item In LookupListCtx2.ModelList

        Dim ViewModel As New LKUserViewModel
        ViewModel.LKUserModel = item

        List.Add(ViewModel)
      Next

      UserLK = List
    Else
      UserLK = New List(Of LKUserViewModel)
    End If

    ' UserID_DisplayName changes because UserID_UserLK will now resolve against the new list.
    RaisePropertyChanged(NameOf(AvailableUserLK))
    RaisePropertyChanged("User_DisplayName")
    RaisePropertyChanged(NameOf(UserID_DisplayName))

    ' Always returns True, even when one or both lookups failed, so LookupsLoaded stays True and a
    ' later call will not retry.
    Return True

  End Function
#End Region

#Region "Properties to hold the Local Lookup Lists"

#Region "IssueTeamLK List property"

  'Holds the List of Available LK records supplied by the Parent (Collection or Collection Item) 
  'or Looked up locally from the ServerProxy in the LoadLookups Function

  Private m_IssueTeamLK As List(Of LKIssueTeamViewModel)

  ''' <summary>
  ''' Reading this list is only allowed when standalone; with a parent collection the getter throws,
  ''' while the setter still accepts a value.
  ''' </summary>
  Public Property IssueTeamLK As List(Of LKIssueTeamViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Throw New Exception("You cannot refer to " & NameOf(IssueTeamLK) & " When using this model with a parent collection")
      End If

      Return m_IssueTeamLK
    End Get
    Set(value As List(Of LKIssueTeamViewModel))
      ' A new list raises a change for IssueTeam so controls bound to the selection re-evaluate
      ' against it.
      If ChangePropertyValue(Of List(Of LKIssueTeamViewModel))(m_IssueTeamLK, value, "") Then
        RaisePropertyChanged(NameOf(IssueTeam))
      End If

    End Set

  End Property

  Public ReadOnly Property AvailableIssueTeamLK As List(Of LKIssueTeamViewModel)
    Get
      ' A non-null result from the base GetAvailableLK takes priority; otherwise the local list is
      ' filtered to entries whose Archive is False, and Nothing is returned when there is no list.
      Dim result = GetAvailableLK(Of LKIssueTeamViewModel)()
      If result IsNot Nothing Then
        Return result.ToList
      Else
        ' With a parent collection set and no base result, this read goes through the IssueTeamLK
        ' getter and throws.
        If IssueTeamLK IsNot Nothing Then
          Return IssueTeamLK.Where(Function(x) x.Archive = False).ToList
        Else
          Return Nothing
        End If

      End If
    End Get

  End Property
#End Region

#Region "UserLK List property"

  'Holds the List of Available LK records supplied by the Parent (Collection or Collection Item) 
  'or Looked up locally from the ServerProxy in the LoadLookups Function

  Private m_UserLK As List(Of LKUserViewModel)

  ''' <summary>
  ''' With a parent collection the parent's list is returned, so a value set here is stored locally
  ''' but is not seen until the item is standalone.
  ''' </summary>
  Public Property UserLK As List(Of LKUserViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.UserLK
      End If
      Return m_UserLK
    End Get
    Set(value As List(Of LKUserViewModel))
      ' A new list raises a change for UserID so bound selectors re-read the selection.
      If ChangePropertyValue(Of List(Of LKUserViewModel))(m_UserLK, value, "") Then
        RaisePropertyChanged(NameOf(UserID))
      End If

    End Set

  End Property

  Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
    Get
      ' The base GetAvailableLK result wins; otherwise entries with Archive True are removed, for
      ' example a list of five users with two archived yields three.
      Dim result = GetAvailableLK(Of LKUserViewModel)()
      If result IsNot Nothing Then
        Return result.ToList
      Else
        If UserLK IsNot Nothing Then
          Return UserLK.Where(Function(x) x.Archive = False).ToList
        Else
          Return Nothing
        End If

      End If
    End Get

  End Property
#End Region

#End Region

#Region "Linked table ViewModel Property"

  ''' <summary>
  ''' Cache of the user lookup entry last matched to UserID; it is kept while its ID still equals
  ''' UserID.
  ''' </summary>
  Private m_UserID_UserLK As LKUserViewModel

  ''' <summary>
  ''' The check uses GetType Is, so only a parent record card whose exact type is UserViewModel
  ''' supplies its own LKUserViewModel, and that entry is returned whatever UserID holds.
  ''' </summary>
  Public Property UserID_UserLK As LKUserViewModel
    Get
      'Always use the ParentCollection LK list if supplied (its more up to date)
      If ParentCollection IsNot Nothing AndAlso
         ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
         ParentCollection.ParentRecordCardViewModel.GetType Is GetType(UserViewModel) Then
        Return DirectCast(ParentCollection.ParentRecordCardViewModel, UserViewModel).LKUserViewModel
      End If

      ' Without a list to search there is nothing to resolve, so Nothing is returned and the cache
      ' is left untouched.
      If ParentCollection IsNot Nothing AndAlso ParentCollection.UserLK Is Nothing Then
        Return Nothing
      End If

      If ParentCollection Is Nothing AndAlso UserLK Is Nothing Then
        Return Nothing
      End If

      ' When UserID moves from user A to user B, the cached entry for A no longer matches, so it
      ' is cleared and the list is scanned again; the first entry with ID B wins, and no match
      ' leaves Nothing.
      If m_UserID_UserLK Is Nothing OrElse m_UserID_UserLK.ID <> UserID Then
        m_UserID_UserLK = Nothing
        If ParentCollection IsNot Nothing Then
          For Each vm In ParentCollection.UserLK
            If vm.ID = UserID Then
              m_UserID_UserLK = vm
              Exit For
            End If
          Next
        Else
          For Each vm In UserLK
            If vm.ID = UserID Then
              m_UserID_UserLK = vm
              Exit For
            End If
          Next
        End If

      End If

      Return m_UserID_UserLK

    End Get
    Set(value As LKUserViewModel)
      ' Assigning Nothing only clears the cache and leaves UserID unchanged, so the next read
      ' rescans the list.
      m_UserID_UserLK = value

      If m_UserID_UserLK Is Nothing = False Then
        ' The UserID setter already flags the model, the parent and this item; the flag set below
        ' adds to that and is not needed for the change to be recorded.
        If UserID <> m_UserID_UserLK.ID Then
          UserID = m_UserID_UserLK.ID

          If Attached Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If

        End If
      End If


    End Set
  End Property

  ''' <summary>
  ''' In design mode a placeholder is shown; otherwise the value comes from the resolved user entry,
  ''' and Nothing is returned when no entry resolves.
  ''' </summary>
  Public ReadOnly Property UserID_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      End If

      ' Every UserID_* reader below resolves through UserID_UserLK, so each read may trigger the
      ' list scan when the cache is stale.
      Dim LinkedVM = UserID_UserLK
      If LinkedVM Is Nothing Then
        Return Nothing
      End If

      Return LinkedVM.DisplayName

    End Get
  End Property

  <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
  Public ReadOnly Property UserID_EmailSignature As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EmailSignature Value)"
      End If

      ' Returns Nothing when no user entry resolves, which the visibility check treats the same as
      ' an empty signature.
      Dim LinkedVM = UserID_UserLK
      If LinkedVM Is Nothing Then
        Return Nothing
      End If

      Return LinkedVM.EmailSignature
    End Get

  End Property

  Public ReadOnly Property UserID_EmailSignature_Label As String
    Get
      ' The override key carries the UserID_ prefix, while the locale lookup uses the plain field
      ' name.
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("UserID_EmailSignature", LabelDsc) = False Then
        'If property label has not been re-defined then use the locale default
        LabelDsc = EnsembleViewModel.GetTextString("EmailSignature", "Email Signature")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_EmailSignature_Visible As Boolean
    Get

      'If forced invisible no further checks are needed
      Select Case UserCodeCheckVisibility("UserID_EmailSignature")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultFieldRules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In display mode an empty or missing signature hides the field; VB's = treats Nothing
            ' as "", so having no linked user also hides it.
            If UserID_EmailSignature = "" Then
              Return False
            Else
              Return True
            End If

          Else
            Return True
          End If
      End Select

      'Default to invisible
      Return False

    End Get
  End Property

  <VSEditor("tblUser", "LicenceAllocated")>
  Public ReadOnly Property UserID_LicenceAllocated As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If

      ' Returning Nothing from a Boolean property yields False, so having no linked user reads the
      ' same as no licence allocated.
      Dim LinkedVM = UserID_UserLK
      If LinkedVM Is Nothing Then
        Return Nothing
      End If

      Return LinkedVM.LicenceAllocated
    End Get

  End Property

  Public ReadOnly Property UserID_LicenceAllocated_Label As String
    Get
      Dim LabelDsc As String = ""
      ' The override key carries the UserID_ prefix; the locale key is the plain field name.
      If UserGetLabelDsc("UserID_LicenceAllocated", LabelDsc) = False Then
        'If property label has not been re-defined then use the locale default
        LabelDsc = EnsembleViewModel.GetTextString("LicenceAllocated", "Licence Allocated")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_LicenceAllocated_Visible As Boolean
    Get

      'If forced invisible no further checks are needed
      Select Case UserCodeCheckVisibility("UserID_LicenceAllocated")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultFieldRules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            Return True
          Else
            Return True
          End If
      End Select

      'Default to invisible
      Return False

    End Get
  End Property

  <VSEditor("tblUser", "Theme", MaxLength:=50)>
  Public ReadOnly Property UserID_Theme As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Theme Value)"
      End If

      ' Same resolution as the other user fields: Nothing when no entry matches UserID.
      Dim LinkedVM = UserID_UserLK
      If LinkedVM Is Nothing Then
        Return Nothing
      End If

      Return LinkedVM.Theme
    End Get

  End Property

  Public ReadOnly Property UserID_Theme_Label As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("UserID_Theme", LabelDsc) = False Then
        'If property label has not been re-defined then use the locale default
        LabelDsc = EnsembleViewModel.GetTextString("Theme", "Theme")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_Theme_Visible As Boolean
    Get

      'If forced invisible no further checks are needed
      Select Case UserCodeCheckVisibility("UserID_Theme")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultFieldRules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Display mode hides an empty theme or a missing user; edit mode always shows the
            ' field.
            If UserID_Theme = "" Then
              Return False
            Else
              Return True
            End If

          Else
            Return True
          End If
      End Select

      'Default to invisible
      Return False

    End Get
  End Property

  <VSEditor("tblContact", "WorkEmail", maxlength:=100)>
  Public ReadOnly Property UserID_WorkEmail As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(WorkEmail Value)"
      End If

      ' Reads from the same resolved user entry as the other UserID_* properties.
      Dim LinkedVM = UserID_UserLK
      If LinkedVM Is Nothing Then
        Return Nothing
      End If

      Return LinkedVM.WorkEmail
    End Get

  End Property

  Public ReadOnly Property UserID_WorkEmail_Label As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("UserID_WorkEmail", LabelDsc) = False Then
        'If property label has not been re-defined then use the locale default
        LabelDsc = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_WorkEmail_Visible As Boolean
    Get

      'If forced invisible no further checks are needed
      Select Case UserCodeCheckVisibility("UserID_WorkEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultFieldRules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Display mode hides the field when the work email is empty or no user resolves.
            If UserID_WorkEmail = "" Then
              Return False
            Else
              Return True
            End If

          Else
            Return True
          End If
      End Select

      'Default to invisible
      Return False

    End Get
  End Property

  <VSEditor("tblContact", "Email", maxlength:=100)>
  Public ReadOnly Property UserID_Email As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Email Value)"
      End If

      ' Nothing when no user entry resolves.
      Dim LinkedVM = UserID_UserLK
      If LinkedVM Is Nothing Then
        Return Nothing
      End If

      Return LinkedVM.Email
    End Get

  End Property

  Public ReadOnly Property UserID_Email_Label As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("UserID_Email", LabelDsc) = False Then
        'If property label has not been re-defined then use the locale default
        LabelDsc = EnsembleViewModel.GetTextString("Email", "Email")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_Email_Visible As Boolean
    Get

      'If forced invisible no further checks are needed
      Select Case UserCodeCheckVisibility("UserID_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultFieldRules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Hidden in display mode when empty or unresolved, shown otherwise.
            If UserID_Email = "" Then
              Return False
            Else
              Return True
            End If

          Else
            Return True
          End If
      End Select

      'Default to invisible
      Return False

    End Get
  End Property

  <VSEditor("tblContact", "Title", maxlength:=10)>
  Public ReadOnly Property UserID_Title As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Title Value)"
      End If

      ' Nothing when no user entry resolves.
      Dim LinkedVM = UserID_UserLK
      If LinkedVM Is Nothing Then
        Return Nothing
      End If

      Return LinkedVM.Title
    End Get

  End Property

  Public ReadOnly Property UserID_Title_Label As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("UserID_Title", LabelDsc) = False Then
        'If property label has not been re-defined then use the locale default
        LabelDsc = EnsembleViewModel.GetTextString("Title", "Title")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_Title_Visible As Boolean
    Get

      'If forced invisible no further checks are needed
      Select Case UserCodeCheckVisibility("UserID_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultFieldRules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Hidden in display mode when the title is empty or no user resolves.
            If UserID_Title = "" Then
              Return False
            Else
              Return True
            End If

          Else
            Return True
          End If
      End Select

      'Default to invisible
      Return False

    End Get
  End Property

  <VSEditor("tblContact", "FirstName", maxlength:=30)>
  Public ReadOnly Property UserID_FirstName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FirstName Value)"
      End If

      ' Also used by IssueTeamMemberName, so an unresolved user gives an empty first part there.
      Dim LinkedVM = UserID_UserLK
      If LinkedVM Is Nothing Then
        Return Nothing
      End If

      Return LinkedVM.FirstName
    End Get

  End Property

  Public ReadOnly Property UserID_FirstName_Label As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("UserID_FirstName", LabelDsc) = False Then
        'If property label has not been re-defined then use the locale default
        LabelDsc = EnsembleViewModel.GetTextString("FirstName", "First Name")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_FirstName_Visible As Boolean
    Get

      'If forced invisible no further checks are needed
      Select Case UserCodeCheckVisibility("UserID_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultFieldRules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Hidden in display mode when empty or unresolved.
            If UserID_FirstName = "" Then
              Return False
            Else
              Return True
            End If

          Else
            Return True
          End If
      End Select

      'Default to invisible
      Return False

    End Get
  End Property

  <VSEditor("tblContact", "LastName", maxlength:=30)>
  Public ReadOnly Property UserID_LastName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LastName Value)"
      End If

      ' Also used by IssueTeamMemberName for the part after the space.
      Dim LinkedVM = UserID_UserLK
      If LinkedVM Is Nothing Then
        Return Nothing
      End If

      Return LinkedVM.LastName
    End Get

  End Property

  Public ReadOnly Property UserID_LastName_Label As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("UserID_LastName", LabelDsc) = False Then
        'If property label has not been re-defined then use the locale default
        LabelDsc = EnsembleViewModel.GetTextString("LastName", "Last Name")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_LastName_Visible As Boolean
    Get

      'If forced invisible no further checks are needed
      Select Case UserCodeCheckVisibility("UserID_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultFieldRules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Hidden in display mode when empty or unresolved.
            If UserID_LastName = "" Then
              Return False
            Else
              Return True
            End If

          Else
            Return True
          End If
      End Select

      'Default to invisible
      Return False

    End Get
  End Property

  <VSEditor("tblContact", "Mobile1", maxlength:=20)>
  Public ReadOnly Property UserID_Mobile1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Mobile1 Value)"
      End If

      ' Nothing when no user entry resolves.
      Dim LinkedVM = UserID_UserLK
      If LinkedVM Is Nothing Then
        Return Nothing
      End If

      Return LinkedVM.Mobile1
    End Get

  End Property

  Public ReadOnly Property UserID_Mobile1_Label As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("UserID_Mobile1", LabelDsc) = False Then
        'If property label has not been re-defined then use the locale default
        LabelDsc = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_Mobile1_Visible As Boolean
    Get

      'If forced invisible no further checks are needed
      Select Case UserCodeCheckVisibility("UserID_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultFieldRules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Hidden in display mode when empty or unresolved.
            If UserID_Mobile1 = "" Then
              Return False
            Else
              Return True
            End If

          Else
            Return True
          End If
      End Select

      'Default to invisible
      Return False

    End Get
  End Property

  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property UserID_ZendevioContactID As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' For this nullable Guid, Return Nothing gives a value with no content, which the visibility
      ' check below tests with HasValue.
      Dim LinkedVM = UserID_UserLK
      If LinkedVM Is Nothing Then
        Return Nothing
      End If

      Return LinkedVM.ZendevioContactID
    End Get

  End Property

  Public ReadOnly Property UserID_ZendevioContactID_Label As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("UserID_ZendevioContactID", LabelDsc) = False Then
        'If property label has not been re-defined then use the locale default
        LabelDsc = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_ZendevioContactID_Visible As Boolean
    Get

      'If forced invisible no further checks are needed
      Select Case UserCodeCheckVisibility("UserID_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultFieldRules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' A missing user and a user without this ID both hide the field in display mode.
            If UserID_ZendevioContactID.HasValue = False Then
              Return False
            Else
              Return True
            End If

          Else
            Return True
          End If
      End Select

      'Default to invisible
      Return False

    End Get
  End Property

  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property UserID_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If

      ' Returning Nothing from a Boolean yields False, so an unresolved user reads as not blocked.
      Dim LinkedVM = UserID_UserLK
      If LinkedVM Is Nothing Then
        Return Nothing
      End If

      Return LinkedVM.BlockAllCommunication
    End Get

  End Property

  Public ReadOnly Property UserID_BlockAllCommunication_Label As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("UserID_BlockAllCommunication", LabelDsc) = False Then
        'If property label has not been re-defined then use the locale default
        LabelDsc = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_BlockAllCommunication_Visible As Boolean
    Get

      'If forced invisible no further checks are needed
      Select Case UserCodeCheckVisibility("UserID_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultFieldRules
          ' Shown in both view modes under default rules, because a False value is still
          ' meaningful.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            Return True
          Else
            Return True
          End If
      End Select

      'Default to invisible
      Return False

    End Get
  End Property

  <VSEditor("tblUser", "Archive")>
  Public ReadOnly Property UserID_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If

      ' An unresolved user reads as False through the Boolean Nothing conversion.
      Dim LinkedVM = UserID_UserLK
      If LinkedVM Is Nothing Then
        Return Nothing
      End If

      Return LinkedVM.Archive
    End Get

  End Property

  Public ReadOnly Property UserID_Archive_Label As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("UserID_Archive", LabelDsc) = False Then
        'If property label has not been re-defined then use the locale default
        LabelDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_Archive_Visible As Boolean
    Get

      'If forced invisible no further checks are needed
      Select Case UserCodeCheckVisibility("UserID_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultFieldRules
          ' Shown in both view modes under default rules, like the other Boolean fields.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            Return True
          Else
            Return True
          End If
      End Select

      'Default to invisible
      Return False

    End Get
  End Property


#End Region


#End Region


End Class
