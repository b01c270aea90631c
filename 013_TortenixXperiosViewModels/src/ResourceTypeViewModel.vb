' View model for a single resource-type record, used for editing and display. It exposes the
' record's four fields (archive flag, group, key and description) to bindings, each with a label,
' a visibility rule and a tooltip. Each field getter reads from the loaded item model when there
' is one, otherwise from the lookup view model, so a row can show lookup data before the full
' record is loaded. Setters write into the item model and mark the item, its model and an attached
' parent collection as modified. Loading and saving go through ResourceTypeProxy, and a successful
' save also pushes a sync copy of the record.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ResourceTypeViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Collection Support "

    ''' <summary>
    ''' Gets the ResourceTypeViewModelCollection that this ResourceTypeViewModel belongs to.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection() As ResourceTypeViewModelCollection
        Get
            ' CType on the base list collection gives Nothing for an item created without a
            ' collection.
            ParentCollection = CType(ParentListCollection, ResourceTypeViewModelCollection)
        End Get
    End Property

#End Region

#Region " Properties "

    ''' <summary>
    ''' Returns the Model behind this ViewModel
    ''' </summary>
    Public Shadows Property ItemModel() As ResourceTypeModel
        Get
            Return CType(ItemModelBase, ResourceTypeModel)
        End Get
        Set(ByVal Value As ResourceTypeModel)
            ItemModelBase = Value
        End Set
    End Property

    <VSEditor("tblResourceType", "Archive")>
    Public Property Archive() As Boolean
        Get
            ' Reading order: design mode first, then the loaded item model, then the lookup view
            ' model. Assigning to the property name sets the getter's return value.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Archive = ItemModel.Archive
            ElseIf LKResourceTypeViewModel IsNot Nothing Then
                Archive = LKResourceTypeViewModel.GetValue(Of Boolean)("Archive")
            Else
                ' Return Nothing in a Boolean getter yields False.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.Archive
                ' ChangePropertyValue is given the model property ByRef, so VB writes the result
                ' back to ItemModel.Archive after the call. The change event is raised only when
                ' it reports True.
                If ChangePropertyValue(ItemModel.Archive, value, "Archive") Then
                    RaisePropertyChanged("Archive")
                End If
                ' These steps run whenever a model exists, even if ChangePropertyValue reported no
                ' change. When there is no model, the assignment is silently dropped.
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                ' Passes the value captured before the change, so PropertyModified gets the old
                ' value.
                PropertyModified("Archive", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim labeldsc = ""
            ' UserGetLabelDsc fills labeldsc ByRef and returns True when user code supplies a
            ' label. Otherwise the language table is used, with "Archive" as the key and the
            ' second argument as the default text.
            If UserGetLabelDsc("Archive", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            ' User code decides first: Hide gives False and Show gives True. Notspecified falls
            ' back to the view-mode default, and any other result reaches the final Return False.
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Archive_ToolTip() As String
        Get
            Dim ToolTipValue As String = UserDefinedToolTip("Archive")
            ' In VB, a Nothing string equals "", so a missing user tooltip also falls back to the
            ' language string.
            If ToolTipValue = "" Then
                ToolTipValue = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
            End If
            Return ToolTipValue
        End Get
    End Property
    <VSEditor("tblResourceType", "ResourceGroup")>
    Public Property ResourceGroup() As Guid
        Get
            ' Design mode returns a fixed GUID, so designers can render without a model or server.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ResourceGroup = ItemModel.ResourceGroup
            ElseIf LKResourceTypeViewModel IsNot Nothing Then
                ' The lookup view model stores the group under the same field name,
                ' "ResourceGroup".
                ResourceGroup = LKResourceTypeViewModel.GetValue(Of Guid)("ResourceGroup")
            Else
                ' Nothing converts to the Guid type's default value.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ResourceGroup
                If ChangePropertyValue(ItemModel.ResourceGroup, value, "ResourceGroup") Then
                    RaisePropertyChanged("ResourceGroup")
                    ' Also notifies ResourceGroup_ResourceGroupLK, so bindings on that lookup
                    ' display property refresh when the group key changes.
                    RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ResourceGroup", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ResourceGroup_Label() As String
        Get
            Dim labeldsc = ""
            If UserGetLabelDsc("ResourceGroup", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ToolTip() As String
        Get
            Dim ToolTipValue As String = UserDefinedToolTip("ResourceGroup")
            If ToolTipValue = "" Then
                ToolTipValue = XperiosLanguage.GetLanguageString("ResourceGroup_ToolTip", "Enter Resource Group")
            End If
            Return ToolTipValue
        End Get
    End Property
    <VSEditor("tblResourceType", "ResourceType")>
    Public Property ResourceType() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ResourceType = ItemModel.ResourceType
            ElseIf LKResourceTypeViewModel IsNot Nothing Then
                ' The lookup view model holds this key under "ID" rather than "ResourceType". A
                ' lookup-only row therefore reports its ID here, and GetItemAsync uses that value
                ' as the key to load.
                ResourceType = LKResourceTypeViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ResourceType
                ' ResourceType is the record key passed to GetResourceTypeModelAsync and
                ' DeleteResourceTypeToSyncAsync. Changing it redirects later loads and deletes for
                ' this item.
                If ChangePropertyValue(ItemModel.ResourceType, value, "ResourceType") Then
                    RaisePropertyChanged("ResourceType")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ResourceType", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ResourceType_Label() As String
        Get
            Dim labeldsc = ""
            If UserGetLabelDsc("ResourceType", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property ResourceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ResourceType_ToolTip() As String
        Get
            Dim ToolTipValue As String = UserDefinedToolTip("ResourceType")
            If ToolTipValue = "" Then
                ToolTipValue = XperiosLanguage.GetLanguageString("ResourceType_ToolTip", "Enter Resource Type")
            End If
            Return ToolTipValue
        End Get
    End Property
    <VSEditor("tblResourceType", "ResourceTypeDsc", Maxlength:=100)>
    Public Property ResourceTypeDsc() As String
        Get
            ' The editor attribute limits this text field to 100 characters.
            If Bootstrapper.IsDesignMode Then Return "(ResourceTypeDsc Value)"
            If ItemModel IsNot Nothing Then
                ResourceTypeDsc = ItemModel.ResourceTypeDsc
            ElseIf LKResourceTypeViewModel IsNot Nothing Then
                ResourceTypeDsc = LKResourceTypeViewModel.GetValue(Of String)("ResourceTypeDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored entirely. The model is not touched and no modified
            ' flags are set.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.ResourceTypeDsc
                    If ChangePropertyValue(ItemModel.ResourceTypeDsc, value, "ResourceTypeDsc") Then
                        RaisePropertyChanged("ResourceTypeDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("ResourceTypeDsc", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ResourceTypeDsc_Label() As String
        Get
            Dim labeldsc = ""
            If UserGetLabelDsc("ResourceTypeDsc", labeldsc) = False Then
                ' The description's label falls back to the same default text as the key field's,
                ' "Resource Type".
                labeldsc = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property ResourceTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' In List view, an empty description hides the field. Because Nothing
                            ' = "" is True in VB, a row with neither a model nor a lookup is
                            ' hidden as well.
                            If ResourceTypeDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ResourceTypeDsc_ToolTip() As String
        Get
            Dim ToolTipValue As String = UserDefinedToolTip("ResourceTypeDsc")
            If ToolTipValue = "" Then
                ToolTipValue = XperiosLanguage.GetLanguageString("ResourceTypeDsc_ToolTip", "Enter Resource Type")
            End If
            Return ToolTipValue
        End Get
    End Property


    ''' <summary>
    ''' Typed view of the base LKViewModel. It is filled by the constructor argument or by
    ''' InitLookupViewModel.
    ''' </summary>
    Public Shadows ReadOnly Property LKResourceTypeViewModel() As LKResourceTypeViewModel
        Get
            LKResourceTypeViewModel = CType(LKViewModel, LKResourceTypeViewModel)
        End Get
    End Property

#End Region

#Region " Overridden Properties "

    ''' <summary>
    ''' A detached item with no collection has no root. Otherwise the root is taken from the
    ''' collection.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

