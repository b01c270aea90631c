' Wraps one prospectus-item/subject link row as a bindable view model. The three key columns read
' from the loaded item model, or from the lookup view model when no model is loaded, and their
' setters flag the item as modified, and its parent collection too when the item is attached.
' Label, visibility and tooltip properties let user-code overrides win and otherwise fall back to
' language strings. Subject lookup rows are loaded once through a subject proxy and shared through
' the parent collection when there is one. Loading runs GetItemAsync, then the proxy fetch,
' LoadLinkedTablesAsync and AfterGetItemAsync; saving wraps the proxy update in user hooks and
' then syncs the lookup copy.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Enums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel
Imports Tortenix.Xperios.Reports.ReportModels
Imports SkiaSharp


Partial Public Class ProspectusItemSubjectViewModel
    Inherits ListModifyItemBaseViewModel

    Private m_Subject_SubjectLK As LKSubjectViewModel

    ''' <summary>
    ''' Casts the base ParentListCollection to the concrete collection type; it is Nothing when the
    ''' item was built without a collection, and CType throws if a collection of another type was
    ''' assigned.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ProspectusItemSubjectViewModelCollection
        Get
            Return CType(Me.ParentListCollection, ProspectusItemSubjectViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base ItemModel with a typed view but stores it in ItemModelBase, so base-class
    ''' logic and this class share the same object.
    ''' </summary>
    Public Overloads Property ItemModel As ProspectusItemSubjectModel
        Get
            Return CType(Me.ItemModelBase, ProspectusItemSubjectModel)
        End Get
        Set(value As ProspectusItemSubjectModel)
            Me.ItemModelBase = value
        End Set
    End Property


#Region "Table Column: ProspectusItem"

#Region "Column Value"
    <VSEditor("tblProspectusItemSubject", "ProspectusItem")>
    Public Property ProspectusItem As Guid
        Get
            ' Design mode returns before any model or lookup is touched. After that the loaded
            ' item model takes priority, then the lookup view model's "ProspectusItem" value, and
            ' the default Guid when neither exists.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ProspectusItem
            ElseIf Me.LKProspectusItemSubjectViewModel IsNot Nothing Then
                Return LKProspectusItemSubjectViewModel.GetValue(Of Guid)("ProspectusItem")
            End If

            Return Nothing
        End Get
        Set(value As Guid)
            ' Assignments are silently ignored when no item model is loaded, so an instance that
            ' only has lookup data cannot be edited.
            If Me.ItemModel IsNot Nothing Then
                Dim prevValue As Guid

                ' prevValue is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the value from before the write.
                prevValue = Me.ItemModel.ProspectusItem
                ' Change notifications fire only when ChangePropertyValue reports a real change;
                ' the second name lets bindings that depend on this key refresh too.
                If Me.ChangePropertyValue(Me.ItemModel.ProspectusItem, value, NameOf(ProspectusItem)) Then
                    RaisePropertyChanged(NameOf(ProspectusItem))
                    RaisePropertyChanged("ProspectusItem_ProspectusItemLK")
                End If

                ' This step runs whether or not the value changed, so assigning the same value
                ' still marks the row and, if attached, the parent collection as modified.
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified(NameOf(Me.ProspectusItem), prevValue, True)
            End If
        End Set
    End Property
#End Region

#Region "Label Value"
    Public ReadOnly Property ProspectusItem_Label As String
        Get
            Dim userDefinedValue As String = ""

            ' A user-defined label wins when UserGetLabelDsc returns True. Otherwise the language
            ' string keyed by the property name is used, with the English text as its default.
            If UserGetLabelDsc(NameOf(Me.ProspectusItem), userDefinedValue) Then Return userDefinedValue
            Return XperiosLanguage.GetLanguageString(NameOf(Me.ProspectusItem), "Prospectus Item")
        End Get
    End Property
#End Region

#Region "Column Visible"
    Public ReadOnly Property ProspectusItem_Visible As Boolean
        Get
            ' Hide gives False and Show gives True. Notspecified gives True in every view mode,
            ' including Filter. Any other enum value hides the column.
            Select Case Me.UserCodeCheckVisibility(NameOf(ProspectusItem))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.Filter Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Column Tooltip"
    Public ReadOnly Property ProspectusItem_ToolTip As String
        Get
            ' An empty user tooltip falls back to the language string. Its key is the "_ToolTip"
            ' property name, not the column name that the label uses.
            Dim userDefinedValue As String = Me.UserDefinedToolTip(NameOf(ProspectusItem))

            If userDefinedValue = "" Then
                userDefinedValue = XperiosLanguage.GetLanguageString(NameOf(ProspectusItem_ToolTip), "Enter Prospectus Item")
            End If

            Return userDefinedValue
        End Get
    End Property
#End Region

#End Region

#Region "Column Value"
    <VSEditor("tblProspectusItemSubject", "ProspectusItemSubject")>
    Public Property ProspectusItemSubject As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ProspectusItemSubject
            ElseIf Me.LKProspectusItemSubjectViewModel IsNot Nothing Then
                ' Without an item model, the row's own identifier comes from the lookup's "ID"
                ' value rather than from a column of the same name.
                Return LKProspectusItemSubjectViewModel.GetValue(Of Guid)("ID")
            End If

            Return Nothing
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim prevValue As Guid

                prevValue = Me.ItemModel.ProspectusItemSubject
                ' Unlike the other key setters, only this property's own change is raised; there
                ' is no dependent lookup name to refresh.
                If Me.ChangePropertyValue(Me.ItemModel.ProspectusItemSubject, value, NameOf(ProspectusItemSubject)) Then
                    RaisePropertyChanged(NameOf(ProspectusItemSubject))
                End If

                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified(NameOf(Me.ProspectusItemSubject), prevValue, True)
            End If
        End Set
    End Property
#End Region

#Region "Label Value"
    Public ReadOnly Property ProspectusItemSubject_Label As String
        Get
            Dim userDefinedValue As String = ""

            If UserGetLabelDsc(NameOf(Me.ProspectusItemSubject), userDefinedValue) Then Return userDefinedValue
            Return XperiosLanguage.GetLanguageString(NameOf(Me.ProspectusItemSubject), "Prospectus Item Subject")
        End Get
    End Property
#End Region

#Region "Column Visible"
    Public ReadOnly Property ProspectusItemSubject_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ProspectusItemSubject))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.Filter Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Column Tooltip"
    Public ReadOnly Property ProspectusItemSubject_ToolTip As String
        Get
            Dim userDefinedValue As String = Me.UserDefinedToolTip(NameOf(ProspectusItemSubject))

            If userDefinedValue = "" Then
                userDefinedValue = XperiosLanguage.GetLanguageString(NameOf(ProspectusItemSubject_ToolTip), "Enter Prospectus Item Subject")
            End If

            Return userDefinedValue
        End Get
    End Property
