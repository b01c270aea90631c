' Presents one school category record to a bound view and keeps it in step with the server. Each
' column getter reads from a design-time placeholder, the loaded ItemModel or the lookup view
' model, in that order. Setters write back through change tracking. GetItem fetches the full
' record through SchoolCategoryProxy and then notifies bindings of every property, while
' GetLookupItem builds only the lighter lookup view model. Save runs the validity check, the user
' hooks and the proxy update in order. It then pushes the saved values to the sync store and
' patches the console's cached lookup list so other screens see the change.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Public Class SchoolCategoryViewModel
    Inherits RecordCardBaseViewModel (Of SchoolCategoryModel)

#Region " Columns "
    ''' <summary>
    ''' The getter falls back in order: the design-time placeholder, then the loaded record, then
    ''' the lookup row's ID column. A card opened from a lookup therefore shows its key before
    ''' GetItem has loaded ItemModel.
    ''' </summary>
    <VSEditor("tblSchoolCategory", "SchoolCategory")>
    Public Property SchoolCategory As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SchoolCategory
                Else
                    If LKSchoolCategoryViewModel IsNot Nothing Then
                        Return LKSchoolCategoryViewModel.GetValue(Of Guid)("ID")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal Value As Guid)
            ' The old value is captured before the change so that PropertyModified can be told
            ' what the field held. PropertyModified runs whether or not ChangePropertyValue
            ' reported a change.
            Dim oldValue As Guid = ItemModel.SchoolCategory
            ' A change notification is raised only when ChangePropertyValue returns True, so bound
            ' controls are not refreshed by a write that leaves the value as it was.
            If ChangePropertyValue(ItemModel.SchoolCategory, Value) Then RaisePropertyChanged("SchoolCategory")
            PropertyModified("SchoolCategory", oldValue)
        End Set
    End Property
    Public ReadOnly Property SchoolCategory_Label As String
        Get
            Dim userdefinedlabel As String = ""
            ' UserGetLabelDsc hands a user-defined label back through its second argument. When it
            ' reports False, the text table is asked for the column key with "School Category" as
            ' the default.
            If Not UserGetLabelDsc("SchoolCategory", userdefinedlabel) Then
                userdefinedlabel = EnsembleViewModel.GetTextString("SchoolCategory", "School Category")
            End If
            Return userdefinedlabel
        End Get
    End Property
    Public ReadOnly Property SchoolCategory_Visible As Boolean
        Get
        ' A user visibility rule decides first. IsHidden and any unlisted result hide the field,
        ' and IsVisible shows it. AutoHide returns True in both view modes.
        Select Case UserCodeCheckVisibility("SchoolCategory")
            Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleRow Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
        End Get
    End Property
    Public ReadOnly Property SchoolCategory_ToolTip As String
        Get
            ' An empty user tooltip falls back to a generic prompt built from the column name.
            Dim tt = UserDefinedToolTip("SchoolCategory")
            If tt = "" Then tt = "Enter SchoolCategory"
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute carries a 30-character maximum for the description.
    ''' </summary>
    <VSEditor("tblSchoolCategory", "SchoolCategoryDsc", MaxLength:=30)>
    Public Property SchoolCategoryDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SchoolCategoryDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SchoolCategoryDsc
                Else
                    If LKSchoolCategoryViewModel IsNot Nothing Then
                        Return LKSchoolCategoryViewModel.GetValue(Of String)("SchoolCategoryDsc")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal Value As String)
            ' A Nothing value is ignored, so this setter never stores Nothing. An empty string is
            ' still written and tracked.
            If Value Is Nothing Then
            Else
                Dim oldValue As String = ItemModel.SchoolCategoryDsc
                If ChangePropertyValue(ItemModel.SchoolCategoryDsc, Value) Then RaisePropertyChanged("SchoolCategoryDsc")
                PropertyModified("SchoolCategoryDsc", oldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property SchoolCategoryDsc_Label As String
        Get
            Dim userdefinedlabel As String = ""
            If Not UserGetLabelDsc("SchoolCategoryDsc", userdefinedlabel) Then
                userdefinedlabel = EnsembleViewModel.GetTextString("SchoolCategoryDsc", "School Category")
            End If
            Return userdefinedlabel
        End Get
    End Property
    Public ReadOnly Property SchoolCategoryDsc_Visible As Boolean
        Get
        Select Case UserCodeCheckVisibility("SchoolCategoryDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleRow Then
                   ' In single-row view AutoHide hides an empty description, for example on a
                   ' freshly added record. VB string comparison treats Nothing as equal to ""
                   ' here, so Nothing hides it too.
                   If SchoolCategoryDsc = "" Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
        End Get
    End Property
    Public ReadOnly Property SchoolCategoryDsc_ToolTip As String
        Get
            Dim tt = UserDefinedToolTip("SchoolCategoryDsc")
            If tt = "" Then tt = "Enter SchoolCategoryDsc"
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' The property name is assigned to set the result. A value from GetAbbrv wins. Otherwise the
    ''' lookup row's abbreviation is used, or, without a lookup view model, an abbreviation derived
    ''' from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            Else
                AbbrvDsc = GetAbbrv()
                If AbbrvDsc = "" Then
                   If LKViewModel Is Nothing Then
                        AbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
                   Else
                        AbbrvDsc = LKViewModel.AbbrvDsc
                   End If
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Resolution order: GetDisplayName first, then the lookup row's DisplayName when a lookup view
    ''' model is set, otherwise the description. An added record with no description yet shows
    ''' "Adding New Record".
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            DisplayName = Me.GetDisplayName
            If DisplayName = "" Then
                If LKViewModel Is Nothing Then
                    DisplayName = CoreFunctions.IIf(SchoolCategoryDsc Is Nothing, "", SchoolCategoryDsc)
                    If DisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then DisplayName = "Adding New Record"
                Else
                    DisplayName = LKViewModel.DisplayName
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Only a positive user width is used. A stored 0 or a negative value gives 800, and height
    ''' likewise falls back to 300.
    ''' </summary>
    ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property
    ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property

#End Region

#Region " Linked Lookup Tables "
    Private Property vmLK As ObservableCollection(Of ILKSchoolCategoryViewModel)
    ''' <summary>
    ''' This is a typed view of LKViewModel. It yields Nothing when LKViewModel is Nothing and
    ''' throws an invalid-cast exception if LKViewModel holds another lookup type.
    ''' </summary>
    Public ReadOnly Property LKSchoolCategoryViewModel As LKSchoolCategoryViewModel
        Get
            Return CType(LKViewModel, LKSchoolCategoryViewModel)
        End Get
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves all parent references unset; the design-mode factory below builds through this
    ''' constructor.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Without an explicit ViewModel, the parent record card also serves as the parent view model.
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

#Region "View Model Methods"

    ''' <summary>
    ''' A school category has no lookups to resolve, so this always reports success. The two hooks
    ''' after it are empty, although GetItem still calls LoadLinkedTables after each load.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    Protected Overrides Sub ClearDependencyLists()
    End Sub

    Protected Overrides Sub LoadLinkedTables()
    End Sub

    ''' <summary>
    ''' Routes the ID through the SchoolCategory setter, so it is change-tracked. The setter reads
    ''' ItemModel first, so ItemModel must already be set.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        SchoolCategory = ID
    End Sub

    ''' <summary>
    ''' Pairs an empty record with an empty lookup row for the designer. While
    ''' Bootstrapper.isDesignMode is set, the column getters return placeholders before they ever
    ''' consult these models.
    ''' </summary>
    Public Shared ReadOnly Property SchoolCategoryViewModel_DesignMode As SchoolCategoryViewModel
        Get
            Dim vm As New SchoolCategoryViewModel
            Dim scm As New SchoolCategoryModel
            vm.ItemModel = scm
            Dim lkschoolcategory As New LKSchoolCategoryModel
            Dim vmlkschoolcategory As New LKSchoolCategoryViewModel
            vmlkschoolcategory.LKSchoolCategoryModel = lkschoolcategory
            vm.LKViewModel = vmlkschoolcategory
            Return vm
        End Get
    End Property

#End Region

#Region "Get Methods"

    ''' <summary>
    ''' Stores the ID on the instance, because the parameterless overload passes ID to the proxy.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired says no, an empty reply is returned and the current ItemModel is
        ' kept.
        If Not UpdateRequired() Then Return New ServerReplyContext
        LookupsLoaded = Await LoadLookups
        BeforeGetItem()
        Dim DataProxy As New SchoolCategoryProxy
        Dim reply As ServerModelReplyContext(Of SchoolCategoryModel) = Await DataProxy.GetSchoolCategoryAsync(ID)
        If reply.Success Then
            ' A successful call with no model means no record matched the ID. It is turned into a
            ' failed reply with a not-found message, so callers only need to test Success.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("SchoolCategory with ID {0} not found", ID))
                Return reply.ToServerReplyContext()
            Else
                ' Order matters. The model is set before LoadLinkedTables and AfterGetItem so that
                ' both see the new record. RaisePropertyChanged("") tells bindings that every
                ' property changed. Modified is cleared last so the load itself is not counted as
                ' an edit.
                ItemModel = reply.Model
                LoadLinkedTables()
                AfterGetItem()
                RaisePropertyChanged("")
                Modified = False
            End If
        End If
        Return reply.ToServerReplyContext()
    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' Only the lookup row is loaded, and only once. When LKViewModel already exists, an empty
        ' reply is returned without a server call.
        If LKViewModel Is Nothing Then
            Using DataProxy As New SchoolCategoryProxy
                Dim reply As ServerLKModelReplyContext(Of LKSchoolCategoryModel) = Await DataProxy.SchoolCategoryLookupItemAsync(ID)
                If reply.Success Then
                    LKViewModel = New LKSchoolCategoryViewModel With {.LKSchoolCategoryModel = reply.Model}
                    Await LoadLookups()
                End If
                Return reply
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function

#End Region

#Region "Update Methods"

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        'Check if model is valid to save
        Dim sc = OKToSave()
        If Not sc.Success Then Return sc

        'Starts Screen update, message to the user, and resets update progress to 0
        StartScreenUpdate("Updating " & DisplayName)
        ' BeforeUpdateUserCode can veto the save. On failure the proxy is skipped but
        ' EndScreenUpdate still runs.
        sc = Await BeforeUpdateUserCode()

        If sc.Success Then
            Dim DataProxy As New SchoolCategoryProxy
            ' An unchanged record makes no server call, and Save returns the result of the user
            ' hook.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                'Update dependant UpdateStages + Modified dependants counts
                UpdateStages += 1
                sc = Await DataProxy.UpdateSchoolCategoryAsync(ItemModel)
                UpdateProgress += 1
                If sc.Success Then
                    Dim vmLKTemp As LKSchoolCategoryViewModelCollection = Nothing
                    ' The console's lookup collection is used only when it holds school
                    ' categories. Otherwise vmLKTemp stays Nothing and UpdateLKData leaves every
                    ' list alone.
                    If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKSchoolCategoryViewModelCollection Then
                        vmLKTemp = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                    End If
                    sc = Await AfterUpdateUserCode()
                    If sc.Success Then
                        ' AcceptAllChanges comes after UpdateLKData, which reads the model's
                        ' added, modified and deleted flags to choose between syncing an update
                        ' and a delete.
                        Modified = False
                        Await UpdateLKData(DataProxy, vmLKTemp)
                        If vmLKTemp IsNot Nothing Then vmLKTemp.RefreshLookupList()
                        RaisePropertyChanged("LKViewModel")
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
        End If
        ' Reached whether or not the checks and calls above succeeded, so the screen update
        ' started earlier is closed on every returned path.
        EndScreenUpdate()

        Return sc

    End Function

    ''' <summary>
    ''' An added or modified record is written to the sync store. When a cached collection is given,
    ''' the lookup row is then refetched: an added record gets a new entry appended, and a modified
    ''' one has its entry's model replaced. A deleted record's entry is removed before the sync
    ''' delete.
    ''' </summary>
    Public Overloads Async Function UpdateLKData(SchoolCategoryProxy As SchoolCategoryProxy, LKSchoolCategoryViewModelCollection As LKSchoolCategoryViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            Dim syncSchoolCategoryModel As New syncSchoolCategoryModel
            syncSchoolCategoryModel.SchoolCategory = SchoolCategory
            syncSchoolCategoryModel.SchoolCategoryDsc = SchoolCategoryDsc
            syncSchoolCategoryModel.Archive = Archive
            Await SchoolCategoryProxy.UpdateSchoolCategoryToSyncAsync(True, syncSchoolCategoryModel)
            If LKSchoolCategoryViewModelCollection IsNot Nothing Then
                Dim reply As ServerLKModelReplyContext(Of LKSchoolCategoryModel) = Await SchoolCategoryProxy.SchoolCategoryLookupItemAsync(SchoolCategory)
                ' A failed or empty lookup fetch leaves the cached list untouched, even though the
                ' sync write has already gone through.
                If reply.Success AndAlso reply.Model IsNot Nothing Then
                    Dim lkmodel As LKSchoolCategoryModel = reply.Model
                    If ItemModel.WasAdded Then
                        If LKSchoolCategoryViewModelCollection.vmLK IsNot Nothing Then LKSchoolCategoryViewModelCollection.vmLK.Add(New LKSchoolCategoryViewModel() With {.LKSchoolCategoryModel = lkmodel})
                    Else
                        ' Entries are matched by ID. When none matches, nothing in the list
                        ' changes.
                        Dim vmLK = LKSchoolCategoryViewModelCollection.vmLK.Where(Function(lk) lk.ID = SchoolCategory).FirstOrDefault
                        If vmLK IsNot Nothing Then vmLK.LKSchoolCategoryModel = lkmodel
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim vmLK As LKSchoolCategoryViewModel = Nothing
            Dim lkmodel As LKSchoolCategoryModel
            If LKSchoolCategoryViewModelCollection IsNot Nothing Then
                vmLK = LKSchoolCategoryViewModelCollection.vmLK.Where(Function(lk) lk.ID = SchoolCategory).FirstOrDefault
                lkmodel = vmLK.LKSchoolCategoryModel
                LKSchoolCategoryViewModelCollection.vmLK.Remove(vmLK)
            End If
            Await SchoolCategoryProxy.DeleteSchoolCategoryToSyncAsync(True, SchoolCategory)
        End If
    End Function

    ''' <summary>
    ''' Performs the same sync-store writes as the overload above but touches no cached lookup list.
    ''' </summary>
    Public Overloads Async Function UpdateLKData(SchoolCategoryProxy As SchoolCategoryProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim syncSchoolCategoryModel As New syncSchoolCategoryModel
            syncSchoolCategoryModel.SchoolCategory = SchoolCategory
            syncSchoolCategoryModel.SchoolCategoryDsc = SchoolCategoryDsc
            syncSchoolCategoryModel.Archive = Archive
            Await SchoolCategoryProxy.UpdateSchoolCategoryToSyncAsync(True, syncSchoolCategoryModel)
        ElseIf ItemModel.WasDeleted Then
            Await SchoolCategoryProxy.DeleteSchoolCategoryToSyncAsync(True, SchoolCategory)
        End If
    End Function

#End Region

#Region "Lookup Methods"

    ''' <summary>
    ''' There is nothing to fetch, so the flag is set and an already-completed True is returned;
    ''' GetItem stores this result in LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(Of Boolean)(True)
    End Function

#End Region

End Class
