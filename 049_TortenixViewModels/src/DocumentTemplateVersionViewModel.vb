' Wraps one document template version record for data binding. Each field is exposed as a property
' that reads from ItemModel, with label, visibility and tooltip companions that user code can
' override. Every setter writes into ItemModel, marks the model and view model as modified, and
' flags the parent collection when the row is attached. The image bytes are read lazily from the
' server the first time they are asked for. GetItem loads the record through
' DocumentTemplateVersionProxy, loading lookups first when there is no parent collection. Save
' runs the validation, user-code and update stages in order, then pushes the result to the sync
' store.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports System.ComponentModel
Imports System.Threading
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy

''' <summary>
''' Serves either as an attached row of a DocumentTemplateVersionViewModelCollection or on its own
''' with no parent; several members behave differently in the two cases.
''' </summary>
Public Class DocumentTemplateVersionViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Parent Properties"
  Private m_ParentCollection As DocumentTemplateVersionViewModelCollection
  Public Property ParentCollection As DocumentTemplateVersionViewModelCollection
      Get
          Return m_ParentCollection
      End Get
      Set(value As DocumentTemplateVersionViewModelCollection)
          ' Only a real change raises the notification and copies the collection into the base's
          ' ParentListCollection, so the base class sees the same list as this property.
          If ChangePropertyValue(m_ParentCollection, value) Then
              RaisePropertyChanged("ParentCollection")
              ParentListCollection = value
          End If
      End Set
  End Property

  ''' <summary>
  ''' Has no storage of its own; it reads and writes the base's ItemModelBase, so assigning here
  ''' replaces the model the base class works on.
  ''' </summary>
  Public Property ItemModel As DocumentTemplateVersionModel
      Get
          Return Me.ItemModelBase
      End Get
      Set(value As DocumentTemplateVersionModel)
          Me.ItemModelBase = value
      End Set
  End Property
#End Region

  '----- DocumentTemplateVersion -----'
  <VSEditor("tblDocumentTemplateVersion", "DocumentTemplateVersion")>
  Public Property DocumentTemplateVersion As Guid
      Get
          ' Sources are tried in order: design mode gives a fixed value, then the loaded
          ' ItemModel, then the lookup view model's "ID" column, else Nothing, which for a Guid is
          ' the type's default.
          If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else If ItemModel IsNot Nothing Then Return ItemModel.DocumentTemplateVersion Else If LKDocumentTemplateVersionViewModel IsNot Nothing Then Return LKDocumentTemplateVersionViewModel.GetValue(Of Guid)("ID") Else Return Nothing
      End Get
      Set(value As Guid)
          ' The setter needs a non-null ItemModel. The old value is captured before the change so
          ' PropertyModified gets the prior value.
          Dim oldValue As Guid = ItemModel.DocumentTemplateVersion
          If ChangePropertyValue(ItemModel.DocumentTemplateVersion, value, "DocumentTemplateVersion") Then
              RaisePropertyChanged("DocumentTemplateVersion")
          End If
          ' The model and view model are marked modified even when ChangePropertyValue reports no
          ' change.
          ItemModel.MarkAsModified()
          ' Only an attached row flags its parent collection as modified; a standalone view model
          ' changes only its own flag.
          If Attached Then
              ParentCollection.Modified = True
          End If
          Modified = True
          PropertyModified("DocumentTemplateVersion", oldValue)
      End Set
  End Property
  Public ReadOnly Property DocumentTemplateVersion_Label As String
    Get
      Dim Result As String = ""
          ' UserGetLabelDsc fills Result by reference and returns True when user code supplies a
          ' label; otherwise the text resource is used, with the English wording as the default.
          If Not UserGetLabelDsc("DocumentTemplateVersion", Result) Then Result = EnsembleViewModel.GetTextString("DocumentTemplateVersion", "Document Template Version")
          Return Result
  End Get
