' Wraps one audition/exam-board link record (its own Guid, an audition Guid and an exam-board
' Guid) as a bindable item, either standing alone or inside an
' AuditionExamBoardViewModelCollection. The Guid properties read from the loaded ItemModel or,
' before one exists, from the lookup view model made by InitLookupViewModel; their setters write
' into ItemModel and push the modified flag up to the parent collection when attached. GetItem
' fetches the record through AuditionExamBoardProxy, and Save runs the user-code hooks around the
' proxy update and then mirrors the change into the sync table. Foreign-key lookup lists come from
' the parent collection when there is one; otherwise LoadLookups fetches them once per instance.
Option Strict On
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Linq
Imports System.Threading.Tasks

Imports Zendevio
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Tortenix
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
#Region "View Model"

Public Class AuditionExamBoardViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Parent Collection & Model"

  ''' <summary>
  ''' Backing field only; assign through ParentCollection so the base class's ParentListCollection
  ''' stays pointing at the same collection.
  ''' </summary>
  Private m_ParentCollection As AuditionExamBoardViewModelCollection

  Public Property ParentCollection As AuditionExamBoardViewModelCollection
    Get
      Return Me.m_ParentCollection
    End Get
    Set(ByVal value As AuditionExamBoardViewModelCollection)
      ' The base list reference is updated only when the value really changed, so assigning the
      ' same collection again raises nothing and leaves the base untouched.
      If Me.ChangePropertyValue(Of AuditionExamBoardViewModelCollection)(Me.m_ParentCollection, value, "") Then
        Me.RaisePropertyChanged("ParentCollection")
        MyBase.ParentListCollection = value
      End If
    End Set
  End Property

  Public Property ItemModel As AuditionExamBoardModel
    Get
      ' The item model is stored in the base class; this cast assumes nothing but an
      ' AuditionExamBoardModel is ever put into ItemModelBase.
      Return DirectCast(MyBase.ItemModelBase, AuditionExamBoardModel)
    End Get
    Set(ByVal value As AuditionExamBoardModel)
      MyBase.ItemModelBase = value
    End Set
  End Property

#End Region

#Region "Properties"

#Region "AuditionExamBoard property"

  <VSEditor("tblAuditionExamBoard", "AuditionExamBoard")>
  Public Property AuditionExamBoard() As Guid
    Get
      ' In design mode the getter returns a fixed Guid without touching the model or the lookup.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.AuditionExamBoard
        ElseIf Me.LKAuditionExamBoardViewModel IsNot Nothing Then
          Return Me.LKAuditionExamBoardViewModel.GetValue(Of Guid)("ID")
        End If
        ' With neither a model nor a lookup, Nothing converts to the default Guid.
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' The setter dereferences ItemModel without a check, so it may only be called once a model
      ' has been assigned.
      Dim originalValue As Guid = Me.ItemModel.AuditionExamBoard
      If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.AuditionExamBoard, value, "AuditionExamBoard") Then
        Me.RaisePropertyChanged("AuditionExamBoard")
      End If
      ' Everything from here on runs whether or not the value changed, so even assigning the
      ' current value marks the item and, when attached, the parent collection as modified.
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      ' The original value captured before the change is passed along so the base class can tell
      ' what the field held before this edit.
      Me.PropertyModified(Of Guid)("AuditionExamBoard", originalValue, True)
    End Set
  End Property

  Public ReadOnly Property AuditionExamBoard_Label As String
    Get
      Dim strLabel As String = ""
      ' A user-defined label wins; otherwise the localised text for the key is used, with the
      ' literal as the fallback when no translation exists.
      If Not Me.UserGetLabelDsc("AuditionExamBoard", strLabel) Then
        strLabel = EnsembleViewModel.GetTextString("AuditionExamBoard", "Audition Exam Board")
      End If
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property AuditionExamBoard_Visible As Boolean
    Get
      ' Only an explicit Hide returns False; Show and NoValue both show the field in every view
      ' mode, and any other enum value falls through to the final False.
      Select Case Me.UserCodeCheckVisibility("AuditionExamBoard")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.NoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Filter Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property AuditionExamBoard_ToolTip As String
    Get
      ' An empty user tooltip is replaced by a fixed prompt, so the result is never empty.
      Dim strToolTip As String = Me.UserDefinedToolTip("AuditionExamBoard")
      If strToolTip = "" Then strToolTip = "Enter AuditionExamBoard"
      Return strToolTip
    End Get
  End Property

