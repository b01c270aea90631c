' A record-card view model for a job role record that exposes the role's ID and description to
' bindings. Each value comes from the loaded ItemModel when there is one, and otherwise from the
' lookup view model. GetItem loads the full record through JobRoleProxy, and GetLookupItem fetches
' only the lookup model when none is held yet. Save checks OKToSave and runs user hooks before and
' after the server update; UpdateLKData then pushes the change to the sync store and adjusts the
' console's lookup list. Setters write straight into ItemModel, so a record must be loaded before
' any value is assigned.
Imports System.Collections.ObjectModel
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' ViewModel for JobRole
''' </summary>
''' <remarks>
''' </remarks>
Public Class JobRoleViewModel
    Inherits RecordCardBaseViewModel(Of JobRoleModel)

#Region "Properties & Members"

    ''' <summary>
    ''' Record key; the getter prefers the full ItemModel, falls back to the lookup view model's
    ''' "ID" column, and yields the default Guid when neither is loaded.
    ''' </summary>
    <VSEditor("tblJobRole", "JobRole")>
    Public Property [JobRole] As Guid
        Get
            ' Design-time bindings get a fixed placeholder instead of touching models that were
            ' never loaded.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                Return ItemModel.JobRole
            ElseIf LKJobRoleViewModel IsNot Nothing Then
                Return LKJobRoleViewModel.GetValue(Of Guid)("ID")
            Else
                ' Nothing assigned to a Guid return converts to the Guid default value rather than
                ' a null.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            'Record current value
            Dim _originalID As Guid = ItemModel.JobRole

            ' The original value is captured first because ChangePropertyValue writes into
            ' ItemModel; the change event only fires when that call reports True, but the
            ' modification is recorded either way.
            If ChangePropertyValue(Of Guid)(ItemModel.JobRole, value, "JobRole") Then
                RaisePropertyChanged("JobRole")
            End If

            'Record Property Modification (Use Loading as indicates whether the record is loading for first time).
            PropertyModified(Of Guid)("JobRole", _originalID, True)
        End Set
    End Property

    Public ReadOnly Property JobRole_Label As String
        Get
            Dim _retString As String = ""

            ' A user-defined label wins; only when UserGetLabelDsc returns False is the text
            ' resource looked up, with "Job Role" as its fallback.
            If UserGetLabelDsc("JobRole", _retString) = False Then
                _retString = EnsembleViewModel.GetTextString("JobRole", "Job Role")
            End If

            Return _retString
        End Get
    End Property

    Public ReadOnly Property JobRole_Visible As Boolean
        Get
            ' Hide and any unrecognised result hide the field; Show and ShowHide both return True,
            ' the latter in every view mode.
            Select Case UserCodeCheckVisibility("JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowHide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.LookupView Then
                        Return True
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property JobRole_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("JobRole")
            ' In VB a Nothing string also compares equal to "", so a missing user tooltip falls
            ' back to the default text too.
            If s = "" Then s = "Enter JobRole"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The attribute caps the description at 100 characters for the editor.
    ''' </summary>
    <VSEditor("tblJobRole", "JobRoleDsc", MaxLength:=100)>
    Public Property JobRoleDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(JobRoleDsc Value)"

            If ItemModel IsNot Nothing Then
                Return ItemModel.JobRoleDsc
            ElseIf LKJobRoleViewModel IsNot Nothing Then
                Return LKJobRoleViewModel.GetValue(Of String)("JobRoleDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so a binding can't clear the description to null; an
            ' empty string still goes through.
            If value IsNot Nothing Then
                'Record current value
                Dim _originalJobRoleDsc As String = ItemModel.JobRoleDsc

                If ChangePropertyValue(Of String)(ItemModel.JobRoleDsc, value, "JobRoleDsc") Then
                    RaisePropertyChanged("JobRoleDsc")
                End If

                'Record Property Modification (Use Loading as indicates whether the record is loading for first time).
                PropertyModified(Of String)("JobRoleDsc", _originalJobRoleDsc, True)
            End If
        End Set
    End Property

    Public ReadOnly Property JobRoleDsc_Label As String
        Get
            Dim _retString As String = ""

            If UserGetLabelDsc("JobRoleDsc", _retString) = False Then
                _retString = EnsembleViewModel.GetTextString("JobRoleDsc", "Job Role")
            End If

            Return _retString
        End Get
    End Property

    Public ReadOnly Property JobRoleDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobRoleDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowHide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.LookupView Then
                        ' Under ShowHide, lookup views hide an empty or Nothing description, while
                        ' other views always show it.
                        If JobRoleDsc = "" Then Return False Else Return True
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property JobRoleDsc_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("JobRoleDsc")
            If s = "" Then s = "Enter JobRoleDsc"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Abbreviation order: GetAbbrv's result first; if empty, the lookup view model's abbreviation,
    ''' or, without one, an abbreviation derived from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "AB"

            Dim _retString = GetAbbrv()

            If _retString = "" Then
                If LKViewModel Is Nothing Then
                    _retString = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    _retString = LKViewModel.AbbrvDsc
                End If
            End If

            Return _retString
        End Get
    End Property

    ''' <summary>
    ''' Display name order: GetDisplayName first; if empty, a held lookup view model supplies it
    ''' even when ItemModel is also loaded.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Dim _retString As String = GetDisplayName()
            If _retString = "" Then
                If LKViewModel Is Nothing Then
                    ' Without a lookup model the description is used, and a blank one on a newly
                    ' added record becomes "Adding New Record" so the card still has a caption.
                    _retString = CoreFunctions.IIf(Me.JobRoleDsc Is Nothing, "", Me.JobRoleDsc)
                    If _retString = "" Then
                        If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then _retString = "Adding New Record"
                    End If
                Else
                    _retString = LKViewModel.DisplayName
                End If
            End If

            Return _retString
        End Get
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' Any positive user width overrides the default; zero or negative gives 800, e.g. a
            ' user value of 0 yields 800.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as width, with a default of 300.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 300
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKJobRoleViewModel)

    ''' <summary>
    ''' ViewModel to LK JobRole
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LKJobRoleViewModel As LKJobRoleViewModel
        Get
            ' Exposes the base LKViewModel as the concrete job role lookup type that the getters
            ' read columns from.
            Return LKViewModel
        End Get
    End Property

