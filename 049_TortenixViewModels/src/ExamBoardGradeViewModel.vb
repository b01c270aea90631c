' Wraps one ExamBoardGradeModel record for editing and display, exposing each stored field with
' companion label, visibility and tooltip properties that prefer user overrides and fall back to
' fixed defaults. Field getters read from the loaded ItemModel first and then from the lookup view
' model built in InitLookupViewModel. Field setters need a loaded ItemModel and flag the item, and
' the ParentCollection when attached, as modified. GetItem loads the record through
' ExamBoardGradeProxy, first loading the exam board lookup list when there is no parent
' collection. Save runs validation, user hooks, the update and then a sync push, with each step
' gated on the previous result.
Imports Zendevio.ViewModels
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Public Class ExamBoardGradeViewModel
 Inherits ListModifyItemBaseViewModel

 ''' <summary>
 ''' Backing field for ParentCollection; the setter also copies it into the base
 ''' ParentListCollection so both references stay the same.
 ''' </summary>
 Private m_ParentCollection As ExamBoardGradeViewModelCollection
 Public Property ParentCollection As ExamBoardGradeViewModelCollection
  Get
   Return m_ParentCollection
  End Get
  Set(value As ExamBoardGradeViewModelCollection)
   ' The name passed is empty, so the notification is raised explicitly, and the base list
   ' reference is updated only when ChangePropertyValue reports a change.
   If ChangePropertyValue(m_ParentCollection, value, "") Then
    RaisePropertyChanged("ParentCollection")
    MyBase.ParentListCollection = value
   End If
  End Set
 End Property

 ''' <summary>
 ''' Typed view of the base ItemModelBase; both names share one storage, so assigning either is seen
 ''' through the other.
 ''' </summary>
 Public Shadows Property ItemModel As ExamBoardGradeModel
  Get
   Return MyBase.ItemModelBase
  End Get
  Set(value As ExamBoardGradeModel)
   MyBase.ItemModelBase = value
  End Set
 End Property

 ''' <summary>
 ''' The getter falls back in order: a fixed design-mode value, the loaded model, the lookup view
 ''' model's "ID" field, then Nothing, which becomes the default Guid.
 ''' </summary>
 <VSEditor("tblExamBoardGrade", "ExamBoardGrade")>
 Public Property ExamBoardGrade As Guid
  Get
   If Bootstrapper.isDesignMode Then
    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
   ElseIf ItemModel IsNot Nothing Then
    Return ItemModel.ExamBoardGrade
   ElseIf LKExamBoardGradeViewModel IsNot Nothing Then
    Return LKExamBoardGradeViewModel.GetValue(Of Guid)("ID")
   Else
    Return Nothing
   End If
  End Get
  Set(value As Guid)
   ' ItemModel must be loaded before setting. OldValue is captured first so PropertyModified gets
   ' the prior value. The item is marked modified even when the value is unchanged.
   Dim OldValue = ItemModel.ExamBoardGrade
   If ChangePropertyValue(ItemModel.ExamBoardGrade, value, "ExamBoardGrade") Then RaisePropertyChanged("ExamBoardGrade")
   ItemModel.MarkAsModified()
   If Attached Then ParentCollection.Modified = True
   Modified = True
   PropertyModified("ExamBoardGrade", OldValue, True)
  End Set
 End Property
 ''' <summary>
 ''' UserGetLabelDsc fills LabelDsc by reference when a user label exists; otherwise the text lookup
 ''' supplies one with the given default.
 ''' </summary>
 Public ReadOnly Property ExamBoardGrade_Label As String
  Get
   Dim LabelDsc As String = ""
   If Not UserGetLabelDsc("ExamBoardGrade", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("ExamBoardGrade", "Exam Board Grade")
   Return LabelDsc
  End Get
 End Property
 ''' <summary>
 ''' Hidden gives False, Visible gives True, UseDefault gives True in every view mode, and any other
 ''' result gives False.
 ''' </summary>
 Public ReadOnly Property ExamBoardGrade_Visible As Boolean
  Get
   Select Case UserCodeCheckVisibility("ExamBoardGrade")
    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
     Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
     Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
     If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
      Return True
     End If
     Return True
    Case Else
     Return False
   End Select
  End Get
 End Property
 ''' <summary>
 ''' An empty user tooltip is replaced by the default prompt.
 ''' </summary>
 Public ReadOnly Property ExamBoardGrade_ToolTip As String
  Get
   Dim ToolTip As String = UserDefinedToolTip("ExamBoardGrade")
   If ToolTip = "" Then ToolTip = "Enter ExamBoardGrade"
   Return ToolTip
  End Get
 End Property

 ''' <summary>
 ''' The attribute caps this column's editor at 50 characters.
 ''' </summary>
 <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
 Public Property ExamBoardGradeDsc As String
  Get
   If Bootstrapper.isDesignMode Then
    Return "(ExamBoardGradeDsc Value)"
   ElseIf ItemModel IsNot Nothing Then
    Return ItemModel.ExamBoardGradeDsc
   ElseIf LKExamBoardGradeViewModel IsNot Nothing Then
    Return LKExamBoardGradeViewModel.GetValue(Of String)("ExamBoardGradeDsc")
   Else
    Return Nothing
   End If
  End Get
  Set(value As String)
   ' Assigning Nothing is ignored entirely: no change, no modified flags and no PropertyModified
   ' call.
   If value IsNot Nothing Then
    Dim OldValue = ItemModel.ExamBoardGradeDsc
    If ChangePropertyValue(ItemModel.ExamBoardGradeDsc, value, "ExamBoardGradeDsc") Then RaisePropertyChanged("ExamBoardGradeDsc")
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("ExamBoardGradeDsc", OldValue, True)
   End If
  End Set
 End Property
 Public ReadOnly Property ExamBoardGradeDsc_Label As String
  Get
   Dim LabelDsc As String = ""
   If Not UserGetLabelDsc("ExamBoardGradeDsc", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("ExamBoardGradeDsc", "Exam Board Grade")
   Return LabelDsc
  End Get
 End Property
 Public ReadOnly Property ExamBoardGradeDsc_Visible As Boolean
  Get
   Select Case UserCodeCheckVisibility("ExamBoardGradeDsc")
    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
     Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
     Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
     If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
      ' In View mode an empty description hides the field. Nothing also compares equal to "" in
      ' VB, so an unloaded value is hidden too. Outside View mode the field stays visible.
      If ExamBoardGradeDsc = "" Then Return False
      Return True
     End If
     Return True
    Case Else
     Return False
   End Select
  End Get
 End Property
 Public ReadOnly Property ExamBoardGradeDsc_ToolTip As String
  Get
   Dim ToolTip As String = UserDefinedToolTip("ExamBoardGradeDsc")
   If ToolTip = "" Then ToolTip = "Enter ExamBoardGradeDsc"
   Return ToolTip
  End Get
 End Property

 ''' <summary>
 ''' When no model is loaded, the value comes from the lookup view model's "ExamBoard" field.
 ''' </summary>
 <VSEditor("tblExamBoardGrade", "ExamBoard")>
 Public Property ExamBoard As Guid
  Get
   If Bootstrapper.isDesignMode Then
    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
   ElseIf ItemModel IsNot Nothing Then
    Return ItemModel.ExamBoard
   ElseIf LKExamBoardGradeViewModel IsNot Nothing Then
    Return LKExamBoardGradeViewModel.GetValue(Of Guid)("ExamBoard")
   Else
    Return Nothing
   End If
  End Get
  Set(value As Guid)
   Dim OldValue = ItemModel.ExamBoard
   If ChangePropertyValue(ItemModel.ExamBoard, value, "ExamBoard") Then RaisePropertyChanged("ExamBoard")
   ItemModel.MarkAsModified()
   If Attached Then ParentCollection.Modified = True
   Modified = True
   PropertyModified("ExamBoard", OldValue, True)
  End Set
 End Property
 Public ReadOnly Property ExamBoard_Label As String
  Get
   Dim LabelDsc As String = ""
   If Not UserGetLabelDsc("ExamBoard", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")
   Return LabelDsc
  End Get
 End Property
 Public ReadOnly Property ExamBoard_Visible As Boolean
  Get
   Select Case UserCodeCheckVisibility("ExamBoard")
    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
     Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
     Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
     If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
      Return True
     End If
     Return True
    Case Else
     Return False
   End Select
  End Get
 End Property
 Public ReadOnly Property ExamBoard_ToolTip As String
  Get
   Dim ToolTip As String = UserDefinedToolTip("ExamBoard")
   If ToolTip = "" Then ToolTip = "Enter ExamBoard"
   Return ToolTip
  End Get
 End Property

 ''' <summary>
 ''' Falls back to False both in design mode and when neither the model nor the lookup is available.
 ''' </summary>
 <VSEditor("tblExamBoardGrade", "Archive")>
 Public Property Archive As Boolean
  Get
   If Bootstrapper.isDesignMode Then
    Return False
   ElseIf ItemModel IsNot Nothing Then
    Return ItemModel.Archive
   ElseIf LKExamBoardGradeViewModel IsNot Nothing Then
    Return LKExamBoardGradeViewModel.GetValue(Of Boolean)("Archive")
   Else
    Return False
   End If
  End Get
  Set(value As Boolean)
   Dim OldValue = ItemModel.Archive
   If ChangePropertyValue(ItemModel.Archive, value, "Archive") Then RaisePropertyChanged("Archive")
   ItemModel.MarkAsModified()
   If Attached Then ParentCollection.Modified = True
   Modified = True
   PropertyModified("Archive", OldValue, True)
  End Set
 End Property
 Public ReadOnly Property Archive_Label As String
  Get
   Dim LabelDsc As String = ""
   If Not UserGetLabelDsc("Archive", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
   Return LabelDsc
  End Get
 End Property
 Public ReadOnly Property Archive_Visible As Boolean
  Get
   Select Case UserCodeCheckVisibility("Archive")
    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
     Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
     Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
     If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
      Return True
     End If
     Return True
    Case Else
     Return False
   End Select
  End Get
 End Property
 Public ReadOnly Property Archive_ToolTip As String
  Get
   Dim ToolTip As String = UserDefinedToolTip("Archive")
   If ToolTip = "" Then ToolTip = "Enter Archive"
   Return ToolTip
  End Get
 End Property

 Public ReadOnly Property FormWidth As Integer
  Get
   ' A user width is used only when it is positive; for example, 0 or -1 yields 800.
   If UserGetFormWidth() > 0 Then
    Return UserGetFormWidth()
   Else
    Return 800
   End If
  End Get
 End Property
 Public ReadOnly Property FormHeight As Integer
  Get
   ' Same rule as FormWidth, with a default of 320.
   If UserGetFormHeight() > 0 Then
    Return UserGetFormHeight()
   Else
    Return 320
   End If
  End Get
 End Property

 Private Property vmLK As ObservableCollection(Of ILKExamBoardGradeViewModel)
 ''' <summary>
 ''' Exposes the base LKViewModel, which InitLookupViewModel populates.
 ''' </summary>
 Public ReadOnly Property LKExamBoardGradeViewModel As LKExamBoardGradeViewModel
  Get
   Return LKViewModel
  End Get
 End Property

 Public ReadOnly Property ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel
  Get
   ' Returns Nothing for an item with no parent collection.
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
 ''' ParentCollection is assigned first so the base list reference is set. With Attach True the
 ''' parent must not be Nothing, because the item adds itself to the parent's vmList.
 ''' </summary>
 Public Sub New(ParentCollection As ExamBoardGradeViewModelCollection, Attach As Boolean)
  Me.ParentCollection = ParentCollection
  Me.Attached = Attach
  If Attach Then
   Me.ParentCollection.vmList.Add(Me)
  End If
  ViewModelInitialisation()
 End Sub

 Private Sub ViewModelInitialisation()
  SelectedTabIndex = 0
  ItemTypeDsc = "ExamBoardGrades"
  ' Design mode skips building the menu toolbar.
  If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
 End Sub

 ''' <summary>
 ''' Empty hook; GetItem calls it after each successful load.
 ''' </summary>
 Protected Overrides Sub LoadLinkedTables()

 End Sub
 ''' <summary>
 ''' Creates a lookup view model with an empty model; the LKExamBoardGradeViewModel property returns
 ''' this object.
 ''' </summary>
 Protected Overrides Sub InitLookupViewModel()
  Dim vm As New LKExamBoardGradeViewModel
  vm.LKExamBoardGradeModel = New LKExamBoardGradeModel
  LKViewModel = vm
 End Sub
 '========LookupRef===================================================================
 Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
 Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
  Get
   ' Reading this list throws whenever a parent collection is set. Child items must therefore get
   ' exam boards through GetAvailableLK in AvailableExamBoardLK.
   If ParentCollection IsNot Nothing Then
    Throw New Exception("You cannot refer to ExamBoardLK When using this model with a parent collection")
   End If

   Return m_ExamBoardLK
  End Get
  Set(value As List(Of LKExamBoardViewModel))
   ' Notifies "ExamBoard" rather than the list property itself.
   If ChangePropertyValue(m_ExamBoardLK, value, "") Then
    RaisePropertyChanged("ExamBoard")
   End If
  End Set
 End Property
 Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
  Get
   ' Prefers the list from GetAvailableLK. Otherwise it filters this item's own list to
   ' non-archived entries; for example, three boards with one archived yield two.
   Dim AvailableLK = GetAvailableLK(Of LKExamBoardViewModel)()
   If AvailableLK IsNot Nothing Then
    Return AvailableLK.ToList()
   Else
    If ExamBoardLK IsNot Nothing Then
     Return ExamBoardLK.Where(Function(x) x.Archive = False).ToList()
    Else
     Return Nothing
    End If
   End If

  End Get
 End Property

 '========END LookupRef===================================================================
 Public Shared ReadOnly Property ExamBoardGradeViewModel_DesignMode As ExamBoardGradeViewModel
  Get
   ' Builds an attached instance on a new empty collection, so it lands in that collection's
   ' vmList, and gives it an empty model.
   Dim vm = New ExamBoardGradeViewModel(New ExamBoardGradeViewModelCollection, True)
   Dim Identity As New ExamBoardGradeModel
   vm.ItemModelBase = Identity
   Return vm
  End Get
 End Property

 Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
  ' Stores the ID and then delegates to the overload that reads Me.ID.
  Me.ID = ID
  Return Await GetItem(IncludeDependantsMask)
 End Function
 Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
  Me.IncludeDependantsMask = IncludeDependantsMask
  ' When UpdateRequired is False, an empty reply is returned without contacting the server.
  If Not UpdateRequired() Then Return New ServerReplyContext
  ' Only standalone items load lookups here, which matches ExamBoardLK refusing access when a
  ' parent collection exists.
  If Me.ParentCollection Is Nothing Then
   With Me
    If Not .LookupsLoaded Then
     Dim lookupResult = Await LoadLookups()
     .LookupsLoaded = lookupResult
    End If
   End With

  End If

  BeforeGetItem()

  Dim ExamBoardGradeProxy As New ExamBoardGradeProxy
  Dim result As ServerModelReplyContext(Of ExamBoardGradeModel)
  result = Await ExamBoardGradeProxy.GetExamBoardGradeAsync(Me.ID, False)
  If result.Success Then
   ' A successful call with no model is turned into a failure carrying a not-found message.
   If result.Model Is Nothing Then
    result.ResultInformation = ""
    result.Success = False
    result.ErrorContext = New ErrorContext(String.Format("ExamBoardGrade with ID {0} not found", Me.ID), "", "")
    Return result.ToServerReplyContext()
   End If
   Me.ItemModel = result.Model
   LoadLinkedTables()
   AfterGetItem()

   ' An empty property name refreshes every binding. Modified is cleared afterwards so the load
   ' does not count as an edit.
   RaisePropertyChanged("")
   Me.Modified = False
  End If

  Return result.ToServerReplyContext()
 End Function

 Public Overrides Async Function Save() As System.Threading.Tasks.Task(Of ServerReplyContext)
  ' Each stage runs only when the previous one succeeded, so the first failing result is the one
  ' returned.
  Dim result = OKToSave()
  If Result.Success Then
   result = Await BeforeUpdateUserCode()
  End If
  If result.Success Then
   Dim ExamBoardGradeProxy As New ExamBoardGradeProxy
   result = Await ExamBoardGradeProxy.UpdateExamBoardGradeAsync(Me.ItemModel, False)
   If Result.Success Then
    result = Await AfterUpdateUserCode()
   End If
   If result.Success Then
    ' Modified is cleared and sync data pushed only after the update and the after-update hook
    ' both succeed.
    Me.Modified = False
    Await UpdateLKData(ExamBoardGradeProxy)
   End If
  End If
  Return result
 End Function
 Public Async Function UpdateLKData(ExamBoardGradeProxy As ExamBoardGradeProxy) As Task
  ' An added or modified item pushes a sync model copied from the current property values. A
  ' deleted item pushes a delete by its ExamBoardGrade key. Otherwise nothing is sent.
  If (Me.ItemModel.WasAddedOrModified) Then
   Dim syncModel As New syncExamBoardGradeModel
   With syncModel
    .ExamBoardGrade = Me.ExamBoardGrade
    .ExamBoardGradeDsc = Me.ExamBoardGradeDsc

    .ExamBoard = Me.ExamBoard

    .Archive = Me.Archive

   End With
   Await ExamBoardGradeProxy.UpdateExamBoardGradeToSyncAsync(True, syncModel, False)
  ElseIf Me.ItemModel.WasDeleted() Then
   Await ExamBoardGradeProxy.DeleteExamBoardGradeToSyncAsync(True, Me.ExamBoardGrade, False)
  End If

 End Function
 Public Overrides Async Function LoadLookups() As System.Threading.Tasks.Task(Of Boolean)
  If Not LookupsLoaded Then
   ' The flag is set before the await, so a second call made during the load skips reloading. The
   ' function returns True even when the lookup call fails.
   LookupsLoaded = True
   '========LookupRef===================================================================
   Dim ExamBoardProxy As New ExamBoardProxy
   ' ConfigureAwait(False) lets the following assignments and change notifications run off the
   ' caller's synchronization context.
   Dim result = Await ExamBoardProxy.ExamBoardLookupAsync("", False).ConfigureAwait(False)
   Dim ExamBoardList As New List(Of LKExamBoardViewModel)
   If result.Success Then

    For Each item In result.ModelList
     Dim vm As New LKExamBoardViewModel

     vm.LKExamBoardModel = item
     ExamBoardList.Add(vm)
    Next
    ExamBoardLK = ExamBoardList
   Else
    ' A failed lookup leaves an empty list rather than Nothing, so AvailableExamBoardLK returns an
    ' empty list.
    ExamBoardLK = New List(Of LKExamBoardViewModel)
   End If
   RaisePropertyChanged("AvailableExamBoardLK")
   RaisePropertyChanged("ExamBoard_DisplayName")

   RaisePropertyChanged("ExamBoard_DisplayName")

   '========end LookupRef===================================================================
  End If
  Return True
 End Function

End Class