End Property
  Public ReadOnly Property DocumentTemplateVersion_Visible As Boolean
      Get
          ' User code can force the field hidden or shown; ApplyDefault shows it in every view
          ' mode; any other enum value hides it.
          Select Case UserCodeCheckVisibility("DocumentTemplateVersion")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.ApplyDefault
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.EditItem Then
                      Return True
                  End If
                  Return True
          End Select
          Return False
      End Get
  End Property
  Public ReadOnly Property DocumentTemplateVersion_ToolTip As String
      Get
        Dim Result As String = UserDefinedToolTip("DocumentTemplateVersion")
        ' An empty user tooltip falls back to the fixed prompt.
        If Result = "" Then Result = "Enter DocumentTemplateVersion"
        Return Result
      End Get
  End Property

  '----- DocumentTemplate -----'
  <VSEditor("tblDocumentTemplateVersion", "DocumentTemplate")>
  Public Property DocumentTemplate As Guid
      Get
          ' Same source order as DocumentTemplateVersion, but the lookup fallback reads the
          ' "DocumentTemplate" column.
          If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else If ItemModel IsNot Nothing Then Return ItemModel.DocumentTemplate Else If LKDocumentTemplateVersionViewModel IsNot Nothing Then Return LKDocumentTemplateVersionViewModel.GetValue(Of Guid)("DocumentTemplate") Else Return Nothing
      End Get
      Set(value As Guid)
          Dim oldValue As Guid = ItemModel.DocumentTemplate
          If ChangePropertyValue(ItemModel.DocumentTemplate, value, "DocumentTemplate") Then
              RaisePropertyChanged("DocumentTemplate")
          End If
          ItemModel.MarkAsModified()
          If Attached Then
              ParentCollection.Modified = True
          End If
          Modified = True
          PropertyModified("DocumentTemplate", oldValue)
      End Set
  End Property
  Public ReadOnly Property DocumentTemplate_Label As String
    Get
      Dim Result As String = ""
          If Not UserGetLabelDsc("DocumentTemplate", Result) Then Result = EnsembleViewModel.GetTextString("DocumentTemplate", "Document Template")
          Return Result
  End Get
End Property
  Public ReadOnly Property DocumentTemplate_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("DocumentTemplate")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.ApplyDefault
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.EditItem Then
                      Return True
                  End If
                  Return True
          End Select
          Return False
      End Get
  End Property
  Public ReadOnly Property DocumentTemplate_ToolTip As String
      Get
        Dim Result As String = UserDefinedToolTip("DocumentTemplate")
        If Result = "" Then Result = "Enter DocumentTemplate"
        Return Result
      End Get
  End Property

  '----- DocumentTemplateVersionNo -----'
  <VSEditor("tblDocumentTemplateVersion", "DocumentTemplateVersionNo")>
  Public Property DocumentTemplateVersionNo As Integer
      Get
          ' In design mode this gives 1; with no model and no lookup, Nothing converts to 0 for an
          ' Integer.
          If Bootstrapper.isDesignMode Then Return 1 Else If ItemModel IsNot Nothing Then Return ItemModel.DocumentTemplateVersionNo Else If LKDocumentTemplateVersionViewModel IsNot Nothing Then Return LKDocumentTemplateVersionViewModel.GetValue(Of Integer)("DocumentTemplateVersionNo") Else Return Nothing
      End Get
      Set(value As Integer)
          Dim oldValue As Integer = ItemModel.DocumentTemplateVersionNo
          If ChangePropertyValue(ItemModel.DocumentTemplateVersionNo, value, "DocumentTemplateVersionNo") Then
              RaisePropertyChanged("DocumentTemplateVersionNo")
          End If
          ItemModel.MarkAsModified()
          If Attached Then
              ParentCollection.Modified = True
          End If
          Modified = True
          PropertyModified("DocumentTemplateVersionNo", oldValue)
      End Set
  End Property
  Public ReadOnly Property DocumentTemplateVersionNo_Label As String
    Get
      Dim Result As String = ""
          If Not UserGetLabelDsc("DocumentTemplateVersionNo", Result) Then Result = EnsembleViewModel.GetTextString("DocumentTemplateVersionNo", "Document Template Version No")
          Return Result
  End Get
