' Presents one Funding record, an identifier and a description, for binding. Values come from the
' loaded ItemModel when there is one, and otherwise from the lookup view model held in
' LKViewModel. Each bound field has label, visibility and tooltip companions that first ask
' user-defined code and then fall back to language strings. GetItemAsync loads the full model
' through FundingProxy, while GetLookupItemAsync loads only the lookup row. SaveDataAsync writes
' changes, then UpdateLKDataAsync mirrors them into the sync store and, when it is showing, the
' console's funding lookup collection.
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class FundingViewModel
    Inherits RecordCardBaseViewModel(Of FundingModel)

#Region "ViewModel Properities"
    ''' <summary>
    ''' The getter reads the full model first, then the lookup's "ID" column, and returns Guid.Empty
    ''' when neither is loaded; design mode gets a fixed placeholder instead.
    ''' </summary>
    <VSEditor("tblFunding", "Funding")>
    Public Property Funding As Guid
    Get
        If IsDesignMode
           Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If

        If ItemModel IsNot Nothing Then
            Return ItemModel.Funding
        ElseIf LKFundingViewModel IsNot Nothing
            Return LKFundingViewModel.GetValue(Of Guid)("ID")
        End If

        Return Guid.Empty

    End Get
    Set(ByVal value As Guid)
        ' The setter does nothing while ItemModel is Nothing, so assignments made before
        ' GetItemAsync has loaded a model, including SetRecordID, are dropped.
        Dim prevValue As Guid
        If ItemModel IsNot Nothing Then
            prevValue = ItemModel.Funding
            If ChangePropertyValue(ItemModel.Funding, value, NameOf(Funding))
                RaisePropertyChanged(NameOf(Funding))
            End If
            ' prevValue is captured before ChangePropertyValue so PropertyModified receives the
            ' old value; it is reported even when ChangePropertyValue returns False.
            PropertyModified(Of Guid)(NameOf(Funding), prevValue, True)
        End If
    End Set
    End Property 
    
    Public ReadOnly Property Funding_Label() As String
        Get
            Dim Result As String = ""
            ' UserGetLabelDsc fills Result by reference and returns True when user code supplies a
            ' label; only otherwise is the language string used.
            If Not UserGetLabelDsc(NameOf(Funding), Result) Then

                Result =
                    XperiosLanguage.GetLanguageString(
                        NameOf(Funding),
                        "Funding")
            End If
            Return Result
        End Get
    End Property 
    
    Public ReadOnly Property Funding_Visible() As Boolean
        Get

            ' A Hide or Show answer from user code wins. NotSpecified defers to ViewMode, which
            ' for this field shows it in every mode, and any other enum value hides it.
            Select Case UserCodeCheckVisibility(NameOf(Funding))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else 
                    Return False
            End Select

        End Get
    End Property 
    
    Public ReadOnly Property Funding_ToolTip() As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(Funding))
            ' VB string equality treats Nothing as "", so a missing user tooltip also falls back
            ' to the "Funding_ToolTip" language key.
            If Result = ""
                Return XperiosLanguage.GetLanguageString($"{NameOf(Funding)}_ToolTip", $"Enter Funding")

            End If
            Return Result
        End Get
    End Property


    ''' <summary>
    ''' The getter follows the same source order as Funding, but returns Nothing rather than a
    ''' default when no model or lookup is loaded.
    ''' </summary>
    <VSEditor("tblFunding", "FundingDsc", MaxLength:=30)>
    Public Property FundingDsc As String
    Get
        If IsDesignMode
           Return "(FundingDsc Value)"
        End If

        If ItemModel IsNot Nothing Then
            Return ItemModel.FundingDsc
        ElseIf LKFundingViewModel IsNot Nothing
            Return LKFundingViewModel.GetValue(Of String)("FundingDsc")
        End If

        Return Nothing

    End Get
    Set(ByVal value As String)
        Dim prevValue As String
        ' Nothing values are ignored as well as a missing model, so binding cannot set the
        ' description to Nothing.
        If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            prevValue = ItemModel.FundingDsc
            If ChangePropertyValue(ItemModel.FundingDsc, value, NameOf(FundingDsc))
                RaisePropertyChanged(NameOf(FundingDsc))
            End If
            PropertyModified(Of String)(NameOf(FundingDsc), prevValue, True)
        End If
    End Set
    End Property 
    
    Public ReadOnly Property FundingDsc_Label() As String
        Get
            Dim Result As String = ""
            ' The label is keyed on "FundingDsc" but falls back to the same default text as the
            ' Funding label.
            If Not UserGetLabelDsc(NameOf(FundingDsc), Result) Then

                Result =
                    XperiosLanguage.GetLanguageString(
                         NameOf(FundingDsc),
                        "Funding")
            End If
            Return Result
        End Get
    End Property 
    
    Public ReadOnly Property FundingDsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(FundingDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    ' In Editor mode an empty description is hidden. Because Nothing compares
                    ' equal to "", a record with no description (Nothing) returns False here,
                    ' while "Cash" returns True.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Editor
                            If FundingDsc = ""
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else 
                    Return False
            End Select

        End Get
    End Property 
    
    Public ReadOnly Property FundingDsc_ToolTip() As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(FundingDsc))
            If Result = ""
                ' The tooltip uses the same fallback rule as Funding_ToolTip, with the
                ' "FundingDsc_ToolTip" key.
                Return XperiosLanguage.GetLanguageString($"{NameOf(FundingDsc)}_ToolTip", $"Enter Funding")

            End If
            Return Result
        End Get
    End Property
