' Presents one learning-method record as a record card. Property getters read from the loaded item
' model first, then from an attached lookup row, and setters go through the base change-tracking
' helpers. GetItem loads the record by ID through the proxy. GetLookupItem attaches a lookup row
' only when none is attached yet. Save validates, runs user hooks around the proxy update, and
' then UpdateLKData pushes the change to the sync store and patches the console's shared lookup
' list when that list holds learning-method lookups. Modified is cleared only after a successful
' load or a fully successful save.
Imports System.Threading.Tasks
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Models


Public Class LearningMethodViewModel
    Inherits RecordCardBaseViewModel(Of LearningMethodModel)

#Region "Declarations"

#Region "Properties"
#Region "vwLearning Method"
#Region "LearningMethod Properties"

    ''' <summary>
    ''' The getter falls back in a fixed order: a design-mode placeholder, then ItemModel, then the
    ''' lookup row's "ID" column, then Guid.Empty when neither the model nor a lookup row is
    ''' present.
    ''' </summary>
    <VSEditor("tblLearningMethod", "LearningMethod")>
    Public Overloads Property LearningMethod As System.Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.LearningMethod
            End If
            If Not LKLearningMethodViewModel Is Nothing Then
                Return LKLearningMethodViewModel.GetValue(Of System.Guid)("ID")
            End If
            Return System.Guid.Empty
        End Get
        Set(value As System.Guid)
            ' The setter expects ItemModel to be assigned. OldValue is captured before
            ' ChangePropertyValue writes, so PropertyModified receives the prior value, and
            ' PropertyModified is called even when no change was reported.
            Dim OldValue As System.Guid = ItemModel.LearningMethod
            If ChangePropertyValue(ItemModel.LearningMethod, value, "LearningMethod") Then
                RaisePropertyChanged("LearningMethod")
            End If
            PropertyModified(Of System.Guid)("LearningMethod", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A label supplied by user code wins when UserGetLabelDsc returns True; otherwise the ensemble
    ''' text table is asked, with "Learning Method" as the default text.
    ''' </summary>
    Public ReadOnly Property LearningMethod_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("LearningMethod", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("LearningMethod", "Learning Method")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' User code decides visibility first. Auto resolves to visible in every view mode, and an enum
    ''' value matching none of the three cases ends in False.
    ''' </summary>
    Public ReadOnly Property LearningMethod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LearningMethod")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.RecordCard
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LearningMethod_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("LearningMethod")
            If strToolTip = "" Then
                strToolTip = "Enter LearningMethod"
            End If
            Return strToolTip
        End Get
    End Property

#End Region
#Region "LearningMethodDsc Properties"

    ''' <summary>
    ''' The getter uses the same fallback order as LearningMethod, but reads the lookup column
    ''' "LearningMethodDsc" and ends in Nothing rather than an empty value.
    ''' </summary>
    <VSEditor("tblLearningMethod", "LearningMethodDsc", MaxLength:=50)>
    Public Overloads Property LearningMethodDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LearningMethodDsc Value)"
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.LearningMethodDsc
            End If
            If Not LKLearningMethodViewModel Is Nothing Then
                Return LKLearningMethodViewModel.GetValue(Of String)("LearningMethodDsc")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Writes of Nothing are dropped without a change notification, so the description
            ' cannot be set to Nothing here; an empty string still passes through.
            If value Is Nothing Then
                Return
            End If
            Dim OldValue As String = ItemModel.LearningMethodDsc
            If ChangePropertyValue(ItemModel.LearningMethodDsc, value, "LearningMethodDsc") Then
                RaisePropertyChanged("LearningMethodDsc")
            End If
            PropertyModified(Of String)("LearningMethodDsc", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property LearningMethodDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("LearningMethodDsc", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("LearningMethodDsc", "Learning Method")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property LearningMethodDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LearningMethodDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.RecordCard
                            ' VB string equality treats Nothing as equal to "", so in record-card
                            ' mode under Auto a missing description hides the field just like an
                            ' empty one.
                            If LearningMethodDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LearningMethodDsc_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("LearningMethodDsc")
            If strToolTip = "" Then
                strToolTip = "Enter LearningMethodDsc"
            End If
            Return strToolTip
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' A user-supplied abbreviation wins. Otherwise an attached lookup row supplies its own
    ''' AbbrvDsc, and without one the abbreviation is computed from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            End If
            Dim strAbbrvDsc As String = GetAbbrv()
            If strAbbrvDsc = "" Then
                If LKViewModel Is Nothing Then
                    strAbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    strAbbrvDsc = LKViewModel.AbbrvDsc
                End If
            End If
            Return strAbbrvDsc
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied name wins. Otherwise an attached lookup row's DisplayName is used; without
    ''' one, the description is used, or "Adding New Record" when it is blank and the item is newly
    ''' added.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Dim strDisplayName As String = GetDisplayName()
            If strDisplayName = "" Then
                If LKViewModel Is Nothing Then
                    strDisplayName = CoreFunctions.IIf(LearningMethodDsc Is Nothing, "", LearningMethodDsc)
                    If strDisplayName = "" AndAlso Not ItemModel Is Nothing AndAlso ItemModel.IsAdded Then
                        strDisplayName = "Adding New Record"
                    End If
                Else
                    strDisplayName = LKViewModel.DisplayName
                End If
            End If
            Return strDisplayName
        End Get
    End Property
    ''' <summary>
    ''' A user width above zero wins; zero or a negative result falls back to 800. FormHeight works
    ''' the same way with a fallback of 300.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            End If
            Return 800
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            End If
            Return 300
        End Get
    End Property
#End Region

    ''' <summary>
    ''' This collection is declared separately from the vmLK list on the lookup collection that
    ''' UpdateLKData edits.
    ''' </summary>
    Private Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of ILKLearningMethodViewModel)

    ''' <summary>
    ''' CType returns Nothing when LKViewModel is Nothing and throws InvalidCastException if it
    ''' holds a different lookup type.
    ''' </summary>
    Public ReadOnly Property LKLearningMethodViewModel As LKLearningMethodViewModel
        Get
            Return CType(LKViewModel, LKLearningMethodViewModel)
        End Get
    End Property
#End Region


#Region "Constructors"
    Public Sub New()
        MyBase.New()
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
#Region "Functions"


#Region "vwLearning Method"

    ''' <summary>
    ''' There are no lookup values to resolve, so this always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim bLookupSet As Boolean = True
        Return bLookupSet
    End Function

    Protected Overrides Sub ClearDependencyLists()
    End Sub

    Protected Overrides Sub LoadLinkedTables()
    End Sub

    ''' <summary>
    ''' Routing the ID through the LearningMethod setter means change notification and
    ''' PropertyModified run just as they would for a user edit.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        LearningMethod = ID
    End Sub

