' Wraps one language record for editing in a list or detail view, with each of its four fields
' exposed alongside label, visibility and tooltip companions. Getters read the loaded
' LanguageModel when there is one, otherwise the lookup view model's row, and return fixed
' placeholders in design mode. Setters write only to a loaded model, then flag the model, the item
' and, when attached, the parent collection as modified before reporting the old value through
' PropertyModified. GetItemAsync fetches the record through LanguageProxy, using the Language
' value as its ID. SaveDataAsync runs the before-update user code, the proxy update and the
' after-update user code in that order, then pushes a sync copy.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy
Imports System.Threading.Tasks
Imports System.Linq.Expressions

#If AVALONIAUI Then
Imports Avalonia.Controls
#Else
Imports System.Windows.Controls
#End If

Public Class LanguageViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Child Classes"
#End Region


#Region "Parent"
  ''' <summary>
  ''' Typed view of ParentListCollection; it is Nothing for a view model built without a collection,
  ''' and RootViewModel depends on that.
  ''' </summary>
  Public ReadOnly Property ParentCollection As LanguageViewModelCollection
    Get
      Return ParentListCollection
    End Get
  End Property
#End Region

#Region "Model"
  ''' <summary>
  ''' Typed wrapper over ItemModelBase; assigning it swaps the record that every field getter and
  ''' setter below works on.
  ''' </summary>
  Public Property ItemModel As LanguageModel

    Get
      Return ItemModelBase
    End Get
    Set
      ItemModelBase = Value

    End Set
  End Property

#End Region

#Region "ViewModels"
#Region "Properties"

#Region "Archive"
  <VSEditor("tblLanguage", "Archive")>
  Public Property Archive As Boolean
    Get
      ' Precedence: design mode gives False, then a loaded model's value, then the lookup row's
      ' "Archive" column, and False if there is no lookup either.
      Return If(Bootstrapper.IsDesignMode, False, If(ItemModel Is Nothing, If(LKLanguageViewModel Is Nothing, False, LKLanguageViewModel.GetValue(Of Boolean)("Archive")), ItemModel.Archive))

    End Get
    Set(ByVal Value As Boolean)
      ' Writes are dropped when no model is loaded; they are never redirected to the lookup row.
      If ItemModel Is Nothing Then Exit Property

      ' Captured before the change so PropertyModified receives the previous value.
      Dim oldvalue = ItemModel.Archive
      If ChangePropertyValue(Of Boolean)(ItemModel.Archive, Value, "Archive") Then
        RaisePropertyChanged("Archive")
      End If

      ' These marking steps run whether or not ChangePropertyValue reported a change, so assigning
      ' the same value still flags the item and its model as modified.
      ItemModel.MarkAsModified()
      ' Only an attached item was added to the parent's VmList by the constructor, so only then is
      ' the collection flagged.
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Archive", oldvalue, True)

    End Set
  End Property
  ''' <summary>
  ''' A user-supplied label from UserGetLabelDsc wins; otherwise the localized string keyed
  ''' "Archive" is used, with "Archive" as its default.
  ''' </summary>
  Public ReadOnly Property Archive_Label As String

    Get
      Dim s As String = ""
      If UserGetLabelDsc("Archive", s) = False Then
        s = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' User code decides first; when it does not specify, the field is always shown, and any
  ''' unrecognised enum value hides it.
  ''' </summary>
  Public ReadOnly Property Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim ae = ViewMode()
          Return True
        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' An empty user-defined tooltip falls back to the localized "Archive_ToolTip" text.
  ''' </summary>
  Public ReadOnly Property Archive_ToolTip As String

    Get
      Dim tt As String = UserDefinedToolTip("Archive")
      If tt = "" Then
        tt = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
      End If
      Return tt
    End Get
  End Property
#End Region
#Region "Language"
  <VSEditor("tblLanguage", "Language")>
  Public Property Language As Guid
    Get
      ' Without a loaded model the value comes from the lookup row's "ID" column, so this property
      ' doubles as the record's identifier; with no lookup, Nothing yields the default Guid.
      Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel Is Nothing, If(LKLanguageViewModel Is Nothing, Nothing, LKLanguageViewModel.GetValue(Of Guid)("ID")), ItemModel.Language))

    End Get
    Set(ByVal Value As Guid)
      If ItemModel Is Nothing Then Exit Property

      Dim oldvalue = ItemModel.Language
      If ChangePropertyValue(Of Guid)(ItemModel.Language, Value, "Language") Then
        RaisePropertyChanged("Language")
      End If

      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Language", oldvalue, True)

    End Set
  End Property
  Public ReadOnly Property Language_Label As String

    Get
      Dim s As String = ""
      If UserGetLabelDsc("Language", s) = False Then
        s = XperiosLanguage.GetLanguageString("Language", "Language")
      End If
      Return s
    End Get
  End Property

  Public ReadOnly Property Language_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Language")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim ae = ViewMode()
          Return True
        Case Else
          Return False
      End Select

    End Get

  End Property

  Public ReadOnly Property Language_ToolTip As String

    Get
      Dim tt As String = UserDefinedToolTip("Language")
      If tt = "" Then
        tt = XperiosLanguage.GetLanguageString("Language_ToolTip", "Enter Language")
      End If
      Return tt
    End Get
  End Property
#End Region
#Region "LanguageCode"
  ''' <summary>
  ''' The MaxLength of 5 is declared on the attribute only; the setter itself does not check length.
  ''' </summary>
  <VSEditor("tblLanguage", "LanguageCode", MaxLength:=5)>
  Public Property LanguageCode As String
    Get
      ' Can return Nothing when neither a model nor a lookup is present.
      Return If(Bootstrapper.IsDesignMode, "(LanguageCode Value)", If(ItemModel Is Nothing, If(LKLanguageViewModel Is Nothing, Nothing, LKLanguageViewModel.GetValue(Of String)("LanguageCode")), ItemModel.LanguageCode))

    End Get
    Set(ByVal Value As String)
      ' Assigning Nothing is ignored entirely, so the code can be cleared to "" but never to
      ' Nothing.
      If Value Is Nothing Then Return
      If ItemModel Is Nothing Then Exit Property

      Dim oldvalue = ItemModel.LanguageCode
      If ChangePropertyValue(Of String)(ItemModel.LanguageCode, Value, "LanguageCode") Then
        RaisePropertyChanged("LanguageCode")
      End If

      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("LanguageCode", oldvalue, True)

    End Set
  End Property
  Public ReadOnly Property LanguageCode_Label As String

    Get
      Dim s As String = ""
      If UserGetLabelDsc("LanguageCode", s) = False Then
        s = XperiosLanguage.GetLanguageString("LanguageCode", "Language Code")
      End If
      Return s
    End Get
  End Property

  Public ReadOnly Property LanguageCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LanguageCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' In view mode an empty code hides the field; VB's = treats Nothing as equal to "", so a
          ' Nothing value from the getter also hides it.
          Select Case ViewMode()
            Case TortenixCoreEnums.ViewModes.eView
              If LanguageCode = "" Then Return False
              Return True
            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select

    End Get

  End Property

  Public ReadOnly Property LanguageCode_ToolTip As String

    Get
      Dim tt As String = UserDefinedToolTip("LanguageCode")
      If tt = "" Then
        tt = XperiosLanguage.GetLanguageString("LanguageCode_ToolTip", "Enter Language Code")
      End If
      Return tt
    End Get
  End Property
