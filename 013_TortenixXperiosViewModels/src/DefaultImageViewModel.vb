' Exposes one default-image record to the user interface as bindable properties: its ID, name and
' type, plus a label, tooltip and visibility flag for each field. Each field reads from the full
' item model when one is loaded, otherwise from the lookup view model, and setters write only to
' the item model. Each setter reports its change through PropertyModified, which the override here
' extends so that name edits refresh the image description. GetItemAsync loads the record through
' DefaultImageProxy, and SaveDataAsync writes it back. After saving, the record is mirrored
' through the sync calls and into the console's lookup list so other views see the change.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class DefaultImageViewModel
    Inherits RecordCardBaseViewModel(Of DefaultImageModel)


    Public ReadOnly Property DefaultImageTypeEnums As IEnumerable(Of KeyValuePair(Of DefaultImageModel.DefaultImageTypeEnum, String))
        Get
            ' The pairs come from the enum and are sorted by their display text, not by their
            ' numeric value, so list order follows the text.
            Return CoreFunctions.GetEnumList(Of DefaultImageModel.DefaultImageTypeEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedDefaultImageType As KeyValuePair(Of DefaultImageModel.DefaultImageTypeEnum, String)
        Get
            ' If no entry matches, FirstOrDefault returns a default pair with a Nothing text. A
            ' Nothing type never matches because of the HasValue test.
            Return DefaultImageTypeEnums.Where(Function(x) DefaultImageType.HasValue AndAlso x.Key = DefaultImageType.Value).FirstOrDefault
        End Get
        Set
            ' Writing through DefaultImageType keeps every type change on one path, with its
            ' change notification and PropertyModified call.
            DefaultImageType = Value.Key
        End Set
    End Property

    <VSEditor("tblDefaultImage", "DefaultImage")>
    Public Property DefaultImage As Guid
        Get
            ' In design mode a fixed value is returned without touching any model, so the designer
            ' works with no data loaded.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A loaded item model takes priority over the lookup view model; the lookup stores
            ' this value under the column name "ID" rather than "DefaultImage".
            If ItemModel IsNot Nothing Then
                Return ItemModel.DefaultImage
            ElseIf LKDefaultImageViewModel IsNot Nothing Then
                Return LKDefaultImageViewModel.GetValue(Of Guid)("ID")
            End If
            Return CType(Nothing, Guid)
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue so PropertyModified
                ' receives the value that was replaced.
                Dim oldValue As Guid = ItemModel.DefaultImage
                Dim modelValue As Boolean = ChangePropertyValue(Of Guid)(ItemModel.DefaultImage, value, "DefaultImage")
                ' The property notification depends on ChangePropertyValue returning True, but
                ' PropertyModified on the next line runs whatever it returns.
                If modelValue Then RaisePropertyChanged("DefaultImage")
                PropertyModified("DefaultImage", oldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property DefaultImage_Label As String
        Get
            Dim value = ""
            If UserGetLabelDsc("DefaultImage", value) Then Return value
            Return XperiosLanguage.GetLanguageString("DefaultImage", "Default Image")
        End Get
    End Property
    Public ReadOnly Property DefaultImage_Visible As Boolean
        Get
            ' A user-code answer of Hide or Show wins; only Notspecified falls through to the
            ' built-in rules for the current view mode.
            Dim vis = UserCodeCheckVisibility("DefaultImage")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No view mode has a rule for this field, so Notspecified always ends up
                    ' visible.
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DefaultImage_ToolTip As String
        Get
            Dim value = UserDefinedToolTip("DefaultImage")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("DefaultImage_ToolTip", "Enter Default Image")
            End If
            Return value
        End Get
    End Property

    <VSEditor("tblDefaultImage", "DefaultImageName", MaxLength:=200)>
    Public Property DefaultImageName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DefaultImageName Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.DefaultImageName
            ElseIf LKDefaultImageViewModel IsNot Nothing Then
                Return LKDefaultImageViewModel.GetValue(Of String)("DefaultImageName")
            End If
            Return CType(Nothing, String)
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, as is any assignment while no item model is loaded;
            ' the lookup view model is never written.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DefaultImageName
                Dim modelValue As Boolean = ChangePropertyValue(Of String)(ItemModel.DefaultImageName, value, "DefaultImageName")
                If modelValue Then RaisePropertyChanged("DefaultImageName")
                PropertyModified("DefaultImageName", oldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property DefaultImageName_Label As String
        Get
            Dim value = ""
            If UserGetLabelDsc("DefaultImageName", value) Then Return value
            Return XperiosLanguage.GetLanguageString("DefaultImageName", "Default Image Name")
        End Get
    End Property
    Public ReadOnly Property DefaultImageName_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("DefaultImageName")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' In edit mode an empty name hides the field; VB string comparison
                            ' treats Nothing as equal to "", so a Nothing name hides it too.
                            If DefaultImageName = "" Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DefaultImageName_ToolTip As String
        Get
            Dim value = UserDefinedToolTip("DefaultImageName")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("DefaultImageName_ToolTip", "Enter Default Image Name")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property DefaultImageType_Formatted As String
        Get
            Dim value = ""
            ' A user-code formatter can supply the text first; the built-in mapping is used only
            ' when it returns False.
            If UserGetFormattedValue("DefaultImageType", value) Then Return value
            ' The type number is mapped to fixed English text, for example 3 gives "Event"; a
            ' Nothing type or any number outside 0 to 7 gives an empty string.
            Select Case DefaultImageType
                Case 0
                    Return "None"
                Case 1
                    Return "Activity"
                Case 2
                    Return "Service Type"
                Case 3
                    Return "Event"
                Case 4
                    Return "Audition"
                Case 5
                    Return "Exam Session"
                Case 6
                    Return "Group"
                Case 7
                    Return "Activity Section"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    <VSEditor("tblDefaultImage", "DefaultImageType")>
    Public Property DefaultImageType As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            If ItemModel IsNot Nothing Then
                Return ItemModel.DefaultImageType
            ElseIf LKDefaultImageViewModel IsNot Nothing Then
                Return LKDefaultImageViewModel.GetValue(Of Integer?)("DefaultImageType")
            End If
            ' With neither model nor lookup available the getter returns 0 rather than Nothing.
            Return 0
        End Get
        Set(value As Integer?)
            ' Only a non-Nothing value with a loaded item model is applied, so the type can never
            ' be cleared back to Nothing through this setter.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As Integer? = ItemModel.DefaultImageType
                Dim modelValue As Boolean = ChangePropertyValue(Of Integer)(ItemModel.DefaultImageType, value.Value, "DefaultImageType")
                If modelValue Then
                    RaisePropertyChanged("DefaultImageType")
                    ' DefaultImageType_Formatted is derived from this property, so bindings to it
                    ' are told to refresh together with the type.
                    RaisePropertyChanged("DefaultImageType_Formatted")
                End If
                PropertyModified("DefaultImageType", oldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property DefaultImageType_Label As String
        Get
            Dim value = ""
            If UserGetLabelDsc("DefaultImageType", value) Then Return value
            Return XperiosLanguage.GetLanguageString("DefaultImageType", "Default Image Type")
        End Get
    End Property
    Public ReadOnly Property DefaultImageType_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("DefaultImageType")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' In edit mode the field is hidden while the type equals None; a
                            ' Nothing type makes the comparison Nothing, so the field stays
                            ' visible.
                            If DefaultImageType = CInt(DefaultImageModel.DefaultImageTypeEnum.None) Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DefaultImageType_ToolTip As String
        Get
            Dim value = UserDefinedToolTip("DefaultImageType")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("DefaultImageType_ToolTip", "Enter Default Image Type")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Each option of the type has its own visibility key, so user code can hide single choices.
    ''' When user code does not specify, each option defaults to visible.
    ''' </summary>
    Public ReadOnly Property DefaultImageType_None_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("DefaultImageType_None")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DefaultImageType_ActivityImage_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("DefaultImageType_ActivityImage")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DefaultImageType_ServiceTypeImage_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("DefaultImageType_ServiceTypeImage")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DefaultImageType_EventImage_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("DefaultImageType_EventImage")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DefaultImageType_AuditionImage_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("DefaultImageType_AuditionImage")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DefaultImageType_ExamSessionImage_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("DefaultImageType_ExamSessionImage")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DefaultImageType_GroupImage_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("DefaultImageType_GroupImage")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DefaultImageType_ActivitySectionImage_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("DefaultImageType_ActivitySectionImage")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"
            ' A user-defined abbreviation comes first. If it is empty, the text is abbreviated
            ' from this view model's DisplayName when no lookup exists, or the lookup's own
            ' abbreviation is used.
            Dim result As String = GetAbbrv()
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

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The name is resolved in this order: a user-defined display name, then the lookup's
            ' name, then the record name. For example, a newly added record with no lookup and an
            ' empty name shows "Adding New Record".
            Dim result As String = GetDisplayName()
            If result = "" Then
                If LKViewModel Is Nothing Then
                    result = If(DefaultImageName Is Nothing, "", DefaultImageName)
                    If result = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
                        result = "Adding New Record"
                    End If
                Else
                    result = LKViewModel.DisplayName
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property LKDefaultImageViewModel As LKDefaultImageViewModel
        Get
            ' CType returns Nothing when LKViewModel is Nothing and throws InvalidCastException
            ' when it holds a different lookup type.
            Return CType(LKViewModel, LKDefaultImageViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Holds the view model passed to SetParentExtractViewModel, narrowed to this class.
    ''' </summary>
    Private Property ParentExtractViewModel As DefaultImageViewModel




    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        ' The root view model, parent view model and complex flag are all set before
        ' InitialiseViewModel runs, so it sees them.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

    Protected Overrides Function SetLookupValues() As Boolean
        ' This record has no lookup values to fill, so the step always reports success.
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' CType throws if the supplied view model is not a DefaultImageViewModel.
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, DefaultImageViewModel)
    End Sub

    Protected Overrides Sub ClearDependencyLists()
    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Going through the DefaultImage setter means the ID only changes when an item model is
        ' loaded, and it triggers PropertyModified.
        DefaultImage = ID
    End Sub

    Public Overrides Sub AfterViewModeChanged()
        ' Entering edit mode copies a non-empty name into the image description, matching what
        ' PropertyModified does when the name is edited.
        If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso DefaultImageName <> "" Then
            SetImageDescription(DefaultImageName)
        End If
    End Sub

    Public Overrides Sub AfterAddItem()
        MyBase.AfterAddItem()
        ' The base AfterAddItem runs first, then the new record's ID, as text, becomes the image
        ' name.
        SetImageName(ID.ToString)
    End Sub

    Public Overrides Function SetDefaultsAsync() As Task(Of Boolean)
        ' Activity is assigned through the setter before the base defaults run, so the default
        ' goes through the usual change path.
        DefaultImageType = DefaultImageModel.DefaultImageTypeEnum.Activity
        Return MyBase.SetDefaultsAsync()
    End Function

    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' Only DefaultImageName has extra handling; every property, this one included, still
        ' reaches the base PropertyModified afterwards.
        Select Case PropertyName
            Case "DefaultImageName"
                If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso DefaultImageName <> "" Then
                    SetImageDescription(DefaultImageName)
                End If
            Case Else
        End Select
        MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)
    End Sub

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored on the view model first because the parameterless overload reads Me.ID
        ' for the fetch.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports no reload is needed, an empty reply context is returned
        ' and nothing is fetched.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
        Await LoadLookupsAsync()
        BeforeGetItem()
        Dim response = Await (New DefaultImageProxy(UseMaster, False)).GetDefaultImageModelAsync(ID)
        ' A failed proxy reply is passed through unchanged; only a successful reply is inspected
        ' further.
        If response.Success Then
            ' A successful reply without a model is turned into a failure carrying a not-found
            ' error, so callers do not treat a missing record as loaded.
            If response.Model Is Nothing Then
                response.ResultInformation = ""
                response.Success = False
                response.ErrorContext = New ErrorContext($"DefaultImage with ID {ID} Not found", "", "")
                Return response.ToServerReplyContext
            Else
                ItemModel = response.Model
                Await LoadLinkedTablesAsync()
                Await AfterGetItemAsync()
                ' Modified is cleared last so that loading the model and its linked tables is not
                ' counted as a user edit.
                Modified = False
            End If
        End If
        Return response.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' A lookup that already exists is kept, and an empty reply context is returned without
        ' calling the proxy.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext
        Using conn As New DefaultImageProxy(UseMaster, False)
            Dim response = Await conn.DefaultImageLookupItemAsync(ID)
            If response.Success Then
                ' The lookup view model is built from the reply model only on success; on failure
                ' LKViewModel stays Nothing and the reply is returned as is.
                LKViewModel = New LKDefaultImageViewModel With {.LKDefaultImageModel = response.Model}
                Await LoadLookupsAsync()
            End If
            Return response
        End Using
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' This record has no linked tables, so an empty reply context is returned immediately.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' The process-level user code runs first; if it fails, nothing is sent and its reply is
        ' returned.
        Dim response = Await BeforeUpdateProcessUserCodeAsync()
        If response.Success Then
            Using dataProxy As New DefaultImageProxy(UseMaster, False)
                ' When the item model has no pending add, change or delete, the server update is
                ' skipped and only the after-process user code runs.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    response = Await BeforeUpdateUserCodeAsync()
                    ' UpdateStages and UpdateProgress are each increased by one around the server
                    ' call, so progress counts one stage for this record.
                    UpdateStages += 1
                    response = Await dataProxy.UpdateDefaultImageModelAsync(ItemModel)
                    UpdateProgress += 1
                    If response.Success Then
                        response = Await AfterUpdateUserCodeAsync()
                        If response.Success Then
                            Modified = False
                            Dim vmLKCol As LKDefaultImageViewModelCollection = Nothing
                            ' The lookup list is taken from the console's display container only
                            ' when it holds default-image lookups; otherwise vmLKCol stays Nothing
                            ' and only the sync calls run.
                            If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKDefaultImageViewModelCollection Then _
                                vmLKCol = DirectCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKDefaultImageViewModelCollection)
                            Await UpdateLKDataAsync(dataProxy, vmLKCol)
                            If vmLKCol IsNot Nothing Then vmLKCol.RefreshLookupList()
                            RaisePropertyChanged("LKViewModel")
                            ' AcceptAllChanges comes after UpdateLKDataAsync, which reads the item
                            ' model's added, modified and deleted state to choose its branch.
                            ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If
                If response.Success Then
                    response = Await AfterUpdateProcessUserCodeAsync()
                End If
                Return response
            End Using
        End If
        Return response
    End Function

    ''' <summary>
    ''' Mirrors a saved record into the sync store and into the given lookup collection, choosing
    ''' the branch from the item model's state.
    ''' </summary>
    Public Overloads Async Function UpdateLKDataAsync(DefaultImageProxy As DefaultImageProxy, LKDefaultImageViewModelCollection As LKDefaultImageViewModelCollection) As Task
        Dim response As ServerReplyContext
        If ItemModel.WasAddedOrModified Then
            ' A fresh model is built from the view model's properties; DefaultImageType.Value
            ' requires the type to be non-Nothing here.
            Dim item As New DefaultImageModel() With {
                        .DefaultImage = DefaultImage,
                        .DefaultImageName = DefaultImageName,
                        .DefaultImageType = DefaultImageType.Value,
                        .Archive = Archive
                    }
            Dim LKDefaultImageModel As DefaultImageModel = item
            response = Await DefaultImageProxy.UpdateDefaultImageToSyncAsync(True, LKDefaultImageModel)
            If LKDefaultImageViewModelCollection IsNot Nothing Then
                ' The lookup row is read back from the server so the list shows what was stored
                ' rather than the local copy.
                Dim responseLK = Await DefaultImageProxy.DefaultImageLookupItemAsync(DefaultImage)
                If responseLK.Success AndAlso responseLK.Model IsNot Nothing Then
                    Dim model = responseLK.Model
                    If ItemModel.WasAdded Then
                        ' For an added record, a collection without a VMLK list ends the method
                        ' here, after the sync update has already been sent.
                        If LKDefaultImageViewModelCollection.VMLK Is Nothing Then Return
                        Dim VMLK As New LKDefaultImageViewModel() With {.LKDefaultImageModel = model}
                        LKDefaultImageViewModelCollection.VMLK.Add(VMLK)
                        ' The new lookup entry is appended and then made current, so the list
                        ' selects the record just created.
                        Await LKDefaultImageViewModelCollection.SetCurrentLKViewModelAsync(VMLK)
                    ElseIf LKDefaultImageViewModelCollection IsNot Nothing AndAlso LKDefaultImageViewModelCollection.VMLK IsNot Nothing Then
                        ' For a modified record, the matching entry by ID gets the new model; when
                        ' no entry matches, the list is left unchanged.
                        Dim vmLK = LKDefaultImageViewModelCollection.VMLK.Where(Function(x) x.LKDefaultImageModel.ID = DefaultImage).FirstOrDefault
                        If vmLK IsNot Nothing Then vmLK.LKDefaultImageModel = model
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim LKDefaultImageViewModel As LKDefaultImageViewModel = Nothing
            If LKDefaultImageViewModelCollection IsNot Nothing Then
                LKDefaultImageViewModel = LKDefaultImageViewModelCollection.VMLK.
                            Where(Function(x) x.LKDefaultImageModel.ID = DefaultImage).FirstOrDefault
                Dim LKDefaultImageModel As LKDefaultImageModel = LKDefaultImageViewModel?.LKDefaultImageModel
                ' The lookup entry is removed before the delete is synced. Selection is then
                ' cleared to no current item when the filtered list is empty, otherwise set to
                ' index -1.
                LKDefaultImageViewModelCollection.VMLK.Remove(LKDefaultImageViewModel)
                If LKDefaultImageViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKDefaultImageViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKDefaultImageViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The sync delete is sent by ID whether or not a lookup collection was supplied.
            response = Await DefaultImageProxy.DeleteDefaultImageToSyncAsync(True, DefaultImage)
        End If
    End Function
    ''' <summary>
    ''' This overload only sends the sync update or delete and leaves every lookup list unchanged.
    ''' </summary>
    Public Overloads Async Function UpdateLKDataAsync(DefaultImageProxy As DefaultImageProxy) As Task
        Dim response As ServerReplyContext
        If ItemModel.WasAddedOrModified Then
            Dim item As New DefaultImageModel() With {
                        .DefaultImage = DefaultImage,
                        .DefaultImageName = DefaultImageName,
                        .DefaultImageType = DefaultImageType.Value,
                        .Archive = Archive
                    }
            Dim LKDefaultImageModel As DefaultImageModel = item
            response = Await DefaultImageProxy.UpdateDefaultImageToSyncAsync(True, LKDefaultImageModel)
        ElseIf ItemModel.WasDeleted Then
            response = Await DefaultImageProxy.DeleteDefaultImageToSyncAsync(True, DefaultImage)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' There are no lookups to fetch, so the flag is set and True is returned at once.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' The image manager is registered with type None before the base initialisation runs.
        AddImageManager(DefaultImageModel.DefaultImageTypeEnum.None)
        Return Await MyBase.InitialiseDataloadAsync()
    End Function

End Class