#End Region

#Region " New "

    ''' <summary>
    ''' Creates a view model for the supplied data model.
    ''' </summary>
    ''' <param name="Attach">Flag to determine if this view model should be added to the Parent Collection</param>
    ''' <param name="ItemModel">Data model to create ViewModel for</param>
    Public Sub New(ByVal ParentCollection As ResourceTypeViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        MyBase.New()

        ParentListCollection = ParentCollection
        ParentViewModel = ParentCollection?.ParentViewModel

        ItemModelBase = ItemModel

        Me.LKViewModel = LKViewModel

        Attached = Attach

        Me.ComplexViewModel = ComplexViewModel

        If Attach = True Then
            ' Attaching adds this item to the collection's VmList. Setters on an attached item
            ' then flag the whole collection as modified.
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "ResourceTypes"

        ' Runs last, after the collection, model, lookup and flags above have been assigned.
        InitialiseViewModel()

    End Sub

    Protected Overrides Sub InitLookupViewModel()
        ' Supplies an empty lookup view model backed by a new LKResourceTypeModel, replacing
        ' whatever LKViewModel held.
        Dim m As New LKResourceTypeViewModel With {.LKResourceTypeModel = New LKResourceTypeModel}
        LKViewModel = m
    End Sub

#End Region

#Region " Server Access Methods "

    ''' <summary>
    ''' If the underlying Item Model is empty, calls GetItem to retrieve it from the database
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' With no model, GetItemAsync loads by ResourceType. In that state the key comes from the
        ' lookup's "ID" field. When a model already exists, a new empty reply is returned and no
        ' server call is made.
        If ItemModel Is Nothing Then
            Return Await GetItemAsync()
        End If
        Return New ServerReplyContext
    End Function


    ''' <inheritdoc />
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Parameterless overload that reloads using this item's current key.
        Return Await GetItemAsync(ResourceType, IncludeDependantsMask)
    End Function

    ''' <inheritdoc />
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' If UpdateRequiredAsync says no refresh is needed, a fresh empty reply is returned
        ' without contacting the server.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
        ' Only a standalone item loads lookups here. An item inside a collection skips this step.
        If Me.ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()
        ' UseMaster is passed to the proxy constructor. The proxy call returns a reply whose
        ' Success and Model are checked below.
        Dim sh = Await New DataProxy.ResourceTypeProxy(UseMaster).GetResourceTypeModelAsync(ID)
        If sh.Success Then
            ' A successful call with no model counts as not found. The reply is turned into a
            ' failure carrying an error message built from the ID.
            If sh.Model Is Nothing Then
                sh.ResultInformation = ""
                sh.Success = False
                sh.ErrorContext = New ErrorContext(String.Format("ResourceType with ID {0} not found", ID), "", "")
                Return sh.ToServerReplyContext
            End If
            ' Replacing the model here means the field getters read from it from now on, not from
            ' the lookup.
            ItemModel = CType(sh.Model, ResourceTypeModel)


            Dim lkr_AfterGetItem = Await LoadLinkedTablesAsync
            Dim r_AfterGetItem = Await AfterGetItemAsync()

            ' Cleared after linked tables and AfterGetItemAsync have run, so a freshly loaded item
            ' starts out not modified.
            Modified = False

        End If
        Return sh.ToServerReplyContext
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' There are no linked tables, so this returns a new, already completed reply.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <inheritdoc />
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Each stage runs only if the previous one succeeded: user pre-update code, the proxy
        ' update, then user post-update code. P is assigned whenever the final block runs, because
        ' that block requires the proxy stage to have been reached.
        Dim sh As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        Dim P As DataProxy.ResourceTypeProxy
        If sh.Success Then
            P = New DataProxy.ResourceTypeProxy(UseMaster)
            sh = Await P.UpdateResourceTypeModelAsync(ItemModel)
        End If
        If sh.Success Then
            sh = Await AfterUpdateUserCodeAsync()
        End If
        If sh.Success Then
            Modified = False
            ' Sync is updated only after the save and the post-update code both succeed, and after
            ' Modified has been cleared.
            Await UpdateLKDataAsync(P)
        End If
        Return sh
    End Function

    ''' <summary>
    ''' Creates/Updates/Deletes the sync copy of the current ResourceTypeModel
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal ResourceTypeProxy As DataProxy.ResourceTypeProxy) As Task

		' Added or modified items send a new model built from this view model's getters, which
		' read from the saved ItemModel. Deleted items send only the key. An item in neither state
		' sends nothing. ItemModel must not be Nothing here.
		If ItemModel.WasAddedOrModified() Then
			Dim lkmodel As New ResourceTypeModel With {
				.ResourceType = ResourceType,
				.ResourceTypeDsc = ResourceTypeDsc,
				.ResourceGroup = ResourceGroup,
				.Archive = Archive
			}
			Await ResourceTypeProxy.UpdateResourceTypeToSyncAsync(True, lkmodel)
		ElseIf ItemModel.WasDeleted() Then
			Await ResourceTypeProxy.DeleteResourceTypeToSyncAsync(True, ResourceType)
		End If
	End Function


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' There are no lookups to fetch, so the method marks them loaded and reports True at once.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