#End Region

#Region "Constructors, Dispose etc"

    ''' <summary>
    ''' Parameterless constructor used by the design-time instance below.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ViewModel As ICommonViewModel = Nothing)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' When no separate view model is passed, the parent record card also acts as the parent
        ' view model.
        If ViewModel Is Nothing Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ViewModel

    End Sub

#End Region

#Region "Subs & Functions"

    ''' <summary>
    ''' Job roles have no lookup fields to fill, so this always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim result As Boolean = True

        Return result
    End Function

    Protected Overrides Sub ClearDependencyLists()

    End Sub

    ''' <summary>
    ''' Still called by GetItem after a load; there are no linked tables to fetch here.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()


    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the JobRole setter, so ItemModel must already exist and the change is
        ' recorded as a modification.
        Me.JobRole = ID
    End Sub

#End Region

#Region " DESIGNER DATA"

    ''' <summary>
    ''' Each access builds a fresh instance with an empty record and lookup model wired in, so
    ''' designer bindings resolve without server calls.
    ''' </summary>
    Public Shared ReadOnly Property JobRoleViewModel_DesignMode() As JobRoleViewModel
        Get
            Dim _newJobRoleViewModel = New JobRoleViewModel()
            Dim _newJobRoleModel = New JobRoleModel()
            _newJobRoleViewModel.ItemModel = _newJobRoleModel
            Dim _newLKModel = New LKJobRoleModel
            Dim _newLKViewModel = New LKJobRoleViewModel
            _newLKViewModel.LKJobRoleModel = _newLKModel
            _newJobRoleViewModel.LKViewModel = _newLKViewModel

            Return _newJobRoleViewModel
        End Get
    End Property

#End Region

#Region " REPLICATION "

#End Region