#End Region

#Region "Table Column: FK_ProspectusItemSubject_Subject_LK (Subject)"

#Region "Column Value"
    <VSEditor("tblProspectusItemSubject", "Subject")>
    Public Property Subject As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Subject
            ElseIf Me.LKProspectusItemSubjectViewModel IsNot Nothing Then
                Return LKProspectusItemSubjectViewModel.GetValue(Of Guid)("Subject")
            End If

            Return Nothing
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim prevValue As Guid

                prevValue = Me.ItemModel.Subject
                If Me.ChangePropertyValue(Me.ItemModel.Subject, value, NameOf(Subject)) Then
                    RaisePropertyChanged(NameOf(Subject))
                    ' Also notifies Subject_SubjectLK, so the remote Subject_* columns that read
                    ' through that lookup row refresh when the subject changes.
                    RaisePropertyChanged(NameOf(Subject_SubjectLK))
                End If

                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified(NameOf(Me.Subject), prevValue, True)
            End If
        End Set
    End Property
#End Region

#Region "Label Value"
    Public ReadOnly Property Subject_Label As String
        Get
            Dim userDefinedValue As String = ""

            If UserGetLabelDsc(NameOf(Me.Subject), userDefinedValue) Then Return userDefinedValue
            Return XperiosLanguage.GetLanguageString(NameOf(Me.Subject), "Subject")
        End Get
    End Property
