' Presents one user group record for editing and viewing, binding its identifier and name to the
' loaded model when there is one, and otherwise to a lightweight lookup view model. Loading runs
' through GetItemAsync: it checks UpdateRequiredAsync, loads lookups, fetches the model through
' UserGroupProxy and then marks the record unmodified. Saving in SaveDataAsync wraps the proxy
' update in user-code hooks, then mirrors the change to the sync store and the console's lookup
' list through UpdateLKDataAsync before accepting changes. A collection of group rights is created
' in InitialiseDataloadAsync, follows the record's view mode, and is saved after the group itself.
Imports System.Reflection.Metadata.Ecma335
Imports System.Text.RegularExpressions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.MVVM
Imports Tortenix.Xperios.Core.OData
Imports Tortenix.Xperios.Core.ServerSide
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


''' <summary>
''' The generic argument fixes ItemModel to UserGroupModel; ItemModel, LKViewModel, ViewMode and the
''' Before/After hooks come from the inherited record-card base, whose overridable steps are filled
''' in below.
''' </summary>
Public Class UserGroupViewModel
    Inherits RecordCardBaseViewModel(Of Models.UserGroupModel)

    ''' <summary>
    ''' Holds whatever SetParentExtractViewModel receives, reached through the private
    ''' ParentExtractViewModel property.
    ''' </summary>
    Private _ParentExtractViewModel As UserGroupViewModel

#Region "Binding Properties"
    ''' <summary> User Group </summary>
    <VSEditor("tblUserGroup", "UserGroup")>
    Public Property UserGroup As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' A loaded model takes priority over the lookup; when neither exists the getter
            ' returns Nothing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.UserGroup

            Else
                If LKUserGroupViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return LKUserGroupViewModel.GetValue(Of Guid)("ID")
                End If
            End If

            Return Nothing
        End Get
        Set(value As Guid)
            ' Assignments are ignored until a model is loaded. ChangePropertyValue reports whether
            ' the value really changed, so PropertyChanged fires only then, but PropertyModified
            ' is called with the prior value on every assignment, including one that repeats the
            ' same value.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.UserGroup

                If ChangePropertyValue(ItemModel.UserGroup, value, "UserGroup") Then
                    RaisePropertyChanged("UserGroup")
                End If

                PropertyModified("UserGroup", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UserGroup_Label() As String
        Get
            Dim s As String = ""
            ' A label supplied by UserGetLabelDsc wins; otherwise the localised "UserGroup" string
            ' is used, with the English text as fallback.
            If UserGetLabelDsc("UserGroup", s) = False Then
                s = XperiosLanguage.GetLanguageString("UserGroup", "User Group")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property UserGroup_Visible() As Boolean
        Get
            ' An explicit Hide or Show from user code decides; when user code leaves it
            ' unspecified the field is shown in every view mode, and any other result falls
            ' through to False.
            Dim cv = UserCodeCheckVisibility("UserGroup")
            Select Case cv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case Else
                            Return True

                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property UserGroup_ToolTip() As String
        Get
            ' An empty user-defined tooltip falls back to the localised default text.
            Dim s As String = UserDefinedToolTip("UserGroup")
            If s = "" Then s = XperiosLanguage.GetLanguageString("UserGroup_ToolTip", "Enter User Group")
            Return s
        End Get
    End Property

    ''' <summary> User Group Name </summary>
    <VSEditor("tblUserGroup", "UserGroupDsc", MaxLength:=50)>
    Public Property UserGroupDsc As String
        Get
            If IsDesignMode = True Then Return "(UserGroupDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.UserGroupDsc

            Else
                If LKUserGroupViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return LKUserGroupViewModel.GetValue(Of String)("UserGroupDsc")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped entirely, so binding cannot set the name to Nothing,
            ' although an empty string still passes through to the model.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.UserGroupDsc

                    If ChangePropertyValue(ItemModel.UserGroupDsc, value, "UserGroupDsc") Then
                        RaisePropertyChanged("UserGroupDsc")
                    End If

                    PropertyModified("UserGroupDsc", oldValue, True)
                End If
            End If

        End Set
    End Property
    Public ReadOnly Property UserGroupDsc_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("UserGroupDsc", s) = False Then
                s = XperiosLanguage.GetLanguageString("UserGroupDsc", "User Group")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property UserGroupDsc_Visible() As Boolean
        Get
            Dim cv = UserCodeCheckVisibility("UserGroupDsc")
            Select Case cv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty name hides the field; because Visual Basic's string
                    ' "=" treats Nothing as equal to "", a missing name hides it too. In every
                    ' other mode it is shown.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View

                            If Me.UserGroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property UserGroupDsc_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("UserGroupDsc")
            If s = "" Then s = XperiosLanguage.GetLanguageString("UserGroupDsc_ToolTip", "Enter User Group")
            Return s
        End Get
    End Property
    ''' <summary> Abbrv </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode Then Return "AB"

            ' Abbreviation order: GetAbbrv first, then the lookup's own abbreviation if a lookup
            ' exists, and only without a lookup is it derived from DisplayName via
            ' CoreFunctions.GetAbbreviation.
            Dim s As String = GetAbbrv()

            If s = "" Then
                If LKViewModel Is Nothing Then
                    s = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    s = LKViewModel.AbbrvDsc

                End If
            End If

            Return s

        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Display name order: GetDisplayName, then the lookup's DisplayName when a lookup
            ' exists, else the group name. An added, unsaved record with an empty name shows
            ' "Adding New Record", while an existing record with no name yields an empty string.
            Dim s As String = GetDisplayName()
            If s = "" Then
                If LKViewModel Is Nothing Then
                    s = If(Me.UserGroupDsc Is Nothing, "", Me.UserGroupDsc)
                    If s = "" Then
                        If ItemModel IsNot Nothing Then
                            If ItemModel.IsAdded Then
                                s = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    s = LKViewModel.DisplayName
                End If
            End If

            Return s
        End Get
    End Property
    Public ReadOnly Property LKUserGroupViewModel As LKUserGroupViewModel
        Get
            ' Returns Nothing when LKViewModel is Nothing; DirectCast raises InvalidCastException
            ' if it holds any other lookup type.
            Return DirectCast(LKViewModel, LKUserGroupViewModel)
        End Get
    End Property
    Private Property ParentExtractViewModel As UserGroupViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As UserGroupViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

#End Region

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Used when the card sits inside another view model. Root, parent and complex flag are all
    ''' assigned before the base InitialiseViewModel call, whereas the parameterless constructor
    ''' sets none of them and skips that call.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        MyBase.New()

        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        MyBase.InitialiseViewModel()
    End Sub


#End Region

#Region "Look Up Values"
    ''' <summary>
    ''' There are no lookup lists to fill, so this always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function
#End Region

#Region "Receive Parent Complex View Model"
    ''' <summary>
    ''' The argument is narrowed to UserGroupViewModel on assignment, so callers must pass an
    ''' instance of this class.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

#End Region

#Region "Dependency Lists"
    Protected Overrides Sub ClearDependencyLists()

    End Sub
#End Region

#Region "Receive Record ID"
    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the UserGroup setter, so the ID takes effect only once ItemModel is loaded.
        Me.UserGroup = ID
    End Sub
#End Region

    ''' <summary>
    ''' Created in InitialiseDataloadAsync; ViewModeChanged and AfterUpdateProcessUserCodeAsync
    ''' dereference it, so both need that data load to have run first.
    ''' </summary>
    Private m_UserGroupRightViewModelCollection As UserGroupRightViewModelCollection
    Public Property UserGroupRightViewModelCollection As UserGroupRightViewModelCollection
        Get
            Return m_UserGroupRightViewModelCollection
        End Get
        Set
            If ChangePropertyValue(m_UserGroupRightViewModelCollection, Value, "") Then
                RaisePropertyChanged("UserGroupRightViewModelCollection")
            End If
        End Set
    End Property

    Public Overrides Sub ViewModeChanged()
        ' The rights collection is given the new mode, and its view list is rebuilt on entering
        ' View mode, before the base class handles the change.
        UserGroupRightViewModelCollection.ViewMode = Me.ViewMode

        If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            UserGroupRightViewModelCollection.BuildViewList()

        End If
        MyBase.ViewModeChanged()
    End Sub

#Region "Get Item"

    Public Overloads Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)

        ' The ID is stored first because the other overload fetches by Me.ID.
        Me.ID = ID


        Dim RC = Await GetItemAsync(IncludeDependantsMask)

        Return RC


    End Function
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)

        Dim RC As ServerModelReplyContext(Of UserGroupModel)
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync returns False, an empty reply is returned and nothing is
        ' fetched or changed.
        Dim Initialised = Await UpdateRequiredAsync()
        If Initialised = False Then
            Return New ServerReplyContext
        End If


        LookupsLoaded = Await LoadLookupsAsync()

        Call BeforeGetItem()

        RC = Await New UserGroupProxy(Me.UseMaster, False).GetUserGroupModelAsync(Me.ID)

        ' A failed call is passed back as is. A successful reply without a model is turned into a
        ' failure carrying a not-found message with the ID, and ItemModel keeps its previous
        ' value.
        If RC.Success = False Then Return RC.ToServerReplyContext

        If RC.Model Is Nothing Then
            RC.ResultInformation = ""
            RC.Success = False
            RC.ErrorContext = New ErrorContext(String.Format("UserGroup with ID {0} not found", Me.ID), "", "")
            Return RC.ToServerReplyContext

        Else
            ItemModel = RC.Model
        End If

#Region "Process Linked Tables"
        Await LoadLinkedTablesAsync()
#End Region

        Await AfterGetItemAsync()

        ' Cleared after linked tables and AfterGetItemAsync, so the freshly loaded record starts
        ' out unmodified.
        Modified = False

        Return RC.ToServerReplyContext

    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        Dim RC As ServerLKModelReplyContext(Of LKUserGroupModel)

        ' The lookup is fetched only once. If LKViewModel is already set, an empty reply is
        ' returned without a server call; on a failed reply LKViewModel stays Nothing.
        If LKViewModel Is Nothing Then
            Using p As New UserGroupProxy(Me.UseMaster, False)
                RC = Await p.UserGroupLookupItemAsync(Me.ID)
            End Using

            If RC.Success = True Then
                Me.LKViewModel = New LKUserGroupViewModel() With {.LKUserGroupModel = RC.Model}
                Await LoadLookupsAsync()
            End If

            Return RC.ToServerReplyContext
        Else
            Return New ServerReplyContext
        End If

    End Function

#End Region

#Region "Overridable Methods"

#Region "Process Linked Tables"
    Protected Overloads Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' This record has no linked tables, so a completed empty reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

#End Region
#Region "Save Data"
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim RC As ServerReplyContext

        ' A failure from the first hook aborts the save before any proxy call is made.
        RC = Await BeforeUpdateProcessUserCodeAsync()
        If RC.Success = False Then Return RC

        'Update here
        Using p As New UserGroupProxy(Me.UseMaster, False)

            ' A record with no pending add, change or delete skips the server update, but still
            ' reaches AfterUpdateProcessUserCodeAsync, which saves the rights collection.
            If ItemModel.IsAddedOrModifiedOrDeleted Then

                RC = Await BeforeUpdateUserCodeAsync()
                If RC.Success = False Then Return RC

                ' Adds one stage for this update. After a full success, progress is set straight
                ' to UpdateStages so the bar completes.
                UpdateStages += 1
                RC = Await p.UpdateUserGroupModelAsync(ItemModel)
                UpdateProgress += 1

                If RC.Success = True Then

                    RC = Await AfterUpdateUserCodeAsync()
                    If RC.Success = False Then Return RC

                    Modified = False

                    Dim LKViewModelCollection As LKUserGroupViewModelCollection

                    LKViewModelCollection = Nothing
                    ' The console's current lookup collection is used only when it holds user
                    ' groups; otherwise Nothing is passed, and UpdateLKDataAsync does only the
                    ' sync call.
                    If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKUserGroupViewModelCollection Then
                        LKViewModelCollection = DirectCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKUserGroupViewModelCollection)
                    End If


                    Await UpdateLKDataAsync(p, LKViewModelCollection)
                    If LKViewModelCollection IsNot Nothing Then LKViewModelCollection.RefreshLookupList()
                    Me.RaisePropertyChanged("LKViewModel")
                    ' Changes are accepted only after UpdateLKDataAsync, which chooses between a
                    ' sync update and a delete from the model's WasAdded, WasModified and
                    ' WasDeleted flags.
                    ItemModel.AcceptAllChanges()

                    UpdateProgress = UpdateStages

                End If

            End If


            ' If the server update failed, RC already holds that failure and is returned without
            ' running the after-process hook.
            If RC.Success = True Then
                RC = Await AfterUpdateProcessUserCodeAsync()
                If RC.Success = False Then Return RC

            End If

        End Using

        Return RC
    End Function

    ''' <summary>
    ''' Mirrors a saved record to the sync store and to the displayed lookup list. For an add or
    ''' change it sends a fresh model built from the current property values; on success it re-reads
    ''' the lookup row, then appends and selects it for an added record, or swaps the matching
    ''' entry's model by ID for a modified one.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(UserGroupProxy As UserGroupProxy, LKUserGroupViewModelCollection As LKUserGroupViewModelCollection) As Task

        If ItemModel.WasAddedOrModified Then

            Dim UserGroupModel = New UserGroupModel With {
                .UserGroup = UserGroup,
                .UserGroupDsc = UserGroupDsc,
                .Archive = Archive
                }

            Dim RC As ServerReplyContext
            RC = Await UserGroupProxy.UpdateUserGroupToSyncAsync(True, UserGroupModel)

            If RC.Success = True Then
                If LKUserGroupViewModelCollection IsNot Nothing Then

                    Dim UserGroupModelRC As ServerLKModelReplyContext(Of LKUserGroupModel) = Await UserGroupProxy.UserGroupLookupItemAsync(UserGroup)

                    If UserGroupModelRC.Success = True Then
                        If UserGroupModelRC.Model IsNot Nothing Then
                            Dim UserGroupModel2 As LKUserGroupModel = UserGroupModelRC.Model

                            If ItemModel.WasAdded Then
                                ' The new lookup row is added only when the collection already has
                                ' a VMLK list.
                                If LKUserGroupViewModelCollection.VMLK Is Nothing Then
                                Else
                                    Dim UserGroupViewModel As New LKUserGroupViewModel With {.LKUserGroupModel = UserGroupModel2}
                                    LKUserGroupViewModelCollection.VMLK.Add(UserGroupViewModel)
                                    Await LKUserGroupViewModelCollection.SetCurrentLKViewModelAsync(UserGroupViewModel)
                                End If

                            Else
                                If LKUserGroupViewModelCollection Is Nothing OrElse LKUserGroupViewModelCollection.VMLK Is Nothing Then
                                Else
                                    Dim LKUserGroupViewModel = LKUserGroupViewModelCollection.VMLK.Where(Function(x) x.ID = ItemModel.UserGroup).FirstOrDefault
                                    If LKUserGroupViewModel Is Nothing Then
                                    Else
                                        LKUserGroupViewModel.LKUserGroupModel = UserGroupModel2

                                    End If

                                End If
                            End If
                        End If

                    End If
                End If
            End If

        ElseIf ItemModel.WasDeleted Then
            Dim RC As ServerReplyContext

            Dim ViewModel As LKUserGroupViewModel = Nothing
            ' For a delete, the matching entry is removed from the list first; the selection is
            ' then cleared when the filtered list is empty, or reset with index -1 otherwise. The
            ' sync delete is sent whether or not a collection was given.
            If LKUserGroupViewModelCollection Is Nothing Then
            Else
                ViewModel = LKUserGroupViewModelCollection.VMLK.Where(Function(x) x.ID = ItemModel.UserGroup).FirstOrDefault

                Dim ViewModelModel = ViewModel?.LKUserGroupModel
                LKUserGroupViewModelCollection.VMLK.Remove(ViewModel)

                If LKUserGroupViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKUserGroupViewModelCollection.SetCurrentLKViewModelAsync(Nothing)

                Else
                    Await LKUserGroupViewModelCollection.SetSelectedAsync(-1)

                End If
            End If

            RC = Await UserGroupProxy.DeleteUserGroupToSyncAsync(True, UserGroup)

        End If

    End Function

    ''' <summary>
    ''' Performs the same sync update or delete without touching any lookup list, for callers that
    ''' have no collection to refresh.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(UserGroupProxy As UserGroupProxy) As Task
        If ItemModel.WasAddedOrModified Then

            Dim UserGroupModel = New UserGroupModel With {
                .UserGroup = UserGroup,
                .UserGroupDsc = UserGroupDsc,
                .Archive = Archive
                }

            Dim RC As ServerReplyContext
            RC = Await UserGroupProxy.UpdateUserGroupToSyncAsync(True, UserGroupModel)

        ElseIf ItemModel.WasDeleted Then
            Dim RC As ServerReplyContext
            RC = Await UserGroupProxy.DeleteUserGroupToSyncAsync(True, UserGroup)

        End If

    End Function


    ''' <summary>
    ''' There is nothing to load, so it only marks LookupsLoaded and reports True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        LookupsLoaded = True

        Return Await Task.FromResult(True)

    End Function


#End Region

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        ' The rights collection is bound to the current UserGroup, so the group ID must be
        ' available from the model or the lookup before this runs. Both edit and view lists are
        ' built before the base data load.
        UserGroupRightViewModelCollection = New UserGroupRightViewModelCollection(Me, Me, True) With {.UserGroup = Me.UserGroup}
        Await UserGroupRightViewModelCollection.GetLookupByUserGroupAsync(Me.UserGroup, True)

        UserGroupRightViewModelCollection.BuildEditList()
        UserGroupRightViewModelCollection.BuildViewList()

        Return Await MyBase.InitialiseDataloadAsync()

    End Function

#Region "AfterProcesses"
    Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)

        ' Rights are saved only after the group itself, and their reply becomes the result of
        ' SaveDataAsync.
        Return Await UserGroupRightViewModelCollection.UpdateAsync()

    End Function
#End Region

#End Region
End Class
