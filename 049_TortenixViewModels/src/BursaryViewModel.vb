' A record-card view model that exposes one bursary record (an ID and a description) to a bound
' UI. Each value is read from the loaded item model, then from a lookup view model, and returns
' placeholders in design mode. Label, visibility and tooltip companions ask user-code hooks first
' and fall back to defaults. GetItem loads the record through BursaryProxy and refreshes every
' binding. Save checks the record, runs user hooks before and after UpdateBursaryAsync, then
' pushes the change to sync and patches the console's shared lookup list.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices

Imports Tortenix
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class BursaryViewModel
    Inherits RecordCardBaseViewModel(Of BursaryModel)

#Region " Properties "

    <Core.VSEditor("tblBursary", "Bursary")>
    Public Property Bursary As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Sources are tried in order: the designer placeholder, the loaded item model, then
            ' the lookup row's "ID" column. With neither loaded, Nothing yields the default Guid
            ' for this value type.
            If ItemModel IsNot Nothing Then Return ItemModel.Bursary
            If LKBursaryViewModel IsNot Nothing Then Return LKBursaryViewModel.GetValue(Of Guid)("ID")

            Return Nothing
        End Get
        Set(value As Guid)
            ' The prior value is captured before the change so PropertyModified can record it.
            ' ItemModel must already be loaded, because the setter dereferences it.
            ' PropertyModified runs even when ChangePropertyValue reports no change.
            Dim oldval As Guid = ItemModel.Bursary
            If ChangePropertyValue(ItemModel.Bursary, value, NameOf(Bursary)) Then RaisePropertyChanged(NameOf(Bursary))
            PropertyModified(Of Guid)(NameOf(Bursary), oldval, True)
        End Set
    End Property
    Public ReadOnly Property Bursary_Label As String
        Get
            Dim Label As String = ""
            ' A label supplied by user code through the ByRef argument wins. Otherwise the
            ' ensemble text store is queried by property name, with "Bursary" as the default.
            If UserGetLabelDsc(NameOf(Bursary), Label) Then Return Label
            Return EnsembleViewModel.GetTextString(NameOf(Bursary), "Bursary")
        End Get
    End Property
    Public ReadOnly Property Bursary_Visible As Boolean
        Get
            ' Hide gives False, and Show gives True. Visible gives True in both view modes. Any
            ' other result from the hook falls through to False.
            Select Case UserCodeCheckVisibility(NameOf(Bursary))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Visible
                    If ViewMode = ViewModeEnum.Simple Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Bursary_ToolTip As String
        Get
            Dim Tip As String = UserDefinedToolTip(NameOf(Bursary))
            ' VB string equality treats Nothing as "", so a missing or empty user tooltip both
            ' become "Enter Bursary".
            If Tip = "" Then Tip = $"Enter {NameOf(Bursary)}"
            Return Tip
        End Get
    End Property
    <Core.VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public Property BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return $"({NameOf(BursaryDsc)} Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.BursaryDsc
            If LKBursaryViewModel IsNot Nothing Then Return LKBursaryViewModel.GetValue(Of String)("BursaryDsc")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the description cannot be cleared to Nothing through
            ' binding. An empty string is still written.
            If value Is Nothing Then Exit Property
            Dim oldval As String = ItemModel.BursaryDsc
            If ChangePropertyValue(ItemModel.BursaryDsc, value, NameOf(BursaryDsc)) Then RaisePropertyChanged(NameOf(BursaryDsc))
            PropertyModified(Of String)(NameOf(BursaryDsc), oldval, True)
        End Set
    End Property
    Public ReadOnly Property BursaryDsc_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc(NameOf(BursaryDsc), Label) Then Return Label
            Return EnsembleViewModel.GetTextString(NameOf(BursaryDsc), "Bursary")
        End Get
    End Property
    Public ReadOnly Property BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(BursaryDsc))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Visible
                    If ViewMode = ViewModeEnum.Simple Then
                        ' In Simple mode an empty or Nothing description hides the field, so only
                        ' populated descriptions show there.
                        If BursaryDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property BursaryDsc_ToolTip As String
        Get
            Dim Tip As String = UserDefinedToolTip(NameOf(BursaryDsc))
            If Tip = "" Then Tip = $"Enter {NameOf(BursaryDsc)}"
            Return Tip
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"

            ' GetAbbrv's result is used first. If it is empty, the lookup's abbreviation is used,
            ' or, without a lookup, an abbreviation derived from DisplayName.
            Dim _AbbrvDsc As String = GetAbbrv()
            If _AbbrvDsc = "" Then
                If LKViewModel Is Nothing Then
                    _AbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    _AbbrvDsc = LKViewModel.AbbrvDsc
                End If
            End If

            Return _AbbrvDsc
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            ' The GetDisplayName hook wins. Without a lookup the description is used, and a new
            ' record with no description shows "Adding New Record". With a lookup present, the
            ' lookup's DisplayName is used instead of the description.
            Dim _DisplayName As String = GetDisplayName()
            If _DisplayName = "" Then
                If LKViewModel Is Nothing Then
                    _DisplayName = CoreFunctions.IIf(Of String)(BursaryDsc Is Nothing, "", BursaryDsc)
                    If _DisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then _DisplayName = "Adding New Record"
                Else
                    _DisplayName = LKViewModel.DisplayName()
                End If
            End If

            Return _DisplayName
        End Get
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A hook value is used only when positive. Zero or negative falls back to 800 here and
            ' 300 for height.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 300
        End Get
    End Property