#End Region

#Region "Column Visible"
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Subject))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.Filter Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Column Tooltip"
    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim userDefinedValue As String = Me.UserDefinedToolTip(NameOf(Subject))

            If userDefinedValue = "" Then
                userDefinedValue = XperiosLanguage.GetLanguageString(NameOf(Subject_ToolTip), "Enter Subject")
            End If

            Return userDefinedValue
        End Get
    End Property
#End Region

#End Region

#Region "Linked Columns"
    Public ReadOnly Property LKProspectusItemSubjectViewModel As LKProspectusItemSubjectViewModel
        Get
            ' Typed view of the base LKViewModel; it is Nothing when no lookup view model was
            ' supplied or created.
            Return CType(LKViewModel, LKProspectusItemSubjectViewModel)
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' A detached item has no root view model; otherwise the root is resolved through the
            ' parent collection.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If

            Return ParentCollection.RootViewModel
        End Get
    End Property

    Public Sub New(ParentCollection As ProspectusItemSubjectViewModelCollection, Attach As Boolean, ItemModel As IBaseModel,
                   Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = False)
        ' ParentViewModel uses a null-conditional, so a Nothing collection is accepted here.
        ' Attach=True still needs a real collection, because the item is then added to its VmList.
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' Attaching adds this item to the shared list that the collection holds.
        If Attach = True Then Me.ParentCollection.VmList.Add(Me)

        Me.ItemTypeDsc = "ProspectusItemSubjects"

        ' Runs last, so initialisation sees the collection, models, flags and ItemTypeDsc already
        ' set.
        InitialiseViewModel()
    End Sub

    Protected Overrides Sub InitLookupViewModel()
        ' Replaces LKViewModel with an empty lookup view model that has a fresh lookup model, so
        ' lookup reads have an object to work on.
        Dim lookupViewModel As New LKProspectusItemSubjectViewModel

        lookupViewModel.LKProspectusItemSubjectModel = New LKProspectusItemSubjectModel()
        Me.LKViewModel = lookupViewModel
    End Sub

#End Region

#Region "Lookup Lists"

    Private m_SubjectLK As List(Of LKSubjectViewModel)
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            ' When a parent collection exists, its list is returned, so every sibling row shares
            ' one subject list; the local field is used only for a standalone item.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.SubjectLK
            End If


            Return m_SubjectLK
        End Get
        Set(value As List(Of LKSubjectViewModel))
            ' The setter writes the local field and, on change, raises Subject so controls bound
            ' to the selected subject re-resolve it against the new list.
            If Me.ChangePropertyValue(m_SubjectLK, value, "") Then
                Me.RaisePropertyChanged(NameOf(Subject))
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            ' An override list from GetAvailableLK wins when it is non-Nothing. Otherwise the
            ' result is Nothing with no subject list, or the list filtered by FilterLookup for the
            ' "Subject" column.
            Dim availableLookups As IEnumerable(Of LKSubjectViewModel) = GetAvailableLK(Of LKSubjectViewModel)()
            If availableLookups IsNot Nothing Then
                Return availableLookups.ToList()
            End If
            If SubjectLK Is Nothing Then Return Nothing
            Return FilterLookup(NameOf(Subject), SubjectLK)
        End Get
    End Property

#Region "Remote Columns: Subject.SubjectDsc"
#Region "Column Value"

    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubjectDsc Value)"
            ' Reads the description through Subject_SubjectLK; the null-conditional yields Nothing
            ' when that lookup row is Nothing.
            Return Subject_SubjectLK?.SubjectDsc
        End Get
    End Property