#Region " GET Functions"

    ''' <summary>
    ''' Get this ViewModel.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Stores the ID first because the parameterless overload reads Me.ID for the fetch.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim _JobRoleProxy As JobRoleProxy
        ' The mask is kept on the instance before any early return, so later loads see the latest
        ' request.
        Me.IncludeDependantsMask = IncludeDependantsMask

        'Exit if no update required
        If UpdateRequired() = False Then Return New ServerReplyContext

        ' Lookups are loaded before the record and the result is kept in LookupsLoaded.
        LookupsLoaded = Await LoadLookups()

        'Ensure we do any other actions BEFORE the GetItem (Columns for example)
        BeforeGetItem()

        _JobRoleProxy = New JobRoleProxy()
        ' Reads the record by the current ID; a failed reply skips the whole block and is returned
        ' as is.
        Dim _JobRoleResult As ServerModelReplyContext(Of JobRoleModel) = Await _JobRoleProxy.GetJobRoleAsync(ID, False)

        'If sucessful then continue, otherwise throw error
        If _JobRoleResult.Success Then

            'If we did not read a record, return an error
            If _JobRoleResult.Model Is Nothing Then
                ' A successful reply with no model is turned into a failure with a "not found"
                ' message naming the ID.
                _JobRoleResult.ResultInformation = ""
                _JobRoleResult.Success = False
                _JobRoleResult.ErrorContext = New ErrorContext(String.Format("JobRole with ID {0} not found", Me.ID), "", "")
                Return _JobRoleResult.ToServerReplyContext
            Else
                'Save the value to the underlying model
                Me.ItemModel = _JobRoleResult.Model
                ' ItemModel is assigned before LoadLinkedTables and AfterGetItem so both work on
                ' the new record.
                LoadLinkedTables()
                'No need to call GUI if we have done as part of the UI code (Design code), just call Code Behind
                AfterGetItem()
                ' An empty property name notifies bindings that every property may have changed.
                RaisePropertyChanged("") 'We do this to ensure the property bindings are up to date for display (The UI code will populate the ViewModel)

            End If

            ' Only reached after a record was found, so a fresh load starts unmodified.
            Modified = False

        End If
        Return _JobRoleResult.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Load the Lookup Item
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Async Function GetLookupItem() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        ' The lookup row is fetched only once; with a lookup model already held, an empty reply is
        ' returned.
        If LKViewModel Is Nothing Then

            ' Using disposes the proxy once the lookup call and LoadLookups have finished.
            Using _JobRoleProxy As New Tortenix.DataProxy.JobRoleProxy()
                Dim JobRoleLookupResult = Await _JobRoleProxy.JobRoleLookupItemAsync(Me.ID, False)
                'If sucessful then continue, otherwise throw error
                If JobRoleLookupResult.Success Then
                    ' On success the fetched model becomes the lookup view model; the LoadLookups
                    ' result is discarded.
                    LKViewModel = New LKJobRoleViewModel With {.LKJobRoleModel = JobRoleLookupResult.Model}
                    Dim bResult As Boolean = Await Me.LoadLookups()
                End If
                ' The proxy's reply is returned whether or not it succeeded.
                Return JobRoleLookupResult
            End Using
        End If
        Return New ServerReplyContext

    End Function
#End Region

