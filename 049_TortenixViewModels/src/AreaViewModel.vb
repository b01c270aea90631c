' Drives a record card for one area record, exposing its key and description to the view with a
' label, visibility flag and tooltip for each. GetItem runs the lookups and then fetches the model
' through AreaProxy. GetLookupItem fills the lookup view model, which the getters fall back to
' when no item model is loaded. Save passes the OKToSave and user-code hooks, then sends the
' changed model. UpdateLKData then pushes a sync copy and patches the console's lookup list before
' AcceptAllChanges clears the model's change flags.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

Public Class AreaViewModel
    Inherits RecordCardBaseViewModel(Of AreaModel)


#Region "Properties"
    <VSEditor("tblArea", "Area")>
    Public Property Area() As Guid
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A loaded item model takes precedence; the lookup row's ID column is used only while
            ' the card shows lookup data without a full record.
            If Not ItemModel Is Nothing Then Return ItemModel.Area
            If Not LKAreaViewModel Is Nothing Then Return LKAreaViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            ' The old value is captured before the change so PropertyModified receives it.
            ' PropertyModified is called even when ChangePropertyValue reports no change. Because
            ' ItemModel is read directly, the setter needs an item model to be set.
            Dim KeyPropertyValue = ItemModel.Area
            If ChangePropertyValue(ItemModel.Area, value, "Area") Then
                RaisePropertyChanged("Area")
            End If
            PropertyModified("Area", KeyPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property Area_Label() As String
        Get
            Dim labelText As String = ""
            ' A user-supplied label wins; otherwise the text is resolved by key "Area" with "Area"
            ' as the second argument.
            If Not UserGetLabelDsc("Area", labelText) Then labelText = GetTextString("Area", "Area")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property Area_Visible() As Boolean
        Get
            ' User code can force the field shown or hidden. Under DoNotForce, both view-mode
            ' branches return True, so the key is hidden only when forced or when an unlisted enum
            ' value comes back.
            Select Case UserCodeCheckVisibility("Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceNotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotForce
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Area_ToolTip() As String
        Get
            Dim toolTip = UserDefinedToolTip("Area")
            ' An empty user tooltip falls back to the fixed prompt, so the result is never empty.
            If toolTip = "" Then toolTip = "Enter Area"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute caps the description at 30 characters for the editor bound to tblArea.AreaDsc.
    ''' </summary>
    <VSEditor("tblArea", "AreaDsc", MaxLength:=30)>
    Public Property AreaDsc() As String
        Get
            If isDesignMode Then Return "(AreaDsc Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.AreaDsc
            If Not LKAreaViewModel Is Nothing Then Return LKAreaViewModel.GetValue(Of String)("AreaDsc")
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored, so the description can be emptied only by assigning "",
            ' never by assigning Nothing.
            If value Is Nothing Then Return
            Dim KeyPropertyValue = ItemModel.AreaDsc
            If ChangePropertyValue(ItemModel.AreaDsc, value, "AreaDsc") Then
                RaisePropertyChanged("AreaDsc")
            End If
            PropertyModified("AreaDsc", KeyPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property AreaDsc_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AreaDsc", labelText) Then labelText = GetTextString("AreaDsc", "Area")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AreaDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AreaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceNotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotForce
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In read-only mode an empty description is hidden. VB string
                            ' comparison treats Nothing as equal to "", so a Nothing description
                            ' is hidden too.
                            If AreaDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AreaDsc_ToolTip() As String
        Get
            Dim toolTip = UserDefinedToolTip("AreaDsc")
            If toolTip = "" Then toolTip = "Enter AreaDsc"
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc() As String
        Get
            If isDesignMode Then Return "AB"
            ' The fallback order is an abbreviation from GetAbbrv, then the lookup view model's
            ' AbbrvDsc, then an abbreviation built from DisplayName.
            Dim Abbr = GetAbbrv()
            If Abbr = "" Then
                If LKViewModel Is Nothing Then
                    Abbr = GetAbbreviation(DisplayName)
                Else
                    Abbr = LKViewModel.AbbrvDsc
                End If
            End If
            Return Abbr
        End Get
    End Property

    Public ReadOnly Property DisplayName() As String
        Get
            ' When GetDisplayName returns nothing, a card without a lookup view model shows its
            ' description. For example, a new record with an empty AreaDsc on an added model shows
            ' "Adding New Record".
            Dim name = GetDisplayName()
            If name = "" Then
                If LKViewModel Is Nothing Then
                    name = IIf(AreaDsc Is Nothing, "", AreaDsc)
                    If name = "" AndAlso Not ItemModel Is Nothing Then
                        If ItemModel.IsAdded Then name = "Adding New Record"
                    End If
                Else
                    name = LKViewModel.DisplayName
                End If
            End If
            Return name
        End Get
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get

            ' Only a positive user width is used; 0 or a negative value gives the 800 default. The
            ' user method is called twice on the positive path.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800 'Default Width
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get

            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 300 'Default Height
        End Get
    End Property

    Private Property vmLK() As ObservableCollection(Of ILKAreaViewModel)

    Public ReadOnly Property LKAreaViewModel() As LKAreaViewModel
        Get

            ' LKViewModel is returned as LKAreaViewModel, so the getters above can read lookup
            ' columns by name.
            Return LKViewModel
        End Get
    End Property

#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.new()

    End Sub
    ''' <summary>
    ''' When no ViewModel is passed, the parent record card also serves as the parent view model.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
        MyBase.new()

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If

    End Sub
#End Region

#Region "Methods"
    Protected Overrides Function SetLookupValues() As Boolean
        ' No lookup values need to be set for an area, so the step always reports success.
        SetLookupValues = True
    End Function

    Protected Overrides Sub ClearDependencyLists()

    End Sub

    ''' <summary>
    ''' Called by GetItem after the item model is replaced; there is nothing to load here.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub

    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        ' This goes through the Area setter, so it marks the key as modified and needs ItemModel
        ' to be set first.
        Area = ID
    End Sub
#End Region

#Region "DesignTime"
    ''' <summary>
    ''' Builds a card with empty item and lookup models so designers have bindable data; the getters
    ''' return placeholders while isDesignMode is set.
    ''' </summary>
    Public Shared ReadOnly Property AreaViewModel_DesignMode() As AreaViewModel
        Get
            Dim vm As New AreaViewModel
            Dim mdl As New AreaModel
            vm.ItemModel = mdl
            Dim lkmodel As New LKAreaModel
            Dim lk As New LKAreaViewModel
            lk.LKAreaModel = lkmodel
            vm.LKViewModel = lk
            Return vm
        End Get
    End Property
#End Region

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The ID is stored first because the parameterless overload reads Me.ID when it calls the
        ' proxy.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequired says no reload is needed, an empty reply is returned and the current
        ' model is kept.
        If Not UpdateRequired() Then Return New ServerReplyContext

        With Me
            Dim vmLoaded = .LookupsLoaded

            'Load the Lookup and LK ViewModels here


            .LookupsLoaded = Await .LoadLookups()

            End With


        BeforeGetItem()


        'Load The data
        Dim AreaProxy As New AreaProxy

        Dim result = Await AreaProxy.GetAreaAsync(ID, False)
        If result.Success Then
            ' A successful call with no model is turned into a failure whose error text names the
            ' requested ID.
            If result.Model Is Nothing Then
                result.ResultInformation = ""
                result.Success = False
                result.ErrorContext = New ErrorContext($"Area with ID {Me.ID} not found", "", "")
                Return result.ToServerReplyContext
            End If
            Me.ItemModel = result.Model
            LoadLinkedTables()
            AfterGetItem()
            ' An empty property name signals that every bound property changed, so the whole card
            ' refreshes at once.
            RaisePropertyChanged("")
            ' A freshly loaded record starts out unmodified.
            Modified = False


        End If
        Return result.ToServerReplyContext

    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)

        ' A lookup is fetched only when none is set yet, and the returned area lookup row
        ' becomes the lookup view model.
        If LKViewModel Is Nothing Then

            ' The proxy is disposed when the Using block ends, after the reply has been captured
            ' for return. If the call fails, LKViewModel stays Nothing, so the next call fetches
            ' again.
            Using AreaProxy As New Tortenix.DataProxy.AreaProxy()
                Dim result = Await AreaProxy.AreaLookupItemAsync(ID, False)

                If result.Success Then
                    Me.LKViewModel = New LKAreaViewModel With {.LKAreaModel = result.Model}
                    Await LoadLookups()
                End If

                Return result
            End Using

        End If

        ' When a lookup view model already exists, no fetch happens and an empty reply is
        ' returned.
        Return New ServerReplyContext


    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        Dim result = OKToSave()

        If result.Success Then

            ' This screen update is paired with EndScreenUpdate below, which runs whenever
            ' OKToSave passed, even if a hook or the server call failed.
            StartScreenUpdate($"Updating {DisplayName}", 0)

            result = Await BeforeUpdateUserCode()

            If result.Success Then

                Dim AreaProxy As New AreaProxy

                ' An unchanged model makes no server call, and the result from
                ' BeforeUpdateUserCode is returned as is.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' The stage count is raised before the call and the progress count after it,
                    ' so the progress display advances by one step per server update.
                    UpdateStages += 1
                    result = Await AreaProxy.UpdateAreaAsync(ItemModel, False)
                    UpdateProgress += 1


                    If result.Success Then
                        Dim vmLK As LKAreaViewModelCollection = Nothing
                        ' The console's lookup list is patched only when it holds area lookups;
                        ' otherwise vmLK stays Nothing and UpdateLKData only syncs.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKAreaViewModelCollection Then vmLK = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKAreaViewModelCollection)


                        result = Await AfterUpdateUserCode()

                        If result.Success Then
                            Me.Modified = False


                            ' UpdateLKData branches on WasAddedOrModified and WasDeleted, so it
                            ' runs before AcceptAllChanges below.
                            Await UpdateLKData(AreaProxy, vmLK)


                            If Not vmLK Is Nothing Then vmLK.RefreshLookupList()
                            RaisePropertyChanged("LKViewModel")
                            ItemModel.AcceptAllChanges()

                        End If

                    End If
                End If
            End If

            EndScreenUpdate()

        End If

        Return result

    End Function

    ''' <summary>
    ''' For added or modified records, this pushes a sync model and then re-reads the lookup row.
    ''' The row is appended to the collection for a new record, or replaces the model of the row
    ''' with the same ID. For a deleted record, the row is removed before the sync delete is sent.
    ''' </summary>
    Public Overloads Async Function UpdateLKData(ByVal AreaProxy As AreaProxy, ByVal LKAreaViewModelCollection As LKAreaViewModelCollection) As Task


        Dim result As ServerReplyContext
        Dim readreply As ServerLKModelReplyContext(Of LKAreaModel)
        If ItemModel.WasAddedOrModified Then
            'update LK
            Dim sync As New syncAreaModel
            With sync
                .Area = Me.Area
                .AreaDsc = Me.AreaDsc
                .Archive = Me.Archive
            End With
            result = Await AreaProxy.UpdateAreaToSyncAsync(True, sync, False)
            If Not LKAreaViewModelCollection Is Nothing Then
                ' The lookup row is read back from the server rather than built locally, so the
                ' collection gets the server's version of the row.
                readreply = Await AreaProxy.AreaLookupItemAsync(Me.Area, False)
                If readreply.Success Then
                    If Not readreply.Model Is Nothing Then
                        Dim m = readreply.Model
                        If ItemModel.WasAdded Then
                            If Not LKAreaViewModelCollection.vmLK Is Nothing Then
                                LKAreaViewModelCollection.vmLK.Add(New LKAreaViewModel With {.LKAreaModel = m})
                            End If

                        Else
                            Dim vmLK = (From lk As LKAreaViewModel In LKAreaViewModelCollection.vmLK
                                        Where lk.ID = Me.Area).FirstOrDefault
                            If Not vmLK Is Nothing Then vmLK.LKAreaModel = m
                        End If
                    End If
                End If

            End If

        ElseIf ItemModel.WasDeleted Then


            Dim vmLK As LKAreaViewModel = Nothing
            Dim mdlLK As LKAreaModel

            If LKAreaViewModelCollection IsNot Nothing Then
                vmLK = (From lk As LKAreaViewModel In LKAreaViewModelCollection.vmLK
                        Where lk.ID = Me.Area).FirstOrDefault
                mdlLK = vmLK.LKAreaModel
                LKAreaViewModelCollection.vmLK.Remove(vmLK)
            End If

            result = Await AreaProxy.DeleteAreaToSyncAsync(True, Me.Area, False)

        End If

    End Function

    ''' <summary>
    ''' This does the same sync as the overload above but leaves every lookup collection untouched.
    ''' </summary>
    Public Overloads Async Function UpdateLKData(ByVal AreaProxy As AreaProxy) As Task


        Dim result As ServerReplyContext

        If ItemModel.WasAddedOrModified Then
            'update LK
            Dim sync As New syncAreaModel
            With sync
                .Area = Me.Area
                .AreaDsc = Me.AreaDsc
                .Archive = Me.Archive
            End With
            result = Await AreaProxy.UpdateAreaToSyncAsync(True, sync, False)

        ElseIf ItemModel.WasDeleted Then

            result = Await AreaProxy.DeleteAreaToSyncAsync(True, Me.Area, False)

        End If

    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' Area has no lookups to fetch, so the method only marks them as loaded and completes at
        ' once.
        LookupsLoaded = True

        Return Await Task.FromResult(True)

    End Function

#Region "Lookups"

#End Region

#Region "Dependants"

#End Region
End Class
