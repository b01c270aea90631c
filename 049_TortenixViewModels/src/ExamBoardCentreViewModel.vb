' View model for a single exam board centre record, exposing its four fields to data binding along
' with a label, tooltip and visibility flag for each. Field getters read the loaded item model
' first and fall back to the lookup view model when no model is loaded. Setters write straight
' into the item model and propagate a modified flag up to the parent collection when attached.
' GetItem loads the record through a proxy, Save writes it back and then pushes a sync copy, and a
' standalone instance also loads the exam board lookup list for selection.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels

Public Class ExamBoardCentreViewModel
  Inherits ListModifyItemBaseViewModel


  ''' <summary>
  ''' When Attach is True the parent collection must be non-null, because the instance adds itself
  ''' to the parent's vmList straight away.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As ExamBoardCentreViewModelCollection, ByVal Attach As Boolean)
    ' Assigning through the property rather than the field also sets the base class
    ' ParentListCollection.
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach
    If Attach Then Me.ParentCollection.vmList.Add(Me)

    ViewModelInitialisation()
  End Sub

  Private m_ParentCollection As ExamBoardCentreViewModelCollection
  Public Property ParentCollection As ExamBoardCentreViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(value As ExamBoardCentreViewModelCollection)
      ' The change is checked with an empty property name, and the notification and base mirror
      ' run only when the reference really changed.
      If Me.ChangePropertyValue(Of ExamBoardCentreViewModelCollection)(m_ParentCollection, value, "") Then
        Me.RaisePropertyChanged("ParentCollection")
        MyBase.ParentListCollection = value
      End If
    End Set
  End Property


  ''' <summary>
  ''' The menu toolbar is skipped in design mode so the designer can build the view without the
  ''' runtime menu setup.
  ''' </summary>
  Private Sub ViewModelInitialisation()
    SelectedTabIndex = 0
    ItemTypeDsc = "ExamBoardCentres"

    If Not Bootstrapper.isDesignMode Then
      Me.DefineMenuToolBar()
    End If

  End Sub

  ''' <summary>
  ''' No linked tables exist for this item, yet GetItem still calls this hook after every successful
  ''' load.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
  End Sub
  ''' <summary>
  ''' Installs a lookup view model holding a blank lookup model, which the field getters fall back
  ''' to when no item model has been loaded.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    Dim vmLKSingle As New LKExamBoardCentreViewModel
    vmLKSingle.LKExamBoardCentreModel = New LKExamBoardCentreModel()
    LKViewModel = vmLKSingle
  End Sub


#Region "IList Data Definitions"

  <VSEditor("tblExamBoardCentre", "ExamBoardCentre")>
  Public Overloads Property ExamBoardCentre As Guid
    Get
      ' Design mode returns a fixed value so the designer never touches server data.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Read order is the item model, then the lookup view model by its column name (here "ID"),
      ' and otherwise Nothing, which VB turns into the Guid default.
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ExamBoardCentre
      ElseIf Me.LKExamBoardCentreViewModel IsNot Nothing Then
        Return Me.LKExamBoardCentreViewModel.GetValue(Of Guid)("ID")
      Else
        Return Nothing
      End If

    End Get
    Set(ByVal value As Guid)
      ' The setter reads ItemModel with no null check, so an item model must be loaded before this
      ' property is assigned.
      Dim OldValue As Guid = Me.ItemModel.ExamBoardCentre
      If Me.ChangePropertyValue(Of Guid)(ItemModel.ExamBoardCentre, value, "ExamBoardCentre") Then
        Me.RaisePropertyChanged("ExamBoardCentre")
      End If
      ' The change notification fires only when ChangePropertyValue reports a difference. The
      ' item, the parent collection and this view model are marked modified whatever the result,
      ' so assigning an unchanged value still flags the record as edited.
      ItemModel.MarkAsModified()

      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Modified = True

      ' PropertyModified receives the value captured before the change, so user code can compare
      ' old and new.
      PropertyModified(Of Guid)("ExamBoardCentre", OldValue, True)

    End Set
  End Property
  Public ReadOnly Property ExamBoardCentre_Label() As String
    Get
      Dim ResultString As String = ""
      ' A user-defined label takes priority, and otherwise the text store is looked up by field
      ' key with the English default as fallback.
      If Not UserGetLabelDsc("ExamBoardCentre", ResultString) Then
        ResultString = ViewModels.EnsembleViewModel.GetTextString("ExamBoardCentre", "Exam Board Centre")
      End If
      Return ResultString
    End Get
  End Property
  Public ReadOnly Property ExamBoardCentre_Visible() As Boolean

    Get
      ' The field is shown for AlwaysVisible and for HideIfBlankOnViewOnly, and hidden for
      ' NotVisible or any unrecognised setting.
      Select Case UserCodeCheckVisibility("ExamBoardCentre")
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfBlankOnViewOnly
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select

    End Get
  End Property
  Public ReadOnly Property ExamBoardCentre_ToolTip() As String
    Get
      Dim ResultString As String = Me.UserDefinedToolTip("ExamBoardCentre")
      ' An empty user tooltip falls back to a fixed "Enter ..." prompt.
      If ResultString = "" Then ResultString = "Enter ExamBoardCentre"
      Return ResultString
    End Get
  End Property
  <VSEditor("tblExamBoardCentre", "ExamBoardCentreDsc", MaxLength:=100)>
  Public Overloads Property ExamBoardCentreDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ExamBoardCentreDsc Value)"
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ExamBoardCentreDsc
      ElseIf Me.LKExamBoardCentreViewModel IsNot Nothing Then
        Return Me.LKExamBoardCentreViewModel.GetValue(Of String)("ExamBoardCentreDsc")
      Else
        Return Nothing
      End If

    End Get
    Set(ByVal value As String)
      ' Assigning Nothing is ignored entirely: the model is not changed, nothing is marked
      ' modified and no notification is raised.
      If value IsNot Nothing Then
        Dim OldValue As String = Me.ItemModel.ExamBoardCentreDsc
        If Me.ChangePropertyValue(Of String)(ItemModel.ExamBoardCentreDsc, value, "ExamBoardCentreDsc") Then
          Me.RaisePropertyChanged("ExamBoardCentreDsc")
        End If
        ItemModel.MarkAsModified()

        If Me.Attached Then
          Me.ParentCollection.Modified = True
        End If
        Modified = True

        PropertyModified(Of String)("ExamBoardCentreDsc", OldValue, True)

      End If
    End Set
  End Property
  Public ReadOnly Property ExamBoardCentreDsc_Label() As String
    Get
      Dim ResultString As String = ""
      If Not UserGetLabelDsc("ExamBoardCentreDsc", ResultString) Then
        ResultString = ViewModels.EnsembleViewModel.GetTextString("ExamBoardCentreDsc", "Exam Board Centre")
      End If
      Return ResultString
    End Get
  End Property
  Public ReadOnly Property ExamBoardCentreDsc_Visible() As Boolean

    Get
      Select Case UserCodeCheckVisibility("ExamBoardCentreDsc")
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        ' Only this field actually hides when blank. In View mode an empty description returns
        ' False, and in any other mode the field stays visible so it can be filled in.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfBlankOnViewOnly
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ExamBoardCentreDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select

    End Get
  End Property
  Public ReadOnly Property ExamBoardCentreDsc_ToolTip() As String
    Get
      Dim ResultString As String = Me.UserDefinedToolTip("ExamBoardCentreDsc")
      If ResultString = "" Then ResultString = "Enter ExamBoardCentreDsc"
      Return ResultString
    End Get
  End Property
  <VSEditor("tblExamBoardCentre", "ExamBoard")>
  Public Overloads Property ExamBoard As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ExamBoard
      ElseIf Me.LKExamBoardCentreViewModel IsNot Nothing Then
        Return Me.LKExamBoardCentreViewModel.GetValue(Of Guid)("ExamBoard")
      Else
        Return Nothing
      End If

    End Get
    Set(ByVal value As Guid)
      Dim OldValue As Guid = Me.ItemModel.ExamBoard
      If Me.ChangePropertyValue(Of Guid)(ItemModel.ExamBoard, value, "ExamBoard") Then
        Me.RaisePropertyChanged("ExamBoard")
      End If
      ItemModel.MarkAsModified()

      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Modified = True

      PropertyModified(Of Guid)("ExamBoard", OldValue, True)

    End Set
  End Property
  Public ReadOnly Property ExamBoard_Label() As String
    Get
      Dim ResultString As String = ""
      If Not UserGetLabelDsc("ExamBoard", ResultString) Then
        ResultString = ViewModels.EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")
      End If
      Return ResultString
    End Get
  End Property
  Public ReadOnly Property ExamBoard_Visible() As Boolean

    Get
      Select Case UserCodeCheckVisibility("ExamBoard")
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfBlankOnViewOnly
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select

    End Get
  End Property
  Public ReadOnly Property ExamBoard_ToolTip() As String
    Get
      Dim ResultString As String = Me.UserDefinedToolTip("ExamBoard")
      If ResultString = "" Then ResultString = "Enter ExamBoard"
      Return ResultString
    End Get
  End Property
  ''' <summary>
  ''' A Boolean getter that falls through to Nothing yields False.
  ''' </summary>
  <VSEditor("tblExamBoardCentre", "Archive")>
  Public Overloads Property Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.Archive
      ElseIf Me.LKExamBoardCentreViewModel IsNot Nothing Then
        Return Me.LKExamBoardCentreViewModel.GetValue(Of Boolean)("Archive")
      Else
        Return Nothing
      End If

    End Get
    Set(ByVal value As Boolean)
      Dim OldValue As Boolean = Me.ItemModel.Archive
      If Me.ChangePropertyValue(Of Boolean)(ItemModel.Archive, value, "Archive") Then
        Me.RaisePropertyChanged("Archive")
      End If
      ItemModel.MarkAsModified()

      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Modified = True

      PropertyModified(Of Boolean)("Archive", OldValue, True)

    End Set
  End Property
  Public ReadOnly Property Archive_Label() As String
    Get
      Dim ResultString As String = ""
      If Not UserGetLabelDsc("Archive", ResultString) Then
        ResultString = ViewModels.EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return ResultString
    End Get
  End Property
  Public ReadOnly Property Archive_Visible() As Boolean

    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfBlankOnViewOnly
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select

    End Get
  End Property
  Public ReadOnly Property Archive_ToolTip() As String
    Get
      Dim ResultString As String = Me.UserDefinedToolTip("Archive")
      If ResultString = "" Then ResultString = "Enter Archive"
      Return ResultString
    End Get
  End Property
  Public ReadOnly Property FormWidth As Integer
    Get
      ' A user-configured width is used only when it is positive, so 0 or -5 both give the default
      ' of 800.
      If Me.UserGetFormWidth > 0 Then
        Return Me.UserGetFormWidth
      End If
      Return 800
    End Get
  End Property
  Public ReadOnly Property FormHeight As Integer
    Get
      ' Height follows the same rule as FormWidth, with a default of 320.
      If Me.UserGetFormHeight > 0 Then
        Return Me.UserGetFormHeight
      End If
      Return 320
    End Get
  End Property
