' Wraps one export record for data binding, either around a loaded ExportModel or, when none is
' loaded, around a lookup view model that supplies values by column name. Each export column gets
' a read/write property plus Label, Visible and ToolTip companions, and user-code hooks can
' override each of them before the defaults apply. Reading follows GetItemAsync: a check that an
' update is required, lookups for a standalone item, the proxy fetch, then the linked-table and
' after-get hooks, ending with Modified cleared. Saving follows SaveDataAsync: a veto-capable
' before hook, the proxy update, an after hook, then a sync copy pushed by UpdateLKDataAsync.
' Read-only QueryID_* properties show fields of the query referenced by QueryID, and the query
' lookup list comes from the parent collection when there is one.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExportViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Constructor"
    ''' <summary>
    ''' Builds the view model around an optional model and lookup. When Attach is True the parent
    ''' collection must not be Nothing, because VmList is reached without a null check, whereas
    ''' ParentViewModel tolerates a missing collection through the null-conditional.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ExportViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        ' ParentListCollection is the untyped base slot that the ParentCollection property later
        ' casts back to ExportViewModelCollection.
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        ' ItemModel may be Nothing here, and every column getter then falls back to LKViewModel.
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Adding to VmList happens only for attached items, and the same Attached flag later
        ' decides whether setters mark the parent collection as modified.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        Me.ItemTypeDsc = "Exports"
        ' InitialiseViewModel runs last, after the parent, model, lookup, flags and ItemTypeDsc
        ' are assigned, so anything it does can already see them.
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Replaces LKViewModel with a fresh lookup wrapping an empty LKExportModel, so the column
    ''' getters have a lookup object to read from instead of reaching their final Nothing branch.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()

        Me.LKViewModel = New LKExportViewModel() With {.LKExportModel = New LKExportModel()}
    End Sub


#End Region

    ''' <summary>
    ''' Query lookup list for a standalone item; when a parent collection exists, the getter below
    ''' returns the collection's list instead of this field.
    ''' </summary>
    Private m_QueryLK As List(Of LKQueryViewModel)
    Private m_QueryID_QueryLK As LKQueryViewModel


    ''' <summary>
    ''' Source list of query choices. Attached items share one list held by the collection, so the
    ''' lookup fetch is done once for the list rather than once per row.
    ''' </summary>
    Public Property QueryLK As List(Of LKQueryViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return Me.ParentCollection.QueryLK
            Return m_QueryLK
        End Get
        Set(ByVal value As List(Of LKQueryViewModel))
            ' The notice fires only when ChangePropertyValue reports a change, so assigning the
            ' same list again raises nothing.
            If ChangePropertyValue(m_QueryLK, value, "") Then
                RaisePropertyChanged("Query")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Query choices offered to the editor: a list from GetAvailableLK if it yields one, otherwise
    ''' QueryLK filtered under the "Query" key, otherwise Nothing when no list exists at all.
    ''' </summary>
    Public ReadOnly Property AvailableQueryLK As List(Of LKQueryViewModel)
        Get
            Dim avlk = GetAvailableLK(Of LKQueryViewModel)()
            If avlk IsNot Nothing Then
                ' ToList gives the binding a concrete list even when GetAvailableLK returns
                ' another enumerable.
                Return avlk.ToList()
            ElseIf Me.QueryLK IsNot Nothing Then
                Return FilterLookup(Of LKQueryViewModel)("Query", Me.QueryLK)
            End If
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Fetches the query lookup at most once per instance. The guard flag is set before the first
    ''' await, so a second call made while the fetch is still running skips the fetch instead of
    ''' starting another one.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If LookupsLoaded = False Then
            LookupsLoaded = True
            ' ConfigureAwait(False) lets the rest of this method resume on a thread-pool thread,
            ' so the change notices below may be raised away from the caller's context.
            Dim lk As ServerLKModelListReplyContext(Of LKQueryModel) = Await (New QueryProxy(Me.UseMaster, False)).QueryLookupAsync("").ConfigureAwait(False)
            Dim lkVMList As New List(Of LKQueryViewModel)
            ' A failed fetch still assigns an empty list, so QueryLK is non-empty-or-empty but not
            ' Nothing after the first call, and AvailableQueryLK then takes its filtering branch.
            If lk.Success Then
                For Each item In lk.ModelList
                    lkVMList.Add(New LKQueryViewModel() With {.LKQueryModel = item})
                Next
                Me.QueryLK = lkVMList
            Else
                Me.QueryLK = New List(Of LKQueryViewModel)
            End If
            ' Both dependent properties are re-announced because the list they read has just been
            ' replaced.
            RaisePropertyChanged("AvailableQueryLK")
            RaisePropertyChanged("QueryID_DisplayName")
        End If
        ' The completion hook runs on every call, including calls where the lookups were already
        ' loaded.
        Await LoadLookupsCompletedAsync()
        ' The result is True on every path, including a failed fetch; callers learn of failure
        ' only through QueryLK being empty.
        Return True

    End Function


    ''' <summary>
    ''' Loads the record only when none is held yet. GetItemAsync(0) binds to the integer overload,
    ''' which reads ExportID; with no ItemModel that comes from the lookup's "ID" value, or
    ''' Guid.Empty when there is no lookup either.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        Else
            ' An item is already present, so a fresh reply is returned and no server call is made.
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Reloads this item by its current ExportID, forwarding the dependants mask unchanged.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(Me.ExportID, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Loads one export by ID into ItemModel and runs the load hooks around the fetch; the returned
    ''' reply reflects the fetch only.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the update check so that UpdateRequiredAsync and the later
        ' hooks can read the requested dependants.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, nothing is fetched and ItemModel keeps its current contents.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
        ' Only a standalone item loads its own lookups; attached items rely on the collection's
        ' shared QueryLK.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        ' BeforeGetItem runs after the lookups so that it can see them, and before the fetch
        ' replaces ItemModel.
        BeforeGetItem()
        Dim sRep As ServerModelReplyContext(Of ExportModel) = Await (New ExportProxy(Me.UseMaster, False)).GetExportModelAsync(ID)
        If (sRep.Success) Then
            ' A successful call that returns no model is turned into a failed reply carrying a
            ' not-found error with the requested ID, so callers need not test for a null model
            ' themselves.
            If sRep.Model Is Nothing Then
                sRep.ResultInformation = ""
                sRep.Success = False
                sRep.ErrorContext = New ErrorContext($"Export with ID {ID} not found", "", "")
                Return sRep.ToServerReplyContext()
            End If
            ' Assigning ItemModel switches every column getter from the lookup values to the
            ' loaded record.
            Me.ItemModel = sRep.Model

            ' The replies of the linked-table load and the after-get hook are kept in locals but
            ' do not change the reply returned below.
            Dim oRep = Await LoadLinkedTablesAsync()

            Dim aRep = Await AfterGetItemAsync()

            ' Cleared last because any setter run by the hooks marks the item modified; a freshly
            ' loaded record must start unmodified.
            Me.Modified = False
        End If
        Return sRep.ToServerReplyContext()
    End Function


    ''' <summary>
    ''' Completes at once with a fresh reply and performs no server call.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Called by GetItemAsync after each successful fetch; here it completes at once with a fresh
    ''' reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function


    ''' <summary>
    ''' Saves ItemModel through the proxy. Each step returns its failing reply at once, so a later
    ''' step runs only after every earlier one succeeded.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' The before hook can veto the save; a failed reply stops it before any server call.
        Dim bRep = Await BeforeUpdateUserCodeAsync()
        If Not bRep.Success Then Return bRep
        ' One proxy serves both the update and the sync step below.
        Dim proxy As New ExportProxy(Me.UseMaster, False)
        Dim sRep = Await proxy.UpdateExportModelAsync(Me.ItemModel)
        If Not sRep.Success Then Return sRep
        ' The after hook's reply replaces the update reply, so a success from this method is the
        ' hook's success.
        sRep = Await AfterUpdateUserCodeAsync()
        If Not sRep.Success Then Return sRep

        ' Modified is cleared only after the update and both hooks succeeded; any failure leaves
        ' it set so the item still reads as unsaved.
        Me.Modified = False
        ' Sync runs after Modified is cleared and its outcome is not part of the returned reply.
        Await UpdateLKDataAsync(proxy)
        Return sRep
    End Function



    ''' <summary>
    ''' Pushes a sync copy matching the record's state: a copy of seven columns when it was added or
    ''' modified, a delete by ExportID when it was deleted, nothing otherwise. ItemModel must be
    ''' loaded, as it is read without a null check.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal ExportProxy As ExportProxy) As Task


        If Me.ItemModel.WasAddedOrModified() Then
            ' The copy is built from the view model properties rather than passed as the model
            ' object itself, so only these seven columns are sent.
            Await ExportProxy.UpdateExportToSyncAsync(True,
                New ExportModel() With {
                    .ExportID = Me.ExportID,
                    .ExportDsc = Me.ExportDsc,
                    .ExportType = Me.ExportType,
                    .ExportDefinition = Me.ExportDefinition,
                    .ExportFileName = Me.ExportFileName,
                    .Archive = Me.Archive,
                    .QueryID = Me.QueryID
            })
        ElseIf Me.ItemModel.WasDeleted() Then
            ' Deletion needs only the key, so no column copy is built in this branch.
            Await ExportProxy.DeleteExportToSyncAsync(True, Me.ExportID)
        End If
    End Function

    ''' <summary>
    ''' Export type choices for a picker, sorted by their display text rather than by enum value.
    ''' </summary>
    Public ReadOnly Property ExportTypeEnums() As IEnumerable(Of KeyValuePair(Of ExportModel.ExportTypeEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of ExportModel.ExportTypeEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Bridges the picker's key/value pair and the integer ExportType. With no matching key,
    ''' FirstOrDefault returns a default pair whose text is Nothing, so the picker shows no
    ''' selection.
    ''' </summary>
    Public Property SelectedExportType As KeyValuePair(Of ExportModel.ExportTypeEnum, String)
        Get
            ' The enum key is converted to Integer so that it can be compared with the nullable
            ' ExportType; a null ExportType matches no entry.
            Return ExportTypeEnums.Where(Function(x) CType(x.Key, Integer) = Me.ExportType).FirstOrDefault()
        End Get
        Set(value As KeyValuePair(Of ExportModel.ExportTypeEnum, String))
            ' Writes through the ExportType setter, so selecting a type marks the item modified
            ' and raises both type notices.
            Me.ExportType = value.Key
        End Set
    End Property


    ''' <summary>
    ''' Typed view of ParentListCollection; the cast fails at run time if the base slot holds
    ''' another collection type.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ExportViewModelCollection
        Get
            Return CType(ParentListCollection, ExportViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase; setting it does not raise notices or touch Modified, which
    ''' GetItemAsync handles itself.
    ''' </summary>
    Public Property ItemModel As ExportModel
        Get
            Return CType(ItemModelBase, ExportModel)
        End Get
        Set(value As ExportModel)
            ItemModelBase = value
        End Set
    End Property

''' <summary>
''' Archive flag. The getter falls back from the loaded model to the lookup's "Archive" value, and
''' with neither present Nothing converts to False for a Boolean.
''' </summary>
<VSEditor("tblExport", "Archive")>
Public Property Archive As Boolean
        Get
            ' Design mode gets a fixed value so designers render without a model or lookup.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Archive
            ElseIf Me.LKExportViewModel IsNot Nothing Then
                Return Me.LKExportViewModel.GetValue(Of Boolean)("Archive")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Without a loaded model there is nowhere to store the value, so the assignment is
            ' dropped silently.
            If Me.ItemModel Is Nothing Then Return
            ' The old value is captured before the change so that PropertyModified receives the
            ' before and after pair.
            Dim oldVal = Me.ItemModel.Archive
            If ChangePropertyValue(Me.ItemModel.Archive, value,
                                   "Archive") Then
                RaisePropertyChanged("Archive")
            End If
            ' These steps sit outside the change test, so assigning the value the flag already
            ' holds still marks the model, the item and, for attached items, the collection as
            ' modified.
            Me.ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("Archive", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Label text: a user-code label wins when UserGetLabelDsc returns True, otherwise the language
    ''' string under key "Archive" with "Archive" as fallback.
    ''' </summary>
    Public ReadOnly Property Archive_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("Archive", ret) Then
                ret = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility resolves as a user-code Hide or Show first; when neither is specified Archive is
    ''' visible in both view modes, and any other result hides it.
    ''' </summary>
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins; an empty or Nothing result, which the string comparison treats
    ''' alike, falls back to the language text.
    ''' </summary>
    Public ReadOnly Property Archive_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("Archive")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
            Return ret
        End Get
    End Property

''' <summary>
''' Export definition text. Setting Nothing is ignored, so a binding cannot clear the value to
''' Nothing, although an empty string is still stored.
''' </summary>
<VSEditor("tblExport", "ExportDefinition", MaxLength:=10000)>
Public Property ExportDefinition As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExportDefinition Value)"
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ExportDefinition
            ElseIf Me.LKExportViewModel IsNot Nothing Then
                ' The lookup is read under the same column name as the property.
                Return Me.LKExportViewModel.GetValue(Of String)("ExportDefinition")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Null input returns before the model check, so it never marks the item modified.
            If value Is Nothing Then Return
            If Me.ItemModel Is Nothing Then Return
            Dim oldVal = Me.ItemModel.ExportDefinition
            If ChangePropertyValue(Me.ItemModel.ExportDefinition, value,
                                   "ExportDefinition") Then
                RaisePropertyChanged("ExportDefinition")
            End If
            ' As with Archive, the modified flags are set whether or not the text actually
            ' changed.
            Me.ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("ExportDefinition", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Falls back to the language string "ExportDefinition" with "Export Definition" as default
    ''' text.
    ''' </summary>
    Public ReadOnly Property ExportDefinition_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExportDefinition", ret) Then
                ret = XperiosLanguage.GetLanguageString("ExportDefinition", "Export Definition")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' In Summary mode the field hides when empty; VB string equality treats Nothing as "", so a
    ''' missing definition hides it too.
    ''' </summary>
    Public ReadOnly Property ExportDefinition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportDefinition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        If Me.ExportDefinition = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip falls back to the language key "ExportDefinition_ToolTip".
    ''' </summary>
    Public ReadOnly Property ExportDefinition_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("ExportDefinition")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("ExportDefinition_ToolTip", "Enter Export Definition")
            Return ret
        End Get
    End Property