#End Region

#Region "Audition property"

  <VSEditor("tblAuditionExamBoard", "Audition")>
  Public Property Audition() As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.Audition
        ElseIf Me.LKAuditionExamBoardViewModel IsNot Nothing Then
          ' The lookup row stores this field under its own name, unlike the record key, which the
          ' lookup stores as "ID".
          Return Me.LKAuditionExamBoardViewModel.GetValue(Of Guid)("Audition")
        End If
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' As with AuditionExamBoard, ItemModel must already be set before this setter is used.
      Dim originalValue As Guid = Me.ItemModel.Audition
      If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.Audition, value, "Audition") Then
        Me.RaisePropertyChanged("Audition")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(Of Guid)("Audition", originalValue, True)
    End Set
  End Property

  Public ReadOnly Property Audition_Label As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("Audition", strLabel) Then
        strLabel = EnsembleViewModel.GetTextString("Audition", "Audition")
      End If
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property Audition_Visible As Boolean
    Get
      ' Same rule as the other fields: hidden only when user code says Hide.
      Select Case Me.UserCodeCheckVisibility("Audition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.NoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Filter Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Audition_ToolTip As String
    Get
      Dim strToolTip As String = Me.UserDefinedToolTip("Audition")
      If strToolTip = "" Then strToolTip = "Enter Audition"
      Return strToolTip
    End Get
  End Property

#End Region

#Region "ExamBoard property"

  <VSEditor("tblAuditionExamBoard", "ExamBoard")>
  Public Property ExamBoard() As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.ExamBoard
        ElseIf Me.LKAuditionExamBoardViewModel IsNot Nothing Then
          Return Me.LKAuditionExamBoardViewModel.GetValue(Of Guid)("ExamBoard")
        End If
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' Assigning through ExamBoard_ExamBoardLK also ends up here, so the dirty-flag handling
      ' below applies to both paths.
      Dim originalValue As Guid = Me.ItemModel.ExamBoard
      If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ExamBoard, value, "ExamBoard") Then
        Me.RaisePropertyChanged("ExamBoard")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(Of Guid)("ExamBoard", originalValue, True)
    End Set
  End Property

  Public ReadOnly Property ExamBoard_Label As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("ExamBoard", strLabel) Then
        strLabel = EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")
      End If
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property ExamBoard_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ExamBoard")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.NoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Filter Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ToolTip As String
    Get
      Dim strToolTip As String = Me.UserDefinedToolTip("ExamBoard")
      If strToolTip = "" Then strToolTip = "Enter ExamBoard"
      Return strToolTip
    End Get
  End Property

#End Region

  ''' <summary>
  ''' A user-stored width is used only when it is positive; zero or a negative value falls back to
  ''' 800.
  ''' </summary>
  Public ReadOnly Property FormWidth As Integer
    Get
      If Me.UserGetFormWidth > 0 Then
        Return Me.UserGetFormWidth
      Else
        Return 800
      End If
    End Get
  End Property

  Public ReadOnly Property FormHeight As Integer
    Get
      ' Same rule as FormWidth, with 300 as the default height.
      If Me.UserGetFormHeight > 0 Then
        Return Me.UserGetFormHeight
      Else
        Return 300
      End If
    End Get
  End Property

#End Region

#Region "Designer properties"

  Private Property vmLK As ObservableCollection(Of ILKAuditionExamBoardViewModel)

#End Region

#Region "ParentLK"

  Public ReadOnly Property LKAuditionExamBoardViewModel As LKAuditionExamBoardViewModel
    Get
      ' Casts the base lookup view model created in InitLookupViewModel back to its concrete type;
      ' it returns Nothing until that method has run.
      Return DirectCast(MyBase.LKViewModel, LKAuditionExamBoardViewModel)
    End Get
  End Property

