Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports System.Collections.ObjectModel
Public Class IssueClassificationViewModel
    Inherits RecordCardBaseViewModel(Of IssueClassificationModel)

#Region "Model Property Wrappers"
    <VSEditor("tblIssueClassification", "IssueClassification")>
    Public Property IssueClassification As Guid
        Get
            'Return the child's value.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.IssueClassification
            ElseIf LKIssueClassificationViewModel IsNot Nothing Then
                Return LKIssueClassificationViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            'Set the child's value.
            Dim tempOldValue = ItemModel.IssueClassification
            If ChangePropertyValue(Of Guid)(ItemModel.IssueClassification, value, "IssueClassification") Then RaisePropertyChanged("IssueClassification")
            ' PropertyModified is called even when ChangePropertyValue reports no change.
            PropertyModified("IssueClassification", tempOldValue, True)
        End Set
    End Property
    Public ReadOnly Property IssueClassification_Label As String
        Get
            Dim dsc As String = ""
            ' The same default text is used for the ID and description labels unless user text
            ' overrides it.
            If Not UserGetLabelDsc("IssueClassification", dsc) Then dsc = EnsembleViewModel.GetTextString("IssueClassification", "Issue Classification")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property IssueClassification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueClassification")
                Case CheckVisibilityEnum.ForceNo : Return False
                Case CheckVisibilityEnum.ForceYes : Return True
                Case CheckVisibilityEnum.CheckAutoVisibility
                    If ViewMode = ViewModeEnum.Search Then Return True
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IssueClassification_ToolTip As String
        Get
            Dim tempToolTip As String = UserDefinedToolTip("IssueClassification")
            ' An empty user tooltip is replaced by this default text.
            If tempToolTip = "" Then tempToolTip = "Enter IssueClassification"
            Return tempToolTip
        End Get
    End Property
    <VSEditor("tblIssueClassification", "IssueClassificationDsc", MaxLength:=30)>
    Public Property IssueClassificationDsc As String
        Get
            'Return the child's value.
            If Bootstrapper.isDesignMode Then Return "(IssueClassificationDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.IssueClassificationDsc
            ElseIf LKIssueClassificationViewModel IsNot Nothing Then
                Return LKIssueClassificationViewModel.GetValue(Of String)("IssueClassificationDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            'Set the child's value.
            If value Is Nothing Then Exit Property
            Dim tempOldValue = ItemModel.IssueClassificationDsc
            If ChangePropertyValue(Of String)(ItemModel.IssueClassificationDsc, value, "IssueClassificationDsc") Then RaisePropertyChanged("IssueClassificationDsc")
            PropertyModified("IssueClassificationDsc", tempOldValue, True)
        End Set
    End Property
    Public ReadOnly Property IssueClassificationDsc_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("IssueClassificationDsc", dsc) Then dsc = EnsembleViewModel.GetTextString("IssueClassificationDsc", "Issue Classification")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property IssueClassificationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueClassificationDsc")
                Case CheckVisibilityEnum.ForceNo : Return False
                Case CheckVisibilityEnum.ForceYes : Return True
                Case CheckVisibilityEnum.CheckAutoVisibility
                    ' In search mode an empty description field is hidden. In other modes it is
                    ' always shown.
                    If ViewMode = ViewModeEnum.Search Then
                        'Specific return code
                        If IssueClassificationDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IssueClassificationDsc_ToolTip As String
        Get
            Dim tempToolTip As String = UserDefinedToolTip("IssueClassificationDsc")
            If tempToolTip = "" Then tempToolTip = "Enter IssueClassificationDsc"
            Return tempToolTip
        End Get
    End Property
#End Region

    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "AB"
            Dim tempAbbrv As String = GetAbbrv()
            ' The Else belongs to the inner If. A non-empty GetAbbrv result is returned as is.
            ' Otherwise the loaded lookup's abbreviation is used, or one built from DisplayName
            ' when no lookup is loaded.
            If tempAbbrv = "" Then If LKViewModel Is Nothing Then tempAbbrv = CoreFunctions.GetAbbreviation(DisplayName) Else tempAbbrv = LKViewModel.AbbrvDsc
            Return tempAbbrv
        End Get
    End Property
    Public ReadOnly Property DisplayName As String
        Get
            Dim tempDisplayName As String = GetDisplayName()
            ' The fallback order is the user display name, then the lookup's name, then the
            ' description. A new unsaved item with no description shows "Adding New Record".
            If tempDisplayName = "" Then
                If LKViewModel Is Nothing Then
                    tempDisplayName = CoreFunctions.IIf(IssueClassificationDsc Is Nothing, "", IssueClassificationDsc)
                    If tempDisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then tempDisplayName = "Adding New Record"
                Else
                    tempDisplayName = LKViewModel.DisplayName
                End If
            End If
            Return tempDisplayName
        End Get
    End Property
    Public ReadOnly Property FormWidth As Integer
        Get
            ' Any width of zero or less falls back to 800. The height below falls back to 300 in
            ' the same way.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth() Else Return 800
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight() Else Return 300
        End Get
    End Property
    Private Property vmLK As ObservableCollection(Of ILKIssueClassificationViewModel)
    Public ReadOnly Property LKIssueClassificationViewModel As LKIssueClassificationViewModel
        Get
            Return LKViewModel
        End Get
    End Property

#Region "Initialization"
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' When no view model is given, the parent record card also serves as the parent view
        ' model.
        If ViewModel Is Nothing Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ViewModel
    End Sub
    Protected Overrides Function SetLookupValues() As Boolean
        Dim result As Boolean = True
        'Place class overrides items here

        Return result
    End Function
    Protected Overrides Sub ClearDependencyLists()
        'Add Dependency lists to clear
    End Sub
#End Region

    Protected Overrides Sub LoadLinkedTables()
        'Load the linked view models, such as Lookups, and linked tables, to this list.

    End Sub
    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        ' This goes through the property setter, so it raises change notifications, calls
        ' PropertyModified and needs ItemModel.
        IssueClassification = ID
    End Sub

    ''' <summary>
    ''' This builds an instance with empty models so the designer can bind without a server.
    ''' </summary>
    Public Shared ReadOnly Property IssueClassificationViewModel_DesignMode As IssueClassificationViewModel
        Get
            Dim data As New IssueClassificationViewModel
            data.ItemModel = New IssueClassificationModel
            data.LKViewModel = New LKIssueClassificationViewModel With {.LKIssueClassificationModel = New LKIssueClassificationModel}
            'Load any layout data here
            Return data
        End Get
    End Property

#Region "Class Control"
    Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' ID is set first because the overload below loads by ID.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, the current record is kept and no server call is made.
        If Not UpdateRequired() Then
            Return New ServerReplyContext
        End If
        ' Lookups are loaded before the item is fetched, so they are ready when ItemModel is
        ' assigned.
        LookupsLoaded = Await LoadLookups()
        BeforeGetItem()

        Dim AccessProxy As New IssueClassificationProxy
        Dim Reply = Await AccessProxy.GetIssueClassificationAsync(ID, False)
        ' Server failures are passed back unchanged. A successful reply with no model becomes a
        ' not-found failure.
        If Not Reply.Success Then Return Reply.ToServerReplyContext()
        If Reply.Model Is Nothing Then
            Reply.ResultInformation = ""
            Reply.Success = False
            Reply.ErrorContext = New ErrorContext($"IssueClassification with ID {ID} not found", "", "")
            Return Reply.ToServerReplyContext()
        Else
            ItemModel = Reply.Model
            'Products the LKModel to be populated, or the VM collection, as well
            LoadLinkedTables()     'We need to do it in this order to help reduce the number of lookups executed in the Load methods
            AfterGetItem()
            ' An empty property name tells bindings that every property has changed.
            RaisePropertyChanged("")
            ' This is cleared last so that loading a record does not count as an edit.
            Modified = False
        End If
        Return Reply.ToServerReplyContext
    End Function
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' A lookup that is already loaded is not fetched again.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext
        Using AccessProxy As New IssueClassificationProxy
            Dim ParentReply = Await AccessProxy.IssueClassificationLookupItemAsync(ID, False)
            If Not ParentReply.Success Then Return ParentReply
            LKViewModel = New LKIssueClassificationViewModel With {.LKIssueClassificationModel = ParentReply.Model}
            Await LoadLookups()
            Return ParentReply
        End Using
    End Function
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' This gate runs before StartScreenUpdate, so returning early needs no EndScreenUpdate.
        Dim result As ServerReplyContext = OKToSave()
        If Not result.Success Then Return result
        'We need to changed the status bar to Updating as we are about to start the update process.
        'To do that we will need to inform the application and status bar that an update has started.
        'It should be just before the update starts.
        StartScreenUpdate("Updating " & DisplayName, 0)
        'We also ask the model to notify any changes to the server
        result = Await BeforeUpdateUserCode()
        If result.Success Then
            Dim AccessProxy As New IssueClassificationProxy
            ' The update server call and UpdateLKData run only when the item has pending adds,
            ' edits or deletes. An unchanged record only runs the user code around them.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                ' The stage is counted before the server call and the progress after it, so
                ' progress equal to stages means the update call has returned.
                UpdateStages += 1
                result = Await AccessProxy.UpdateIssueClassificationAsync(ItemModel, False)
                UpdateProgress += 1

                If result.Success Then
                    'We will assume that all is ok is the previous call was a success
                    Dim lkCollection As LKIssueClassificationViewModelCollection = Nothing

                    ' lkCollection stays Nothing unless the console's current lookup collection is
                    ' of this type. In that case the record is still sent to the sync store, but
                    ' no local lookup list is changed.
                    If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKIssueClassificationViewModelCollection Then lkCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                    'Update any User code
                    result = Await AfterUpdateUserCode()
                    If result.Success Then
                        Modified = False
                        'Other cascading updates here...
                        'Updating the Local Data - Lookup Tables
                        Await UpdateLKData(AccessProxy, lkCollection)
                        If lkCollection IsNot Nothing Then lkCollection.RefreshLookupList()
                        RaisePropertyChanged("LKViewModel")
                        ' This runs after UpdateLKData, which reads the item's WasAddedOrModified
                        ' and WasDeleted flags to decide what to send to the sync store.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
        End If
        ' Every path that started the screen update and returns normally reaches this, including
        ' failed user code and failed server calls, so the status bar leaves the Updating state.
        EndScreenUpdate()
        Return result
    End Function
    Public Async Function UpdateLKData(ByVal IssueClassificationProxy As IssueClassificationProxy, ByVal LKIssueClassificationViewModelCollection As LKIssueClassificationViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            'This code is to update the new information to the Sync Model and then send the model to the server.
            Dim isyncIssueClassificationModel As New syncIssueClassificationModel
            isyncIssueClassificationModel.IssueClassification = IssueClassification
            isyncIssueClassificationModel.IssueClassificationDsc = IssueClassificationDsc
            isyncIssueClassificationModel.Archive = Archive
            Dim syncIssueClassificationModel = isyncIssueClassificationModel
            Await IssueClassificationProxy.UpdateIssueClassificationToSyncAsync(True, syncIssueClassificationModel, False)
            'This code is to update the local model and the collection of lookup tables.
            'This code is to see if the LookupTable collection is already created and in existence.
            If LKIssueClassificationViewModelCollection Is Nothing Then Return
            'This code to see if the record and associated lookup table needs to be updated.
            Dim serverLKModelReplyContext = Await IssueClassificationProxy.IssueClassificationLookupItemAsync(IssueClassification, False)
            ' If the lookup fetch fails or returns no model, the local list is left as it is. The
            ' sync update above has already been sent either way.
            If serverLKModelReplyContext.Success Then
                If serverLKModelReplyContext.Model IsNot Nothing Then
                    Dim lkModel As LKIssueClassificationModel
                    'In here we will be manipulating the lookup table.
                    lkModel = serverLKModelReplyContext.Model
                    'This code to test to see if the model needs to be added or updated.
                    If ItemModel.WasAdded Then
                        'This code to see if the collection is null.
                        If LKIssueClassificationViewModelCollection.vmLK IsNot Nothing Then LKIssueClassificationViewModelCollection.vmLK.Add(New LKIssueClassificationViewModel With {.LKIssueClassificationModel = lkModel})
                    Else
                        'The code below updates the record to either the single record update of the collection.
                        Dim vmLKToUpdate = LKIssueClassificationViewModelCollection.vmLK.Where(Function(lk) lk.ID = IssueClassification).FirstOrDefault
                        ' An edited record that is not in the local list is not added here. Only
                        ' records flagged as added are appended.
                        If vmLKToUpdate IsNot Nothing Then vmLKToUpdate.LKIssueClassificationModel = lkModel
                    End If
                Else
                    'Something went wrong.
                    Exit Function
                End If
            Else
                'Unable to locate within the box.
                Exit Function
            End If
        ElseIf ItemModel.WasDeleted Then
            'This code is to ensure that we can delete out of both the Local lookup collection
            'and the ensemble search results if used.
            Dim vmLKRecordToDelete As LKIssueClassificationViewModel = Nothing
            ' The local entry is removed before the sync delete is sent.
            If LKIssueClassificationViewModelCollection IsNot Nothing Then
                vmLKRecordToDelete = LKIssueClassificationViewModelCollection.vmLK.Where(Function(lk) lk.ID = IssueClassification).FirstOrDefault
                Dim lkModelRecordToDelete As LKIssueClassificationModel = vmLKRecordToDelete.LKIssueClassificationModel
                LKIssueClassificationViewModelCollection.vmLK.Remove(vmLKRecordToDelete)
            End If
            'After the vmLK has been removed then we can delete the record.
            Await IssueClassificationProxy.DeleteIssueClassificationToSyncAsync(True, IssueClassification, False)
        Else
            'Nothing to do to the remote table.
        End If
    End Function
    ''' <summary>
    ''' This overload only pushes the change to the sync store and never touches a local lookup
    ''' list.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal IssueClassificationProxy As IssueClassificationProxy) As Task
        If ItemModel.WasAddedOrModified Then
            'This code is to update the new information to the Sync Model and then send the model to the server.
            Dim isyncIssueClassificationModel As New syncIssueClassificationModel
            isyncIssueClassificationModel.IssueClassification = IssueClassification
            isyncIssueClassificationModel.IssueClassificationDsc = IssueClassificationDsc
            isyncIssueClassificationModel.Archive = Archive
            Dim syncIssueClassificationModel = isyncIssueClassificationModel
            Await IssueClassificationProxy.UpdateIssueClassificationToSyncAsync(True, syncIssueClassificationModel, False)
        ElseIf ItemModel.WasDeleted Then
            Await IssueClassificationProxy.DeleteIssueClassificationToSyncAsync(True, IssueClassification, False)
        Else
            'Nothing to do to the remote table.
        End If
    End Function
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        'This is where you put anything that relies on the successful loading of this VM record
        'Put other lookups that are needed here

        LookupsLoaded = True
        ' The task is already complete, so this always reports lookups as loaded.
        Return Await Task.FromResult(True)

    End Function
#End Region

End Class