#End Region


#Region "ViewModel Methods"

    ''' <summary>
    ''' The abbreviation comes from the GetAbbrv override first, then from the lookup's AbbrvDsc,
    ''' and only without a lookup from an abbreviation of DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode
                Return "AB"
            End If

            Dim Result As String = GetAbbrv()

            If Result = ""
                If LKViewModel Is Nothing
                    Result = CoreFunctions.GetAbbreviation(DisplayName)

                Else
                    Result = LKViewModel.AbbrvDsc
                End If


            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' The fallback order is the GetDisplayName override, then the lookup's DisplayName, then
    ''' FundingDsc. A newly added record with an empty description shows "Adding New Record".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Result As String = GetDisplayName()

            If Result = ""
                If LKViewModel Is Nothing
                    Result = If(FundingDsc Is Nothing, "", FundingDsc)
                    If Result = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then 
                        Result = "Adding New Record"
                    End If
                Else
                    Result = LKViewModel.DisplayName
                End If

            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LKFundingViewModel() As LKFundingViewModel
        Get
            ' DirectCast returns Nothing for a Nothing LKViewModel but throws InvalidCastException
            ' if it holds any other lookup type.
            Return(DirectCast(LKViewModel, LKFundingViewModel))
        End Get
    End Property

#End Region
    
#Region "Parent Menu Selection"
    
    Public Overrides Sub SetParentExtractViewModel( ParentExtractViewModel As IRecordCardBaseViewModel)
        ' The cast requires the parent to be a FundingViewModel; any other implementation throws.
        Me.ParentExtractViewModel = DirectCast(ParentExtractViewModel, FundingViewModel)
    End Sub
#End Region

#Region "ViewModel Synchronisation"
    
    Private Property ParentExtractViewModel As FundingViewModel

#End Region

#Region "Reference Properites"
#End Region


#Region "Messaging"
#End Region
    