End Property
  Public ReadOnly Property DocumentTemplateVersionNo_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("DocumentTemplateVersionNo")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.ApplyDefault
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.EditItem Then
                      ' Comparing an Integer to Nothing tests for 0. A record with version number
                      ' 0 is hidden in EditItem mode, while a version number of 3 shows it;
                      ' outside EditItem the field always shows under ApplyDefault.
                      If DocumentTemplateVersionNo = Nothing Then
                          Return False
                      End If
                      Return True
                  End If
                  Return True
          End Select
          Return False
      End Get
  End Property
  Public ReadOnly Property DocumentTemplateVersionNo_ToolTip As String
      Get
        Dim Result As String = UserDefinedToolTip("DocumentTemplateVersionNo")
        If Result = "" Then Result = "Enter DocumentTemplateVersionNo"
        Return Result
      End Get
  End Property

  '----- DocumentTemplateVersionDateModified -----
  Public ReadOnly Property DocumentTemplateVersionDateModified_Formatted As String
      Get
          Dim Result As String = ""
          ' A user formatter takes precedence. Otherwise the date is rendered as two-digit day,
          ' abbreviated month name and two-digit year, with the month name taken from the current
          ' UI culture.
          If Not UserGetFormattedValue("DocumentTemplateVersionDateModified", Result) Then Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DocumentTemplateVersionDateModified)
          Return Result
      End Get
  End Property

  <VSEditor("tblDocumentTemplateVersion", "DocumentTemplateVersionDateModified")>
  Public Property DocumentTemplateVersionDateModified As Date
      Get
          If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000") Else If ItemModel IsNot Nothing Then Return ItemModel.DocumentTemplateVersionDateModified Else If LKDocumentTemplateVersionViewModel IsNot Nothing Then Return LKDocumentTemplateVersionViewModel.GetValue(Of Date)("DocumentTemplateVersionDateModified") Else Return Nothing
      End Get
      Set(value As Date)
          Dim oldValue As Date = ItemModel.DocumentTemplateVersionDateModified
          If ChangePropertyValue(ItemModel.DocumentTemplateVersionDateModified, value, "DocumentTemplateVersionDateModified") Then
              ' The formatted companion is raised as well, so bound text built from the date
              ' refreshes together with the raw value.
              RaisePropertyChanged("DocumentTemplateVersionDateModified")
              RaisePropertyChanged("DocumentTemplateVersionDateModified_Formatted")
          End If
          ItemModel.MarkAsModified()
          If Attached Then
              ParentCollection.Modified = True
          End If
          Modified = True
          PropertyModified("DocumentTemplateVersionDateModified", oldValue)
      End Set
  End Property
  Public ReadOnly Property DocumentTemplateVersionDateModified_Label As String
    Get
      Dim Result As String = ""
          If Not UserGetLabelDsc("DocumentTemplateVersionDateModified", Result) Then Result = EnsembleViewModel.GetTextString("DocumentTemplateVersionDateModified", "Document Template Version Date Modified")
          Return Result
  End Get
End Property
  Public ReadOnly Property DocumentTemplateVersionDateModified_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("DocumentTemplateVersionDateModified")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.ApplyDefault
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.EditItem Then
                      ' In EditItem mode the field is hidden while the date equals Date's default
                      ' value, that is, before any date has been set.
                      If DocumentTemplateVersionDateModified = Nothing Then
                          Return False
                      End If
                      Return True
                  End If
                  Return True
          End Select
          Return False
      End Get
  End Property
  Public ReadOnly Property DocumentTemplateVersionDateModified_ToolTip As String
      Get
        Dim Result As String = UserDefinedToolTip("DocumentTemplateVersionDateModified")
        If Result = "" Then Result = "Enter DocumentTemplateVersionDateModified"
        Return Result
      End Get
  End Property

  '----- DocumentTemplateImage -----'
  <VSEditor("tblDocumentTemplateVersion", "DocumentTemplateImage")>
  Public Property DocumentTemplateImage As Byte()
      Get
          ' Accessing the getter can start a background read. This happens only for records not in
          ' the Adding state whose image is neither read nor being read. The getter does not wait;
          ' it returns whatever the model holds now, and the read raises change notifications when
          ' it completes.
          If Bootstrapper.isDesignMode Then
              Return Nothing
          ElseIf ItemModel IsNot Nothing Then
              If (ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Adding _
                AndAlso Not ItemModel.DocumentTemplateImage_Read AndAlso Not ItemModel.DocumentTemplateImage_Reading _
                ) Then ReadDocumentTemplateImage()
              Return ItemModel.DocumentTemplateImage
          ElseIf LKDocumentTemplateVersionViewModel IsNot Nothing Then
              Return LKDocumentTemplateVersionViewModel.GetValue(Of Byte())("DocumentTemplateImage")
          Else
              Return Nothing
          End If
      End Get
      Set(value As Byte())
          Dim oldValue As Byte() = ItemModel.DocumentTemplateImage
          If ChangePropertyValue(ItemModel.DocumentTemplateImage, value, "DocumentTemplateImage") Then
              RaisePropertyChanged("DocumentTemplateImage")
          End If
          ' Besides the general MarkAsModified, the model keeps a separate flag showing that the
          ' image bytes themselves were changed.
          ItemModel.DocumentTemplateImage_Modified = True
          ItemModel.MarkAsModified()
          If Attached Then
              ParentCollection.Modified = True
          End If
          Modified = True
          PropertyModified("DocumentTemplateImage", oldValue)
      End Set
  End Property
  Public ReadOnly Property DocumentTemplateImage_Label As String
    Get
      Dim Result As String = ""
          If Not UserGetLabelDsc("DocumentTemplateImage", Result) Then Result = EnsembleViewModel.GetTextString("DocumentTemplateImage", "Document Template Image")
          Return Result
  End Get
