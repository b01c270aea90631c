' Wraps a learning-method record for the UI, serving its fields, labels, visibility and tooltips
' from the loaded model, a lookup row, or a design-time placeholder. Loading goes through
' GetItemAsync, which fetches the full model through LearningMethodProxy, or through
' GetLookupItemAsync, which builds only the lighter LKViewModel. SaveDataAsync runs the user-code
' hooks around the server update, then calls UpdateLKDataAsync to push the change to the sync
' store and patch the on-screen lookup list. Setters write into ItemModel, so edits need a loaded
' model, and the added, modified and deleted flags on that model steer both saving and list
' maintenance.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Azure.Core
Imports HtmlAgilityPack

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <!-- Class LearningMethodViewModel -->
''' <summary>
''' ViewModel for LearningMethodModel.
''' </summary>
Partial Public Class LearningMethodViewModel
  Inherits RecordCardBaseViewModel(Of LearningMethodModel)

#Region " View Interface "

#Region " LearningMethod "

  ''' <!-- Property LearningMethod -->
  ''' <summary>
  ''' ViewModel interface for the Current LearningMethodModel parameter LearningMethod.
  ''' </summary>
  <VSEditor("tblLearningMethod", "LearningMethod")>
  Public Property LearningMethod As Guid
    Get
      ' Reads fall back in turn to a design-mode placeholder, the full ItemModel, then the lookup
      ' row's ID column; with none of these the getter ends without a Return and yields the type's
      ' default value.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Not ItemModel Is Nothing Then
        Return ItemModel.LearningMethod
      ElseIf Not LKLearningMethodViewModel Is Nothing Then
        Return LKLearningMethodViewModel.GetValue(Of Guid)("ID")
      End If
    End Get
    Set(ByVal value As Guid)
      ' Writes are dropped when only a lookup row is loaded, so a lookup-only instance cannot be
      ' edited here.
      If Not ItemModel Is Nothing Then
        ' Captured before ChangePropertyValue runs so PropertyModified still gets the pre-edit
        ' value; PropertyModified is called even when no change was reported.
        Dim OriginalValue = ItemModel.LearningMethod

        If ChangePropertyValue(Of Guid)(ItemModel.LearningMethod, value, "LearningMethod") Then
          RaisePropertyChanged("LearningMethod")
        End If

        PropertyModified("LearningMethod", OriginalValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property LearningMethod_Label As String
    Get
      Dim Result As String = ""

      ' UserGetLabelDsc fills Result by reference when user code overrides the label; otherwise
      ' the localised string, defaulting to the English text, is used.
      If Not UserGetLabelDsc("LearningMethod", Result) Then
        Result = XperiosLanguage.GetLanguageString("LearningMethod", "Learning Method")
      End If

      Return Result
    End Get
  End Property

  Public ReadOnly Property LearningMethod_Visible As Boolean
    Get
      ' User code decides first: Hide and Show are final, Notspecified falls to the view-mode
      ' check, which shows this field in every mode, and any other enum value hides it.
      Select Case UserCodeCheckVisibility("LearningMethod")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Add
            Case ViewModeEnum.Update
            Case Else
          End Select

          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LearningMethod_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("LearningMethod")

      ' An empty user tooltip counts as none and falls back to the localised default.
      If Result = "" Then
        Result = XperiosLanguage.GetLanguageString("LearningMethod_ToolTip", "Enter Learning Method")
      End If

      Return Result
    End Get
  End Property

#End Region
#Region " Learning Method "

  ''' <!-- Property LearningMethodDsc -->
  ''' <summary>
  ''' ViewModel interface for the Current LearningMethodModel parameter LearningMethodDsc.
  ''' </summary>
  <VSEditor("tblLearningMethod", "LearningMethodDsc", MaxLength:=50)>
  Public Property LearningMethodDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LearningMethodDsc Value)"
      ElseIf Not ItemModel Is Nothing Then
        Return ItemModel.LearningMethodDsc
      ElseIf Not LKLearningMethodViewModel Is Nothing Then
        Return LKLearningMethodViewModel.GetValue(Of String)("LearningMethodDsc")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      ' Nothing is ignored as well as a missing model, so a Nothing assignment never clears the
      ' description.
      If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
        Dim OriginalValue = ItemModel.LearningMethodDsc

        If ChangePropertyValue(Of String)(ItemModel.LearningMethodDsc, value, "LearningMethodDsc") Then
          RaisePropertyChanged("LearningMethodDsc")
        End If

        PropertyModified("LearningMethodDsc", OriginalValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property LearningMethodDsc_Label As String
    Get
      Dim Result As String = ""

      If Not UserGetLabelDsc("LearningMethodDsc", Result) Then
        Result = XperiosLanguage.GetLanguageString("LearningMethodDsc", "Learning Method")
      End If

      Return Result
    End Get
  End Property

  Public ReadOnly Property LearningMethodDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LearningMethodDsc")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Add
              ' In Add mode an empty description hides the field; VB treats Nothing = "" as True,
              ' so a new record with no description returns False, while Update and other modes
              ' show it.
              If LearningMethodDsc = "" Then Return False
            Case ViewModeEnum.Update
            Case Else
          End Select

          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LearningMethodDsc_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("LearningMethodDsc")

      If Result = "" Then
        Result = XperiosLanguage.GetLanguageString("LearningMethodDsc_ToolTip", "Enter Learning Method")
      End If

      Return Result
    End Get
  End Property

#End Region

  ''' <!-- Property AbbrvDsc -->
  ''' <summary>
  ''' ViewModel interface Abbrv entry.
  ''' </summary>
  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "AB"
      Else
        ' Fallback chain: the user abbreviation, then the lookup row's AbbrvDsc, or an
        ' abbreviation derived from DisplayName when no lookup row exists.
        Dim Result As String = GetAbbrv()

        If Result = "" Then
          If LKViewModel Is Nothing Then
            Result = CoreFunctions.GetAbbreviation(DisplayName)
          Else
            Result = LKViewModel.AbbrvDsc
          End If
        End If

        Return Result
      End If
    End Get
  End Property

  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' A user-supplied name wins; otherwise the description, or the lookup row's DisplayName when
      ' one is loaded.
      Dim Result As String = GetDisplayName()

      If Result = "" Then
        If LKViewModel Is Nothing Then
          Result = If(LearningMethodDsc Is Nothing, "", LearningMethodDsc)
          ' Only a newly added record with an empty description gets the placeholder caption; an
          ' existing record with no description shows "".
          If Result = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then Result = "Adding New Record"
        Else
          Result = LKViewModel.DisplayName
        End If
      End If

      Return Result
    End Get
  End Property

  Public ReadOnly Property LKLearningMethodViewModel As LKLearningMethodViewModel
    Get
      ' Nothing passes through as Nothing, but any other LKViewModel type throws
      ' InvalidCastException.
      Return CType(LKViewModel, LKLearningMethodViewModel)
    End Get
  End Property

  Private Property ParentExtractViewModel As LearningMethodViewModel

#End Region
#Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Root, parent and complexity must be set before InitialiseViewModel, which runs last.
  ''' </summary>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.ComplexViewModel = ComplexViewModel

    MyBase.InitialiseViewModel()
  End Sub