#Region "Save Functions"

    ''' <summary>
    ''' Save pipeline: OKToSave, screen update start, BeforeUpdateUserCode, server update when the
    ''' model has changes, AfterUpdateUserCode, then lookup and sync maintenance.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        'Get OK to save
        Dim _serverReplyContext As ServerReplyContext = Me.OKToSave

        ' A failed OKToSave returns straight away without starting a screen update.
        If _serverReplyContext.Success Then

            'Start screen update process
            StartScreenUpdate("Updating " & DisplayName, 0)
            'Call any code AFTER everything is loaded
            _serverReplyContext = Await BeforeUpdateUserCode()

            ' A failed pre-update hook skips the server call, but EndScreenUpdate still runs
            ' below.
            If _serverReplyContext.Success Then
                'Intialize DataProxy
                Dim _JobRoleProxy As New JobRoleProxy

                'Track update Stages (used to track progress in Screen Updates)
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' Stage and progress counters drive the progress shown during the screen
                    ' update; without pending changes the hook's reply is returned.
                    UpdateStages += 1

                    'Call the server asynchronously to update
                    _serverReplyContext = Await _JobRoleProxy.UpdateJobRoleAsync(ItemModel, False)

                    'Update progress variables
                    UpdateProgress += 1

                    'Return the result to the user
                    If _serverReplyContext.Success Then

                        'Declare and set a variable to correct LK Collection Type
                        Dim _LKJobRoleViewModelCollection As LKJobRoleViewModelCollection = Nothing

                        'Update any Combo Collections with this Key (if combo field changed)
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKJobRoleViewModelCollection Then
                            ' The lookup list is captured only when the console's current
                            ' collection holds job role lookups; otherwise it stays Nothing and
                            ' UpdateLKData skips list upkeep.
                            _LKJobRoleViewModelCollection = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKJobRoleViewModelCollection)
                        End If

                        'Call After Update Code (Generated with SAVE)
                        _serverReplyContext = Await AfterUpdateUserCode()

                        'Figure out which LK to insert / update in related collection
                        If _serverReplyContext.Success Then

                            'Update Modified flag
                            Modified = False


                            ' Runs before AcceptAllChanges, so UpdateLKData reads the model's
                            ' added, modified and deleted flags before the model accepts its
                            ' changes.
                            Await UpdateLKData(_JobRoleProxy, _LKJobRoleViewModelCollection)

                            'Update LK
                            If _LKJobRoleViewModelCollection IsNot Nothing Then _LKJobRoleViewModelCollection.RefreshLookupList()

                            'Update ComboChoice for LK Source
                            RaisePropertyChanged("LKViewModel")

                            'Accept changes in model
                            ItemModel.AcceptAllChanges()

                        End If

                    End If

                End If

            End If

            'End Screen Update
            EndScreenUpdate()

        End If

        Return _serverReplyContext
    End Function

    ''' <summary>
    ''' Added or modified records send a sync model and, given a collection, refresh their lookup
    ''' row; deleted records leave the list and are deleted from sync.
    ''' </summary>
    Public Async Function UpdateLKData(JobRoleProxy As JobRoleProxy, LKJobRoleViewModelCollection As LKJobRoleViewModelCollection) As Task
        'If we have an inserted record or updated record, get the LK (inserted records must have LK to support lookup views)
        Dim _syncModel As syncJobRoleModel
        If ItemModel.WasAddedOrModified Then

            _syncModel = New syncJobRoleModel
            _syncModel.JobRole = JobRole
            _syncModel.JobRoleDsc = JobRoleDsc
            _syncModel.Archive = Archive
            Dim _syncJobRoleModel = _syncModel
            ' The sync reply is not checked; the lookup refresh below runs regardless.
            Dim _sync_syncResult = Await JobRoleProxy.UpdateJobRoleToSyncAsync(True, _syncJobRoleModel, False)

            If LKJobRoleViewModelCollection IsNot Nothing Then

                ' The lookup row is re-read from the server by key so the list shows the server's
                ' version of the saved record.
                Dim LKserverReplyContext As ServerLKModelReplyContext(Of LKJobRoleModel) = Await JobRoleProxy.JobRoleLookupItemAsync(JobRole, False)
                If LKserverReplyContext.Success Then
                    If Not LKserverReplyContext.Model Is Nothing Then
                        'Update the LK
                        Dim _LKJobRoleModel As LKJobRoleModel = LKserverReplyContext.Model

                        'If we have added a record, add LK, otherwise update
                        If ItemModel.WasAdded Then
                            ' A new record's lookup row is appended only when the collection's
                            ' list exists; otherwise nothing is added.
                            If LKJobRoleViewModelCollection.vmLK IsNot Nothing Then
                                Dim _newViewModel As New LKJobRoleViewModel()
                                _newViewModel.LKJobRoleModel = _LKJobRoleModel
                                LKJobRoleViewModelCollection.vmLK.Add(_newViewModel)
                            End If
                        Else
                            'This code represents ViewModels that are link tables so are not full records.
                            Dim _LK As LKJobRoleViewModel = (From lk As LKJobRoleViewModel In LKJobRoleViewModelCollection.vmLK Where lk.ID = Me.JobRole).FirstOrDefault
                            ' An edited record replaces the model of the matching list entry; with
                            ' no match the list is left unchanged.
                            If _LK IsNot Nothing Then _LK.LKJobRoleModel = _LKJobRoleModel
                        End If
                    End If
                End If

            End If


        Else
            'Delete record from LK ListItem
            If ItemModel.WasDeleted Then
                Dim _lk As LKJobRoleViewModel = Nothing
                If LKJobRoleViewModelCollection IsNot Nothing Then
                    _lk = (From lk As LKJobRoleViewModel In LKJobRoleViewModelCollection.vmLK Where lk.ID = Me.JobRole).FirstOrDefault
                    Dim _lkModel = _lk.LKJobRoleModel
                    LKJobRoleViewModelCollection.vmLK.Remove(_lk)
                End If
                ' The sync delete runs even when no lookup collection was passed.
                Dim _deleteResult = Await (JobRoleProxy.DeleteJobRoleToSyncAsync(True, JobRole, False))
            End If
        End If

    End Function

    ''' <summary>
    ''' Overload without a collection that only pushes the sync update or delete and leaves any
    ''' lookup list untouched.
    ''' </summary>
    Public Async Function UpdateLKData(JobRoleProxy As JobRoleProxy) As Task
        'If we have an inserted record or updated record, get the LK (inserted records must have LK to support lookup views)
        Dim _syncModel As syncJobRoleModel
        If ItemModel.WasAddedOrModified Then

            _syncModel = New syncJobRoleModel
            _syncModel.JobRole = JobRole
            _syncModel.JobRoleDsc = JobRoleDsc
            _syncModel.Archive = Archive
            Dim _syncJobRoleModel = _syncModel
            Dim _sync_syncResult = Await JobRoleProxy.UpdateJobRoleToSyncAsync(True, _syncJobRoleModel, False)
        Else
            'Delete record from LK ListItem
            If ItemModel.WasDeleted Then
                Dim _deleteResult = Await (JobRoleProxy.DeleteJobRoleToSyncAsync(True, JobRole, False))
            End If
        End If

    End Function

#End Region

#Region "Lookup Collections"

    ''' <summary>
    ''' Job roles have no lookup collections, so this marks them loaded and returns True at once.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        LookupsLoaded = True

        Return Await Task.FromResult(True)

    End Function
#End Region

End Class