''' <summary>
''' Export description text, read from the model, else the lookup's "ExportDsc" value, else Nothing;
''' null assignments are ignored.
''' </summary>
<VSEditor("tblExport", "ExportDsc", MaxLength:=200)>
Public Property ExportDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExportDsc Value)"
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ExportDsc
            ElseIf Me.LKExportViewModel IsNot Nothing Then
                Return Me.LKExportViewModel.GetValue(Of String)("ExportDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Null input is dropped first, then an unloaded model drops any input.
            If value Is Nothing Then Return
            If Me.ItemModel Is Nothing Then Return
            Dim oldVal = Me.ItemModel.ExportDsc
            If ChangePropertyValue(Me.ItemModel.ExportDsc, value,
                                   "ExportDsc") Then
                RaisePropertyChanged("ExportDsc")
            End If
            ' Marking runs after the change test regardless of its result, matching the other
            ' column setters.
            Me.ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("ExportDsc", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' The default label for the description is "Export", under the language key "ExportDsc".
    ''' </summary>
    Public ReadOnly Property ExportDsc_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExportDsc", ret) Then
                ret = XperiosLanguage.GetLanguageString("ExportDsc", "Export")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Summary mode hides an empty or Nothing description; other view modes always show it unless
    ''' user code says otherwise.
    ''' </summary>
    Public ReadOnly Property ExportDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        If Me.ExportDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip defaults to "Enter Export" under key "ExportDsc_ToolTip" when user code supplies no
    ''' text.
    ''' </summary>
    Public ReadOnly Property ExportDsc_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("ExportDsc")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("ExportDsc_ToolTip", "Enter Export")
            Return ret
        End Get
    End Property

''' <summary>
''' Export file name, read from the model, else the lookup's "ExportFileName" value, else Nothing;
''' null assignments are ignored.
''' </summary>
<VSEditor("tblExport", "ExportFileName", MaxLength:=50)>
Public Property ExportFileName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExportFileName Value)"
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ExportFileName
            ElseIf Me.LKExportViewModel IsNot Nothing Then
                Return Me.LKExportViewModel.GetValue(Of String)("ExportFileName")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Ignoring Nothing keeps a cleared binding from wiping the stored name.
            If value Is Nothing Then Return
            If Me.ItemModel Is Nothing Then Return
            Dim oldVal = Me.ItemModel.ExportFileName
            If ChangePropertyValue(Me.ItemModel.ExportFileName, value,
                                   "ExportFileName") Then
                RaisePropertyChanged("ExportFileName")
            End If
            ' Every accepted assignment flags the model, the item and the attached collection as
            ' modified.
            Me.ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("ExportFileName", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Label falls back to "Export File Name" under key "ExportFileName".
    ''' </summary>
    Public ReadOnly Property ExportFileName_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExportFileName", ret) Then
                ret = XperiosLanguage.GetLanguageString("ExportFileName", "Export File Name")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Summary mode hides a blank file name; other modes show it when user code leaves visibility
    ''' unspecified.
    ''' </summary>
    Public ReadOnly Property ExportFileName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportFileName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        If Me.ExportFileName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip falls back to "Enter Export File Name".
    ''' </summary>
    Public ReadOnly Property ExportFileName_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("ExportFileName")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("ExportFileName_ToolTip", "Enter Export File Name")
            Return ret
        End Get
    End Property

''' <summary>
''' Key of the export record. Unlike the other columns, the lookup value is read under "ID", not
''' under the property name, and with neither source present Nothing yields Guid.Empty.
''' </summary>
<VSEditor("tblExport", "ExportID")>
Public Property ExportID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ExportID
            ElseIf Me.LKExportViewModel IsNot Nothing Then
                Return Me.LKExportViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' The key can be changed only on a loaded model, and a change marks the item modified
            ' like any other column.
            If Me.ItemModel Is Nothing Then Return
            Dim oldVal = Me.ItemModel.ExportID
            If ChangePropertyValue(Me.ItemModel.ExportID, value,
                                   "ExportID") Then
                RaisePropertyChanged("ExportID")
            End If
            Me.ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            ' PropertyModified receives the previous key so that listeners can tell which record
            ' the change came from.
            PropertyModified("ExportID", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Label falls back to "Export ID".
    ''' </summary>
    Public ReadOnly Property ExportID_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExportID", ret) Then
                ret = XperiosLanguage.GetLanguageString("ExportID", "Export ID")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' With visibility unspecified the key is shown in both view modes.
    ''' </summary>
    Public ReadOnly Property ExportID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip falls back to "Enter Export ID".
    ''' </summary>
    Public ReadOnly Property ExportID_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("ExportID")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("ExportID_ToolTip", "Enter Export ID")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Display text for ExportType after any user-code formatting. For example, ExportType holding
    ''' the Csv value yields "CSV"; a null or unlisted value matches no case and yields "".
    ''' </summary>
    Public ReadOnly Property ExportType_Formatted As String
        Get
            Dim ret As String = ""
            ' UserGetFormattedValue fills ret and returns True when user code formats the value
            ' itself; the built-in names are used only when it returns False.
            If Not UserGetFormattedValue("ExportType", ret) Then
                Select Case Me.ExportType
                    Case ExportModel.ExportTypeEnum.Text
                        ret = "Text"
                    Case ExportModel.ExportTypeEnum.Csv
                        ret = "CSV"
                    Case ExportModel.ExportTypeEnum.Report
                        ret = "Report"
                    Case Else
                        ret = ""
                End Select
            End If
            Return ret
        End Get
    End Property

''' <summary>
''' Export type stored as a nullable integer of ExportTypeEnum values. With neither model nor lookup
''' the getter returns 0 rather than Nothing.
''' </summary>
<VSEditor("tblExport", "ExportType")>
Public Property ExportType As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CInt(ExportModel.ExportTypeEnum.Text)
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ExportType
            ElseIf Me.LKExportViewModel IsNot Nothing Then
                ' The lookup is asked for Integer?, so a missing lookup value can come back as
                ' Nothing.
                Return Me.LKExportViewModel.GetValue(Of Integer?)("ExportType")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer?)
            ' A null type is ignored, so the stored type cannot be cleared through this setter.
            If Not value.HasValue Then Return

            If Me.ItemModel Is Nothing Then Return
            Dim oldVal As Integer? = Me.ItemModel.ExportType
            ' Value is passed unwrapped because HasValue was checked above.
            If ChangePropertyValue(Me.ItemModel.ExportType, value.Value,
                                   "ExportType") Then
                RaisePropertyChanged("ExportType")
                ' ExportType_Formatted is derived from ExportType, so it is re-announced together
                ' with it.
                RaisePropertyChanged("ExportType_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            ' oldVal is typed Integer? so that the previous value reaches PropertyModified
            ' unchanged.
            PropertyModified("ExportType", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Label falls back to "Export Type".
    ''' </summary>
    Public ReadOnly Property ExportType_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExportType", ret) Then
                ret = XperiosLanguage.GetLanguageString("ExportType", "Export Type")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' In Summary mode a type of 0 hides the field. A null type makes the comparison Nothing, which
    ''' If treats as False, so the field is then shown.
    ''' </summary>
    Public ReadOnly Property ExportType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        If Me.ExportType = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Text option alone; the option is shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ExportType_Text_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportType_Text")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the CSV option alone, shown by default.
    ''' </summary>
    Public ReadOnly Property ExportType_CSV_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportType_CSV")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Report option alone, shown by default.
    ''' </summary>
    Public ReadOnly Property ExportType_Report_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportType_Report")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


   ''' <summary>
   ''' Tooltip falls back to "Enter Export Type".
   ''' </summary>
   Public ReadOnly Property ExportType_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("ExportType")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("ExportType_ToolTip", "Enter Export Type")
            Return ret
        End Get
    End Property

''' <summary>
''' Key of the query this export uses. It is read from the model, else the lookup's "QueryID" value,
''' else Guid.Empty; the QueryID_* properties below describe the selected query.
''' </summary>
<VSEditor("tblExport", "QueryID")>
Public Property QueryID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.QueryID
            ElseIf Me.LKExportViewModel IsNot Nothing Then
                Return Me.LKExportViewModel.GetValue(Of Guid)("QueryID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Without a loaded model the new key is dropped, so the referenced query cannot
            ' change.
            If Me.ItemModel Is Nothing Then Return
            Dim oldVal = Me.ItemModel.QueryID
            If ChangePropertyValue(Me.ItemModel.QueryID, value,
                                   "QueryID") Then
                RaisePropertyChanged("QueryID")
                RaisePropertyChanged("QueryID_QueryIDLK")
            End If
            ' Changing the query marks the item and, when attached, the collection as modified,
            ' even when the key is unchanged.
            Me.ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("QueryID", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Label falls back to "Query ID".
    ''' </summary>
    Public ReadOnly Property QueryID_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("QueryID", ret) Then
                ret = XperiosLanguage.GetLanguageString("QueryID", "Query ID")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' With visibility unspecified the query key is shown in both view modes.
    ''' </summary>
    Public ReadOnly Property QueryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip falls back to "Enter Query ID".
    ''' </summary>
    Public ReadOnly Property QueryID_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("QueryID")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("QueryID_ToolTip", "Enter Query ID")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Typed view of LKViewModel; this is the lookup every column getter falls back to when
    ''' ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKExportViewModel As LKExportViewModel
        Get
            Return CType(LKViewModel, LKExportViewModel)
        End Get
    End Property
    ''' <summary>
    ''' The root comes from the parent collection, so a standalone item reports Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            Return Me.ParentCollection?.RootViewModel
        End Get
    End Property
    ''' <summary>
    ''' Description of the selected query, or Nothing when QueryID_QueryLK is Nothing; the value is
    ''' display-only and has no setter.
    ''' </summary>
    <VSEditor("tblQuery", "QueryDsc", MaxLength:=100)>
    Public ReadOnly Property QueryID_QueryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(QueryDsc Value)"
            End If
            Return QueryID_QueryLK?.QueryDsc
        End Get
    End Property
    ''' <summary>
    ''' User code can relabel this field under "QueryID_QueryDsc"; otherwise the query's shared
    ''' language key "QueryDsc" applies.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryDsc_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("QueryID_QueryDsc", ret) Then
                ret = XperiosLanguage.GetLanguageString("QueryDsc", "Query")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Summary mode hides the query description when it is empty or no query lookup is present,
    ''' since Nothing compares equal to "".
    ''' </summary>
    Public ReadOnly Property QueryID_QueryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        If Me.QueryID_QueryDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Full description of the selected query, taken from its lookup entry.
    ''' </summary>
    <VSEditor("tblQuery", "QueryFullDsc", MaxLength:=4000)>
    Public ReadOnly Property QueryID_QueryFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(QueryFullDsc Value)"
            End If
            Return QueryID_QueryLK?.QueryFullDsc
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the language key "QueryFullDsc" with "Query Full" as default text.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryFullDsc_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("QueryID_QueryFullDsc", ret) Then
                ret = XperiosLanguage.GetLanguageString("QueryFullDsc", "Query Full")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Blank or missing full descriptions are hidden in Summary mode.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        If Me.QueryID_QueryFullDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Share flag of the selected query, read from its lookup entry through the null-conditional
    ''' operator.
    ''' </summary>
    <VSEditor("tblQuery", "Share")>
    Public ReadOnly Property QueryID_Share As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return QueryID_QueryLK?.Share
        End Get
    End Property
    ''' <summary>
    ''' Label under the shared language key "Share".
    ''' </summary>
    Public ReadOnly Property QueryID_Share_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("QueryID_Share", ret) Then
                ret = XperiosLanguage.GetLanguageString("Share", "Share")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' With visibility unspecified the share flag is shown in both view modes.
    ''' </summary>
    Public ReadOnly Property QueryID_Share_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_Share")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Query type of the selected query, as an integer of QueryTypeEnum values; design mode shows
    ''' General.
    ''' </summary>
    <VSEditor("tblQuery", "QueryType")>
    Public ReadOnly Property QueryID_QueryType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return CInt(QueryModel.QueryTypeEnum.General)
            End If
            Return QueryID_QueryLK?.QueryType
        End Get
    End Property
    ''' <summary>
    ''' Maps the query type to display text after any user-code formatting, for example
    ''' MarketingList to "Marketing List"; unlisted values yield "".
    ''' </summary>
    Public ReadOnly Property QueryID_QueryType_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue("QueryID_QueryType", ret) Then
                Select Case Me.QueryID_QueryType
                    Case QueryModel.QueryTypeEnum.General
                        ret = "General Query"
                    Case QueryModel.QueryTypeEnum.Report
                        ret = "Report"
                    Case QueryModel.QueryTypeEnum.MarketingList
                        ret = "Marketing List"
                    Case Else
                        ret = ""
                End Select
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Label falls back to "Query Type" under key "QueryType".
    ''' </summary>
    Public ReadOnly Property QueryID_QueryType_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("QueryID_QueryType", ret) Then
                ret = XperiosLanguage.GetLanguageString("QueryType", "Query Type")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property QueryID_QueryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        ' The summary hides the field when the type is unset (0).
                        If Me.QueryID_QueryType = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the General option alone, shown by default.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryType_General_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryType_General")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Report option alone, shown by default.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryType_Report_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryType_Report")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Marketing List option alone, shown by default.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryType_MarketingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryType_MarketingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tags of the selected query, display-only and read from its lookup entry.
    ''' </summary>
    <VSEditor("tblQuery", "Tags", MaxLength:=4000)>
    Public ReadOnly Property QueryID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If
            Return QueryID_QueryLK?.Tags
        End Get
    End Property
    ''' <summary>
    ''' Label under the shared key "Tags".
    ''' </summary>
    Public ReadOnly Property QueryID_Tags_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("QueryID_Tags", ret) Then
                ret = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Summary mode hides empty or missing tags.
    ''' </summary>
    Public ReadOnly Property QueryID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        If Me.QueryID_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Author of the selected query, display-only and read from its lookup entry.
    ''' </summary>
    <VSEditor("tblQuery", "Author", MaxLength:=128)>
    Public ReadOnly Property QueryID_Author As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Author Value)"
            End If
            Return QueryID_QueryLK?.Author
        End Get
    End Property
    ''' <summary>
    ''' Label under the shared key "Author".
    ''' </summary>
    Public ReadOnly Property QueryID_Author_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("QueryID_Author", ret) Then
                ret = XperiosLanguage.GetLanguageString("Author", "Author")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Summary mode hides an empty or missing author.
    ''' </summary>
    Public ReadOnly Property QueryID_Author_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_Author")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        If Me.QueryID_Author = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SQL text of the selected query, display-only and read from its lookup entry.
    ''' </summary>
    <VSEditor("tblQuery", "QuerySQL", MaxLength:=10000)>
    Public ReadOnly Property QueryID_QuerySQL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(QuerySQL Value)"
            End If
            Return QueryID_QueryLK?.QuerySQL
        End Get
    End Property
    ''' <summary>
    ''' Label falls back to "Query SQL".
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySQL_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("QueryID_QuerySQL", ret) Then
                ret = XperiosLanguage.GetLanguageString("QuerySQL", "Query SQL")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Summary mode hides empty SQL text; other modes show it unless user code hides it.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySQL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySQL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        If Me.QueryID_QuerySQL = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Section of the selected query as an integer of QuerySectionENum values; design mode shows
    ''' System.
    ''' </summary>
    <VSEditor("tblQuery", "QuerySection")>
    Public ReadOnly Property QueryID_QuerySection As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return CInt(QueryModel.QuerySectionENum.System)
            End If
            Return QueryID_QueryLK?.QuerySection
        End Get
    End Property
    ''' <summary>
    ''' Maps each section value to its display name after any user-code formatting, for example
    ''' ExamsSessions to "Exam Sessions"; values outside the listed cases yield "".
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue("QueryID_QuerySection", ret) Then
                Select Case Me.QueryID_QuerySection
                    Case QueryModel.QuerySectionENum.System
                        ret = "System"
                    Case QueryModel.QuerySectionENum.Finance
                        ret = "Finance"
                    Case QueryModel.QuerySectionENum.CRM
                        ret = "CRM"
                    Case QueryModel.QuerySectionENum.Pupils
                        ret = "Pupils"
                    Case QueryModel.QuerySectionENum.Teachers
                        ret = "Teachers"
                    Case QueryModel.QuerySectionENum.Resources
                        ret = "Resources"
                    Case QueryModel.QuerySectionENum.Schools
                        ret = "Schools"
                    Case QueryModel.QuerySectionENum.Consultation
                        ret = "Consultation"
                    Case QueryModel.QuerySectionENum.Contacts
                        ret = "Contacts"
                    Case QueryModel.QuerySectionENum.Debtors
                        ret = "Debtors"
                    Case QueryModel.QuerySectionENum.Events
                        ret = "Events"
                    Case QueryModel.QuerySectionENum.Auditions
                        ret = "Auditions"
                    Case QueryModel.QuerySectionENum.ExamsSessions
                        ret = "Exam Sessions"
                    Case QueryModel.QuerySectionENum.Study
                        ret = "Study"
                    Case QueryModel.QuerySectionENum.Groups
                        ret = "Groups"
                    Case Else
                        ret = ""
                End Select
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Label falls back to "Query Section".
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("QueryID_QuerySection", ret) Then
                ret = XperiosLanguage.GetLanguageString("QuerySection", "Query Section")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Summary mode treats System like an unset section and hides the field for it, while every
    ''' other section is shown.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        If Me.QueryID_QuerySection = QueryModel.QuerySectionENum.System Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The per-section visibility properties each default to shown and differ only in the user-code
    ''' key they pass, here "QueryID_QuerySection_System".
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_System_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_System")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Finance option, shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Finance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Finance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CRM option, shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_CRM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_CRM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Pupils option, shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Teachers option, shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Teachers_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Teachers")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Resources option, shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Resources_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Resources")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Schools option, shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Schools_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Schools")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Consultation option, shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Consultation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Consultation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contacts option, shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Contacts_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Contacts")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Debtors option, shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Debtors_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Debtors")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Events option, shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Events_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Auditions option, shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Auditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Exam Sessions option, under the key spelled "ExamsSessions", shown unless user code hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_ExamsSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_ExamsSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Study option, shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Study_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Groups option, shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Groups")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Sub-section text of the selected query, display-only and read from its lookup entry.
    ''' </summary>
    <VSEditor("tblQuery", "QuerySubSection", MaxLength:=128)>
    Public ReadOnly Property QueryID_QuerySubSection As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(QuerySubSection Value)"
            End If
            Return QueryID_QueryLK?.QuerySubSection
        End Get
    End Property
    ''' <summary>
    ''' Label falls back to "Query Sub Section".
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySubSection_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("QueryID_QuerySubSection", ret) Then
                ret = XperiosLanguage.GetLanguageString("QuerySubSection", "Query Sub Section")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Summary mode hides an empty or missing sub-section.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySubSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySubSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        If Me.QueryID_QuerySubSection = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Shares the "Archive" language key with the export's own Archive label, so one translation
    ''' covers both; user code can still relabel this one separately under "QueryID_Archive".
    ''' </summary>
    Public ReadOnly Property QueryID_Archive_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("QueryID_Archive", ret) Then
                ret = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' With visibility unspecified the query's archive field is shown in both view modes.
    ''' </summary>
    Public ReadOnly Property QueryID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'User code check
                    If Me.ViewMode = ViewModeEnum.Summary Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


#Region "User Region 2"

#End Region

End Class
