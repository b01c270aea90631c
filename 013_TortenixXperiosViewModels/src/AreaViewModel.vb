' Wraps an Area record for a record card, exposing its Area identifier and AreaDsc description
' along with label, visibility and tooltip properties that consult user-defined overrides before
' language strings. Values are read from the full ItemModel when it is loaded, otherwise from the
' lighter lookup view model. GetItemAsync fetches the model through AreaProxy. SaveDataAsync wraps
' the proxy update in user-code hooks and then calls UpdateLKDataAsync to mirror the change into
' the sync store and the console's lookup list. Lookup and linked-table loading are no-ops here.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class AreaViewModel
  Inherits RecordCardBaseViewModel(Of AreaModel)


#Region "Area"
  <VSEditor("tblArea", "Area")>
  Public Property Area As Guid
    Get
      ' The getter tries design mode first, then the loaded ItemModel, then the lookup's "ID"
      ' column, and finally falls back to the Guid default.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.Area
      If LKAreaViewModel IsNot Nothing Then Return LKAreaViewModel.GetValue(Of Guid)("ID")
      Return Nothing
    End Get
    Set(ByVal Value As Guid)
      ' Writes go only to ItemModel, so an assignment made while only the lookup is loaded is
      ' dropped.
      If ItemModel Is Nothing Then Exit Property
      Dim OldValue = ItemModel.Area
      ' PropertyChanged is raised only when ChangePropertyValue reports a change, but
      ' PropertyModified is still called with the old value on every assignment.
      If ChangePropertyValue(ItemModel.Area, Value, "Area") Then RaisePropertyChanged("Area")
      PropertyModified("Area", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property Area_Label As String
    Get
      Dim LabelDsc = ""
      ' When UserGetLabelDsc returns False, the language string keyed by the property name is used
      ' instead.
      If Not UserGetLabelDsc("Area", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Area", "Area")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Area_Visible As Boolean
    Get
      ' A user-code verdict of Hide or Show wins outright; Notspecified shows the field in every
      ' view mode; any other value hides it.
      Select Case UserCodeCheckVisibility("Area")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = eViewMode.Create Then Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Area_ToolTip As String
    Get
      Dim ToolTip = UserDefinedToolTip("Area")
      ' An empty user tooltip falls back to the language string.
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Area_ToolTip", "Enter Area")
      Return ToolTip
    End Get
  End Property
#End Region

#Region "AreaDsc"
  <VSEditor("tblArea", "AreaDsc", MaxLength:=30)>
  Public Property AreaDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(AreaDsc Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.AreaDsc
      If LKAreaViewModel IsNot Nothing Then Return LKAreaViewModel.GetValue(Of String)("AreaDsc")
      Return Nothing
    End Get
    Set(ByVal Value As String)
      ' Nothing is ignored, so the description can be cleared only by assigning "".
      If Value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim OldValue = ItemModel.AreaDsc
      If ChangePropertyValue(ItemModel.AreaDsc, Value, "AreaDsc") Then RaisePropertyChanged("AreaDsc")
      PropertyModified("AreaDsc", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property AreaDsc_Label As String
    Get
      Dim LabelDsc = ""
      If Not UserGetLabelDsc("AreaDsc", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("AreaDsc", "Area")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property AreaDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AreaDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        ' The Else binds to the inner If. In Create mode an empty AreaDsc hides the field and a
        ' filled one shows it; outside Create mode execution falls through to the next line and
        ' the field is shown.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If ViewMode = eViewMode.Create Then If AreaDsc = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AreaDsc_ToolTip As String
    Get
      Dim ToolTip = UserDefinedToolTip("AreaDsc")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("AreaDsc_ToolTip", "Enter Area")
      Return ToolTip
    End Get
  End Property

#End Region

  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "AB"
      Dim AbbrvStr As String = GetAbbrv()
      ' Precedence is GetAbbrv, then DisplayName when no lookup exists, otherwise the lookup's
      ' AbbrvDsc.
      If AbbrvStr = "" Then If LKViewModel Is Nothing Then AbbrvStr = DisplayName() Else AbbrvStr = LKViewModel.AbbrvDsc
      Return AbbrvStr
    End Get
  End Property

  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' An explicit display name wins. Without a lookup, the description is used, and an empty
      ' description on a newly added model becomes "Adding New Record"; with a lookup, its
      ' DisplayName is used.
      Dim DisplayStr As String = GetDisplayName()
      If DisplayStr = "" Then
        If LKViewModel Is Nothing Then
          DisplayStr = If(AreaDsc Is Nothing, "", AreaDsc)
          If DisplayStr = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then DisplayStr = "Adding New Record"
        Else
          DisplayStr = LKViewModel.DisplayName
        End If
      End If
      Return DisplayStr
    End Get
  End Property

  Public ReadOnly Property LKAreaViewModel As LKAreaViewModel
    Get
      ' DirectCast throws if LKViewModel holds a different lookup type; Nothing passes through as
      ' Nothing.
      Return DirectCast(LKViewModel, LKAreaViewModel)
    End Get
  End Property

  Private Property ParentExtractViewModel As AreaViewModel

  Public Sub New()
    'nothing to do
  End Sub

  ''' <summary>
  ''' Constructor for generating AreaViewModel
  ''' </summary>
  ''' <param name="RootViewModel">The "main" parent for the AreaViewModel</param>
  ''' <param name="ParentViewModel">The direct parent for the AreaViewModel</param>
  ''' <param name="ComplexViewModel">Determines whether the ViewModel is a complex ViewModel</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
    ' Root, parent and complex flag are assigned before InitialiseViewModel so the base
    ' initialisation can see them.
    Me.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.ComplexViewModel = ComplexViewModel
    MyBase.InitialiseViewModel()
  End Sub

  Protected Overrides Function SetLookupValues() As Boolean
    Return True
  End Function

  Public Overrides Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel)
    Me.ParentExtractViewModel = DirectCast(ParentExtractViewModel, AreaViewModel)
  End Sub

  Protected Overrides Sub ClearDependencyLists()
    'nothing to clear (no dependencies).
  End Sub

  Public Overrides Sub SetRecordID(ByVal ID As Guid)
    ' Goes through the Area setter, so it has no effect until ItemModel is loaded.
    Me.Area = ID
  End Sub

  Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Stores the ID, then delegates to the overload that reads Me.ID.
    Me.ID = ID
    Return Await Me.GetItemAsync(IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' Retrieves the Item Model.
  ''' </summary>
  Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask

    ' When no update is required, an empty ServerReplyContext is returned and the current model is
    ' kept.
    If Await Me.UpdateRequiredAsync() = False Then Return New ServerReplyContext
    Me.LookupsLoaded = Await Me.LoadLookupsAsync

    Me.BeforeGetItem()


    Dim AreaProxy As New AreaProxy(Me.UseMaster, False)
    Dim result As ServerModelReplyContext(Of AreaModel) = Await AreaProxy.GetAreaModelAsync(Me.ID)

    With result
      If Not .Success Then Return .ToServerReplyContext

      ' A successful reply that carries no model is turned into a failure with a not-found
      ' message.
      If .Model Is Nothing Then
        .ResultInformation = ""
        .Success = False
        .ErrorContext = New ErrorContext(String.Format("Area with ID {0} not found", Me.ID), "", "")
        Return .ToServerReplyContext
      End If

      ' The model is assigned before linked tables and AfterGetItemAsync run, and Modified is
      ' reset last so that changes made while loading do not mark the record dirty.
      Me.ItemModel = .Model

      Await Me.LoadLinkedTablesAsync()

      Await Me.AfterGetItemAsync

      MyBase.Modified = False

      Return .ToServerReplyContext
    End With
  End Function

  Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
    ' The lookup is fetched only once; later calls return an empty reply.
    If LKViewModel IsNot Nothing Then Return New ServerReplyContext 'already loaded

    Dim result As ServerLKModelReplyContext(Of LKAreaModel)
    Using AreaProxy As New AreaProxy(Me.UseMaster, False)
      result = Await AreaProxy.AreaLookupItemAsync(Me.ID)
    End Using

    With result
      If Not .Success Then Return result

      ' The lookup model is wrapped in a view model, which LKAreaViewModel then exposes through
      ' DirectCast.
      LKViewModel = New LKAreaViewModel With {.LKAreaModel = result.Model}
      Await Me.LoadLookupsAsync()
      Return result
    End With
  End Function

  ''' <summary>
  ''' Retrieves additional tables (if any) that hold relational data for the Item.
  ''' </summary>
  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)


    'Before updating the user process user code
    Dim Result = Await Me.BeforeUpdateProcessUserCodeAsync
    ' Any failed hook jumps to ExitSave and returns that failing Result unchanged.
    If Result.Success = False Then GoTo ExitSave

    Using AreaProxy As New AreaProxy(Me.UseMaster, False)

      'Before updating the item model user code
      If ItemModel.IsAddedOrModifiedOrDeleted() Then
        'Update User Code BEFORE UPDATE
        Result = Await Me.BeforeUpdateUserCodeAsync
        If Result.Success = False Then GoTo ExitSave
      End If

      'Update/Save the Area 
      UpdateStages += 1
      ' The proxy update runs whether or not the model has changes; only the BeforeUpdate hook
      ' depends on IsAddedOrModifiedOrDeleted.
      Result = Await AreaProxy.UpdateAreaModelAsync(Me.ItemModel)
      UpdateProgress += 1
      If Result.Success Then
        'After updating the item model UserCode

        Result = Await Me.AfterUpdateUserCodeAsync
        If Result.Success = False Then GoTo ExitSave

        MyBase.Modified = False
        Dim LKVMC As LKAreaViewModelCollection = Nothing

        ' The console's lookup list is refreshed only when its current collection is an area
        ' collection; otherwise only the sync store is updated.
        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKAreaViewModelCollection Then
          LKVMC = DirectCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKAreaViewModelCollection)
        End If

        Await Me.UpdateLKDataAsync(AreaProxy, LKVMC)

        If LKVMC IsNot Nothing Then LKVMC.RefreshLookupList()


        Me.RaisePropertyChanged("LKViewModel")

        ' Changes are accepted after UpdateLKDataAsync, which branches on the model's WasAdded,
        ' WasModified and WasDeleted state.
        Me.ItemModel.AcceptAllChanges()
      End If
    End Using

    'After updating the user code
    If Result.Success Then Result = Await Me.AfterUpdateProcessUserCodeAsync

ExitSave:
    Return Result
  End Function

  Public Async Function UpdateLKDataAsync(ByVal AreaProxy As AreaProxy, ByVal LKAreaViewModelCollection As LKAreaViewModelCollection) As Task
    'Update Lookup information
    If Me.ItemModel.WasAddedOrModified Then
      ' Only Area, AreaDsc and Archive are copied into the model sent to the sync store.
      Dim Result = Await AreaProxy.UpdateAreaToSyncAsync(True, New AreaModel With {.Area = Me.Area, .AreaDsc = Me.AreaDsc, .Archive = Me.Archive})

      If LKAreaViewModelCollection IsNot Nothing Then
        ' The lookup row is re-read from the server so the list shows server-side values.
        Dim LKModelResult = Await AreaProxy.AreaLookupItemAsync(Me.Area)

        If LKModelResult.Success AndAlso LKModelResult.Model IsNot Nothing Then

          Dim LK As LKAreaModel = LKModelResult.Model

          ' A new record is appended to the lookup list and made current; an existing record has
          ' its matching entry's model replaced in place.
          If Me.ItemModel.WasAdded Then

            If LKAreaViewModelCollection.VMLK Is Nothing Then Exit Function
            Dim LK_New As New LKAreaViewModel With {.LKAreaModel = LK}
            LKAreaViewModelCollection.VMLK.Add(LK_New)
            Await LKAreaViewModelCollection.SetCurrentLKViewModelAsync(LK_New)
          Else

            If LKAreaViewModelCollection IsNot Nothing AndAlso LKAreaViewModelCollection.VMLK IsNot Nothing Then
              Dim LK_Update As LKAreaViewModel = (From A In LKAreaViewModelCollection.VMLK Where A.ID = Me.Area).FirstOrDefault
              If LK_Update IsNot Nothing Then LK_Update.LKAreaModel = LK
            End If

          End If
        End If
      End If

    ElseIf Me.ItemModel.WasDeleted Then

      Dim LKItem As LKAreaViewModel = Nothing
      Dim LK As LKAreaModel = Nothing

      If LKAreaViewModelCollection IsNot Nothing Then
        ' The matching lookup entry is removed, and the selection is cleared either by setting no
        ' current item when the filtered list is empty or by selecting index -1.
        LKItem = (From A In LKAreaViewModelCollection.VMLK Where A.ID = Me.Area).FirstOrDefault
        LK = If(LKItem Is Nothing, Nothing, LKItem.LKAreaModel)
        LKAreaViewModelCollection.VMLK.Remove(LKItem)

        If LKAreaViewModelCollection.VMFilteredLK.Count = 0 Then
          Await LKAreaViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
        Else
          Await LKAreaViewModelCollection.SetSelectedAsync(-1)
        End If
      End If

      ' The sync-store deletion runs whether or not a lookup collection was supplied.
      Await AreaProxy.DeleteAreaToSyncAsync(True, Me.Area)

    End If
  End Function

  ''' <summary>
  ''' Overload for callers that have no lookup collection: it updates or deletes the sync copy only.
  ''' </summary>
  Public Async Function UpdateLKDataAsync(ByVal AreaProxy As AreaProxy) As Task
    If Me.ItemModel.WasAddedOrModified Then

      Dim Result = Await AreaProxy.UpdateAreaToSyncAsync(True, New AreaModel With {.Area = Me.Area, .AreaDsc = Me.AreaDsc, .Archive = Me.Archive})


    ElseIf Me.ItemModel.WasDeleted Then

      Await AreaProxy.DeleteAreaToSyncAsync(True, Me.Area)
    End If
  End Function

  ''' <summary>
  ''' Area has no lookups, so loading simply marks them as loaded and reports True.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    Me.LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function
End Class