#End Region
#Region "LanguageDsc"
  ''' <summary>
  ''' The MaxLength of 30 is declared on the attribute only; the setter does not enforce it.
  ''' </summary>
  <VSEditor("tblLanguage", "LanguageDsc", MaxLength:=30)>
  Public Property LanguageDsc As String
    Get
      Return If(Bootstrapper.IsDesignMode, "(LanguageDsc Value)", If(ItemModel Is Nothing, If(LKLanguageViewModel Is Nothing, Nothing, LKLanguageViewModel.GetValue(Of String)("LanguageDsc")), ItemModel.LanguageDsc))

    End Get
    Set(ByVal Value As String)
      ' As with LanguageCode, Nothing is ignored, so the description cannot be set to Nothing.
      If Value Is Nothing Then Return
      If ItemModel Is Nothing Then Exit Property

      Dim oldvalue = ItemModel.LanguageDsc
      If ChangePropertyValue(Of String)(ItemModel.LanguageDsc, Value, "LanguageDsc") Then
        RaisePropertyChanged("LanguageDsc")
      End If

      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("LanguageDsc", oldvalue, True)

    End Set
  End Property
  Public ReadOnly Property LanguageDsc_Label As String

    Get
      Dim s As String = ""
      If UserGetLabelDsc("LanguageDsc", s) = False Then
        s = XperiosLanguage.GetLanguageString("LanguageDsc", "Language")
      End If
      Return s
    End Get
  End Property

  Public ReadOnly Property LanguageDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LanguageDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' In view mode an empty or Nothing description hides the field; in other modes it is
          ' always shown.
          Select Case ViewMode()
            Case TortenixCoreEnums.ViewModes.eView
              If LanguageDsc = "" Then Return False
              Return True
            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select

    End Get

  End Property

  Public ReadOnly Property LanguageDsc_ToolTip As String

    Get
      Dim tt As String = UserDefinedToolTip("LanguageDsc")
      If tt = "" Then
        tt = XperiosLanguage.GetLanguageString("LanguageDsc_ToolTip", "Enter Language")
      End If
      Return tt
    End Get
  End Property
#End Region



#End Region
#Region "Lookup Models"
  ''' <summary>
  ''' Cast of LKViewModel, which is set by the constructor or replaced by InitLookupViewModel.
  ''' </summary>
  Public ReadOnly Property LKLanguageViewModel As LKLanguageViewModel
    Get
      Return LKViewModel
    End Get
  End Property
#End Region

#End Region