#End Region

#Region "ParentCollection"

  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      ' Standalone items have no parent record card, so callers must handle Nothing here.
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return Me.ParentCollection.ParentRecordCardViewModel
      End If
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return Me.ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property

#End Region

#Region "Constructor"

  ''' <summary>
  ''' Going through the ParentCollection property also sets the base ParentListCollection; with
  ''' Attach the item adds itself to the collection's vmList, so callers must not add it again.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As AuditionExamBoardViewModelCollection, ByVal Attach As Boolean)
    Me.ParentCollection = ParentCollection

    Me.Attached = Attach
    If Attach Then
      Me.ParentCollection.vmList.Add(Me)
    End If

    ' Runs after the parent is set and, when attached, after the item joins the list.
    ViewModelInitialisation()
  End Sub

  Private Sub ViewModelInitialisation()
    Me.SelectedTabIndex = 0
    Me.ItemTypeDsc = "AuditionExamBoards"
    If Not Bootstrapper.isDesignMode Then
      ' The toolbar is built only at run time, so designer previews skip it.
      Me.DefineMenuToolBar()
    End If
  End Sub

  ''' <summary>
  ''' Empty because this record has no child tables; GetItem still calls it after each successful
  ''' load.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()

  End Sub

  Protected Overrides Sub InitLookupViewModel()
    ' A fresh, empty lookup model is attached so the Guid getters have something to fall back to
    ' before GetItem assigns ItemModel.
    Dim lkVM As New LKAuditionExamBoardViewModel
    lkVM.LKAuditionExamBoardModel = New LKAuditionExamBoardModel
    Me.LKViewModel = lkVM
  End Sub

#End Region