#End Region

#End Region


#Region "Designtime Members"
    ''' <summary>
    ''' Builds an instance with an empty item model and an empty lookup row so designer bindings
    ''' have objects to bind to; the getters return placeholders in design mode anyway.
    ''' </summary>
    Public Shared ReadOnly Property LearningMethodViewModel_DesignMode As LearningMethodViewModel
        Get
            Dim vm As New LearningMethodViewModel
            Dim i As New LearningMethodModel
            vm.ItemModel = i
            Dim lk As New LKLearningMethodModel
            Dim lk_vm As New LKLearningMethodViewModel
            lk_vm.LKLearningMethodModel = lk
            vm.LKViewModel = lk_vm
            Return vm
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Stores the ID on the instance first, because the parameterless overload reads Me.ID for the
    ''' proxy call.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim sp As ServerModelReplyContext(Of LearningMethodModel)

        ' Set the Includes
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, a default reply is returned and neither lookups nor data are
        ' loaded.
        If Not UpdateRequired() Then Return New ServerReplyContext

        'Load Lookup Collections
        LookupsLoaded = Await LoadLookups()

        ' Clean Lookups and Read in data
        BeforeGetItem()
        Dim LearningMethodProxy As New LearningMethodProxy
        sp = Await LearningMethodProxy.GetLearningMethodAsync(ID, False)
        If sp.Success Then
            ' A successful proxy call with no model is turned into a not-found failure, and
            ' ItemModel keeps its previous record.
            If sp.Model Is Nothing Then
                sp.ResultInformation = ""
                sp.Success = False
                sp.ErrorContext = New ErrorContext(String.Format("LearningMethod with ID {0} not found", ID), "", "")
                Return sp.ToServerReplyContext
            End If
            ' ItemModel is assigned before LoadLinkedTables and AfterGetItem so both see the new
            ' record. RaisePropertyChanged("") refreshes every binding, and Modified is cleared
            ' last so that loading does not count as an edit.
            ItemModel = sp.Model
            'Initialize everything
            LoadLinkedTables()
            AfterGetItem()
            RaisePropertyChanged("")
            Modified = False
        End If
        Return sp.ToServerReplyContext
    End Function


    ''' <summary>
    ''' An existing lookup row is kept as is. If the fetch fails, the failed reply is returned and
    ''' LKViewModel stays Nothing; the Using block disposes the proxy either way.
    ''' </summary>
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext
        If Not LKViewModel Is Nothing Then
            Return New ServerReplyContext
        End If
        Using proxy As New LearningMethodProxy
            Dim r = Await proxy.LearningMethodLookupItemAsync(ID, False)
            If r.Success Then
                ' On success, the returned learning method lookup row becomes the lookup row.
                LKViewModel = New LKLearningMethodViewModel With {.LKLearningMethodModel = r.Model}
                Await LoadLookups()
            End If
            reply = r
        End Using
        Return reply
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim proxy As LearningMethodProxy
        Dim reply As ServerReplyContext
        reply = OKToSave()
        ' A failed OKToSave returns before StartScreenUpdate, so no EndScreenUpdate is owed. Every
        ' later exit path calls EndScreenUpdate.
        If Not reply.Success Then
            Return reply
        End If
        StartScreenUpdate("Updating " & DisplayName, 0)
        reply = Await BeforeUpdateUserCode()

        If Not reply.Success Then
            EndScreenUpdate()
            Return reply
        End If

        proxy = New LearningMethodProxy
        ' An untouched item skips the server call, and the successful reply from
        ' BeforeUpdateUserCode is returned unchanged.
        If ItemModel.IsAddedOrModifiedOrDeleted Then
            ' UpdateStages rises before the call and UpdateProgress after it, so the progress
            ' display counts this update as one stage.
            UpdateStages += 1
            reply = Await proxy.UpdateLearningMethodAsync(ItemModel, False)
            UpdateProgress += 1
            If reply.Success Then
                Dim lk_vm As LKLearningMethodViewModelCollection = Nothing
                ' The shared lookup list is used only when the console's display container
                ' currently holds a learning-method collection. Otherwise lk_vm stays Nothing and
                ' UpdateLKData skips patching the list.
                If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKLearningMethodViewModelCollection Then
                    lk_vm = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKLearningMethodViewModelCollection)
                End If
                reply = Await AfterUpdateUserCode()

                ' If AfterUpdateUserCode fails, Modified stays set and changes are not accepted,
                ' so a later save resends them. AcceptAllChanges runs after UpdateLKData, which
                ' reads the item's added, modified and deleted state.
                If reply.Success Then
                    Modified = False
                    Await UpdateLKData(proxy, lk_vm)
                    If Not lk_vm Is Nothing Then
                        lk_vm.RefreshLookupList()
                    End If
                    RaisePropertyChanged("LKViewModel")
                    ItemModel.AcceptAllChanges()
                End If
            End If
        End If
        EndScreenUpdate()
        Return reply
    End Function

    ''' <summary>
    ''' Added or modified items are written to the sync store from the current property values. When
    ''' a collection is passed, the fresh lookup row is appended for an added item, or swapped into
    ''' the row with a matching ID for a modified one.
    ''' </summary>
    Public Async Function UpdateLKData(LearningMethodProxy As LearningMethodProxy, LKLearningMethodViewModelCollection As LKLearningMethodViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            Dim s As New syncLearningMethodModel With {
                .LearningMethod = LearningMethod,
                .LearningMethodDsc = LearningMethodDsc,
                .Archive = Archive
            }
            Await LearningMethodProxy.UpdateLearningMethodToSyncAsync(True, s, False)
            If Not LKLearningMethodViewModelCollection Is Nothing Then
                Dim lkReply = Await LearningMethodProxy.LearningMethodLookupItemAsync(Me.LearningMethod, False)
                If lkReply.Success AndAlso Not lkReply.Model Is Nothing Then
                    Dim lk_model = lkReply.Model
                    If ItemModel.WasAdded Then
                        If Not LKLearningMethodViewModelCollection.vmLK Is Nothing Then
                            LKLearningMethodViewModelCollection.vmLK.Add(New LKLearningMethodViewModel With {.LKLearningMethodModel = lk_model})
                        End If
                    Else
                        ' A row is matched by comparing its ID with LearningMethod; when no row
                        ' matches, the collection is left as is.
                        Dim lk_collection_vm As LKLearningMethodViewModel = LKLearningMethodViewModelCollection.vmLK.Where(Function(lk As LKLearningMethodViewModel) lk.ID = Me.LearningMethod).FirstOrDefault
                        If Not lk_collection_vm Is Nothing Then
                            lk_collection_vm.LKLearningMethodModel = lk_model
                        End If
                    End If
                End If
            End If
        Else
            ' For a deleted item, the matching row is removed from the collection before the sync
            ' record is deleted. When no collection is passed, only the sync delete runs.
            If ItemModel.WasDeleted Then
                Dim lk_collection_vm As LKLearningMethodViewModel = Nothing
                Dim lk_model As LKLearningMethodModel
                If Not LKLearningMethodViewModelCollection Is Nothing Then
                    lk_collection_vm = LKLearningMethodViewModelCollection.vmLK.Where(Function(lk As LKLearningMethodViewModel) lk.ID = Me.LearningMethod).FirstOrDefault
                    lk_model = lk_collection_vm.LKLearningMethodModel
                    LKLearningMethodViewModelCollection.vmLK.Remove(lk_collection_vm)
                End If
                Await LearningMethodProxy.DeleteLearningMethodToSyncAsync(True, Me.LearningMethod, False)
            End If
        End If


    End Function
    ''' <summary>
    ''' Updates only the sync store, following the same added/modified and deleted branches as the
    ''' overload that takes a collection, and leaves any lookup list untouched.
    ''' </summary>
    Public Async Function UpdateLKData(LearningMethodProxy As LearningMethodProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim s As New syncLearningMethodModel With {
                .LearningMethod = LearningMethod,
                .LearningMethodDsc = LearningMethodDsc,
                .Archive = Archive
            }
            Await LearningMethodProxy.UpdateLearningMethodToSyncAsync(True, s, False)
        Else
            If ItemModel.WasDeleted Then
                Await LearningMethodProxy.DeleteLearningMethodToSyncAsync(True, Me.LearningMethod, False)
            End If
        End If
    End Function


    ''' <summary>
    ''' There are no lookups to load, so this flags them as loaded and returns an already completed
    ''' True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