#Region "ViewModel Initialisation&Validation"


    'Used by the at design time viewmodelhelper to create a ViewModel. For Design time use only. see comments in viewmodelhelper.
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The root, the parent and the complex flag are all set before InitialiseViewModel runs, so
    ''' initialisation can rely on them.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel,  ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        call InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' No lookup values need preparing for this record, so it reports success unconditionally.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean

        Return True
    End Function


#End Region

#Region "Database Input/Output"

    Protected Overrides Sub ClearDependencyLists()
    End Sub
    
    Public Overrides Sub SetRecordID(ID As Guid)
        ' Routed through the Funding setter, so it has no effect until ItemModel is loaded.
        Me.Funding = ID
    End Sub
    
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the parameterless overload fetches by Me.ID.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports no reload is needed, nothing is fetched and an empty
        ' ServerReplyContext is returned.
        If Await UpdateRequiredAsync() Then
        Dim Result As ServerModelReplyContext(Of FundingModel)
        ' Lookups are loaded before BeforeGetItem and the fetch, so both can use them.
        LookupsLoaded = Await LoadLookupsAsync()
        
        BeforeGetItem()
        
        Result = Await New FundingProxy(UseMaster, False).GetFundingModelAsync(ID)
        If Result.Success
            ' A successful reply with no model is turned into a failure with a not-found error,
            ' and the current ItemModel is left untouched.
            If Result.Model Is Nothing
                Result.ResultInformation = ""
                Result.Success = False
                Result.ErrorContext = New ErrorContext($"Funding with ID {ID} not found", "", "")
                Return Result.ToServerReplyContext()

            End If
            ItemModel = Result.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Modified is cleared last so that filling in the model, linked tables and the
            ' after-hook does not count as a user edit.
            Modified = False
        End If
        Return Result.ToServerReplyContext()
        
        
        End If
        Return New ServerReplyContext()

 
    End Function
        
    Public Overrides Async Function GetLookupItemAsync() as Task(Of ServerReplyContext)
        ' The lookup row is fetched only when no lookup view model exists yet. On failure the
        ' proxy's reply is returned and LKViewModel stays Nothing.
        If LKViewModel Is Nothing
            Using Proxy = New FundingProxy(UseMaster, False)
                Dim Result As ServerLKModelReplyContext(Of LKFundingModel)
                Result = Await Proxy.FundingLookupItemAsync(ID)
                If Result.Success
                    LKViewModel = New LKFundingViewModel With {
                        .LKFundingModel = Result.Model
                    }
                    Await LoadLookupsAsync()
                End If
                Return Result
            End Using
        End If
        Return New ServerReplyContext

    End Function
    
    Protected Overrides Async Function LoadLinkedTablesAsync() as Task(Of ServerReplyContext)

        ' There are no linked tables to load, so an empty reply is returned at once.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function
    
    ''' <summary>
    ''' Order of a save: the process-level before-hook, then the write only when the model is added,
    ''' modified or deleted, then the after-hooks and lookup sync. An unchanged model skips straight
    ''' to AfterUpdateProcessUserCodeAsync.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() as Task(Of ServerReplyContext)
        Dim Result As ServerReplyContext
        Result = Await BeforeUpdateProcessUserCodeAsync()
       If Result.Success
            Dim ItemProxy As New FundingProxy(UseMaster, False)
            If ItemModel.IsAddedOrModifiedOrDeleted
                Result = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages and UpdateProgress are advanced around the proxy write, one stage
                ' per update call.
                UpdateStages += 1
                Result = Await ItemProxy.UpdateFundingModelAsync(ItemModel)
                UpdateProgress += 1
                If Result.Success
                    Result = Await AfterUpdateUserCodeAsync()
                    If Result.Success Then
                        Modified = False
                        Dim vm As LKFundingViewModelCollection = Nothing
                        ' The console's lookup list is refreshed only when it is showing funding
                        ' lookups; otherwise vm stays Nothing and only the sync store is updated.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKFundingViewModelCollection 
                            vm = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKFundingViewModelCollection)
                        End If
                        Await UpdateLKDataAsync(ItemProxy, vm)
                        If vm IsNot Nothing
                            vm.RefreshLookupList()
                        End If
                        RaisePropertyChanged("LKViewModel")
                        ' AcceptAllChanges comes after UpdateLKDataAsync because that method
                        ' branches on WasAddedOrModified and WasDeleted.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            If Result.Success Then
                Result = Await AfterUpdateProcessUserCodeAsync()
            End If

        End If
        Return Result
        
    End Function   
    
    ''' <summary>
    ''' For an added or modified record, a slim FundingModel carrying the ID, description and
    ''' Archive is sent to the sync store. The fresh lookup row is then either appended and made
    ''' current, for a new record, or swapped into the matching existing entry.
    ''' </summary>
    Public  Async Function UpdateLKDataAsync( FundingProxy As FundingProxy, LKFundingViewModelCollection As LKFundingViewModelCollection) as Task
        If ItemModel.WasAddedOrModified
            Dim LKModel = New FundingModel With {.Funding = Me.Funding, .FundingDsc = Me.FundingDsc}
            LKModel.Archive = Me.Archive
            Await FundingProxy.UpdateFundingToSyncAsync(True, LKModel)
            If LKFundingViewModelCollection IsNot Nothing
                Dim Result As ServerLKModelReplyContext(Of LKFundingModel)
                Result = Await FundingProxy.FundingLookupItemAsync(Me.Funding)
                If Result.Success AndAlso Result.Model IsNot Nothing
                    Dim LKItemModel as LKFundingModel = Result.Model
                    If ItemModel.WasAdded
                        If LKFundingViewModelCollection.VMLK  IsNot Nothing
                            Dim NewLK As New LKFundingViewModel With {.LKFundingModel = LKItemModel}
                            LKFundingViewModelCollection.VMLK.Add(NewLK)
                            Await LKFundingViewModelCollection.SetCurrentLKViewModelAsync(NewLK)
                        End If
                    Else
                        If LKFundingViewModelCollection IsNot Nothing AndAlso LKFundingViewModelCollection.VMLK IsNot Nothing
                            ' Entries are matched on ID; when none matches, the collection is left
                            ' as it is.
                            Dim LK As LKFundingViewModel = LKFundingViewModelCollection.VMLK.Where(Function(NDV) NDV.ID = Me.Funding).FirstOrDefault
                            If LK IsNot Nothing
                                LK.LKFundingModel = LKItemModel
                            End If
                        End If
                    End If
                End If
            End If
        Else If ItemModel.WasDeleted
            ' For a deleted record, the matching lookup entry is removed from the list. If the
            ' filtered list is then empty the current selection is cleared, otherwise the
            ' selection is reset to index -1.
            Dim RemovedLK As LKFundingViewModel = Nothing
            If LKFundingViewModelCollection IsNot Nothing
                RemovedLK=LKFundingViewModelCollection.VMLK.Where(Function (NDV) NDV.ID = Me.Funding).FirstOrDefault
                Dim ND=If(RemovedLK Is Nothing, Nothing, RemovedLK.LKFundingModel)
                LKFundingViewModelCollection.VMLK.Remove(RemovedLK)
                If LKFundingViewModelCollection.VMFilteredLK.Count = 0
                    Await LKFundingViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKFundingViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The delete is sent to the sync store whether or not a lookup collection was
            ' supplied.
            Await FundingProxy.DeleteFundingToSyncAsync(True, Me.Funding)

        End If
    End Function
    ''' <summary>
    ''' Sync-store-only variant, with the same add, modify and delete branches and no lookup
    ''' collection to maintain.
    ''' </summary>
    Public  Async Function UpdateLKDataAsync( FundingProxy As FundingProxy) as Task
        If ItemModel.WasAddedOrModified
            Dim LKModel = New FundingModel With {.Funding = Me.Funding, .FundingDsc = Me.FundingDsc}
            LKModel.Archive = Me.Archive
            Await FundingProxy.UpdateFundingToSyncAsync(True, LKModel)

        Else If ItemModel.WasDeleted
            Await FundingProxy.DeleteFundingToSyncAsync(True, Me.Funding)

        End If
    End Function

    ''' <summary>
    ''' There are no lookups to load for this record, so the flag is set and success is reported at
    ''' once.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
#End Region

End Class
