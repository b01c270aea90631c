' Wraps one like-record model so it can be bound to a form. Four stored fields (Positive,
' ZendevioID, ZendevioLike, ZendevioPost) are exposed as properties that read from and write into
' ItemModel. Each has companion _Label, _Visible and _ToolTip properties that first ask the base
' class's user-code hooks and then fall back to built-in defaults. Setters raise change
' notifications and push a modified flag up to the parent collection when attached. Loading checks
' UpdateRequiredAsync, fetches through the data proxy and then runs the after-get hooks; saving
' runs before-update hooks, the proxy update and after-update hooks in that order.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels

Partial Public Class ZendevioLikeViewModel
    Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' Typed view of the base ParentListCollection. The parent-view-model properties below reach it
    ''' through ?. so that a missing parent yields Nothing rather than an exception.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ZendevioLikeViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property


    ''' <summary>
    ''' Typed view of ItemModelBase. The setter only swaps the reference and raises no notification,
    ''' so GetItemAsync raises a full refresh itself after assigning a fetched model.
    ''' </summary>
    Public Property ItemModel() As Models.ZendevioLikeModel
        Get
            Return ItemModelBase
        End Get
        Set(ByVal Value As Models.ZendevioLikeModel)
            ItemModelBase = Value
        End Set
    End Property


    <VSEditor("tblZendevioLike", "Positive")>
    Public Property Positive() As Boolean
        Get
            ' In design mode this returns a constant without touching the model, so a designer can
            ' render the field with no data loaded.
            If Bootstrapper.IsDesignMode = True Then Return False

            ' Nothing converted to Boolean gives False, so a view model without a model reads as
            ' not positive.
            If Nothing Is ItemModel Then Return Nothing
            Return ItemModel.Positive
        End Get
        Set(ByVal Value As Boolean)
            ' Assignments are silently dropped while no model is present.
            If Nothing Is ItemModel Then Exit Property
            ' The prior value is captured before ChangePropertyValue writes the model, so
            ' PropertyModified receives the value from before the edit.
            Dim OldValue As Boolean = ItemModel.Positive
            If ChangePropertyValue(Of Boolean)(ItemModel.Positive, Value, NameOf(Positive)) Then RaisePropertyChanged(NameOf(Positive))
            ' These three steps run whether or not the value actually changed, so assigning the
            ' same value still flags the record as modified.
            ItemModel.MarkAsModified()
            ' Only attached items mark their collection; a detached item changes just its own
            ' flag.
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(NameOf(Positive), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Positive_Label() As String
        Get
            Dim FromTable As String = ""
            ' When the hook returns True, FromTable holds the label it supplied and the language
            ' lookup is skipped.
            If UserGetLabelDsc(NameOf(Positive), FromTable) = True Then Return FromTable
            ' Otherwise the label comes from the language table keyed by property name, with the
            ' English text as the default.
            Return ZendevioLanguage.GetLanguageString(NameOf(Positive), "Positive")
        End Get
    End Property

    Public ReadOnly Property Positive_Visible() As Boolean
        Get
            ' The user-code hook decides visibility; any value not matched below hides the field.
            Select Case UserCodeCheckVisibility(NameOf(Positive))
                Case CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.VisibleInViewFormOnly
                    If ViewMode = True Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Positive_ToolTip() As String
        Get
            ' An empty string from the hook falls back to the generated "Enter" prompt, e.g.
            ' "Enter Positive".
            Dim resp As String = UserDefinedToolTip(NameOf(Positive))
            If resp = "" Then resp = "Enter Positive"
            Return resp
        End Get
    End Property

    <VSEditor("tblZendevioLike", "ZendevioID")>
    Public Property ZendevioID() As Guid
        Get
            ' Design mode returns a constant GUID parsed from the literal, without reading the
            ' model.
            If Bootstrapper.IsDesignMode = True Then Return Global.System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' With no model, Nothing converts to the default Guid value.
            If Nothing Is ItemModel Then Return Nothing
            Return ItemModel.ZendevioID
        End Get
        Set(ByVal Value As Guid)
            If Nothing Is ItemModel Then Exit Property
            ' Old value is taken before the write, for PropertyModified, as with Positive.
            Dim OldValue As Guid = ItemModel.ZendevioID
            If ChangePropertyValue(Of Guid)(ItemModel.ZendevioID, Value, NameOf(ZendevioID)) Then RaisePropertyChanged(NameOf(ZendevioID))
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(NameOf(ZendevioID), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioID_Label() As String
        Get
            Dim FromTable As String = ""
            If UserGetLabelDsc(NameOf(ZendevioID), FromTable) = True Then Return FromTable
            Return ZendevioLanguage.GetLanguageString(NameOf(ZendevioID), "Zendevio ID")
        End Get
    End Property

    Public ReadOnly Property ZendevioID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ZendevioID))
                Case CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.VisibleInViewFormOnly
                    If ViewMode = True Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ZendevioID_ToolTip() As String
        Get
            Dim resp As String = UserDefinedToolTip(NameOf(ZendevioID))
            If resp = "" Then resp = "Enter ZendevioID"
            Return resp
        End Get
    End Property

    ''' <summary>
    ''' Besides being a stored field, this value is the key that the parameterless GetItemAsync
    ''' reloads by, so changing it before a reload changes which record is fetched.
    ''' </summary>
    <VSEditor("tblZendevioLike", "ZendevioLike")>
    Public Property ZendevioLike() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Global.System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Nothing Is ItemModel Then Return Nothing
            Return ItemModel.ZendevioLike
        End Get
        Set(ByVal Value As Guid)
            If Nothing Is ItemModel Then Exit Property
            Dim OldValue As Guid = ItemModel.ZendevioLike
            If ChangePropertyValue(Of Guid)(ItemModel.ZendevioLike, Value, NameOf(ZendevioLike)) Then RaisePropertyChanged(NameOf(ZendevioLike))
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(NameOf(ZendevioLike), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioLike_Label() As String
        Get
            Dim FromTable As String = ""
            If UserGetLabelDsc(NameOf(ZendevioLike), FromTable) = True Then Return FromTable
            Return ZendevioLanguage.GetLanguageString(NameOf(ZendevioLike), "Zendevio Like")
        End Get
    End Property

    Public ReadOnly Property ZendevioLike_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ZendevioLike))
                Case CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.VisibleInViewFormOnly
                    If ViewMode = True Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ZendevioLike_ToolTip() As String
        Get
            Dim resp As String = UserDefinedToolTip(NameOf(ZendevioLike))
            If resp = "" Then resp = "Enter ZendevioLike"
            Return resp
        End Get
    End Property

    <VSEditor("tblZendevioLike", "ZendevioPost")>
    Public Property ZendevioPost() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Global.System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Same null handling as the other GUID fields: the default Guid when no model is
            ' loaded.
            If Nothing Is ItemModel Then Return Nothing
            Return ItemModel.ZendevioPost
        End Get
        Set(ByVal Value As Guid)
            If Nothing Is ItemModel Then Exit Property
            Dim OldValue As Guid = ItemModel.ZendevioPost
            If ChangePropertyValue(Of Guid)(ItemModel.ZendevioPost, Value, NameOf(ZendevioPost)) Then RaisePropertyChanged(NameOf(ZendevioPost))
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(NameOf(ZendevioPost), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioPost_Label() As String
        Get
            Dim FromTable As String = ""
            If UserGetLabelDsc(NameOf(ZendevioPost), FromTable) = True Then Return FromTable
            Return ZendevioLanguage.GetLanguageString(NameOf(ZendevioPost), "Zendevio Post")
        End Get
    End Property

    Public ReadOnly Property ZendevioPost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ZendevioPost))
                Case CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.VisibleInViewFormOnly
                    If ViewMode = True Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ZendevioPost_ToolTip() As String
        Get
            Dim resp As String = UserDefinedToolTip(NameOf(ZendevioPost))
            If resp = "" Then resp = "Enter ZendevioPost"
            Return resp
        End Get
    End Property

    ''' <summary>
    ''' Forwarded from the parent collection; Nothing when the item has no parent.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            Return ParentCollection?.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            Return ParentCollection?.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Fields are assigned before the item registers with the collection, and ItemTypeDsc is set
    ''' before InitialiseViewModel and DefineMenuToolBar run. ItemModel may be Nothing here and is
    ''' filled later by GetItemAsync.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ZendevioLikeViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = True)
        Me.ParentListCollection = ParentCollection
        ItemModelBase = ItemModel 'even if items is nothing
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach = True Then
            ' Registration in VmList goes with the same Attached flag that setters check before
            ' marking the collection modified.
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "ZendevioLikes"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Each access builds a fresh attached instance over an empty collection, then assigns an empty
    ''' model directly to ItemModelBase so the property getters have something to read.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioLikeViewModel_DesignMode() As ZendevioLikeViewModel
        Get
            Dim tp As ZendevioLikeViewModel = New ZendevioLikeViewModel(New ZendevioLikeViewModelCollection(), True, Nothing, Nothing, True)
            Dim tpi As Models.ZendevioLikeModel = New Models.ZendevioLikeModel()
            tp.ItemModelBase = tpi
            Return tp
        End Get
    End Property


    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' If a model is already present, an empty reply is returned without any fetch. Otherwise
        ' the item is loaded by its own ZendevioLike value with no dependants.
        If ItemModel IsNot Nothing Then Return New ServerReplyContext
        Return Await GetItemAsync(0)
    End Function

    Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Reloads using the current item's own ZendevioLike value as the ID.
        Return Await GetItemAsync(ZendevioLike, IncludeDependantsMask)
    End Function


    Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the instance before UpdateRequiredAsync and the load hooks run.
        Me.IncludeDependantsMask = IncludeDependantsMask
        Dim Update As Boolean = Await UpdateRequiredAsync()
        ' When no update is required, the current model is kept and an empty reply is returned.
        If Update = False Then Return New ServerReplyContext()
        ' Lookups are loaded here only for a standalone item; an item that has a parent collection
        ' skips this step.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        ' A new proxy is created per call, with the instance's UseMaster setting.
        Dim DBResponse As ServerModelReplyContext(Of Models.ZendevioLikeModel) = Await (New Zendevio.DataProxy.ZendevioLikeProxy(UseMaster)).GetZendevioLikeAsync(ID)
        If DBResponse.Success = True Then
            ' A successful call that returns no model is turned into a failure with a not-found
            ' error and cleared result text, so callers never receive success without data.
            If DBResponse.Model Is Nothing Then
                DBResponse.ResultInformation = ""
                DBResponse.Success = False
                DBResponse.ErrorContext = New ErrorContext($"ZendevioLike with ID {ID} not found", "", "")
                Return DBResponse.ToServerReplyContext()
            End If
            ' Order matters here: assign the model, load linked tables, run the after-get hook,
            ' refresh every binding with an empty property name, and clear Modified last so that
            ' flags set by setters during the hooks do not survive the load.
            ItemModel = DBResponse.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            RaisePropertyChanged("")
            Modified = False
        End If
        ' On a failed fetch the previous model and Modified state are left as they were.
        Return DBResponse.ToServerReplyContext()
    End Function


    ''' <summary>
    ''' No linked tables exist for this record, so this completes at once with an empty reply.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function



    ''' <summary>
    ''' Completes at once with an empty reply, so the GetItemAsync step that calls it does no work.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        'Load any tables that are dependant on parent table
        Return Await Task.FromResult(New ServerReplyContext)
    End Function


    ''' <summary>
    ''' Each stage stops the save on failure, and Modified is cleared only after all three succeed,
    ''' so a failed save leaves the item marked for retry.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim resp As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If resp.Success = False Then Return resp
        ' The current ItemModel is sent as it stands; no validation runs here beyond the
        ' before-update hook.
        resp = Await (New Zendevio.DataProxy.ZendevioLikeProxy(UseMaster)).UpdateZendevioLikeAsync(ItemModel)
        If resp.Success = False Then Return resp
        resp = Await AfterUpdateUserCodeAsync()
        If resp.Success = True Then Modified = False
        Return resp
    End Function


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' No lookups are needed, so the flag is set and True is returned at once.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
