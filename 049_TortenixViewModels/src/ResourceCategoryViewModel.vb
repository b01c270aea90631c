' Record-card view model for one resource category record, exposing its key, description and
' one-letter type code to bindings, each with label, visibility and tooltip companions. Column
' getters read the loaded ItemModel first and fall back to the LK view model, so a card filled
' only by GetLookupItem still shows values. GetItem loads the record through
' ResourceCategoryProxy, and Save sends changes back through it. After a successful save,
' UpdateLKData mirrors the record into the sync store and keeps the console's LK collection in
' step. A shared design-mode factory and the Bootstrapper.isDesignMode checks supply sample data
' for the designer.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.Models

Public Class ResourceCategoryViewModel
  Inherits RecordCardBaseViewModel(Of ResourceCategoryModel)

#Region "Column Properties"

#Region "ResourceCategory"

  <VSEditor("tblResourceCategory", "ResourceCategory")>
  Public Property ResourceCategory As System.Guid
    Get
      If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' A loaded ItemModel takes priority; the LK view model is consulted only when no full record
      ' is present, and Nothing is returned when neither exists.
      If ItemModel IsNot Nothing Then
        Return ItemModel.ResourceCategory
      ElseIf LKResourceCategoryViewModel IsNot Nothing Then
        ' The LK view model stores the record key under ID, so this column reads the LK's ID value
        ' rather than a field named ResourceCategory.
        Return LKResourceCategoryViewModel.GetValue(Of System.Guid)(NameOf(ID))
      End If
      Return Nothing
    End Get
    Set(value As System.Guid)
      ' ItemModel must already be set before this setter runs, because its field is read here and
      ' passed to ChangePropertyValue.
      Dim oldValue As System.Guid = ItemModel.ResourceCategory
      ' The Boolean result of ChangePropertyValue gates the change notification, so bindings are
      ' told only when it reports a change.
      If ChangePropertyValue(Of System.Guid)(ItemModel.ResourceCategory, value, NameOf(ResourceCategory)) Then
        RaisePropertyChanged(NameOf(ResourceCategory))
      End If
      ' PropertyModified runs whether or not the value changed, and it receives the value captured
      ' before the assignment.
      Me.PropertyModified(Of System.Guid)(NameOf(ResourceCategory), oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' A user-defined label wins when UserGetLabelDsc returns True; otherwise the text is resolved by
  ''' column name, with the literal as fallback.
  ''' </summary>
  Public ReadOnly Property ResourceCategory_Label As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc(NameOf(ResourceCategory), Label) = False Then
        Label = EnsembleViewModel.GetTextString(NameOf(ResourceCategory), "Resource Category")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property ResourceCategory_Visible As Boolean
    Get
      ' HIDDEN and VISIBLE are absolute. CHECK shows the key column in every view mode, unlike the
      ' other two columns, which hide empty values in Display mode. Any other value hides it.
      Select Case UserCodeCheckVisibility(NameOf(ResourceCategory))
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ResourceCategory_ToolTip As String
    Get
      ' An empty user-defined tooltip falls back to the fixed prompt text.
      Dim Label As String = UserDefinedToolTip(NameOf(ResourceCategory))
      If Label = "" Then
        Label = "Enter ResourceCategory"
      End If
      Return Label
    End Get
  End Property

#End Region

#Region "ResourceCategoryDsc"

  <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
  Public Property ResourceCategoryDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ResourceCategoryDsc Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.ResourceCategoryDsc
      ElseIf LKResourceCategoryViewModel IsNot Nothing Then
        Return LKResourceCategoryViewModel.GetValue(Of String)(NameOf(ResourceCategoryDsc))
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored entirely, with no change, notification or PropertyModified
      ' call, so the description cannot be set to Nothing here; an empty string still passes.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.ResourceCategoryDsc
        If ChangePropertyValue(Of String)(ItemModel.ResourceCategoryDsc, value, NameOf(ResourceCategoryDsc)) Then
          RaisePropertyChanged(NameOf(ResourceCategoryDsc))
        End If
        Me.PropertyModified(Of String)(NameOf(ResourceCategoryDsc), oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ResourceCategoryDsc_Label As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc(NameOf(ResourceCategoryDsc), Label) = False Then
        Label = EnsembleViewModel.GetTextString(NameOf(ResourceCategoryDsc), "Resource Category")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property ResourceCategoryDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ResourceCategoryDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
          ' Only Display mode hides an empty description; in every other view mode the CHECK case
          ' shows the field.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' VB string equality treats Nothing as equal to "", so a missing description hides the
            ' field just as an empty one does.
            If ResourceCategoryDsc = "" Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ResourceCategoryDsc_ToolTip As String
    Get
      Dim Label As String = UserDefinedToolTip(NameOf(ResourceCategoryDsc))
      If Label = "" Then
        Label = "Enter ResourceCategoryDsc"
      End If
      Return Label
    End Get
  End Property

#End Region

#Region "ResourceCategoryType"

  Public ReadOnly Property ResourceCategoryType_Formatted As String
    Get
      Dim Value As String = ""
      ' A user hook can supply the text; otherwise the one-letter code maps to a word, e.g. "E"
      ' gives "Equipment", while Nothing or any code not listed gives an empty string.
      If UserGetFormattedValue(NameOf(ResourceCategoryType), Value) = False Then
        If ResourceCategoryType Is Nothing Then
          Value = ""
        Else
          Select Case ResourceCategoryType
            Case "C"
              Value = "Costumes"
            Case "E"
              Value = "Equipment"
            Case "I"
              Value = "Instruments"
            Case "S"
              Value = "Sheet Music"
            Case Else
              Value = ""
          End Select
        End If
      End If
      Return Value
    End Get
  End Property

  <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
  Public Property ResourceCategoryType As String
    Get
      ' The design-time code "C" makes ResourceCategoryType_Formatted show "Costumes" in the
      ' designer.
      If Bootstrapper.isDesignMode Then Return "C"
      If ItemModel IsNot Nothing Then
        Return ItemModel.ResourceCategoryType
      ElseIf LKResourceCategoryViewModel IsNot Nothing Then
        Return LKResourceCategoryViewModel.GetValue(Of String)(NameOf(ResourceCategoryType))
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' As with the description, Nothing is ignored and leaves the stored code unchanged.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.ResourceCategoryType
        If ChangePropertyValue(Of String)(ItemModel.ResourceCategoryType, value, NameOf(ResourceCategoryType)) Then
          RaisePropertyChanged(NameOf(ResourceCategoryType))
          ' The formatted text is derived from the code, so a real change also notifies
          ' ResourceCategoryType_Formatted, and bound controls refresh both.
          RaisePropertyChanged(NameOf(ResourceCategoryType_Formatted))
        End If
        Me.PropertyModified(Of String)(NameOf(ResourceCategoryType), oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ResourceCategoryType_Label As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc(NameOf(ResourceCategoryType), Label) = False Then
        Label = EnsembleViewModel.GetTextString(NameOf(ResourceCategoryType), "Resource Category Type")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property ResourceCategoryType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ResourceCategoryType))
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode an empty or Nothing code hides the field, matching the description
            ' rule.
            If ResourceCategoryType = "" Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ResourceCategoryType_ToolTip As String
    Get
      Dim Label As String = UserDefinedToolTip(NameOf(ResourceCategoryType))
      If Label = "" Then
        Label = "Select the type of Resouce Category"
      End If
      Return Label
    End Get
  End Property

#End Region

#End Region

  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "AB"
      ' A non-empty GetAbbrv result wins. Otherwise a card without an LK view model abbreviates
      ' its own DisplayName, and one with an LK view model uses that view model's AbbrvDsc.
      Dim rv As String = GetAbbrv()
      If rv = "" Then
        If LKViewModel Is Nothing Then
          rv = CoreFunctions.GetAbbreviation(DisplayName)
        Else
          rv = LKViewModel.AbbrvDsc
        End If
      End If
      Return rv
    End Get
  End Property

  Public ReadOnly Property DisplayName As String
    Get
      ' Same override-then-fallback order as AbbrvDsc. Without an LK view model the description is
      ' used; when it is blank, an added record shows "Adding New Record" and an existing one
      ' returns "".
      Dim rv As String = GetDisplayName()
      If rv = "" Then
        If LKViewModel Is Nothing Then
          ' Converts a Nothing description to "" so the blank test below covers both cases.
          rv = CoreFunctions.IIf(Of String)(ResourceCategoryDsc Is Nothing, "", ResourceCategoryDsc)
          If rv = "" Then
            If ItemModel IsNot Nothing Then
              If ItemModel.IsAdded Then rv = "Adding New Record"
            End If
          End If
        Else
          rv = LKViewModel.DisplayName
        End If
      End If
      Return rv
    End Get
  End Property

#Region "Card Size"

  Public ReadOnly Property FormWidth As Integer
    Get
      ' A positive user size wins; zero or a negative value falls back to the 800 by 320 default
      ' card.
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property

  Public ReadOnly Property FormHeight As Integer
    Get
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 320
    End Get
  End Property

#End Region

#Region "LK Class Properties"

  Private Property vmLK As ObservableCollection(Of ILKResourceCategoryViewModel)

  ''' <summary>
  ''' Typed access to the inherited LKViewModel; the column getters use it as their fallback source.
  ''' </summary>
  Public ReadOnly Property LKResourceCategoryViewModel As LKResourceCategoryViewModel
    Get
      Return LKViewModel
    End Get
  End Property

#End Region


#Region "Constructors"

  Public Sub New()
  End Sub

  ''' <summary>
  ''' ParentViewModel defaults to the parent record card when no separate view model is passed.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    If ViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If
  End Sub

#End Region

#Region "Control all Get and Set Events for Loading"

#Region "SetLookupItem"

  'used to set lookup values
  Protected Overrides Function SetLookupValues() As Boolean
    ' This card has no lookup values to set, so the override reports True every time.
    Dim rv As Boolean = True

    Return rv
  End Function

#End Region

#Region "ClearDependencyLists"
  Protected Overrides Sub ClearDependencyLists()

  End Sub

#End Region

#Region "Load Linked Tables"


  ''' <summary>
  ''' Empty here, although GetItem still calls it after a new ItemModel arrives.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
  End Sub

#End Region

  Public Overrides Sub SetRecordID(ID As Guid)
    ' Goes through the property setter, so ChangePropertyValue and PropertyModified both run and
    ' ItemModel must already exist.
    Me.ResourceCategory = ID
  End Sub

#Region "DesignMode"

  Public Shared ReadOnly Property ResourceCategoryViewModel_DesignMode As ResourceCategoryViewModel
    Get
      ' Pairs an empty model with an LK view model over an empty LK model, so design-time bindings
      ' can resolve against both sources.
      Dim newResourceCategoryViewModel As New ResourceCategoryViewModel
      Dim newResourceCategoryModel As New ResourceCategoryModel
      newResourceCategoryViewModel.ItemModel = newResourceCategoryModel
      Dim newLKResourceCategoryModel As New LKResourceCategoryModel
      Dim newLKResourceCategoryViewModel As New LKResourceCategoryViewModel With {.LKResourceCategoryModel = newLKResourceCategoryModel}
      newResourceCategoryViewModel.LKViewModel = newLKResourceCategoryViewModel
      Return newResourceCategoryViewModel
    End Get
  End Property

#End Region

#End Region

#Region "MVVM Methods"

#Region "GetItem"

  Public Overrides Async Function GetItem(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' The ID is stored first because the parameterless overload reads Me.ID when calling the
    ' proxy.
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    Me.IncludeDependantsMask = IncludeDependantsMask
    ' Order matters: lookups load and BeforeGetItem runs before the fetch, while LoadLinkedTables
    ' and AfterGetItem run only after ItemModel is replaced.
    If UpdateRequired() Then
      LookupsLoaded = Await LoadLookups()
      BeforeGetItem()
      Dim ResourceCategoryProxy As New ResourceCategoryProxy
      Dim ServerModelReplyContext As ServerModelReplyContext(Of ResourceCategoryModel) = Await ResourceCategoryProxy.GetResourceCategoryAsync(Me.ID, False)
      If ServerModelReplyContext.Success Then
        ' A successful call that returns no model becomes a failure reply carrying a not-found
        ' error that names the requested ID.
        If ServerModelReplyContext.Model Is Nothing Then
          ServerModelReplyContext.ResultInformation = ""
          ServerModelReplyContext.Success = False
          ServerModelReplyContext.ErrorContext = New ErrorContext(String.Format("ResourceCategory with ID {0} not found", Me.ID), "", "")
          Return ServerModelReplyContext.ToServerReplyContext
        Else
          Me.ItemModel = ServerModelReplyContext.Model
          LoadLinkedTables()
          AfterGetItem()
          ' An empty property name tells bindings that every property changed, which is needed
          ' because every column getter now reads the new ItemModel.
          RaisePropertyChanged("")
          ' Modified is reset last, so a freshly loaded record starts unmodified.
          Me.Modified = False
        End If
      End If
      ' A failed proxy reply is passed back as is, and ItemModel keeps its previous value.
      Return ServerModelReplyContext.ToServerReplyContext
    End If
    ' When UpdateRequired returns False nothing is fetched and an empty reply is returned.
    Return New ServerReplyContext
  End Function

  Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
    ' A fetch happens only when no LK view model exists yet; otherwise the existing one is kept
    ' and an empty reply is returned.
    If Me.LKViewModel Is Nothing Then
      Using ResourceCategoryProxy As New ResourceCategoryProxy
        Dim ServerModelListReplyContext As ServerLKModelReplyContext(Of LKResourceCategoryModel) = Await ResourceCategoryProxy.ResourceCategoryLookupItemAsync(Me.ID, False)
        If ServerModelListReplyContext.Success Then
          Me.LKViewModel = New LKResourceCategoryViewModel With {.LKResourceCategoryModel = ServerModelListReplyContext.Model}
          Await LoadLookups()
        End If
        Return ServerModelListReplyContext
      End Using
    End If
    Return New ServerReplyContext
  End Function

#End Region

#Region "Save"

  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    ' OKToSave gates everything, including StartScreenUpdate; when it fails, its reply is returned
    ' without EndScreenUpdate being called.
    Dim OKToSaveReply As ServerReplyContext = OKToSave()
    If OKToSaveReply.Success Then

      StartScreenUpdate("Updating " & Me.DisplayName, 0)

      ' BeforeUpdateUserCode can stop the save, and its reply replaces the OKToSave reply as the
      ' one the caller receives.
      OKToSaveReply = Await BeforeUpdateUserCode()
      If OKToSaveReply.Success Then

        Dim ResourceCategoryProxy As New ResourceCategoryProxy
        ' An unchanged record skips the server call but still reaches EndScreenUpdate and returns
        ' the successful reply.
        If ItemModel.IsAddedOrModifiedOrDeleted Then

          ' UpdateStages and UpdateProgress each go up by one around the single update call.
          UpdateStages += 1
          OKToSaveReply = Await ResourceCategoryProxy.UpdateResourceCategoryAsync(Me.ItemModel, False)
          UpdateProgress += 1
          If OKToSaveReply.Success Then

            Dim LK As LKResourceCategoryViewModelCollection = Nothing
            ' The console's current LK collection is used only when it holds resource categories;
            ' otherwise LK stays Nothing and UpdateLKData leaves every list untouched.
            If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKResourceCategoryViewModelCollection Then
              LK = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
            End If

            OKToSaveReply = Await AfterUpdateUserCode()
            If OKToSaveReply.Success Then

              ' UpdateLKData reads the WasAdded, WasModified and WasDeleted flags, so it runs
              ' before AcceptAllChanges, which comes last.
              Modified = False
              Await UpdateLKData(ResourceCategoryProxy, LK)
              If LK IsNot Nothing Then LK.RefreshLookupList()
              RaisePropertyChanged(NameOf(LKViewModel))
              ItemModel.AcceptAllChanges()

            End If

          End If
        End If
      End If
      EndScreenUpdate()
    End If
    Return OKToSaveReply
  End Function

  Public Async Function UpdateLKData(ResourceCategoryProxy As ResourceCategoryProxy, LKResourceCategoryViewModelCollection As LKResourceCategoryViewModelCollection) As Task
    ' Added or modified records are pushed to the sync store; deleted ones are removed from the LK
    ' collection first and then from the sync store.
    If ItemModel.WasAddedOrModified Then
      Dim syncResourceCategoryModel As New syncResourceCategoryModel
      syncResourceCategoryModel.ResourceCategory = ResourceCategory
      syncResourceCategoryModel.ResourceCategoryDsc = ResourceCategoryDsc
      syncResourceCategoryModel.ResourceCategoryType = ResourceCategoryType
      syncResourceCategoryModel.Archive = Archive
      Await ResourceCategoryProxy.UpdateResourceCategoryToSyncAsync(True, syncResourceCategoryModel, False)
      If LKResourceCategoryViewModelCollection IsNot Nothing Then
        ' The LK row is fetched again from the server rather than built locally, so the list shows
        ' the server's version after the update.
        Dim ServerLKModelReplyContext As ServerLKModelReplyContext(Of LKResourceCategoryModel) = Await ResourceCategoryProxy.ResourceCategoryLookupItemAsync(Me.ResourceCategory, False)
        If ServerLKModelReplyContext.Success Then
          If ServerLKModelReplyContext.Model IsNot Nothing Then
            Dim Model As LKResourceCategoryModel = ServerLKModelReplyContext.Model
            ' A new record appends a fresh LK view model, while an existing one has its LK model
            ' swapped in place, and nothing happens if no entry matches.
            If ItemModel.WasAdded Then
              If LKResourceCategoryViewModelCollection.vmLK IsNot Nothing Then
                LKResourceCategoryViewModelCollection.vmLK.Add(New LKResourceCategoryViewModel With {.LKResourceCategoryModel = Model})
              End If
            Else
              ' The entry is matched by comparing its ID with the record key.
              Dim ViewModel As LKResourceCategoryViewModel = (From lk In LKResourceCategoryViewModelCollection.vmLK Where lk.ID = Me.ResourceCategory).FirstOrDefault
              If ViewModel IsNot Nothing Then
                ViewModel.LKResourceCategoryModel = Model
              End If
            End If
          End If
        End If
      End If
    ElseIf ItemModel.WasDeleted Then
      Dim ViewModel As LKResourceCategoryViewModel = Nothing
      Dim Model As LKResourceCategoryModel = Nothing
      If LKResourceCategoryViewModelCollection IsNot Nothing Then
        ViewModel = (From lk In LKResourceCategoryViewModelCollection.vmLK Where lk.ID = Me.ResourceCategory).FirstOrDefault
        If ViewModel IsNot Nothing Then
          Model = ViewModel.LKResourceCategoryModel
          LKResourceCategoryViewModelCollection.vmLK.Remove(ViewModel)
        End If
      End If
      ' The sync delete runs even when no collection was passed or no matching entry was found.
      Await ResourceCategoryProxy.DeleteResourceCategoryToSyncAsync(True, Me.ResourceCategory, False)
    End If
  End Function

  ''' <summary>
  ''' Same sync-store steps as the other overload, with no LK collection to update.
  ''' </summary>
  Public Async Function UpdateLKData(ResourceCategoryProxy As ResourceCategoryProxy) As Task
    If ItemModel.WasAddedOrModified Then
      Dim syncResourceCategoryModel As New syncResourceCategoryModel
      syncResourceCategoryModel.ResourceCategory = ResourceCategory
      syncResourceCategoryModel.ResourceCategoryDsc = ResourceCategoryDsc
      syncResourceCategoryModel.ResourceCategoryType = ResourceCategoryType
      syncResourceCategoryModel.Archive = Archive
      Await ResourceCategoryProxy.UpdateResourceCategoryToSyncAsync(True, syncResourceCategoryModel, False)
    ElseIf ItemModel.WasDeleted Then
      Await ResourceCategoryProxy.DeleteResourceCategoryToSyncAsync(True, Me.ResourceCategory, False)
    End If
  End Function

#End Region

#End Region

#Region "Lookups"

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' Marks lookups as loaded and completes with True at once; GetItem and GetLookupItem both
    ' await this result.
    LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function

#End Region

End Class