#End Region

#Region "Label Value"
    Public ReadOnly Property Subject_SubjectDsc_Label As String
        Get
            Dim userDefinedValue As String = ""

            If UserGetLabelDsc(NameOf(Subject_SubjectDsc), userDefinedValue) Then Return userDefinedValue
            Return XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
        End Get
    End Property
#End Region

#Region "Column Visible"
    Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Subject_SubjectDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' In Filter mode the column is hidden when it has no value. VB string equality
                    ' treats Nothing as equal to "", so a missing lookup row hides it as well.
                    If ViewMode = ViewModeEnum.Filter Then
                        If Subject_SubjectDsc = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region


#Region "Remote Columns: (Subject.ResourceGroup) ResourceGroup.ResourceGroupDsc"
#Region "Column Value"

    <VSEditor("tblSubject", "ResourceGroup")>
    Public ReadOnly Property Subject_ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nullable result: Nothing both when there is no lookup row and when that row holds no
            ' resource group.
            Return Subject_SubjectLK?.ResourceGroup
        End Get
    End Property
#End Region

#Region "Label Value"
    Public ReadOnly Property Subject_ResourceGroup_Label As String
        Get
            Dim userDefinedValue As String = ""

            If UserGetLabelDsc(NameOf(Subject_ResourceGroup), userDefinedValue) Then Return userDefinedValue
            Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
        End Get
    End Property
#End Region

#Region "Column Visible"
    Public ReadOnly Property Subject_ResourceGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Subject_ResourceGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.Filter Then
                        ' In Filter mode the column is shown only when a resource group value is
                        ' present.
                        If Subject_ResourceGroup Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region


#Region "Remote Columns: Subject.Archive"
#Region "Label Value"
    Public ReadOnly Property Subject_Archive_Label As String
        Get
            Dim userDefinedValue As String = ""

            ' Uses the literal key "Subject_Archive" for user overrides and the bare key "Archive"
            ' for the language string.
            If UserGetLabelDsc("Subject_Archive", userDefinedValue) Then Return userDefinedValue
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
#End Region

#Region "Column Visible"
    Public ReadOnly Property Subject_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subject_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.Filter Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#End Region

#End Region

