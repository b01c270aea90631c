' Wraps an ActivityCategoryModel record for display and editing, giving each field label,
' visibility and tooltip companions that consult user-code overrides first and fall back to
' defaults. Field getters read from ItemModel once a record is loaded and otherwise from the
' lookup view model in LKViewModel, so a card can show lookup data before the full record arrives.
' GetItem fetches the record through ActivityCategoryProxy, stores it in ItemModel and refreshes
' every binding. Save sends pending changes through the same proxy between user-code hooks, then
' mirrors the result to the sync store and the console's lookup list through UpdateLKData. The
' setters read ItemModel directly, so a record must be loaded before any field is assigned.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels

''' <summary>
''' Record-card view model for a single activity category, built on the generic record card base
''' typed to ActivityCategoryModel.
''' </summary>
Public Class ActivityCategoryViewModel
    Inherits RecordCardBaseViewModel(Of ActivityCategoryModel)


#Region "Model Property Wrappers"

    ''' <summary>
    ''' ID of the activity category
    ''' </summary>
    ''' <value>Guid</value>
    <VSEditor("tblActivityCategory", "ActivityCategory")> _
    Public Overloads Property ActivityCategory As Guid
        Get
            ' In the designer a fixed value is returned, so bindings render without a loaded
            ' record.
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The full model takes precedence; the lookup row is read only while ItemModel is
            ' Nothing, using its "ID" column.
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.ActivityCategory
            End If
            If LKActivityCategoryViewModel IsNot Nothing Then Return LKActivityCategoryViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(value As Guid)
            ' The old value is captured before the change so PropertyModified can report it, and
            ' PropertyModified runs even when ChangePropertyValue reports no change.
            Dim oldValue = ItemModel.ActivityCategory
            If ChangePropertyValue(Of Guid)(ItemModel.ActivityCategory, value, "ActivityCategory") Then
                RaisePropertyChanged("ActivityCategory")
            End If
            PropertyModified(Of Guid)("ActivityCategory", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Get label to display for ActivityCategory field
    ''' </summary>
    ''' <value>String</value>
    Public ReadOnly Property ActivityCategory_Label() As String
        Get
            Dim result = ""

            ' UserGetLabelDsc fills result by reference when a user override exists; otherwise the
            ' text resource keyed "ActivityCategory" is used, with "Activity Category" as its
            ' default.
            If Not UserGetLabelDsc("ActivityCategory", result) Then
                result = EnsembleViewModel.GetTextString("ActivityCategory", "Activity Category")
            End If
            Return result

        End Get
    End Property

    ''' <summary>
    ''' Return visibility based on UserCode procedure override
    ''' </summary>
    ''' <value>Boolean</value>
    Public ReadOnly Property ActivityCategory_Visible As Boolean
        Get
            ' Force-false hides the field, force-true shows it, and Default shows it in every view
            ' mode; any other enum value falls through to the final False.
            Select Case UserCodeCheckVisibility("ActivityCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Get tooltip to display for ActivityCategory field
    ''' </summary>
    ''' <value>String</value>
    Public ReadOnly Property ActivityCategory_ToolTip() As String
        Get
            ' An empty user tooltip falls back to the fixed prompt text.
            Dim result = UserDefinedToolTip("ActivityCategory")
            If result = "" Then
                result = "Enter ActivityCategory"
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Description of the activity category
    ''' </summary>
    ''' <value>String</value>
    <VSEditor("tblActivityCategory", "ActivityCategoryDsc", MaxLength:=255)>
    Public Overloads Property ActivityCategoryDsc As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(ActivityCategoryDsc Value)"
            End If
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.ActivityCategoryDsc
            End If
            If LKActivityCategoryViewModel IsNot Nothing Then Return LKActivityCategoryViewModel.GetValue(Of String)("ActivityCategoryDsc")
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored and leaves the model untouched, while an empty string
            ' is still written through.
            If value Is Nothing Then Return

            Dim oldValue = ItemModel.ActivityCategoryDsc
            ' Scalars can be updated explicitly
            If ChangePropertyValue(Of String)(ItemModel.ActivityCategoryDsc, value, "ActivityCategoryDsc") Then
                RaisePropertyChanged("ActivityCategoryDsc")
            End If
            PropertyModified(Of String)("ActivityCategoryDsc", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Get label to display for ActivityCategoryDsc field
    ''' </summary>
    ''' <value>String</value>
    Public ReadOnly Property ActivityCategoryDsc_Label() As String
        Get
            Dim result = ""

            If Not UserGetLabelDsc("ActivityCategoryDsc", result) Then
                result = EnsembleViewModel.GetTextString("ActivityCategoryDsc", "Activity Category")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Return visibility based on UserCode procedure override
    ''' </summary>
    ''' <value>Boolean</value>
    Public ReadOnly Property ActivityCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' In Edit mode an empty description hides the field, e.g. Edit with "" gives
                    ' False; any other view mode shows it even when empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If ActivityCategoryDsc = "" Then
                            Return False
                        End If

                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Get tooltip to display for ActivityCategoryDsc field
    ''' </summary>
    ''' <value>String</value>
    Public ReadOnly Property ActivityCategoryDsc_ToolTip() As String
        Get
            Dim result = UserDefinedToolTip("ActivityCategoryDsc")
            If result = "" Then
                result = "Enter ActivityCategoryDsc"
            End If
            Return result
        End Get
    End Property

#End Region

#Region "Fields"

    ''' <summary>
    ''' Get abbreviation for this DsplyViewModel
    ''' </summary>
    ''' <value>String</value>
    Public ReadOnly Property AbbrvDsc() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "AB"
            End If

            ' Precedence is the GetAbbrv override, then the lookup view model's AbbrvDsc, then an
            ' abbreviation computed from DisplayName.
            Dim result = GetAbbrv()
            If result = "" Then
                If LKViewModel Is Nothing Then
                    result = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    result = LKViewModel.AbbrvDsc
                End If

            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' DisplayName is used as a foreign key translation by calling tables
    ''' </summary>
    ''' <value>String</value>
    ''' <remarks>Checks first for DisplayName value override</remarks>
    Public ReadOnly Property DisplayName() As String
        Get
            ' Precedence is the GetDisplayName override, then the lookup's DisplayName, then the
            ' description; with no lookup, a Nothing description on a newly added model yields
            ' "Adding New Record".
            Dim result = GetDisplayName()
            If result = "" Then
                If LKViewModel Is Nothing Then
                    result = CoreFunctions.IIf(Of String)(ActivityCategoryDsc Is Nothing, "", ActivityCategoryDsc)
                    If result = "" AndAlso (Not ItemModel Is Nothing AndAlso ItemModel.IsAdded()) Then
                        result = "Adding New Record"
                    End If
                Else
                    result = LKViewModel.DisplayName
                End If
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property FormWidth() As Integer
        Get
            ' A positive user width wins; zero or a negative value falls back to 800.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            End If
            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight() As Integer
        Get
            ' A positive user height wins; zero or a negative value falls back to 300.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            End If
            Return 300
        End Get
    End Property

#End Region


#Region "Lookup variables"
    Private Property vmLK As ObservableCollection(Of ILKActivityCategoryViewModel)

    ''' <summary>
    ''' Typed access to the base LKViewModel, which the field getters read when no ItemModel is
    ''' loaded.
    ''' </summary>
    Public ReadOnly Property LKActivityCategoryViewModel() As LKActivityCategoryViewModel
        Get
            Return LKViewModel
        End Get
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Parameterless form used by the design-mode factory below.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' ParentViewModel defaults to the parent record card when no separate view model is
        ' passed.
        If ViewModel Is Nothing Then
            ParentViewModel = ParentRecordCardViewModel
        Else
            ParentViewModel = ViewModel
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Set Lookup View Models and ID's.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Function SetLookupValues() As Boolean
        ' This record has no lookups to set, so the result is always True.
        Dim result = True

        Return result
    End Function

    Protected Overrides Sub ClearDependencyLists()

    End Sub


    Protected Overrides Sub LoadLinkedTables()

    End Sub

    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        ' Routed through the ActivityCategory setter, so it takes part in change tracking and
        ' needs ItemModel to be set.
        Me.ActivityCategory = ID
    End Sub

    ''' <summary>
    ''' Provides fake data for the design view.
    ''' </summary>
    ''' <value>ActivityCategoryViewModel</value>
    ''' <remarks>Depends on ActivityCategoryViewModel()</remarks>
    Public Shared ReadOnly Property ActivityCategoryViewModel_DesignMode() As ActivityCategoryViewModel
        Get
            ' Both an empty model and an empty lookup are attached, so design-time bindings can
            ' reach either source.
            Dim vm = New ActivityCategoryViewModel()
            Dim m = New ActivityCategoryModel()
            vm.ItemModel = m
            Dim lkm = New LKActivityCategoryModel()
            Dim lkVM = New LKActivityCategoryViewModel()
            lkVM.LKActivityCategoryModel = lkm
            vm.LKViewModel = lkVM

            Return vm
        End Get
    End Property

#Region "AddItem, SaveItem, GetItem, GetLookupItem"

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID for the parameterless overload, which reads it when calling the proxy.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no refresh is needed a fresh default reply is returned and nothing is fetched.
        If Not UpdateRequired() Then
            Return New ServerReplyContext
        End If

        LookupsLoaded = Await LoadLookups()

        Dim reply As ServerModelReplyContext(Of ActivityCategoryModel)

        BeforeGetItem()
        Dim ActivityCategoryProxy As New ActivityCategoryProxy()
        reply = Await ActivityCategoryProxy.GetActivityCategoryAsync(ID, False)
        If reply.Success Then

            ' A successful call that returns no model is turned into a failed reply with a
            ' not-found error naming the ID.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext($"ActivityCategory with ID {ID} not found", "", "")
                Return reply.ToServerReplyContext()
            End If

            ' ItemModel is set before LoadLinkedTables and AfterGetItem so both work on the new
            ' record.
            ItemModel = reply.Model

            LoadLinkedTables()

            AfterGetItem()

            ' An empty property name refreshes every binding at once.
            RaisePropertyChanged("")

            ' Cleared last so the freshly loaded record starts unmodified.
            Modified = False

        End If

        Return reply.ToServerReplyContext()
    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' Only fetched while no lookup is attached; the proxy is disposed by the Using block and
        ' the reply is returned whether or not it succeeded.
        If LKViewModel Is Nothing Then
            Using lkProxy As New ActivityCategoryProxy()

                Dim reply = Await lkProxy.ActivityCategoryLookupItemAsync(ID, False)
                If reply.Success Then
                    LKViewModel = New LKActivityCategoryViewModel With {.LKActivityCategoryModel = reply.Model}

                    Await LoadLookups()
                End If

                Return reply
            End Using
        End If

        Return New ServerReplyContext
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        ' OKToSave gates the save before any screen update starts, so its failure needs no
        ' EndScreenUpdate.
        Dim saveReply = OKToSave()
        If Not saveReply.Success Then
            ' Can't save
            Return saveReply
        End If

        ' Every return from here on ends the screen update, both after a failed before-update hook
        ' and at the end.
        StartScreenUpdate("Updating " & DisplayName, 0)

        saveReply = Await BeforeUpdateUserCode()
        If Not saveReply.Success Then
            EndScreenUpdate()
            Return saveReply
        End If

        Dim ActivityCategoryProxy As New ActivityCategoryProxy()

        ' With nothing added, modified or deleted, the proxy is skipped and the before-update
        ' reply is returned.
        If ItemModel.IsAddedOrModifiedOrDeleted() Then
            ' One stage is registered and one unit of progress reported for the single server
            ' update.
            UpdateStages += 1
            saveReply = Await ActivityCategoryProxy.UpdateActivityCategoryAsync(ItemModel, False)
            UpdateProgress += 1

            If saveReply.Success Then
                Dim LKActivityCategoryViewModelCollection As LKActivityCategoryViewModelCollection = Nothing
                ' The console's lookup collection is used only when it holds activity categories;
                ' otherwise it stays Nothing and UpdateLKData only syncs.
                If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKActivityCategoryViewModelCollection Then
                    LKActivityCategoryViewModelCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                End If

                saveReply = Await AfterUpdateUserCode()
                If saveReply.Success Then

                    ' Reached only when both the server update and the after-update hook succeed.
                    Modified = False

                    ' Runs before AcceptAllChanges so the added, modified and deleted flags it
                    ' reads still reflect this save.
                    Await UpdateLKData(ActivityCategoryProxy, LKActivityCategoryViewModelCollection)

                    If Not LKActivityCategoryViewModelCollection Is Nothing Then
                        LKActivityCategoryViewModelCollection.RefreshLookupList()
                    End If

                    RaisePropertyChanged("LKViewModel")

                    ItemModel.AcceptAllChanges()

                End If
            End If
        End If
        EndScreenUpdate()

        Return saveReply
    End Function

    Public Async Function UpdateLKData(ActivityCategoryProxy As ActivityCategoryProxy, LKActivityCategoryViewModelCollection As LKActivityCategoryViewModelCollection) As System.Threading.Tasks.Task
        ' A sync record is built from current field values; when a lookup collection is given, the
        ' lookup row is fetched again so the list holds the server's lookup form.
        If ItemModel.WasAddedOrModified() Then
            Dim LK As New syncActivityCategoryModel With {.ActivityCategory = ActivityCategory, .ActivityCategoryDsc = ActivityCategoryDsc, .Archive = Archive}
            Await ActivityCategoryProxy.UpdateActivityCategoryToSyncAsync(True, LK, False)

            If LKActivityCategoryViewModelCollection IsNot Nothing Then
                Dim reply = Await ActivityCategoryProxy.ActivityCategoryLookupItemAsync(ActivityCategory, False)
                If reply.Success Then
                    If (reply.Model IsNot Nothing) Then
                        Dim LKActivityCategoryModel = reply.Model
                        ' If ItemModel was added then add a LKViewModel to the collection, otherwise
                        ' update the existing LKViewModel with the new LKModel
                        If ItemModel.WasAdded() Then
                            If LKActivityCategoryViewModelCollection.vmLK IsNot Nothing Then
                                ' Add lookup to LK List
                                LKActivityCategoryViewModelCollection.vmLK.Add(New LKActivityCategoryViewModel With {.LKActivityCategoryModel = LKActivityCategoryModel})
                            End If
                        Else
                            Dim lkVM = LKActivityCategoryViewModelCollection.vmLK.Where(Function(lkItem) lkItem.ID = ActivityCategory).FirstOrDefault
                            If LKActivityCategoryViewModelCollection IsNot Nothing Then
                                lkVM.LKActivityCategoryModel = LKActivityCategoryModel
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            ' On delete the matching lookup entry is located by ID and removed from the collection
            ' before the sync store is told to delete the record.
            Dim lkVM As LKActivityCategoryViewModel = Nothing
            Dim LKActivityCategoryModel As LKActivityCategoryModel
            If LKActivityCategoryViewModelCollection IsNot Nothing Then
                lkVM = LKActivityCategoryViewModelCollection.vmLK.Where(Function(lk) lk.ID = ActivityCategory).FirstOrDefault
                LKActivityCategoryModel = lkVM.LKActivityCategoryModel
                LKActivityCategoryViewModelCollection.vmLK.Remove(lkVM)
            End If

            Await ActivityCategoryProxy.DeleteActivityCategoryToSyncAsync(True, ActivityCategory, False)
        End If
    End Function

    ''' <summary>
    ''' Same sync step without a lookup collection: add or modify sends the sync record, delete
    ''' sends only the ID.
    ''' </summary>
    Public Async Function UpdateLKData(ActivityCategoryProxy As ActivityCategoryProxy) As System.Threading.Tasks.Task
        If ItemModel.WasAddedOrModified() Then
            Dim LK As New syncActivityCategoryModel With {.ActivityCategory = ActivityCategory, .ActivityCategoryDsc = ActivityCategoryDsc, .Archive = Archive}
            Await ActivityCategoryProxy.UpdateActivityCategoryToSyncAsync(True, LK, False)
        ElseIf ItemModel.WasDeleted Then
            Await ActivityCategoryProxy.DeleteActivityCategoryToSyncAsync(True, ActivityCategory, False)
        End If
    End Function

#End Region

#Region "End overrides"

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' No lookups exist for this record, so the flag is set and True is returned immediately.
        LookupsLoaded = True


        Return Await Task.FromResult(True)
    End Function

#End Region
End Class