#End Region

  Public Property ItemModel As ExamBoardCentreModel
    Get
      ' The item model is stored in the base class ItemModelBase. CType throws if that base slot
      ' holds a different model type.
      Return CType(ItemModelBase, ExamBoardCentreModel)
    End Get
    Set(ByVal value As ExamBoardCentreModel)
      ItemModelBase = value
    End Set
  End Property

  Private Property vmLK As ObservableCollection(Of ILKExamBoardCentreViewModel)

  ''' <summary>
  ''' This is the same object InitLookupViewModel stored in LKViewModel, cast to its concrete type.
  ''' </summary>
  Public ReadOnly Property LKExamBoardCentreViewModel As LKExamBoardCentreViewModel
    Get
      Return CType(Me.LKViewModel, LKExamBoardCentreViewModel)
    End Get
  End Property

  ''' <summary>
  ''' Delegates to the parent collection and returns Nothing for a detached instance.
  ''' </summary>
  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentRecordCardViewModel
      End If
    End Get
  End Property
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property
  ''' <summary>
  ''' Stores the ID first because the parameterless overload fetches by Me.ID.
  ''' </summary>
  Public Overrides Async Function GetItem(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask:=IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask

    ' When no update is required a fresh reply is returned without contacting the server.
    If UpdateRequired() = False Then
      Return New ServerReplyContext
    End If

    ' An attached instance jumps past lookup loading, since ExamBoardLK is unavailable when a
    ' parent collection is present.
    If Not Me.ParentCollection Is Nothing Then GoTo CollectionAttached

    Me.LookupsLoaded = Await LoadLookups()
CollectionAttached:
    BeforeGetItem()
    Dim ExamBoardCentreProxy As New ExamBoardCentreProxy

    Dim ExamBoardCentreReply As ServerModelReplyContext(Of ExamBoardCentreModel) = Await ExamBoardCentreProxy.GetExamBoardCentreAsync(Me.ID, False)

    If ExamBoardCentreReply.Success Then
      ' A successful call with no model is rewritten into a failure carrying a "not found" error
      ' that includes the requested ID.
      If ExamBoardCentreReply.Model Is Nothing Then
        ExamBoardCentreReply.ResultInformation = ""
        ExamBoardCentreReply.Success = False
        ExamBoardCentreReply.ErrorContext = New ErrorContext(String.Format("ExamBoardCentre with ID {0} not found", Me.ID), "", "")
        Return ExamBoardCentreReply.ToServerReplyContext

      End If
      ItemModel = ExamBoardCentreReply.Model

      LoadLinkedTables()

      AfterGetItem()

      ' An empty property name tells bound views that every property changed, so all fields,
      ' labels and visibility flags refresh together.
      RaisePropertyChanged("")
      ' Modified is cleared last so that loading the record does not count as an edit.
      Modified = False
    End If
    ' A failed reply is returned unchanged and the current model is left as it was.
    Return ExamBoardCentreReply.ToServerReplyContext
  End Function
  ''' <summary>
  ''' The steps run in a fixed chain: OKToSave, BeforeUpdateUserCode, the server update,
  ''' AfterUpdateUserCode, then clearing Modified and syncing. The first failed step's reply is
  ''' returned, and Modified stays True in that case.
  ''' </summary>
  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    Dim ServerReply As ServerReplyContext = OKToSave()
    If Not ServerReply.Success Then
      Return ServerReply
    End If
    ServerReply = Await BeforeUpdateUserCode()

    If ServerReply.Success Then
      Dim ExamBoardCentreProxy As New ExamBoardCentreProxy
      ServerReply = Await ExamBoardCentreProxy.UpdateExamBoardCentreAsync(ItemModel, False)

      If ServerReply.Success Then
        ServerReply = Await AfterUpdateUserCode()

        If ServerReply.Success Then
          Modified = False
          Await UpdateLKData(ExamBoardCentreProxy)
        End If
      End If
    End If

    Return ServerReply

  End Function

  ''' <summary>
  ''' Chooses the sync action from the model state: added or modified items send a sync model built
  ''' from the current property values, deleted items send only the key, and anything else sends
  ''' nothing. Both replies are discarded, so a sync failure does not change Save's result.
  ''' </summary>
  Public Async Function UpdateLKData(ExamBoardCentreProxy As ExamBoardCentreProxy) As Task

    If ItemModel.WasAddedOrModified Then
      Dim ExamBoardCentreLK As New syncExamBoardCentreModel
      ExamBoardCentreLK.ExamBoardCentre = Me.ExamBoardCentre
      ExamBoardCentreLK.ExamBoardCentreDsc = Me.ExamBoardCentreDsc
      ExamBoardCentreLK.ExamBoard = Me.ExamBoard
      ExamBoardCentreLK.Archive = Me.Archive
      Dim LKReply = Await ExamBoardCentreProxy.UpdateExamBoardCentreToSyncAsync(True, ExamBoardCentreLK, False)
    ElseIf ItemModel.WasDeleted Then
      Dim LKReply = Await ExamBoardCentreProxy.DeleteExamBoardCentreToSyncAsync(True, Me.ExamBoardCentre, False)

    End If

  End Function


#Region "Lookups"

  Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
  Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
    Get
      ' Lookup lists belong only to standalone instances, so reading this from an attached
      ' instance throws.
      If Me.ParentCollection IsNot Nothing Then Throw New Exception("You cannot refer to ExamBoardLK When using this model with a parent collection")
      Return m_ExamBoardLK
    End Get
    Set(value As List(Of LKExamBoardViewModel))
      ' Raises a change for ExamBoard rather than for this list, so controls bound to the selected
      ' board re-evaluate against the new list.
      If Me.ChangePropertyValue(Of List(Of LKExamBoardViewModel))(m_ExamBoardLK, value, "") Then RaisePropertyChanged("ExamBoard")
    End Set
  End Property
  Public ReadOnly Property AvailableExamBoardLK() As List(Of LKExamBoardViewModel)
    Get
      ' Entries from GetAvailableLK take priority. Otherwise archived boards are filtered out of
      ' ExamBoardLK, whose getter throws when a parent collection is attached.
      Dim result = GetAvailableLK(Of LKExamBoardViewModel)()
      If result IsNot Nothing Then
        Return result.ToList
      Else
        If ExamBoardLK IsNot Nothing Then
          Return ExamBoardLK.Where(Function(x) Not x.Archive).ToList
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)

    If Not Me.LookupsLoaded Then
      ' The flag is set before the first await so that a second call made while loading is still
      ' running does not start another load.
      Me.LookupsLoaded = True


      Dim ExamBoardProxy As New ExamBoardProxy
      ' ConfigureAwait(False) lets the rest of this method, including the property notifications,
      ' continue on a thread other than the caller's.
      Dim ExamBoardLookupReply As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await ExamBoardProxy.ExamBoardLookupAsync("", False).ConfigureAwait(False)
      Dim ExamBoardVMList As New List(Of LKExamBoardViewModel)
      If ExamBoardLookupReply.Success Then
        For Each row In ExamBoardLookupReply.ModelList
          Dim tmpLKExamBoardViewModel As New LKExamBoardViewModel
          tmpLKExamBoardViewModel.LKExamBoardModel = row
          ExamBoardVMList.Add(tmpLKExamBoardViewModel)
        Next
        ExamBoardLK = ExamBoardVMList
      Else
        ' A failed lookup leaves an empty list rather than Nothing, so AvailableExamBoardLK
        ' returns an empty selection instead of Nothing.
        ExamBoardLK = New List(Of LKExamBoardViewModel)
      End If
      RaisePropertyChanged("AvailableExamBoardLK")
      RaisePropertyChanged("ExamBoard_DisplayName")
      RaisePropertyChanged("ExamBoard_DisplayName")
    End If

    ' The result is True in every case, including a failed lookup, and GetItem stores it in
    ' LookupsLoaded.
    Return True
  End Function

#End Region

  Public Shared ReadOnly Property ExamBoardCentreViewModel_DesignMode() As ExamBoardCentreViewModel
    Get
      ' Builds an attached instance over a new empty collection with a blank model, so designers
      ' can bind to it without a server.
      Dim ResultVM As New ExamBoardCentreViewModel(New ExamBoardCentreViewModelCollection, True)
      Dim ItemModel As New ExamBoardCentreModel()
      ResultVM.ItemModelBase = ItemModel
      Return ResultVM
    End Get
  End Property


End Class