#Region "Data Access"

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        Dim serverReply As ServerReplyContext


        ' Fetches only when no item model is loaded, using ProspectusItemSubject as the ID.
        ' Without a model, that value comes from the lookup "ID" or is the default Guid. An
        ' existing model yields a new default reply and no fetch.
        If Me.ItemModel Is Nothing Then
            serverReply = Await GetItemAsync(0)
        Else
            serverReply = New ServerReplyContext
        End If

        Return serverReply
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Reloads using the current row identifier and the same dependants mask.
        Return Await GetItemAsync(Me.ProspectusItemSubject, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored first, so UpdateRequiredAsync and the hooks below see the requested
        ' dependants.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, a new default reply is returned and nothing is fetched or
        ' changed.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

        ' A standalone item loads its own lookups; attached items rely on the lookups shared
        ' through the collection.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        Dim F_ItemModel = Await New ProspectusItemSubjectProxy(Me.UseMaster, False).GetProspectusItemSubjectModelAsync(ID)
        ' A failed proxy call is returned as is, and ItemModel keeps its previous value.
        If Not F_ItemModel.Success Then Return F_ItemModel.ToServerReplyContext()
        ' A successful call with no model is turned into a failure whose message and error context
        ' carry the ID, for example "ProspectusItemSubject with ID 3f2a… not found".
        If F_ItemModel.Model Is Nothing Then
            F_ItemModel.ResultInformation = $"ProspectusItemSubject with ID {ID} not found"
            F_ItemModel.Success = False
            F_ItemModel.ErrorContext = New ErrorContext($"ProspectusItemSubject with ID {ID} not found", "", "")
            Return F_ItemModel.ToServerReplyContext()
        End If

        ' ItemModel is assigned before LoadLinkedTablesAsync and AfterGetItemAsync, so both work
        ' on the fetched row.
        Me.ItemModel = F_ItemModel.Model
        Dim LoadLinkedReply = Await LoadLinkedTablesAsync()

        Dim OnAfterGetItemReply = Await AfterGetItemAsync()
        ' Cleared after the hooks, so assignments made while loading do not leave the item flagged
        ' as modified. The replies from the two hooks are not checked; the fetch reply is
        ' returned.
        Me.Modified = False
        Return F_ItemModel.ToServerReplyContext()
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' No linked tables are fetched for this row type; a completed default reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
#End Region

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' No linked tables are loaded here either, so a default reply is returned at once.
        Dim LoadLinkTablesReply As New ServerReplyContext

        Return Await Task.FromResult(LoadLinkTablesReply)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext
        Dim dataProxy As ProspectusItemSubjectProxy

        ' Each stage runs only when the previous reply succeeded, and the first failing reply is
        ' returned unchanged.
        reply = Await BeforeUpdateUserCodeAsync()
        If reply.Success Then
            dataProxy = New ProspectusItemSubjectProxy(Me.UseMaster, False)

            reply = Await dataProxy.UpdateProspectusItemSubjectModelAsync(Me.ItemModel)
            If reply.Success Then
                reply = Await AfterUpdateUserCodeAsync()
                If reply.Success Then
                    ' Modified is cleared only after both the proxy update and the after-update
                    ' hook succeed. The lookup sync then reuses the same proxy.
                    Modified = False
                    Await UpdateLKDataAsync(dataProxy)
                End If
            End If
        End If

        Return reply
    End Function

    Public Async Function UpdateLKDataAsync(ProspectusItemSubjectProxy As ProspectusItemSubjectProxy) As Task
        ' Added or modified rows push a copy that holds only the three key columns. Deleted rows
        ' are removed by their identifier. Rows in neither state cause no sync call.
        If Me.ItemModel.WasAddedOrModified() Then
            Dim lkModel = New ProspectusItemSubjectModel With {
                .ProspectusItemSubject = Me.ProspectusItemSubject,
                .ProspectusItem = Me.ProspectusItem,
                .Subject = Me.Subject
            }
            Await ProspectusItemSubjectProxy.UpdateProspectusItemSubjectToSyncAsync(True, lkModel)

        ElseIf Me.ItemModel.WasDeleted() Then
            Await ProspectusItemSubjectProxy.DeleteProspectusItemSubjectToSyncAsync(True, Me.ProspectusItemSubject)

        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)


        ' The flag is set before the first await, so a call that arrives while loading is still in
        ' progress skips the reload instead of fetching twice.
        If LookupsLoaded = False Then
            LookupsLoaded = True


            ' ConfigureAwait(False) means the rest of this block, including the change
            ' notifications below, may continue on a thread-pool thread.
            Dim ol_sl_sql = Await New SubjectProxy(Me.UseMaster, False).SubjectLookupAsync("").ConfigureAwait(False)
            Dim sl_list As New List(Of LKSubjectViewModel)

            ' Each lookup model row is wrapped in its own view model. A failed lookup still
            ' assigns an empty list, not Nothing, so AvailableSubjectLK filters an empty list.
            If ol_sl_sql.Success Then
                For Each row In ol_sl_sql.ModelList
                    sl_list.Add(New LKSubjectViewModel With {.LKSubjectModel = row})
                Next
                Me.SubjectLK = sl_list
            Else
                Me.SubjectLK = New List(Of LKSubjectViewModel)
            End If
            ' Bindings to the available subjects and the subject display name are told to refresh
            ' after the list is replaced.
            RaisePropertyChanged(NameOf(AvailableSubjectLK))
            RaisePropertyChanged("Subject_DisplayName")

        End If

        ' Runs on every call, even when the lookups were already loaded, and the function always
        ' reports True.
        Await LoadLookupsCompletedAsync()

        Return True
    End Function

End Class