#End Region
#Region " Methods "

#Region " Set Lookup Values "

  Protected Overrides Function SetLookupValues() As Boolean
    ' This record has no lookup fields to bind, so it reports success.
    Return True
  End Function

#End Region
#Region " Set Parent Extract View Model "

  Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
    ' Narrowing cast: passing a record card of another type throws.
    Me.ParentExtractViewModel = CType(ParentExtractViewModel, LearningMethodViewModel)
  End Sub


#End Region
#Region " Set Parent View Model "

#End Region
#Region " Clear Decendence List "

  Protected Overrides Sub ClearDependencyLists()
  End Sub

#End Region

#Region " Set Record ID "

  Public Overrides Sub SetRecordID(ID As Guid)
    ' Goes through the LearningMethod setter, so it has effect only once ItemModel is loaded and
    ' it records the change as a modification.
    LearningMethod = ID
  End Sub

#End Region
#Region " Demand Load Item "

  Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' The ID is stored first because the parameterless overload fetches by Me.ID.
    Me.ID = ID

    Return Await GetItemAsync(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask

    Dim SRC As ServerReplyContext
    ' When no refresh is needed, a fresh ServerReplyContext is returned and the proxy is not
    ' called.
    If Not Await UpdateRequiredAsync() Then
      SRC = New ServerReplyContext
    Else
      ' Lookups are loaded and the BeforeGetItem hook runs before the fetch.
      LookupsLoaded = Await LoadLookupsAsync()
      BeforeGetItem()
      Dim MRC As ServerModelReplyContext(Of LearningMethodModel) = Await New LearningMethodProxy(UseMaster, False).GetLearningMethodModelAsync(ID)

      If MRC.Success Then
        ' A successful call with no model becomes a failure with a not-found error, and the GoTo
        ' skips loading linked tables and the after-load hook.
        If MRC.Model Is Nothing Then
          MRC.ResultInformation = ""
          MRC.Success = False
          MRC.ErrorContext = New ErrorContext($"LearningMethod with ID {ID} not found", "", "")

          SRC = MRC.ToServerReplyContext
          GoTo ExitProc
        End If

        ' Order matters: the model is set, linked tables and AfterGetItemAsync run, then Modified
        ' is cleared so changes made while loading do not leave the record dirty.
        ItemModel = MRC.Model
        Await LoadLinkedTablesAsync()
        Await AfterGetItemAsync()
        MyBase.Modified = False
      End If

      SRC = MRC.ToServerReplyContext
    End If
ExitProc:
    Return SRC
  End Function

#End Region
#Region " Lookup Demand Load Item "

  Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

    ' The lookup row is fetched once; later calls return a fresh ServerReplyContext without a
    ' server call.
    If LKViewModel Is Nothing Then
      Dim LKMRC As ServerLKModelReplyContext(Of LKLearningMethodModel)

      Using LearningMethodProxy As New LearningMethodProxy(UseMaster, False)
        LKMRC = Await LearningMethodProxy.LearningMethodLookupItemAsync(ID)

        If LKMRC.Success Then
          LKViewModel = New LKLearningMethodViewModel With {.LKLearningMethodModel = LKMRC.Model}

          ' Lookups load only on success, but the lookup reply is returned either way so callers
          ' can read its error.
          Await LoadLookupsAsync()
        End If

        Return LKMRC
      End Using
    Else
      Return New ServerReplyContext
    End If
  End Function

#End Region
#Region " Load Linked Tables "

  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

#End Region
#Region " Save Data "

  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
    ' Pipeline: process-level hook, then, when the model has pending changes, record hook, server
    ' update, after hook and list sync; the closing process hook runs only if everything so far
    ' succeeded.
    Dim SRC As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
    If SRC.Success Then
      Dim LearningMethodProxy As New LearningMethodProxy(UseMaster, False)

      ' An unchanged model skips the server entirely and goes straight to
      ' AfterUpdateProcessUserCodeAsync.
      If ItemModel.IsAddedOrModifiedOrDeleted Then
        SRC = Await BeforeUpdateUserCodeAsync()
        ' Counts one stage and one unit of progress for the single server update.
        UpdateStages += 1

        SRC = Await LearningMethodProxy.UpdateLearningMethodModelAsync(ItemModel)
        UpdateProgress += 1.0

        If SRC.Success Then
          SRC = Await AfterUpdateUserCodeAsync()
          If SRC.Success Then
            MyBase.Modified = False

            Dim VMCtl As LKLearningMethodViewModelCollection = Nothing

            ' The list is patched only when the console is currently showing a learning-method
            ' lookup list; otherwise VMCtl stays Nothing and only the sync store is updated.
            If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKLearningMethodViewModelCollection Then
              VMCtl = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKLearningMethodViewModelCollection)
            End If

            Await UpdateLKDataAsync(LearningMethodProxy, VMCtl)

            If Not VMCtl Is Nothing Then VMCtl.RefreshLookupList()
            RaisePropertyChanged("LKViewModel")

            ' Runs last because UpdateLKDataAsync reads the model's added, modified and deleted
            ' flags.
            ItemModel.AcceptAllChanges()
          End If
        End If
      End If

      If SRC.Success Then
        SRC = Await AfterUpdateProcessUserCodeAsync()
      End If
    End If

    Return SRC
  End Function

