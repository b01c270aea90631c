' Presents one activity cancel reason record, a GUID key plus a description of up to 50
' characters, for editing and display. Getters read from the fully loaded ItemModel when there is
' one and otherwise fall back to the lightweight lookup view model. Setters write only into
' ItemModel, through ChangePropertyValue and PropertyModified. GetItemAsync loads the full record
' through ActivityCancelReasonProxy, while GetLookupItemAsync builds only the lookup view model.
' SaveDataAsync sends changes through the proxy between user-code hooks, then mirrors them into
' the sync store and into any matching lookup list shown in the console's display container.
Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.CoreFunctions
Imports Tortenix.Xperios.Models

''' <summary>
''' Record card for a single cancel reason, built on the generic record card base that supplies
''' ItemModel, LKViewModel, the user-code hooks and modification tracking.
''' </summary>
Public Class ActivityCancelReasonViewModel
    Inherits RecordCardBaseViewModel(Of ActivityCancelReasonModel)

#Region "Public properties"
#Region "DB Columns"
#Region "ActivityCancelReason"
#Region "Getter Setter"
    '''Datatype = uniqueidentifier  Nullable = False
    '''PK = True  AutoInc = False  Length = 16
    <VSEditor("tblActivityCancelReason", "ActivityCancelReason")>
    Public Property ActivityCancelReason As Guid
        Get
            ' In the designer a fixed empty GUID is returned, so no model or lookup is needed to
            ' render.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The full model takes precedence; the lookup view model is consulted only when no
            ' record has been loaded.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityCancelReason
            ElseIf LKActivityCancelReasonViewModel IsNot Nothing Then
                ' The lookup view model stores the key under the column name "ID", not under the
                ' property name.
                Return LKActivityCancelReasonViewModel.GetValue(Of Guid)("ID")
            Else
                ' Nothing for a Guid is Guid.Empty in VB, so a card with neither model nor lookup
                ' reports an empty key.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Without ItemModel the assignment is silently dropped, so a lookup-only card cannot
            ' change its key.
            If ItemModel IsNot Nothing Then
                ' The prior value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives what the field held before the assignment.
                Dim oldValue As Guid = ItemModel.ActivityCancelReason
                If ChangePropertyValue(Of Guid)(ItemModel.ActivityCancelReason, value, "ActivityCancelReason") Then
                    RaisePropertyChanged("ActivityCancelReason")
                End If
                ' PropertyModified is called even when ChangePropertyValue reports no change; only
                ' the PropertyChanged notification depends on its result.
                PropertyModified("ActivityCancelReason", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityCancelReason_Label As String
        Get
            Dim _Label As String = ""
            ' A user-defined label wins; otherwise the language table is asked, with the English
            ' text as the fallback.
            If Not UserGetLabelDsc("ActivityCancelReason", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("ActivityCancelReason", "Activity Cancel Reason")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReason_Visible As Boolean
        Get
            ' A user-code visibility rule overrides everything; only Notspecified falls through to
            ' the view-mode check.
            Select Case UserCodeCheckVisibility("ActivityCancelReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified '0 But We Do Not Have A Userdefined Value
                    ' The key is shown in every view mode when no user rule applies.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only for a visibility value other than the three handled above.
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReason_ToolTip As String
        Get
            ' An empty user-defined tooltip means none was set, so the language table supplies
            ' one.
            Dim _Label As String = UserDefinedToolTip("ActivityCancelReason")
            If _Label = "" Then
                _Label = XperiosLanguage.GetLanguageString("ActivityCancelReason_ToolTip", "Enter Activity Cancel Reason")
            End If
            Return _Label
        End Get
    End Property

#End Region
#End Region

#Region "ActivityCancelReasonDsc"
#Region "Getter Setter"
    '''Datatype = nvarchar  Nullable = False
    '''PK = False  AutoInc = False  Length = 50
    <VSEditor("tblActivityCancelReason", "ActivityCancelReasonDsc", MaxLength:=50)>
    Public Property ActivityCancelReasonDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityCancelReasonDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityCancelReasonDsc
            ElseIf LKActivityCancelReasonViewModel IsNot Nothing Then
                Return LKActivityCancelReasonViewModel.GetValue(Of String)("ActivityCancelReasonDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so the description cannot be set to Nothing here; an
            ' empty string is still accepted.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.ActivityCancelReasonDsc
                    If ChangePropertyValue(Of String)(ItemModel.ActivityCancelReasonDsc, value, "ActivityCancelReasonDsc") Then
                        RaisePropertyChanged("ActivityCancelReasonDsc")
                    End If
                    PropertyModified("ActivityCancelReasonDsc", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityCancelReasonDsc_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("ActivityCancelReasonDsc", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("ActivityCancelReasonDsc", "Activity Cancel Reason")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReasonDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityCancelReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified '0 But We Do Not Have A Userdefined Value
                    Select Case ViewMode
                        ' In PDF output an empty description is hidden; since VB treats Nothing =
                        ' "" as True, a Nothing description is hidden too.
                        Case TortenixCoreEnums.ViewModeEnum.Pdf
                            If ActivityCancelReasonDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReasonDsc_ToolTip As String
        Get
            Dim _Label As String = UserDefinedToolTip("ActivityCancelReasonDsc")
            If _Label = "" Then
                _Label = XperiosLanguage.GetLanguageString("ActivityCancelReasonDsc_ToolTip", "Enter Activity Cancel Reason")
            End If
            Return _Label
        End Get
    End Property

#End Region
#End Region
#End Region

    Public ReadOnly Property AbbrvDsc As String
        '''<summary>
        '''Returns A Abbreviation For The ViewModel Based on DisplayName
        '''</summary>
        '''<value></value>
        '''<returns></returns>
        ''' <remarks></remarks>
        Get
            ' Design mode returns a fixed two-letter abbreviation without touching the model.
            If Bootstrapper.IsDesignMode Then Return "AB" '//ActivityCancelReasonDsc
            ' An abbreviation from GetAbbrv wins. When it is empty, the card derives one from
            ' DisplayName, or takes the lookup view model's AbbrvDsc when a lookup exists.
            Dim Abbvr As String = GetAbbrv()
            If Abbvr = "" Then
                If LKViewModel Is Nothing Then
                    Abbvr = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    Abbvr = LKViewModel.AbbrvDsc
                End If
            End If
            Return Abbvr
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        '''<summary>
        '''Return String Value That Is Used To Display Information About This ViewModel
        '''</summary>
        '''<value></value>
        '''<returns></returns>
        ''' <remarks></remarks>
        Get
            ' A name from GetDisplayName wins; otherwise the description or the lookup's name is
            ' used. For example, a newly added record with an empty description shows "Adding New
            ' Record".
            Dim _Name As String = GetDisplayName()
            If _Name = "" Then
                If LKViewModel Is Nothing Then
                    _Name = If(ActivityCancelReasonDsc Is Nothing, "", ActivityCancelReasonDsc)
                    ' The placeholder text applies only to records flagged as added, so an
                    ' existing record with an empty description shows an empty name.
                    If _Name = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        _Name = "Adding New Record"
                    End If
                Else
                    _Name = LKViewModel.DisplayName
                End If
            End If
            Return _Name
        End Get
    End Property

#Region "ViewModel Control Properties"
    ''' <summary>
    ''' Typed access to the base LKViewModel, so lookup columns can be read without casting at each
    ''' call site.
    ''' </summary>
    Public ReadOnly Property LKActivityCancelReasonViewModel As LKActivityCancelReasonViewModel
        Get
            Return LKViewModel
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Set only through SetParentExtractViewModel, which receives the interface type, so the value
    ''' passed there must be an ActivityCancelReasonViewModel or the assignment fails at run time.
    ''' </summary>
    Private Property ParentExtractViewModel As ActivityCancelReasonViewModel

#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Root, parent and complex flag are assigned before InitialiseViewModel, so initialisation can
    ''' rely on them.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel,
                   ParentViewModel As IUpdateableViewModel,
                    Optional ComplexViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel() '//Must be Called
    End Sub

#End Region

#Region "Lookup Support"
    ''' <summary>
    ''' This record has no values to resolve from other tables, so it reports success without doing
    ''' anything.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean '///Sets The Values To Be Viewed Independantly
        '//Sets The Values To Be Viewed Independantly
        '//E.g For A Bank It Would Be The Name Of The Bank
        '//Every Time a Viewmodel Is Selected This Must Be Populated Correctly
        Return True
    End Function
#End Region

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    ''' <summary>
    ''' This record keeps no dependency lists, so there is nothing to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

    End Sub

    ''' <summary>
    ''' Routed through the key setter, so the ID takes effect only when ItemModel is loaded.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.ActivityCancelReason = ID
    End Sub

#Region "Data Methods"
    ''' <summary>
    ''' Stores the ID first because the parameterless overload reads Me.ID for the fetch.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When the base class decides no refresh is needed, the fetch and all later steps are
        ' skipped.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext()
        ''Load Lookups That Are Necessary Before Unit Record
        LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()
        '//----------------------------------------------------
        Dim rc = Await New ActivityCancelReasonProxy(UseMaster, False).GetActivityCancelReasonModelAsync(ID)
        If rc.Success Then
            ' A successful call that returns no model is turned into a failure with a not-found
            ' message, so callers never see success with an empty ItemModel.
            If rc.Model Is Nothing Then
                rc.ResultInformation = ""
                rc.Success = False
                rc.ErrorContext = New ErrorContext($"ActivityCancelReason with ID {ID} not found", "", "")
                Return rc.ToServerReplyContext()
            End If
            ' ItemModel is replaced only on success, and Modified is reset last so that changes
            ' made while loading linked tables or in AfterGetItemAsync do not mark the card dirty.
            Me.ItemModel = rc.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            Modified = False
        End If
        Return rc.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' The lookup view model is built once; later calls return an empty reply without fetching
        ' again.
        If Me.LKViewModel Is Nothing Then
            Using ActivityCancelReasonProxy As New ActivityCancelReasonProxy(UseMaster, False)
                Dim rc = Await ActivityCancelReasonProxy.ActivityCancelReasonLookupItemAsync(Me.ID)
                If rc.Success Then
                    Me.LKViewModel = New LKActivityCancelReasonViewModel With {.LKActivityCancelReasonModel = rc.Model}
                    Await Me.LoadLookupsAsync()
                End If
                Return rc
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' No linked tables belong to this record, so an empty reply is returned.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Order: pre-process hook, then, if the model has pending changes, pre-update hook, proxy
    ''' update, post-update hook, sync and lookup refresh, then the post-process hook.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim rc = Await BeforeUpdateProcessUserCodeAsync()
        If rc.Success Then
            Dim ActivityCancelReasonProxy As New ActivityCancelReasonProxy(UseMaster, False)
            ' An unchanged model skips the server update, but the post-process hook still runs.
            If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                rc = Await BeforeUpdateUserCodeAsync()
                ' Stage and progress counters each advance by one around the single proxy update,
                ' for progress reporting.
                UpdateStages += 1
                rc = Await ActivityCancelReasonProxy.UpdateActivityCancelReasonModelAsync(Me.ItemModel)
                UpdateProgress += 1
                If rc.Success Then

                    '// --------------------------------------------------
                    rc = Await AfterUpdateUserCodeAsync()
                    If rc.Success Then
                        Modified = False
                        Dim l As LKActivityCancelReasonViewModelCollection = Nothing
                        ' The lookup list is refreshed only when the console's display container
                        ' currently holds a cancel reason lookup collection.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKActivityCancelReasonViewModelCollection Then
                            l = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                        End If
                        ' Runs before AcceptAllChanges, because UpdateLKDataAsync branches on the
                        ' model's added, modified and deleted state.
                        Await UpdateLKDataAsync(ActivityCancelReasonProxy, l)
                        If l IsNot Nothing Then
                            l.RefreshLookupList()
                        End If
                        RaisePropertyChanged("LKViewModel")
                        Me.ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            ' Reached also when nothing was saved, so the post-process hook runs on every
            ' successful pre-process.
            If rc.Success Then
                rc = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If
        Return rc
    End Function
#End Region

#Region "Update Lookup Data"
    ''' <summary>
    ''' Mirrors the saved change into the sync store and, when a lookup collection is supplied, into
    ''' its in-memory list.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ActivityCancelReasonProxy As ActivityCancelReasonProxy, LKActivityCancelReasonViewModelCollection As LKActivityCancelReasonViewModelCollection) As System.Threading.Tasks.Task
        If ItemModel.WasAddedOrModified Then
            ' The sync copy carries only the key, the description and the archive flag.
            Dim LK As New ActivityCancelReasonModel With {
                        .ActivityCancelReason = Me.ActivityCancelReason,
                        .ActivityCancelReasonDsc = Me.ActivityCancelReasonDsc}
            '<<SetLKValues>>
            LK.Archive = Me.Archive

            ' The sync write happens before the list is touched; the list is then refreshed from a
            ' fresh lookup fetch, not from this copy.
            Await ActivityCancelReasonProxy.UpdateActivityCancelReasonToSyncAsync(True, LK)
            If LKActivityCancelReasonViewModelCollection IsNot Nothing Then
                Dim rc = Await ActivityCancelReasonProxy.ActivityCancelReasonLookupItemAsync(Me.ActivityCancelReason)
                If rc.Success AndAlso rc.Model IsNot Nothing Then
                    Dim LKM = rc.Model
                    ' An added record is appended and made current; a modified one replaces the
                    ' model of the matching entry in place.
                    If ItemModel.WasAdded Then
                        If LKActivityCancelReasonViewModelCollection.VMLK IsNot Nothing Then
                            Dim NewVM = New LKActivityCancelReasonViewModel With {.LKActivityCancelReasonModel = LKM}
                            LKActivityCancelReasonViewModelCollection.VMLK.Add(NewVM)
                            Await LKActivityCancelReasonViewModelCollection.SetCurrentLKViewModelAsync(NewVM)
                        End If
                    ElseIf LKActivityCancelReasonViewModelCollection IsNot Nothing AndAlso LKActivityCancelReasonViewModelCollection.VMLK IsNot Nothing Then
                        ' Entries are matched by ID; if none matches, the list is left unchanged.
                        Dim LKVM = LKActivityCancelReasonViewModelCollection.VMLK.Where(Function(m) m.ID = Me.ActivityCancelReason).FirstOrDefault
                        If LKVM IsNot Nothing Then LKVM.LKActivityCancelReasonModel = LKM
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim VMModel As LKActivityCancelReasonViewModel = Nothing
            If LKActivityCancelReasonViewModelCollection IsNot Nothing Then
                ' For a delete, the entry with the same ID is removed from the list before the
                ' sync delete runs.
                VMModel = LKActivityCancelReasonViewModelCollection.VMLK.Where(Function(m) m.ID = Me.ActivityCancelReason).FirstOrDefault

                Dim LKM = If(VMModel Is Nothing, Nothing, VMModel.LKActivityCancelReasonModel)

                LKActivityCancelReasonViewModelCollection.VMLK.Remove(VMModel)
                ' When the filtered view is left empty the current lookup is cleared; otherwise
                ' the selection is reset to index -1.
                If LKActivityCancelReasonViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKActivityCancelReasonViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKActivityCancelReasonViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The sync delete runs whether or not a lookup collection was supplied.
            Await ActivityCancelReasonProxy.DeleteActivityCancelReasonToSyncAsync(True, ActivityCancelReason)
        End If
    End Function

    ''' <summary>
    ''' Same sync-store update as the overload above, for callers that have no lookup list to keep
    ''' in step.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ActivityCancelReasonProxy As ActivityCancelReasonProxy) As System.Threading.Tasks.Task
        If ItemModel.WasAddedOrModified Then
            Dim LK As New ActivityCancelReasonModel With {
                        .ActivityCancelReason = Me.ActivityCancelReason,
                        .ActivityCancelReasonDsc = Me.ActivityCancelReasonDsc}
            '<<SetLKValues>>
            LK.Archive = Me.Archive

            Await ActivityCancelReasonProxy.UpdateActivityCancelReasonToSyncAsync(True, LK)
        ElseIf ItemModel.WasDeleted Then
            Await ActivityCancelReasonProxy.DeleteActivityCancelReasonToSyncAsync(True, ActivityCancelReason)
        End If
    End Function

#End Region

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' There are no lookups to load, so the flag is set and the result is always True.
        LookupsLoaded = True '//Mark As Attempted To Load To Prevent Recursion
        Return Await Task.FromResult(True)
    End Function

End Class
