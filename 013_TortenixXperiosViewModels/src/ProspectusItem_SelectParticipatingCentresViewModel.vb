' Wraps server rows of participating centres, each with a contact ID, contact name and optional
' prospectus count, in editable list item view models held by a collection. GetItemsAsync fetches
' the rows through the proxy, passing the collection's UseMaster flag, and LoadListAsync rebuilds
' the list from them. An item built with Attach True appends itself to the collection's VmList, so
' no separate add step follows. Item setters write into the model, flag the model, item and
' attached collection as modified, and report the old value to PropertyModified. Label, visibility
' and tooltip properties check user overrides first and fall back to defaults.
Imports Microsoft
Imports Tortenix.Core

Public Class ProspectusItem_SelectParticipatingCentresViewModelCollection
  Inherits ListBaseViewModelCollection(Of ProspectusItem_SelectParticipatingCentresViewModel)

  ''' <summary>
  ''' Performs no parent setup or initialisation; the design-mode item below is built on a
  ''' collection made this way.
  ''' </summary>
  Sub New()

  End Sub
  ''' <summary>
  ''' Builds a top-level collection: both updateable parent references are cleared, so items'
  ''' ParentUpdateableViewModel resolves to Nothing.
  ''' </summary>
  Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing

    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
          ParentContainerViewModel As IContainerViewModel,
          Optional ParentViewModel As IUpdateableViewModel = Nothing)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel

    ' When no separate ParentViewModel is passed, the updateable parent serves as both.
    If (ParentViewModel Is Nothing) Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  ''' <summary>
  ''' The constructor with Attach True already appends the item to VmList. Unlike LoadListAsync,
  ''' this path neither awaits InitialiseDataloadAsync nor raises a list change.
  ''' </summary>
  Public Function Add(ProspectusItem_SelectParticipatingCentresModel As Models.ProspectusItem_SelectParticipatingCentresModel) As ProspectusItem_SelectParticipatingCentresViewModel
    Return New ProspectusItem_SelectParticipatingCentresViewModel(Me, True) With {
                                                                         .ItemModel = ProspectusItem_SelectParticipatingCentresModel
                                                                       }
  End Function

  ''' <summary>
  ''' The reply is returned so the caller can check Success; the list is only replaced when the call
  ''' succeeded.
  ''' </summary>
  Public Async Function GetItemsAsync(ServiceType As System.Guid) As Task(Of Core.ServerModelListReplyContext(Of Models.ProspectusItem_SelectParticipatingCentresModel))
    Dim ServerReply = Await New DataProxy.ProspectusItemProxy(UseMaster, False).SelectParticipatingCentresAsync(ServiceType)
    Await LoadListAsync(ServerReply)
    Return ServerReply
  End Function

  Private Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of Models.ProspectusItem_SelectParticipatingCentresModel)) As Task
    ' On a failed reply the existing items are kept, but the current record is still reset below.
    If (ServerReply.Success = True) Then
      ' Clearing first is required because each constructor call appends, so reloading without it
      ' would duplicate every row.
      Me.VmList.Clear()
      For Each Model As Models.ProspectusItem_SelectParticipatingCentresModel In ServerReply.ModelList
        Dim NewViewModel As New ProspectusItem_SelectParticipatingCentresViewModel(Me, True) With {
                                                                         .ItemModel = Model
                                                                       }
        ' Items are initialised one at a time, each awaited before the next row is wrapped.
        Await NewViewModel.InitialiseDataloadAsync()
      Next
      ' Bindings are notified once after the whole list is rebuilt rather than once per item.
      Me.RaisePropertyChanged("vmList")
    End If
    ' Moves the current record to the first item, on success and failure alike.
    Me.RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.First)
  End Function

  'Eof
End Class