#Region " Lookup-Linked Properties "
    Private Property vmLK As ObservableCollection(Of ILKBursaryViewModel)
    Public ReadOnly Property LKBursaryViewModel() As LKBursaryViewModel
        Get
            Return LKViewModel
        End Get
    End Property
#End Region

#End Region

#Region " Construction and Initialisation "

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

    Protected Overrides Function SetLookupValues() As Boolean
        ' There are no lookup values to set, so this always reports success.
        SetLookupValues = True
    End Function

    Protected Overrides Sub ClearDependencyLists()
    End Sub

    Protected Overrides Sub LoadLinkedTables()
    End Sub

#End Region

    ''' <summary>
    ''' Routing through the Bursary setter records the change and raises notification. It therefore
    ''' needs ItemModel loaded.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Bursary = ID
    End Sub

    Public Shared ReadOnly Property BursaryViewModel_DesignMode As BursaryViewModel
        Get
            ' The item model and lookup model are both empty, so designer bindings resolve without
            ' any server call.
            Dim vm As New BursaryViewModel
            vm.itemModel = New BursaryModel
            'Example Lookup class to set up LK Properties
            vm.LKViewModel = New LKBursaryViewModel With {.LKBursaryModel = New LKBursaryModel}
            Return vm
        End Get
    End Property

#Region " Item Management "
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the other overload reads Me.ID when calling the proxy.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed, a new reply is returned and the current item is left
        ' untouched.
        If Not UpdateRequired() Then Return New ServerReplyContext
        LookupsLoaded = Await LoadLookups()
        BeforeGetItem()

        Dim prx As New DataProxy.BursaryProxy
        Dim BursaryReply As ServerModelReplyContext(Of BursaryModel) = Await prx.GetBursaryAsync(ID, False)

        If BursaryReply.Success Then
            ' A successful call with no model is turned into a not-found failure, and ItemModel
            ' keeps its previous value.
            If BursaryReply.Model Is Nothing Then
                BursaryReply.ResultInformation = ""
                BursaryReply.Success = False
                BursaryReply.ErrorContext = New Tortenix.Xperios.Core.ErrorContext($"Bursary with ID {ID} not found", "", "")
                Return BursaryReply.ToServerReplyContext
            End If

            ItemModel = BursaryReply.Model
            LoadLinkedTables()
            AfterGetItem()
            ' An empty property name notifies bindings that every property changed. Modified is
            ' cleared afterwards so a fresh load does not count as an edit.
            RaisePropertyChanged("")
            Modified = False
        End If

        Return BursaryReply.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' The lookup is fetched only once. When it is already present, an empty reply is returned.
        ' The proxy is disposed in Finally even if the await throws.
        If LKViewModel Is Nothing Then
            Dim prx As New DataProxy.BursaryProxy
            Try
                Dim LKBursaryReply As ServerLKModelReplyContext(Of LKBursaryModel) = Await prx.BursaryLookupItemAsync(ID, False)
                If LKBursaryReply.Success Then
                    LKViewModel = New LKBursaryViewModel With {.LKBursaryModel = LKBursaryReply.Model}
                    Await LoadLookups()
                End If
                Return LKBursaryReply
            Finally
                If prx IsNot Nothing Then prx.Dispose()
            End Try
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' A failed check returns before StartScreenUpdate, so no matching EndScreenUpdate is
        ' needed on that path.
        Dim SaveResult As ServerReplyContext = OKToSave()
        If Not SaveResult.Success Then Return SaveResult

        StartScreenUpdate($"Updating {DisplayName}", 0)

        SaveResult = Await BeforeUpdateUserCode()
        If SaveResult.Success Then
            Dim prx As New DataProxy.BursaryProxy
            ' An unchanged model skips the server call, and SaveResult stays as the
            ' BeforeUpdateUserCode result. UpdateStages and UpdateProgress each advance by one
            ' around the single server call.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                UpdateStages += 1
                SaveResult = Await prx.UpdateBursaryAsync(ItemModel, False)
                UpdateProgress += 1

                If SaveResult.Success Then
                    Dim BursaryLookupItemVMList As LKBursaryViewModelCollection = Nothing
                    ' The console's list is patched only when it holds a bursary lookup
                    ' collection. Otherwise the variable stays Nothing and UpdateLKData makes no
                    ' list changes.
                    If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKBursaryViewModelCollection Then
                        BursaryLookupItemVMList = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                    End If

                    SaveResult = Await AfterUpdateUserCode()
                    If SaveResult.Success Then
                        Modified = False
                        ' AcceptAllChanges runs only after UpdateLKData has read the WasAdded,
                        ' WasModified and WasDeleted flags. The list refresh and the LKViewModel
                        ' notification come between them.
                        Await UpdateLKData(prx, BursaryLookupItemVMList)
                        If BursaryLookupItemVMList IsNot Nothing Then BursaryLookupItemVMList.RefreshLookupList()
                        RaisePropertyChanged(NameOf(LKViewModel))
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
        End If
        ' This runs on every path that does not throw, including failed hooks and failed server
        ' updates.
        EndScreenUpdate()

        Return SaveResult
    End Function

    Public Async Function UpdateLKData(BursaryProxy As DataProxy.BursaryProxy, LKBursaryViewModelCollection As LKBursaryViewModelCollection) As Task
        ' For an added or modified record, the current property values are sent as a sync model.
        ' The lookup row is then re-fetched so the list gets the server's version. A new record is
        ' appended to vmLK, while an existing one is replaced in place by ID match. When no entry
        ' matches, the list is unchanged.
        If ItemModel.WasAddedOrModified Then
            'Always use a syncModel when sending data to a proxy
            Dim BursaryModelSync As New syncBursaryModel With {.Bursary = Bursary, .BursaryDsc = BursaryDsc, .Archive = Archive}
            Await BursaryProxy.UpdateBursaryToSyncAsync(True, BursaryModelSync, False)
            If LKBursaryViewModelCollection IsNot Nothing Then
                Dim LKBursaryReply As Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKBursaryModel) = Await BursaryProxy.BursaryLookupItemAsync(Bursary, False)

                If LKBursaryReply.Success Then
                    If LKBursaryReply.Model IsNot Nothing Then
                        Dim LKBursary As LKBursaryModel = LKBursaryReply.Model
                        If ItemModel.WasAdded Then
                            If LKBursaryViewModelCollection.vmLK IsNot Nothing Then
                                LKBursaryViewModelCollection.vmLK.Add(New LKBursaryViewModel With {.LKBursaryModel = LKBursary})
                            End If
                        Else
                            Dim LKBursaryVM As LKBursaryViewModel = LKBursaryViewModelCollection.vmLK.Where(Function(lk) lk.ID = Bursary).FirstOrDefault
                            If LKBursaryVM IsNot Nothing Then LKBursaryVM.LKBursaryModel = LKBursary
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            ' For a deleted record, the matching lookup entry is removed from the shared list
            ' before the delete is sent to sync.
            Dim LKBursaryVM As LKBursaryViewModel = Nothing
            Dim LKBursary As LKBursaryModel
            If LKBursaryViewModelCollection IsNot Nothing Then
                LKBursaryVM = LKBursaryViewModelCollection.vmLK.Where(Function(lk) lk.ID = Bursary).FirstOrDefault
                LKBursary = LKBursaryVM.LKBursaryModel
                LKBursaryViewModelCollection.vmLK.Remove(LKBursaryVM)
            End If
            Await BursaryProxy.DeleteBursaryToSyncAsync(True, Bursary, False)
        End If
    End Function
    ''' <summary>
    ''' This overload sends only the sync update or delete and leaves every lookup list as it is.
    ''' </summary>
    Public Async Function UpdateLKData(BursaryProxy As DataProxy.BursaryProxy) As Task
        If ItemModel.WasAddedOrModified Then
            'Always use a syncModel when sending data to a proxy
            Dim BursaryModelSync As New syncBursaryModel With {.Bursary = Bursary, .BursaryDsc = BursaryDsc, .Archive = Archive}
            Await BursaryProxy.UpdateBursaryToSyncAsync(True, BursaryModelSync, False)
        ElseIf ItemModel.WasDeleted Then
            Await BursaryProxy.DeleteBursaryToSyncAsync(True, Bursary, False)
        End If
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' There are no lookups to load, so this marks them loaded and always returns True.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