#Region " Update LK Data "

  Public Overloads Async Function UpdateLKDataAsync(ByVal LearningMethodProxy As LearningMethodProxy, ByVal LKLearningMethodViewModelCollection As LKLearningMethodViewModelCollection) As Task
    If ItemModel.WasAddedOrModified Then
      Dim LKMRC As ServerLKModelReplyContext(Of LKLearningMethodModel)

      ' The sync record is a new model built from this view model's current ID, description and
      ' Archive values, not ItemModel itself.
      Await LearningMethodProxy.UpdateLearningMethodToSyncAsync(True, New LearningMethodModel With {.LearningMethod = Me.LearningMethod, .LearningMethodDsc = Me.LearningMethodDsc, .Archive = Me.Archive})
      If Not LKLearningMethodViewModelCollection Is Nothing Then
        ' The lookup row is fetched again so the list holds the server's version of the saved
        ' record.
        LKMRC = Await LearningMethodProxy.LearningMethodLookupItemAsync(LearningMethod)

        If LKMRC.Success AndAlso Not LKMRC.Model Is Nothing Then
          Dim LKM As LKLearningMethodModel = LKMRC.Model

          ' A new record is appended and made current; an edited one has its model swapped into
          ' the existing list entry with the same ID.
          If ItemModel.WasAdded Then
            If Not LKLearningMethodViewModelCollection.VMLK Is Nothing Then
              Dim VMlk As New LKLearningMethodViewModel With {.LKLearningMethodModel = LKM}

              LKLearningMethodViewModelCollection.VMLK.Add(VMlk)

              Await LKLearningMethodViewModelCollection.SetCurrentLKViewModelAsync(VMlk)
            End If
          Else
            If Not LKLearningMethodViewModelCollection Is Nothing AndAlso Not LKLearningMethodViewModelCollection.VMLK Is Nothing Then
              Dim VMlk As LKLearningMethodViewModel = LKLearningMethodViewModelCollection.VMLK.Where(Function(p) p.ID = LearningMethod).FirstOrDefault

              If Not VMlk Is Nothing Then
                VMlk.LKLearningMethodModel = LKM
              End If
            End If
          End If
        End If
      End If
    ElseIf ItemModel.WasDeleted Then
      Dim VMlk As LKLearningMethodViewModel = Nothing

      If Not LKLearningMethodViewModelCollection Is Nothing Then
        VMlk = LKLearningMethodViewModelCollection.VMLK.Where(Function(p) p.ID = LearningMethod).FirstOrDefault
        If Not VMlk Is Nothing Then
          LKLearningMethodViewModelCollection.VMLK.Remove(VMlk)

          ' After removal the current entry is cleared if the filtered list is empty, otherwise
          ' the selection is reset to index -1.
          If LKLearningMethodViewModelCollection.VMFilteredLK.Count = 0 Then
            Await LKLearningMethodViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
          Else
            Await LKLearningMethodViewModelCollection.SetSelectedAsync(-1)
          End If
        End If
      End If

      ' The sync-store delete runs after the list entry is removed, and runs even when no list is
      ' shown.
      Await LearningMethodProxy.DeleteLearningMethodToSyncAsync(True, LearningMethod)
    End If
  End Function

  ''' <summary>
  ''' Variant for callers without a visible list: it only writes or deletes the sync-store copy.
  ''' </summary>
  Public Overloads Async Function UpdateLKDataAsync(ByVal LearningMethodProxy As LearningMethodProxy) As Task
    If ItemModel.WasAddedOrModified Then
      Await LearningMethodProxy.UpdateLearningMethodToSyncAsync(True, New LearningMethodModel With {.LearningMethod = Me.LearningMethod, .LearningMethodDsc = Me.LearningMethodDsc, .Archive = Me.Archive})
    ElseIf ItemModel.WasDeleted Then
      Await LearningMethodProxy.DeleteLearningMethodToSyncAsync(True, LearningMethod)
    End If
  End Function

#End Region

#End Region
#Region " Load Lookups "

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    ' There are no lookups to fetch, so the flag is set and a completed True result is returned.
    LookupsLoaded = True

    Return Await Task.FromResult(True)
  End Function

#End Region

#End Region

End Class