End Property
  Public ReadOnly Property DocumentTemplateImage_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("DocumentTemplateImage")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.ApplyDefault
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.EditItem Then
                      Return True
                  End If
                  Return True
          End Select
          Return False
      End Get
  End Property
  Public ReadOnly Property DocumentTemplateImage_ToolTip As String
      Get
        Dim Result As String = UserDefinedToolTip("DocumentTemplateImage")
        If Result = "" Then Result = "Enter DocumentTemplateImage"
        Return Result
      End Get
  End Property

  Public ReadOnly Property FormWidth As Integer
      Get
          ' A positive user-supplied width wins; zero or a negative value falls back to 800.
          ' FormHeight works the same way with a fallback of 350.
          If Me.UserGetFormWidth() > 0 Then Return Me.UserGetFormWidth() Else Return 800
      End Get
  End Property
  Public ReadOnly Property FormHeight As Integer
      Get
          If Me.UserGetFormHeight() > 0 Then Return Me.UserGetFormHeight() Else Return 350
      End Get
  End Property

#Region "Child Collections"
#End Region

#Region "Linked Lists"
  Private Property vmLK As ObjectModel.ObservableCollection(Of ILKDocumentTemplateVersionViewModel)
  ''' <summary>
  ''' Returns the base's LKViewModel, which InitLookupViewModel fills with this concrete type. The
  ''' field getters use it when no ItemModel is loaded.
  ''' </summary>
  Public ReadOnly Property LKDocumentTemplateVersionViewModel As LKDocumentTemplateVersionViewModel
      Get
          Return LKViewModel
      End Get
  End Property
#End Region

#Region "Parents Record Card and Container"
  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
      Get
          ' A standalone view model has no parent chain, so both parent lookups return Nothing.
          If ParentCollection Is Nothing Then Return Nothing
          Return ParentCollection.ParentRecordCardViewModel
      End Get
  End Property
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
      Get
          If ParentCollection Is Nothing Then Return Nothing
          Return ParentCollection.ParentContainerViewModel
      End Get
  End Property
#End Region