#Region "ViewModel Overrides"
  ''' <summary>
  ''' Delegates to the parent collection; a standalone view model has no root and returns Nothing.
  ''' </summary>
  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel

    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.RootViewModel
    End Get
  End Property
#End Region


#Region "Constructor/Overrides"
#Region "Constructor"
  ''' <summary>
  ''' Parent, model and lookup are assigned before InitialiseViewModel so initialisation sees them;
  ''' Attach = True needs a non-null ParentCollection because VmList is reached through it.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As LanguageViewModelCollection, ByVal Attach As Boolean, ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
    MyBase.New

    Me.ParentListCollection = ParentCollection
    ' The null-conditional lets a view model be built without a collection, leaving
    ' ParentViewModel as Nothing.
    Me.ParentViewModel = ParentCollection?.ParentViewModel
    Me.ItemModelBase = ItemModel

    Me.LKViewModel = LKViewModel

    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel
    If Attach Then
      Me.ParentCollection.VmList.Add(Me)
    End If
    Me.ItemTypeDsc = "Languages"
    InitialiseViewModel()
  End Sub
#End Region

#Region "ViewModel Overridden Methods"
  ''' <summary>
  ''' Replaces LKViewModel with an empty lookup backed by a new LKLanguageModel.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    Dim model = New LKLanguageViewModel()
    model.LKLanguageModel = New LKLanguageModel()
    LKViewModel = model
  End Sub

  ''' <summary>
  ''' Returns an empty reply when a model is already loaded; otherwise it loads one, using the
  ''' Language value taken from the lookup row's ID.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

    If ItemModel Is Nothing = False Then Return New ServerReplyContext

    Return Await GetItemAsync()

  End Function
#End Region

#Region "ViewModel Standard Methods"
  Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Uses the current Language value as the ID, which without a model comes from the lookup row.
    Return Await GetItemAsync(Me.Language, IncludeDependantsMask)



  End Function

  Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When no update is required, a fresh reply is returned without contacting the proxy.
    If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

    ' Only a standalone item loads its own lookups, and only once, because LookupsLoaded caches
    ' the result.
    If ParentCollection Is Nothing Then
      If LookupsLoaded = False Then
        LookupsLoaded = Await LoadLookupsAsync()
      End If
    End If


    BeforeGetItem()


    Dim reply = Await New LanguageProxy(UseMaster, False).GetLanguageModelAsync(ID)
    If reply.Success = True Then
      ' A successful call that returns no model is turned into a failure whose message includes
      ' the requested ID.
      If reply.Model Is Nothing Then
        reply.ResultInformation = ""
        reply.Success = False
        reply.ErrorContext = New ErrorContext($"Language with ID {ID} not found", "", "")
        Return reply.ToServerReplyContext

      End If
      ' The new model is set before the linked-table and after-get hooks run, and Modified is
      ' cleared last so the freshly loaded item starts unmodified. On a proxy failure the previous
      ' model stays in place.
      Me.ItemModel = reply.Model

      Dim lkreply = Await LoadLinkedTablesAsync()
      Dim ddreply = Await AfterGetItemAsync()
      Me.Modified = False
    End If

    Return reply.ToServerReplyContext
  End Function

  ''' <summary>
  ''' Completes immediately with an empty reply; languages have no linked tables to fetch.
  ''' </summary>
  Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext())


  End Function

  ''' <summary>
  ''' Same empty reply, so GetItemAsync's linked-table step does no work.
  ''' </summary>
  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext())


  End Function

  ''' <summary>
  ''' Each step's failing reply is returned at once, so Modified stays set and no sync happens
  ''' unless all three steps succeed.
  ''' </summary>
  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
    Dim sreply = Await BeforeUpdateUserCodeAsync()
    If sreply.Success = False Then
      Return sreply
    End If

    Dim proxy = New LanguageProxy(UseMaster, False)
    sreply = Await proxy.UpdateLanguageModelAsync(ItemModel)
    If sreply.Success = False Then
      Return sreply
    End If

    sreply = Await AfterUpdateUserCodeAsync()
    If sreply.Success = False Then
      Return sreply
    End If
    Me.Modified = False
    ' Reuses the same proxy; the sync result is not part of the returned reply, which comes from
    ' the after-update user code.
    Await UpdateLKDataAsync(proxy)

    Return sreply


  End Function

  ''' <summary>
  ''' Requires a loaded ItemModel. Added or modified records send a fresh LanguageModel copied from
  ''' the current property values; deleted records send only the Language ID; any other state sends
  ''' nothing.
  ''' </summary>
  Public Async Function UpdateLKDataAsync(ByVal LanguageProxy As LanguageProxy) As Task

    If ItemModel.WasAddedOrModified = True Then

      Dim lkLanguage = New LanguageModel With {.Language = Me.Language, .LanguageDsc = Me.LanguageDsc, .LanguageCode = Me.LanguageCode, .Archive = Me.Archive}

      Await LanguageProxy.UpdateLanguageToSyncAsync(True, lkLanguage)
    ElseIf ItemModel.WasDeleted = True Then
      Await LanguageProxy.DeleteLanguageToSyncAsync(True, Me.Language)
    End If
  End Function

  ''' <summary>
  ''' There are no lookups to load, so it just sets the flag and reports True.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    LookupsLoaded = True
    Return Await Task.FromResult(True)


  End Function

#End Region

#End Region

End Class