#Region "FK Lookups"

  ' Audition FK Lookup
  Private m_AuditionLK As Generic.List(Of LKAuditionViewModel)

  ''' <summary>
  ''' Unlike ExamBoardLK, this list is never borrowed from a parent collection: reading it while a
  ''' parent collection is set throws, so it is usable only on a standalone item filled by
  ''' LoadLookups.
  ''' </summary>
  Public Property AuditionLK As Generic.List(Of LKAuditionViewModel)
    Get
      If Me.ParentCollection IsNot Nothing Then
        Throw New Exception("You cannot refer to AuditionLK When using this model with a parent collection")
      End If
      Return Me.m_AuditionLK
    End Get
    Set(value As Generic.List(Of LKAuditionViewModel))
      If Me.ChangePropertyValue(Of Generic.List(Of LKAuditionViewModel))(Me.m_AuditionLK, value, "") Then
        ' Notifies the Audition field itself so bound controls re-read it against the new list.
        Me.RaisePropertyChanged("Audition")
      End If
    End Set
  End Property

  Public ReadOnly Property AvailableAuditionLK As Generic.List(Of LKAuditionViewModel)
    Get
      ' A list supplied by the base class takes precedence; only when it is Nothing is the local
      ' list used, filtered to rows whose Archive flag is False.
      Dim availLK = GetAvailableLK(Of LKAuditionViewModel)()
      If availLK IsNot Nothing Then
        Return availLK.ToList
      End If
      ' When both sources are Nothing, the result is Nothing rather than an empty list.
      If AuditionLK IsNot Nothing Then
        Return AuditionLK.Where(Function(x) Not x.Archive).ToList
      End If
      Return Nothing
    End Get
  End Property

  ' ExamBoard FK Lookup
  Private m_ExamBoardLK As Generic.List(Of LKExamBoardViewModel)

  Public Property ExamBoardLK As Generic.List(Of LKExamBoardViewModel)
    Get
      ' Attached items share the parent collection's exam-board list, so the local field is only
      ' read on standalone items.
      If Me.ParentCollection IsNot Nothing Then
        Return Me.ParentCollection.ExamBoardLK
      End If
      Return Me.m_ExamBoardLK
    End Get
    Set(value As Generic.List(Of LKExamBoardViewModel))
      If Me.ChangePropertyValue(Of Generic.List(Of LKExamBoardViewModel))(Me.m_ExamBoardLK, value, "") Then
        Me.RaisePropertyChanged("ExamBoard")
      End If
    End Set
  End Property

  Public ReadOnly Property AvailableExamBoardLK As Generic.List(Of LKExamBoardViewModel)
    Get
      ' Base-provided rows win; otherwise ExamBoardLK (parent or local) is used with archived
      ' boards removed.
      Dim availLK = GetAvailableLK(Of LKExamBoardViewModel)()
      If availLK IsNot Nothing Then
        Return availLK.ToList
      End If
      If ExamBoardLK IsNot Nothing Then
        Return ExamBoardLK.Where(Function(x) Not x.Archive).ToList
      End If
      Return Nothing
    End Get
  End Property

  Private m_ExamBoard_ExamBoardLK As LKExamBoardViewModel

  Public Property ExamBoard_ExamBoardLK As LKExamBoardViewModel
    Get
      ' The type test is exact, so a subclass of ExamBoardViewModel as parent card does not take
      ' this branch; when it matches, the parent's own lookup row is returned without checking it
      ' against ExamBoard.
      If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ExamBoardViewModel) Then
        Return DirectCast(Me.ParentCollection.ParentRecordCardViewModel, ExamBoardViewModel).LKExamBoardViewModel
      ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ExamBoardLK Is Nothing Then
        Return Nothing
      ElseIf Me.ParentCollection Is Nothing AndAlso Me.ExamBoardLK Is Nothing Then
        Return Nothing
      Else
        ' The cached row is reused while its ID still equals ExamBoard; for example, if the cache
        ' holds board A and ExamBoard is changed to B, the cache is dropped and the list is
        ' scanned again for B.
        If Me.m_ExamBoard_ExamBoardLK Is Nothing OrElse Me.m_ExamBoard_ExamBoardLK.ID <> Me.ExamBoard Then
          ' Cleared first so that, when no row matches, the getter returns Nothing rather than the
          ' stale row.
          Me.m_ExamBoard_ExamBoardLK = Nothing
          If Me.ParentCollection IsNot Nothing Then
            For Each l In Me.ParentCollection.ExamBoardLK
              If l.ID = Me.ExamBoard Then
                Me.m_ExamBoard_ExamBoardLK = l
                Exit For
              End If
            Next
          Else
            For Each l In Me.ExamBoardLK
              If l.ID = Me.ExamBoard Then
                Me.m_ExamBoard_ExamBoardLK = l
                Exit For
              End If
            Next
          End If
        End If
        Return Me.m_ExamBoard_ExamBoardLK
      End If
    End Get
    Set(value As LKExamBoardViewModel)
      ' The chosen row is cached even when it is Nothing; a Nothing value leaves ExamBoard
      ' unchanged.
      Me.m_ExamBoard_ExamBoardLK = value
      If Me.m_ExamBoard_ExamBoardLK IsNot Nothing AndAlso Me.ExamBoard <> Me.m_ExamBoard_ExamBoardLK.ID Then
        ' Assigning through the ExamBoard property reuses its setter, which already marks the
        ' model and the parent collection as modified.
        Me.ExamBoard = Me.m_ExamBoard_ExamBoardLK.ID
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property ExamBoard_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      End If

      Dim lk = Me.ExamBoard_ExamBoardLK
      ' No matching lookup row means no display text, so the getter returns Nothing, not an empty
      ' string.
      If lk Is Nothing Then
        Return Nothing
      End If
      Return lk.DisplayName
    End Get
  End Property

  ''' <summary>
  ''' Read-only values taken from the linked exam-board row; they update when ExamBoard changes only
  ''' because the getter re-resolves the lookup each time.
  ''' </summary>
  <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)>
  Public ReadOnly Property ExamBoard_ExamBoardName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ExamBoardName Value)"
      End If

      Dim lk = Me.ExamBoard_ExamBoardLK
      If lk Is Nothing Then
        Return Nothing
      End If
      Return lk.ExamBoardName
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ExamBoardName_Label As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("ExamBoard_ExamBoardName", strLabel) Then
        strLabel = EnsembleViewModel.GetTextString("ExamBoardName", "Exam Board Name")
      End If
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ExamBoardName_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ExamBoard_ExamBoardName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.NoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Filter Then
            ' VB string equality treats Nothing as equal to "", so in Filter mode this field is
            ' also hidden when no exam-board row is resolved.
            If Me.ExamBoard_ExamBoardName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblExamBoard", "Archive")>
  Public ReadOnly Property ExamBoard_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If

      Dim lk = Me.ExamBoard_ExamBoardLK
      If lk Is Nothing Then
        ' Nothing converts to False for a Boolean, so an unresolved exam board reads as not
        ' archived.
        Return Nothing
      End If
      Return lk.Archive
    End Get
  End Property

  Public ReadOnly Property ExamBoard_Archive_Label As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("ExamBoard_Archive", strLabel) Then
        strLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property ExamBoard_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ExamBoard_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.NoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Filter Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Methods"


#Region "Properties"

#End Region

#Region "Constructors"

  ''' <summary>
  ''' Builds a throwaway item attached to a new, empty collection and gives it an empty model, so
  ''' designer bindings have a model to read.
  ''' </summary>
  Public Shared ReadOnly Property AuditionExamBoardViewModel_DesignMode As AuditionExamBoardViewModel
    Get
      Dim vm As New AuditionExamBoardViewModel(New AuditionExamBoardViewModelCollection, True)
      Dim m As New AuditionExamBoardModel
      vm.ItemModelBase = m
      Return vm
    End Get
  End Property

#End Region

#Region "Functions"

  Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Sets the key first, because the overload below fetches whatever Me.ID holds.
    Me.ID = ID
    Dim context = Await Me.GetItem(IncludeDependantsMask)
    Return context
  End Function

  Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When the base class reports no update is needed, the item is left as it is and a new,
    ' default reply context is returned without calling the server.
    If Not Me.UpdateRequired Then
      Return New ServerReplyContext
    End If
    ' Lookups are loaded here only for standalone items; attached items rely on the parent
    ' collection's lists.
    If Me.ParentCollection Is Nothing Then
      If Not Me.LookupsLoaded Then Me.LookupsLoaded = Await Me.LoadLookups()
    End If
    Me.BeforeGetItem()
    Dim proxy As New AuditionExamBoardProxy
    ' The proxy can succeed yet return no model, so success alone does not prove the record
    ' exists.
    Dim ctx As ServerModelReplyContext(Of AuditionExamBoardModel) = Await proxy.GetAuditionExamBoardAsync(Me.ID, False)
    If ctx.Success Then
      If ctx.Model Is Nothing Then
        ctx.ResultInformation = ""
        ' A missing record is turned into a failed reply carrying a not-found message that
        ' includes the ID.
        ctx.Success = False
        ctx.ErrorContext = New ErrorContext(String.Format("AuditionExamBoard with ID {0} not found", Me.ID), "", "")
        Return ctx.ToServerReplyContext
      Else
        Me.ItemModel = DirectCast(ctx.Model, AuditionExamBoardModel)
        Me.LoadLinkedTables()
        Me.AfterGetItem()
        ' An empty property name asks bindings to refresh every property at once after the model
        ' swap.
        Me.RaisePropertyChanged("")
        ' Cleared last, so the freshly loaded record starts out unmodified.
        Me.Modified = False
      End If
    End If
    Return ctx.ToServerReplyContext
  End Function

  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    ' Each stage returns its own failed context at once, so later stages, including the server
    ' update, run only after all earlier ones have succeeded.
    Dim ctx As ServerReplyContext = Me.OKToSave()
    If Not ctx.Success Then Return ctx
    ctx = Await Me.BeforeUpdateUserCode
    If Not ctx.Success Then Return ctx
    Dim proxy As New AuditionExamBoardProxy
    ctx = Await proxy.UpdateAuditionExamBoardAsync(Me.ItemModel, False)
    If Not ctx.Success Then Return ctx
    ctx = Await Me.AfterUpdateUserCode
    If Not ctx.Success Then Return ctx
    ' The dirty flag is cleared only after both the server update and the after-update user code
    ' have succeeded.
    Me.Modified = False
    ' Sync runs after the save has been reported as successful, and its outcome does not change
    ' the returned context.
    Await Me.UpdateLKData(proxy)
    Return ctx
  End Function

  ''' <summary>
  ''' Uses the model's state flags to choose an upsert or a delete of the sync copy; a model that is
  ''' neither added, modified nor deleted sends nothing.
  ''' </summary>
  Public Async Function UpdateLKData(ByVal AuditionExamBoardProxy As AuditionExamBoardProxy) As Task
    If Me.ItemModel.WasAddedOrModified Then
      Dim recToSync As New syncAuditionExamBoardModel
      ' The sync record copies the three Guids through the view-model getters, which read from
      ' ItemModel since it is set by this point.
      recToSync.AuditionExamBoard = Me.AuditionExamBoard
      recToSync.Audition = Me.Audition
      recToSync.ExamBoard = Me.ExamBoard
      Await AuditionExamBoardProxy.UpdateAuditionExamBoardToSyncAsync(True, recToSync, False)
    ElseIf Me.ItemModel.WasDeleted Then
      Await AuditionExamBoardProxy.DeleteAuditionExamBoardToSyncAsync(True, Me.AuditionExamBoard, False)
    End If

  End Function

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' Should only do this once per instance
    If Not Me.LookupsLoaded Then
      ' The flag is set before the first await, so a second call made while loading is in progress
      ' returns True at once without starting another fetch.
      Me.LookupsLoaded = True

      ' Load each available FK Lookup
      Dim proxyAudition As New AuditionProxy
      ' The empty string is passed as the lookup filter; ConfigureAwait(False) lets the rest of
      ' this method, including the change notifications, resume on a thread other than the
      ' caller's.
      Dim ctxAudition = Await proxyAudition.AuditionLookupAsync("", False).ConfigureAwait(False)
      Dim lstAuditionLK As New List(Of LKAuditionViewModel)
      If ctxAudition.Success = True Then
        Dim lrs As Generic.List(Of LKAuditionModel) = ctxAudition.ModelList
        For Each l As LKAuditionModel In lrs
          Dim vm As New LKAuditionViewModel
          vm.LKAuditionModel = l
          lstAuditionLK.Add(vm)
        Next
        ' Assigned through the property so the Audition field is notified; a failed fetch leaves
        ' an empty list instead of Nothing.
        Me.AuditionLK = lstAuditionLK
      Else
        Me.AuditionLK = New Generic.List(Of LKAuditionViewModel)
      End If
      Me.RaisePropertyChanged("AvailableAuditionLK")
      Me.RaisePropertyChanged("Audition_DisplayName")
      Me.RaisePropertyChanged("Audition_DisplayName")
      Dim proxyExamBoard As New ExamBoardProxy
      ' Fetched only after the audition list has been handled, so the two lookups load one after
      ' another, not in parallel.
      Dim ctxExamBoard = Await proxyExamBoard.ExamBoardLookupAsync("", False).ConfigureAwait(False)
      Dim lstExamBoardLK As New List(Of LKExamBoardViewModel)
      If ctxExamBoard.Success = True Then
        Dim lrs As Generic.List(Of LKExamBoardModel) = ctxExamBoard.ModelList
        For Each l As LKExamBoardModel In lrs
          Dim vm As New LKExamBoardViewModel
          vm.LKExamBoardModel = l
          lstExamBoardLK.Add(vm)
        Next
        ' Stored in the local field, which only standalone items read; attached items keep reading
        ' the parent's list.
        Me.ExamBoardLK = lstExamBoardLK
      Else
        Me.ExamBoardLK = New Generic.List(Of LKExamBoardViewModel)
      End If
      Me.RaisePropertyChanged("AvailableExamBoardLK")
      Me.RaisePropertyChanged("ExamBoard_DisplayName")
      Me.RaisePropertyChanged("ExamBoard_DisplayName")
    End If
    ' Returns True even when a fetch failed, so GetItem marks lookups as loaded and does not try
    ' them again for this instance.
    Return True
  End Function

#End Region

#End Region

End Class

#End Region
