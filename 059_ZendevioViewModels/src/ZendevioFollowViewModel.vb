' Exposes one follow record to the UI: each field of the ZendevioFollowModel held in the base's
' ItemModelBase gets a value property plus derived _Label, _Visible and _ToolTip properties, and
' the two nullable Guid fields also get an _IsChecked property. Every value setter writes through
' to the model, marks the model, this item and (when attached) the parent collection as modified,
' and then reports the old value through PropertyModified. Loading runs an UpdateRequiredAsync
' check, optional lookups, the proxy fetch, linked tables and AfterGetItemAsync in that order, and
' ends with Modified cleared. Saving runs BeforeUpdateUserCodeAsync, the proxy update and
' AfterUpdateUserCodeAsync, each only after the previous step succeeded. Labels, visibility,
' tooltips and date formatting ask user-code hooks first and use built-in defaults only when a
' hook supplies nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.Models

''' <summary>
''' Item view model for one follow record; typed access to its collection and model comes from
''' casting the untyped base members, so those base members must hold the matching types.
''' </summary>
Public Class ZendevioFollowViewModel
    Inherits ListModifyItemBaseViewModel

    'Unique reference to Parent Collection
    Public Shadows ReadOnly Property ParentCollection As ZendevioFollowViewModelCollection
        Get
            ' DirectCast throws if ParentListCollection holds some other collection type; a
            ' Nothing reference passes through as Nothing, which the parent-view-model properties
            ' below rely on.
            Return DirectCast(ParentListCollection, ZendevioFollowViewModelCollection)
        End Get
    End Property

    'Unique reference to Model
    Public Shadows Property ItemModel As ZendevioFollowModel
        Get
            ' Reads the same storage the constructor and GetItemAsync fill through ItemModelBase,
            ' so both routes see one model.
            Return DirectCast(ItemModelBase, ZendevioFollowModel)
        End Get
        Set(ByVal value As ZendevioFollowModel)
            ' Assigning here replaces the model directly without raising change notifications or
            ' touching Modified; GetItemAsync raises them itself after assigning.
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable key; the getter gives Nothing when there is no model or the model holds no value,
    ''' so bindings never see an exception from a missing model.
    ''' </summary>
    <VSEditor("tblZendevioFollow", "FollowingZendevioGroup")>
    Public Property FollowingZendevioGroup As System.Nullable(Of System.Guid)
        Get
            ' In design mode a fixed parsed Guid is returned so designers get a value without a
            ' loaded model.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing Then
                    Return Nothing

                ElseIf ItemModel.FollowingZendevioGroup.HasValue = False Then
                    Return Nothing

                Else
                    ' Only reached when the model value HasValue, so the nullable is passed on
                    ' unchanged.
                    Return ItemModel.FollowingZendevioGroup
                End If
            End If

        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' With no model the whole setter is skipped: nothing is stored, no notification is
            ' raised and no modified flags change.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue so PropertyModified receives the value the
                ' field had before this assignment.
                Dim OriginalPropertyValue As System.Nullable(Of System.Guid) = ItemModel.FollowingZendevioGroup

                ' Notifications depend on ChangePropertyValue reporting a change; the Visible
                ' companion is raised too because its DefaultMode result depends on HasValue.
                If ChangePropertyValue(ItemModel.FollowingZendevioGroup, value, NameOf(FollowingZendevioGroup)) Then
                    RaisePropertyChanged("FollowingZendevioGroup")
                    RaisePropertyChanged("FollowingZendevioGroup_Visible")
                End If
                ' Runs whether or not ChangePropertyValue reported a change, so assigning an equal
                ' value still marks the model, the item and the parent as modified.
                ItemModel.MarkAsModified()

                'Define Parent status
                If Me.Attached Then ParentCollection.Modified = True
                ' The parent collection is flagged only for attached items; a detached item keeps
                ' its own flag only.
                Modified = True

                'Post update
                PropertyModified(NameOf(FollowingZendevioGroup), OriginalPropertyValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property FollowingZendevioGroup_Label As String
        Get
            Dim UserDsc As String = ""
            ' A user-defined label wins; otherwise the language lookup is asked, with the English
            ' text as its fallback.
            If UserGetLabelDsc(NameOf(FollowingZendevioGroup), UserDsc) = False Then
                UserDsc = ZendevioLanguage.GetLanguageString(NameOf(FollowingZendevioGroup), "Following Zendevio Group") 'Default Text
            End If
            Return UserDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the nullable: checked means the key has a value.
    ''' </summary>
    Public Property FollowingZendevioGroup_IsChecked As Boolean
        Get
            Select Case FollowingZendevioGroup.HasValue
                Case True
                    Return True
                Case False
                    Return False
            End Select
        End Get
        Set(value As Boolean)
            ' The original state is the HasValue before any clearing, so unchecking a set key
            ' reports True as the old value.
            Dim OriginalPropertyValue As Boolean = FollowingZendevioGroup.HasValue
            ' Checking adds no value, since there is nothing to supply; only unchecking acts.
            Select Case value
                Case True
                Case False
                    ' Clearing goes through the property setter, so the model is updated, modified
                    ' flags are set and the key's own notifications fire before the checkbox ones
                    ' below.
                    FollowingZendevioGroup = Nothing
            End Select
            RaisePropertyChanged(NameOf(FollowingZendevioGroup_IsChecked))
            RaisePropertyChanged(NameOf(FollowingZendevioGroup_Visible))
            ' Recorded under the checkbox name, separately from the PropertyModified call the
            ' cleared value already produced.
            PropertyModified(NameOf(FollowingZendevioGroup_IsChecked), OriginalPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property FollowingZendevioGroup_Visible As Boolean
        Get
            ' A user-code rule takes priority; only NotDefined falls through to the view-mode
            ' logic.
            Dim VisibleValue As CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(FollowingZendevioGroup))
            Select Case VisibleValue
                Case CheckVisibilityEnum.DefinedFalse
                    Return False
                Case CheckVisibilityEnum.DefinedTrue
                    Return True
                Case CheckVisibilityEnum.NotDefined
                    ' In DefaultMode the field shows only when it holds a value; every other view
                    ' mode shows it, so editing modes can fill an empty key.
                    Select Case ViewMode
                        Case ViewModeEnum.DefaultMode
                            Select Case FollowingZendevioGroup.HasValue
                                Case False
                                    Return False 'Only show if we have defined something
                                Case True
                                    Return True
                            End Select

                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the rule matches none of the three cases handled above.
            Return False
        End Get
    End Property

    Public ReadOnly Property FollowingZendevioGroup_ToolTip As String
        Get
            Dim Lines As String = UserDefinedToolTip(NameOf(FollowingZendevioGroup))
            ' Unlike the label, the default tooltip text is not passed through ZendevioLanguage.
            If Lines = "" Then
                Lines = "Enter FollowingZendevioGroup" 'Default Text
            End If
            Return Lines
        End Get
    End Property

    ''' <summary>
    ''' Second nullable key; its value, checkbox, visibility and tooltip members follow exactly the
    ''' same rules as FollowingZendevioGroup, under their own names.
    ''' </summary>
    <VSEditor("tblZendevioFollow", "FollowingZendevioID")>
    Public Property FollowingZendevioID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing Then
                    Return Nothing

                ElseIf ItemModel.FollowingZendevioID.HasValue = False Then
                    Return Nothing

                Else
                    Return ItemModel.FollowingZendevioID
                End If
            End If

        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                Dim OriginalPropertyValue As System.Nullable(Of System.Guid) = ItemModel.FollowingZendevioID

                If ChangePropertyValue(ItemModel.FollowingZendevioID, value, NameOf(FollowingZendevioID)) Then
                    RaisePropertyChanged("FollowingZendevioID")
                    RaisePropertyChanged("FollowingZendevioID_Visible")
                End If
                ItemModel.MarkAsModified()

                'Define Parent status
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True

                'Post update
                PropertyModified(NameOf(FollowingZendevioID), OriginalPropertyValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property FollowingZendevioID_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc(NameOf(FollowingZendevioID), UserDsc) = False Then
                UserDsc = ZendevioLanguage.GetLanguageString(NameOf(FollowingZendevioID), "Following Zendevio ID") 'Default Text
            End If
            Return UserDsc
        End Get
    End Property

    ''' <summary>
    ''' Unchecking clears FollowingZendevioID through its setter; checking leaves the value as it
    ''' was.
    ''' </summary>
    Public Property FollowingZendevioID_IsChecked As Boolean
        Get
            Select Case FollowingZendevioID.HasValue
                Case True
                    Return True
                Case False
                    Return False
            End Select
        End Get
        Set(value As Boolean)
            Dim OriginalPropertyValue As Boolean = FollowingZendevioID.HasValue
            Select Case value
                Case True
                Case False
                    FollowingZendevioID = Nothing
            End Select
            RaisePropertyChanged(NameOf(FollowingZendevioID_IsChecked))
            RaisePropertyChanged(NameOf(FollowingZendevioID_Visible))
            PropertyModified(NameOf(FollowingZendevioID_IsChecked), OriginalPropertyValue, True)
        End Set
    End Property

    ''' <summary>
    ''' With no user-code rule, DefaultMode hides this key while it is empty; other view modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property FollowingZendevioID_Visible As Boolean
        Get
            Dim VisibleValue As CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(FollowingZendevioID))
            Select Case VisibleValue
                Case CheckVisibilityEnum.DefinedFalse
                    Return False
                Case CheckVisibilityEnum.DefinedTrue
                    Return True
                Case CheckVisibilityEnum.NotDefined
                    Select Case ViewMode
                        Case ViewModeEnum.DefaultMode
                            Select Case FollowingZendevioID.HasValue
                                Case False
                                    Return False 'Only show if we have defined something
                                Case True
                                    Return True
                            End Select

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property FollowingZendevioID_ToolTip As String
        Get
            Dim Lines As String = UserDefinedToolTip(NameOf(FollowingZendevioID))
            If Lines = "" Then
                Lines = "Enter FollowingZendevioID" 'Default Text
            End If
            Return Lines
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable key, and GetItemAsync without an ID reloads the record by this value.
    ''' </summary>
    <VSEditor("tblZendevioFollow", "ZendevioFollow")>
    Public Property ZendevioFollow As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing Then
                    ' Nothing converted to a Guid gives the type's default value rather than a
                    ' null, since Guid is a value type.
                    Return Nothing

                Else
                    Return ItemModel.ZendevioFollow
                End If
            End If

        End Get
        Set(ByVal value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim OriginalPropertyValue As System.Guid = ItemModel.ZendevioFollow

                ' Only the value itself is notified; no visibility companion is raised because
                ' ZendevioFollow_Visible does not depend on the value.
                If ChangePropertyValue(ItemModel.ZendevioFollow, value, NameOf(ZendevioFollow)) Then
                    RaisePropertyChanged("ZendevioFollow")
                End If
                ItemModel.MarkAsModified()

                'Define Parent status
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True

                'Post update
                PropertyModified(NameOf(ZendevioFollow), OriginalPropertyValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioFollow_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc(NameOf(ZendevioFollow), UserDsc) = False Then
                UserDsc = ZendevioLanguage.GetLanguageString(NameOf(ZendevioFollow), "Zendevio Follow") 'Default Text
            End If
            Return UserDsc
        End Get
    End Property

    ''' <summary>
    ''' Both view-mode branches are empty and fall through to Return True, so with no user-code rule
    ''' this key is visible in every mode.
    ''' </summary>
    Public ReadOnly Property ZendevioFollow_Visible As Boolean
        Get
            Dim VisibleValue As CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ZendevioFollow))
            Select Case VisibleValue
                Case CheckVisibilityEnum.DefinedFalse
                    Return False
                Case CheckVisibilityEnum.DefinedTrue
                    Return True
                Case CheckVisibilityEnum.NotDefined
                    Select Case ViewMode
                        Case ViewModeEnum.DefaultMode

                        Case Else

                    End Select
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Falls back to a fixed English prompt when user code gives no tooltip text.
    ''' </summary>
    Public ReadOnly Property ZendevioFollow_ToolTip As String
        Get
            Dim Lines As String = UserDefinedToolTip(NameOf(ZendevioFollow))
            If Lines = "" Then
                Lines = "Enter ZendevioFollow" 'Default Text
            End If
            Return Lines
        End Get
    End Property

    ''' <summary>
    ''' Required key with the same getter and setter pattern as ZendevioFollow, including the
    ''' value-type default when there is no model.
    ''' </summary>
    <VSEditor("tblZendevioFollow", "ZendevioID")>
    Public Property ZendevioID As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing Then
                    Return Nothing

                Else
                    Return ItemModel.ZendevioID
                End If
            End If

        End Get
        Set(ByVal value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim OriginalPropertyValue As System.Guid = ItemModel.ZendevioID

                If ChangePropertyValue(ItemModel.ZendevioID, value, NameOf(ZendevioID)) Then
                    RaisePropertyChanged("ZendevioID")
                End If
                ItemModel.MarkAsModified()

                'Define Parent status
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True

                'Post update
                PropertyModified(NameOf(ZendevioID), OriginalPropertyValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc(NameOf(ZendevioID), UserDsc) = False Then
                UserDsc = ZendevioLanguage.GetLanguageString(NameOf(ZendevioID), "Zendevio ID") 'Default Text
            End If
            Return UserDsc
        End Get
    End Property

    Public ReadOnly Property ZendevioID_Visible As Boolean
        Get
            ' With no user-code rule, ZendevioID is shown in every view mode, whatever its value.
            Dim VisibleValue As CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ZendevioID))
            Select Case VisibleValue
                Case CheckVisibilityEnum.DefinedFalse
                    Return False
                Case CheckVisibilityEnum.DefinedTrue
                    Return True
                Case CheckVisibilityEnum.NotDefined
                    Select Case ViewMode
                        Case ViewModeEnum.DefaultMode

                        Case Else

                    End Select
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ZendevioID_ToolTip As String
        Get
            Dim Lines As String = UserDefinedToolTip(NameOf(ZendevioID))
            If Lines = "" Then
                Lines = "Enter ZendevioID" 'Default Text
            End If
            Return Lines
        End Get
    End Property

    ''' <summary>
    ''' Display text for Since; a user-code formatted value takes priority over the built-in
    ''' pattern.
    ''' </summary>
    Public ReadOnly Property Since_Formatted As String
        Get
            Dim UserDsc As String = ""
            If UserGetFormattedValue(NameOf(Since), UserDsc) = False Then
                ' The built-in pattern is a two-digit day, abbreviated month name and two-digit
                ' year joined by hyphens, with the month name taken from the current UI culture.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Since)
            Else
                Return UserDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Date field; with no model the getter returns Date's default, which equals Date.MinValue.
    ''' </summary>
    <VSEditor("tblZendevioFollow", "Since")>
    Public Property Since As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Returning Nothing here yields Date.MinValue, which Since_Visible treats as not
                ' yet set.
                If ItemModel Is Nothing Then
                    Return Nothing

                Else
                    Return ItemModel.Since
                End If
            End If

        End Get
        Set(ByVal value As Date)
            If ItemModel IsNot Nothing Then
                Dim OriginalPropertyValue As Date = ItemModel.Since

                ' Since_Formatted is raised with Since because its text is derived from this
                ' value.
                If ChangePropertyValue(ItemModel.Since, value, NameOf(Since)) Then
                    RaisePropertyChanged("Since")
                    RaisePropertyChanged("Since_Formatted")
                End If
                ItemModel.MarkAsModified()

                'Define Parent status
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True

                'Post update
                PropertyModified(NameOf(Since), OriginalPropertyValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property Since_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc(NameOf(Since), UserDsc) = False Then
                UserDsc = ZendevioLanguage.GetLanguageString(NameOf(Since), "Since") 'Default Text
            End If
            Return UserDsc
        End Get
    End Property

    ''' <summary>
    ''' In DefaultMode the field shows only when it differs from Date.MinValue; other modes always
    ''' show it.
    ''' </summary>
    Public ReadOnly Property Since_Visible As Boolean
        Get
            Dim VisibleValue As CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Since))
            Select Case VisibleValue
                Case CheckVisibilityEnum.DefinedFalse
                    Return False
                Case CheckVisibilityEnum.DefinedTrue
                    Return True
                Case CheckVisibilityEnum.NotDefined
                    Select Case ViewMode
                        Case ViewModeEnum.DefaultMode
                            ' Date.MinValue stands for unset, so an item without a model, whose
                            ' getter returns that value, is hidden in DefaultMode.
                            Select Case Since <> Date.MinValue
                                Case False
                                    Return False 'Only show if we have defined something
                                Case True
                                    Return True
                            End Select

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Since_ToolTip As String
        Get
            Dim Lines As String = UserDefinedToolTip(NameOf(Since))
            If Lines = "" Then
                Lines = "Enter Since" 'Default Text
            End If
            Return Lines
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base member only when accessed through this type; through the base type
    ''' the base version is used.
    ''' </summary>
    Public Shadows ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing

            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection and gives Nothing for an item without one, with the same
    ''' Shadows rule as above.
    ''' </summary>
    Public Shadows ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing

            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    'Constructors

    Public Sub New(ParentCollection As ZendevioFollowViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)

        'Set Collection Reference
        MyBase.New()
        ' Stored first because ParentCollection casts this field, and the attachment step below
        ' reads it.
        Me.ParentListCollection = ParentCollection

        'Set Variables
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        ' All state is set before attachment and the initialisation calls, so InitialiseViewModel
        ' and DefineMenuToolBar see a fully configured item.
        Me.ComplexViewModel = ComplexViewModel

        'Generate Attachment
        If Attach Then Me.ParentCollection.VmList.Add(Me)

        'Set item Dsc
        ItemTypeDsc = "ZendevioFollows"

        'Initialise individual views
        InitialiseViewModel()

        'Define toolbar / menu entries
        DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Builds a fresh attached item with an empty model on every read; nothing is cached between
    ''' reads.
    ''' </summary>
    Shared ReadOnly Property ZendevioFollowViewModel_DesignMode As ZendevioFollowViewModel
        Get
            ' Passing Nothing as the model and assigning a new one afterwards keeps the
            ' constructor's initialisation free of model data.
            Dim NewZendevioFollowViewModel As ZendevioFollowViewModel = New ZendevioFollowViewModel(New ZendevioFollowViewModelCollection(), True, Nothing, Nothing, True)
            Dim NewZendevioFollowModel As ZendevioFollowModel = New ZendevioFollowModel()
            NewZendevioFollowViewModel.ItemModelBase = NewZendevioFollowModel
            Return NewZendevioFollowViewModel
        End Get
    End Property

    'Start of server load / refresh code execution

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' GetItemAsync(0) resolves to the mask-only overload, since an Integer cannot convert to
        ' Guid; that overload returns a fresh reply when there is no model.
        If ItemModel Is Nothing Then Return Await GetItemAsync(0)

        Return New ServerReplyContext

    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The key comes from the current model, so without one there is nothing to reload and a
        ' fresh reply is returned.
        If ItemModel Is Nothing Then Return New ServerReplyContext

        ' Reloads the current record by its ZendevioFollow key and passes the mask through.
        Return Await GetItemAsync(ZendevioFollow, IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the instance before any other step of the load runs.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, a fresh reply is returned and the current model stays
        ' untouched.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

        ' Only a standalone item loads lookups; items inside a collection skip this step.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        ' The proxy is built per call with the UseMaster setting and fetches the record by the
        ' given ID.
        Dim ServerZendevioFollowModel As ServerModelReplyContext(Of ZendevioFollowModel) = Await (New DataProxy.ZendevioFollowProxy(UseMaster).GetZendevioFollowAsync(ID))
        ' A failed server call is passed straight back, with the model and modified flags left as
        ' they were.
        If Not ServerZendevioFollowModel.Success Then Return ServerZendevioFollowModel.ToServerReplyContext

        ' A successful call with no model is turned into a failure whose error message names the
        ' missing ID.
        If ServerZendevioFollowModel.Model Is Nothing Then
            ServerZendevioFollowModel.ResultInformation = ""
            ServerZendevioFollowModel.Success = False
            ServerZendevioFollowModel.ErrorContext = New ErrorContext($"ZendevioFollow with ID {ID} not found", "", "")
            Return ServerZendevioFollowModel.ToServerReplyContext
        Else
            ' Assigned through ItemModel, which stores into ItemModelBase without notifications;
            ' the full refresh happens after the user-code hook.
            ItemModel = ServerZendevioFollowModel.Model
        End If

        'Load Linked Tables if they exist
        Await LoadLinkedTablesAsync()

        'Collect any UserCode following init
        Await AfterGetItemAsync()

        'All done and ok
        RaisePropertyChanged("")
        ' Cleared last so that notifications or hooks raised during loading do not leave the
        ' freshly loaded item marked as changed.
        Modified = False

        Return ServerZendevioFollowModel.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Returns an already completed, empty reply; nothing is loaded here.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        'Override to load all linked tables
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)

    End Function

    ''' <summary>
    ''' Called from GetItemAsync, which does not inspect its reply; it completes at once with an
    ''' empty reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)

    End Function

    ''' <summary>
    ''' Each step runs only when the previous reply succeeded, and the reply returned is the one
    ''' from the first failing step or from the last step.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        'Execute User Definable Code
        Dim ServerReply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        ' A failed BeforeUpdateUserCodeAsync stops the save before any server call.
        If ServerReply.Success = True Then

            'Returns ZendevioFollowModel with ID
            ServerReply = Await (New DataProxy.ZendevioFollowProxy(UseMaster).UpdateZendevioFollowAsync(ItemModel))

            ' Only a successful server update leads on to the after-update user code.
            If ServerReply.Success Then

                'Execute User Definable Code
                ServerReply = Await AfterUpdateUserCodeAsync()

                ' Modified is cleared only when all three steps succeeded, so a failed
                ' after-update hook leaves the item marked as changed.
                If ServerReply.Success Then
                    Modified = False

                End If

            End If

        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' There are no lookups to fetch, so the flag is set and True is returned; GetItemAsync also
    ''' stores this result into LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        LookupsLoaded = True

        Return Await Task.FromResult(Of Boolean)(True)

    End Function

End Class