#Region "Constructor and initialisation"

  Public Sub New(ParentCollection As DocumentTemplateVersionViewModelCollection, Attach As Boolean)
      ' ParentCollection is assigned before anything else so that ParentListCollection is set too.
      ' With Attach True the row adds itself to the parent's vmList, so ParentCollection must not
      ' be Nothing in that case.
      Me.ParentCollection = ParentCollection
      Me.Attached = Attach
      If Attach Then Me.ParentCollection.vmList.Add(Me)
      ViewModelInitialisation()
  End Sub

  Private Sub ViewModelInitialisation()
      SelectedTabIndex = 0
      ItemTypeDsc = "DocumentTemplateVersions"
      ' The menu and toolbar are built only at run time, not in the designer.
      If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' Does nothing here; GetItem still calls it after a model is assigned, so code added here runs
  ''' on every load.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()

  End Sub

#End Region

#Region "Local Functions"

  Protected Overrides Sub InitLookupViewModel()
      ' Builds the lookup view model around a new, empty lookup model and hands it to the base
      ' through LKViewModel.
      Dim vm As New LKDocumentTemplateVersionViewModel
      vm.LKDocumentTemplateVersionModel = New LKDocumentTemplateVersionModel
      LKViewModel = vm
  End Sub

  Private m_DocumentTemplateLK As List(Of LKDocumentTemplateViewModel)
  Public Property DocumentTemplateLK As List(Of LKDocumentTemplateViewModel)
      Get
          ' This list belongs to standalone use only: reading it while a parent collection is set
          ' throws. The setter does not have that restriction.
          If ParentCollection IsNot Nothing Then Throw New Exception("You cannot refer to DocumentTemplateLK When using this model with a parent collection")
          Return m_DocumentTemplateLK
      End Get
      Set(value As List(Of LKDocumentTemplateViewModel))
          ' On change, the setter notifies "DocumentTemplate" so that bindings re-read it.
          If ChangePropertyValue(m_DocumentTemplateLK, value) Then RaisePropertyChanged("DocumentTemplate")
      End Set
  End Property

  Public ReadOnly Property AvailableDocumentTemplateLK As List(Of LKDocumentTemplateViewModel)
      Get
          ' A list supplied by GetAvailableLK is returned as a copy. Otherwise the standalone list
          ' is used without archived entries, else Nothing. With a parent collection, reaching the
          ' second step throws, so GetAvailableLK must supply the list in that case.
          Dim lst = GetAvailableLK(Of LKDocumentTemplateViewModel)()
          If lst IsNot Nothing Then Return lst.ToList
          If DocumentTemplateLK IsNot Nothing Then
              Return DocumentTemplateLK.Where(Function(x) Not x.Archive).ToList
          End If
          Return Nothing
      End Get
  End Property

  Public Shared ReadOnly Property DocumentTemplateVersionViewModel_DesignMode As DocumentTemplateVersionViewModel
      Get
          ' Builds a designer instance attached to a new empty collection and holding a blank
          ' model, so bindings have something to read.
          Dim ViewModel As New DocumentTemplateVersionViewModel(New DocumentTemplateVersionViewModelCollection, True)
          Dim BlankModel = New DocumentTemplateVersionModel
          ViewModel.ItemModelBase = BlankModel
          Return ViewModel
      End Get
  End Property

  Private Async Sub ReadDocumentTemplateImage()
    ' The Reading flag is set first so that repeated getter calls during the request do not start
    ' a second read.
    ItemModel.DocumentTemplateImage_Reading = True
    Dim Proxy As New DocumentTemplateVersionProxy
    ' The record's own key, from DocumentTemplateVersion, identifies which image to fetch.
    Dim ServerReply As ServerObjectReplyContext(Of Byte()) = Await Proxy.GetDocumentTemplateVersionDocumentTemplateImageAsync(DocumentTemplateVersion)
    ' On success the image is marked read and stored, and the image and its visibility are
    ' re-notified. On failure Read stays False, so a later getter access tries again. In both
    ' branches Reading is cleared at the end.
    If ServerReply.Success Then
      ItemModel.DocumentTemplateImage_Read = True
      ItemModel.DocumentTemplateImage = ServerReply.ReplyObject
      RaisePropertyChanged("DocumentTemplateImage")
      RaisePropertyChanged("DocumentTemplateImage_Visible")
      PropertyModified("DocumentTemplateImage", "", False)
      Else
        DisplayErrorMessage("Get DocumentTemplateVersion DocumentTemplateImage", ServerReply.ErrorContext)
      End If
    ItemModel.DocumentTemplateImage_Reading = False
  End Sub

  Public Overrides Async Function GetItem(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
      ' Sets the key first and then delegates, so both overloads share the same loading path.
      Me.ID = ID
      Dim serverReply = Await GetItem(IncludeDependantsMask)
      Return serverReply
  End Function

''' <summary>
''' Retrieves item from the server
''' </summary>
Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
      ' When UpdateRequired reports nothing to do, an empty reply is returned and the server is
      ' not contacted.
      Me.IncludeDependantsMask = IncludeDependantsMask
      If Not UpdateRequired() Then Return New ServerReplyContext
      ' Lookups are loaded only for standalone use, since DocumentTemplateLK is unusable with a
      ' parent collection.
      If ParentCollection Is Nothing Then
          LookupsLoaded = Await LoadLookups()
      End If
      BeforeGetItem()
      Dim Proxy As New DocumentTemplateVersionProxy
      Dim ServerReply As ServerModelReplyContext(Of DocumentTemplateVersionModel) = Await Proxy.GetDocumentTemplateVersionAsync(ID)
      If ServerReply.Success Then
          ' A successful reply that has no model is turned into a failure carrying a not-found
          ' message, so callers only need to check Success.
          If ServerReply.Model Is Nothing Then
              ServerReply.ResultInformation = ""
              ServerReply.Success = False
              ServerReply.ErrorContext = New Tortenix.Xperios.Core.ErrorContext("DocumentTemplateVersion with ID " & ID.ToString & " not found")
              Return ServerReply.ToServerReplyContext
          End If
          ' The steps run in order: assign the model, load linked tables, run user code, then
          ' notify all properties with the empty name. Modified is cleared last, so the load
          ' itself does not leave the view model dirty.
          ItemModel = ServerReply.Model
          LoadLinkedTables()
          AfterGetItem()
          RaisePropertyChanged("")
          Modified = False
      End If
      Return ServerReply.ToServerReplyContext
  End Function

  ''' <summary>
  ''' Save data back to server
  ''' </summary>
  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
      ' Each stage runs only if the previous one succeeded: OKToSave, BeforeUpdateUserCode, the
      ' server update, then AfterUpdateUserCode. The first failing stage's reply is returned.
      Dim Result = OKToSave()
      If Not Result.Success Then Return Result
      Result = Await BeforeUpdateUserCode()
    If Result.Success Then
      Dim Proxy As New DocumentTemplateVersionProxy
      Result = Await Proxy.UpdateDocumentTemplateVersionAsync(ItemModel)
      If Result.Success Then
        Result = Await AfterUpdateUserCode()
        If Result.Success Then
          ' The dirty flag is cleared only after both the update and the after-update user code
          ' succeed. The sync update that follows does not affect the returned Result.
          Modified = False
          'Alter the linked list as necessary'
          Await UpdateLKData(Proxy)
        Else
          Return Result
          End If
        Else
          Return Result
        End If
      Else
      Return Result
    End If
    Return Result
  End Function

Public Async Function UpdateLKData(ByVal DocumentTemplateVersionProxy As DocumentTemplateVersionProxy) As Task
  ' Added or modified records are sent to the sync store as a full copy built from the view-model
  ' properties. Because the image goes through its getter, an image not yet read starts a read
  ' here, and the model's current bytes are what gets sent.
  If ItemModel.WasAddedOrModified Then
        Await DocumentTemplateVersionProxy.UpdateDocumentTemplateVersionToSyncAsync(True, New syncDocumentTemplateVersionModel With {
          .DocumentTemplateVersion = DocumentTemplateVersion,
          .DocumentTemplate = DocumentTemplate,
          .DocumentTemplateVersionNo = DocumentTemplateVersionNo,
          .DocumentTemplateVersionDateModified = DocumentTemplateVersionDateModified,
          .DocumentTemplateImage = DocumentTemplateImage
      })
      ElseIf ItemModel.WasDeleted Then
          ' A deleted record sends only its key. A record that is neither added, modified nor
          ' deleted sends nothing.
          Await DocumentTemplateVersionProxy.DeleteDocumentTemplateVersionToSyncAsync(True, DocumentTemplateVersion)
      End If
  End Function
#End Region

  ''' <summary>
  ''' Gets the lookup values for other tables used in this view model
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
      If Not LookupsLoaded Then
          ' The flag is set before the await, so a second call made while loading is in progress
          ' returns straight away.
          LookupsLoaded = True
          Dim Proxy As New DocumentTemplateProxy
          ' ConfigureAwait(False) lets the rest of the method, including the change notifications,
          ' continue off the calling context.
          Dim S = Await Proxy.DocumentTemplateLookupAsync().ConfigureAwait(False)
          Dim LKList As New List(Of LKDocumentTemplateViewModel)
          If S.Success Then
              ' Each lookup model is wrapped in its own view model, keeping the server's order.
              For Each mLKItem As LKDocumentTemplateModel In S.ModelList
                  Dim vmLKItem As New LKDocumentTemplateViewModel
                  vmLKItem.LKDocumentTemplateModel = mLKItem
                  LKList.Add(vmLKItem)
              Next
              DocumentTemplateLK = LKList
          Else
              ' On failure an empty list is stored instead of Nothing, so
              ' AvailableDocumentTemplateLK then returns an empty list.
              DocumentTemplateLK = New List(Of LKDocumentTemplateViewModel)
          End If
          RaisePropertyChanged("AvailableDocumentTemplateLK")
          RaisePropertyChanged("DocumentTemplate_DisplayName")
          RaisePropertyChanged("DocumentTemplate_DisplayName")
      End If
      ' Returns True whether or not the server call succeeded, and also when lookups were already
      ' loaded.
      Return True
  End Function

End Class