Public Class ProspectusItem_SelectParticipatingCentresViewModel
  Inherits ListItemBaseViewModel

  ''' <summary>
  ''' Nothing in design mode, because the constructor skips setting ParentListCollection there.
  ''' </summary>
  Public ReadOnly Property ParentCollection() As ProspectusItem_SelectParticipatingCentresViewModelCollection
    Get
      Return Me.ParentListCollection
    End Get
  End Property

#Region "Model"
  Public Property ItemModel() As Models.ProspectusItem_SelectParticipatingCentresModel
    Get
      Return Me.ItemModelBase
    End Get
    Set(value As Models.ProspectusItem_SelectParticipatingCentresModel)
      Me.ItemModelBase = value
    End Set
  End Property


#End Region

#Region "Properties"


#Region " Edit Property ContactID "
  <Core.VSEditor("tblContact", "ContactID")> _
  Public Property ContactID() As System.Guid
    Get
      ' Design surfaces get a fixed Guid without touching the model.
      If (Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True) Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf (Me.ItemModel IsNot Nothing) Then
        Return Me.ItemModel.ContactID
      Else
        Return Nothing
      End If
    End Get
    Set(value As System.Guid)
      ' Writes are dropped when no model is loaded.
      If (Me.ItemModel Is Nothing) Then Return
      Dim OriginalValue As System.Guid = Me.ItemModel.ContactID
      ' The remaining steps run whether or not ChangePropertyValue reports a change, so assigning
      ' the same value still marks the item modified.
      If (Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.ContactID, value, "ContactID")) Then
        Me.RaisePropertyChanged("ContactID")
      End If
      Me.ItemModel.MarkAsModified()
      ' Only attached items push the modified flag up to their collection.
      If (Me.Attached = True) Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      ' OriginalValue was read before the change so PropertyModified receives the pre-edit value.
      Me.PropertyModified(Of System.Guid)("ContactID", OriginalValue, True)
    End Set
  End Property

  Public ReadOnly Property ContactID_Label() As String
    Get
      Dim Dsc As String = ""
      ' A user-defined label wins; otherwise the language lookup uses the property key with an
      ' English default.
      If (Me.UserGetLabelDsc("ContactID", Dsc) = True) Then Return Dsc
      Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
    End Get
  End Property

  Public ReadOnly Property ContactID_Visible() As Boolean
    Get
      ' For ContactID, DefaultNotEmpty always shows the field; any visibility value not listed
      ' falls through to hidden.
      Select Case Me.UserCodeCheckVisibility("ContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultNotEmpty
          Dim vm As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
          Return True ' or False if it should be hidden when empty
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ContactID_ToolTip() As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("ContactID")
      ' An empty override falls back to the generic prompt.
      If (ToolTip = "") Then ToolTip = "Enter ContactID"
      Return ToolTip
    End Get
  End Property

#End Region 'ContactID 

#Region " Edit Property ContactName "
  <Core.VSEditor("tblContact", "ContactName", MaxLength:=100)> _
  Public Property ContactName() As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True) Then
        Return "(ContactName Value)"
      ElseIf (Me.ItemModel IsNot Nothing) Then
        Return Me.ItemModel.ContactName
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored, so the name cannot be cleared to Nothing here; an empty
      ' string is still accepted.
      If (value Is Nothing) Then Return
      If (Me.ItemModel Is Nothing) Then Return
      Dim OriginalValue As String = Me.ItemModel.ContactName
      If (Me.ChangePropertyValue(Of String)(Me.ItemModel.ContactName, value, "ContactName")) Then
        Me.RaisePropertyChanged("ContactName")
      End If
      Me.ItemModel.MarkAsModified()
      If (Me.Attached = True) Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of String)("ContactName", OriginalValue, True)
    End Set
  End Property

  Public ReadOnly Property ContactName_Label() As String
    Get
      Dim Dsc As String = ""
      If (Me.UserGetLabelDsc("ContactName", Dsc) = True) Then Return Dsc
      Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
    End Get
  End Property

  Public ReadOnly Property ContactName_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultNotEmpty
          Dim vm As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
          ' Only View mode hides empty values. In VB, Nothing compares equal to "", so a Nothing
          ' name is hidden as well.
          If (vm = TortenixCoreEnums.ViewModeEnum.View) Then
            If (ContactName = "") Then Return False
          End If
          Return True ' or False if it should be hidden when empty
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ContactName_ToolTip() As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("ContactName")
      If (ToolTip = "") Then ToolTip = "Enter ContactName"
      Return ToolTip
    End Get
  End Property

#End Region 'ContactName 

#Region " Edit Property ProspectusCount "
  <Core.VSEditor("", "ProspectusCount")> _
  Public Property ProspectusCount() As Integer?
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True) Then
        Return 1
      ElseIf (Me.ItemModel IsNot Nothing) Then
        Return Me.ItemModel.ProspectusCount
      Else
        Return Nothing
      End If
    End Get
    Set(value As Integer?)
      If (Me.ItemModel Is Nothing) Then Return
      Dim OriginalValue As Integer? = Me.ItemModel.ProspectusCount
      If (Me.ChangePropertyValue(Of Integer?)(Me.ItemModel.ProspectusCount, value, "ProspectusCount")) Then
        Me.RaisePropertyChanged("ProspectusCount")
        ' Visibility depends on the count, so its binding is refreshed too.
        Me.RaisePropertyChanged("ProspectusCount_Visible")
      End If
      Me.ItemModel.MarkAsModified()
      If (Me.Attached = True) Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of Integer?)("ProspectusCount", OriginalValue, True)
    End Set
  End Property

  Public ReadOnly Property ProspectusCount_Label() As String
    Get
      Dim Dsc As String = ""
      If (Me.UserGetLabelDsc("ProspectusCount", Dsc) = True) Then Return Dsc
      Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ProspectusCount", "Prospectus Count")
    End Get
  End Property

  Public Property ProspectusCount_IsChecked() As Boolean
    Get
      ' Checked means the count holds a value, including zero.
      Return Me.ProspectusCount.HasValue
    End Get
    Set(value As Boolean)
      Dim OriginalValue As Boolean = Me.ProspectusCount.HasValue
      ' Unchecking clears the count through its setter, which marks everything modified. Checking
      ' assigns nothing: if the count was Nothing, setting True leaves IsChecked reading False.
      If (value = False) Then Me.ProspectusCount = Nothing

      RaisePropertyChanged("ProspectusCount_IsChecked")
      RaisePropertyChanged("ProspectusCount_Visible")

      ' Reported separately from the count's own change; this setter does not set Modified itself.
      PropertyModified(Of Boolean)("ProspectusCount_IsChecked", OriginalValue, True)
    End Set
  End Property

  Public ReadOnly Property ProspectusCount_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ProspectusCount")
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultNotEmpty
          Dim vm As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
          If (vm = TortenixCoreEnums.ViewModeEnum.View) Then
            ' A Nothing count compares to Nothing, which If treats as False, so the field stays
            ' visible; only a count of exactly 0 hides it in View mode.
            If (ProspectusCount = 0) Then Return False
          End If
          Return True ' or False if it should be hidden when empty
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ProspectusCount_ToolTip() As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("ProspectusCount")
      If (ToolTip = "") Then ToolTip = "Enter ProspectusCount"
      Return ToolTip
    End Get
  End Property

#End Region 'ProspectusCount 

#End Region 'Properties

#Region "References"
  ''' <summary>
  ''' Get the ParentViewModel, if setup, for zendevio to get parent data
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
    Get
      ' Nothing when the item has no collection, as in design mode.
      If (Me.ParentCollection Is Nothing) Then Return Nothing
      Return Me.ParentCollection.ParentUpdateableViewModel
    End Get
  End Property

  ''' <summary>
  ''' Get the ViewModel on which the ItemModel Resides
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
    Get
      ' Delegates to the collection, so every item in one list shares the same container.
      If (Me.ParentCollection Is Nothing) Then Return Nothing
      Return Me.ParentCollection.ParentContainerViewModel
    End Get
  End Property

#End Region

#Region "New"

  Sub New(ParentCollection As ProspectusItem_SelectParticipatingCentresViewModelCollection, Attach As Boolean)
    ' In design mode the item gets no parent collection and is never added to a list.
    If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = False Then
      Me.ParentListCollection = ParentCollection
      Me.Attached = Attach

      If (Attach = True) Then
        ' Callers must not add the item again, or it appears twice in VmList.
        Me.ParentCollection.VmList.Add(Me)
      End If

    End If

    Me.ItemTypeDsc = "ProspectusItem_SelectParticipatingCentress"
    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  Public Shared ReadOnly Property ProspectusItem_SelectParticipatingCentresViewModel_DesignMode() As ProspectusItem_SelectParticipatingCentresViewModel
    Get
      ' In design mode the constructor skips attaching, so the throwaway collection stays empty
      ' and the item holds a blank model.
      Dim NewViewModel As New ProspectusItem_SelectParticipatingCentresViewModel(New ProspectusItem_SelectParticipatingCentresViewModelCollection(), True)
      Dim Model As Models.ProspectusItem_SelectParticipatingCentresModel = New Models.ProspectusItem_SelectParticipatingCentresModel()
      NewViewModel.ItemModelBase = Model
      Return NewViewModel
    End Get
  End Property
#End Region

  'Eof
End Class
