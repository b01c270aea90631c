' Wraps one TableColumnEnumValues record (a column ID, an enum value, its descriptions and the
' record's own ID) for editing inside a list of such items. Each data property reads from a
' design-time placeholder, then the loaded item model, then the lookup view model. Setters write
' only into the item model, mark the item and, when attached, its parent collection as modified,
' and report the old value. Per-field label, visibility and tooltip properties let user-code hooks
' override a default. Loading fetches the record through the proxy and then runs the linked-table
' and after-get steps; saving runs before-update, update and after-update steps in turn, then
' pushes a sync copy.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' One list item; its state lives in ItemModelBase, LKViewModel and ParentListCollection inherited
''' from ListModifyItemBaseViewModel, and the typed properties below only cast those.
''' </summary>
Public Class TableColumnEnumValuesViewModel
    Inherits ListModifyItemBaseViewModel

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Returns the base ParentListCollection as the specific collection type; it is Nothing when
    ''' the item was built without a parent, which is why the parent-view properties below use ?. on
    ''' it.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As TableColumnEnumValuesViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

#Region "Tortenix.Core - TableColumnEnumValues Item Model"

    ''' <summary>
    ''' Nothing until a record is loaded or passed to the constructor; while Nothing, every data
    ''' getter falls back to the lookup view model and every setter does nothing.
    ''' </summary>
    Public Property ItemModel As TableColumnEnumValuesModel
        Get
            Return ItemModelBase
        End Get
        Set(value As TableColumnEnumValuesModel)
            Me.ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Tortenix.Core - TableColumnEnumValues Item Properties - ColumnID"
    <VSEditor("tblTableColumnEnumValues", "ColumnID")>
    Public Property ColumnID As Guid
        Get
            ' Design mode returns Guid.Empty so a designer can render the field without any data
            ' source.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ColumnID
            ElseIf LKTableColumnEnumValuesViewModel IsNot Nothing Then
                ' Read by column name from the lookup row when no full item model is present.
                Return LKTableColumnEnumValuesViewModel.GetValue(Of Guid)("ColumnID")
            End If
            ' Nothing for a Guid is its default, so with neither a model nor a lookup this returns
            ' Guid.Empty.
            Return Nothing
        End Get
        Set(value As Guid)
            ' Without an item model the assignment is silently dropped, even when a lookup view
            ' model exists.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.ColumnID
                ' Notifications are raised only when ChangePropertyValue reports a change;
                ' ColumnID also raises ColumnID_ColumnIDLK so a bound display derived from this ID
                ' refreshes too.
                If Me.ChangePropertyValue(ItemModel.ColumnID, value, "ColumnID") = True Then
                    Me.RaisePropertyChanged("ColumnID")
                    Me.RaisePropertyChanged("ColumnID_ColumnIDLK")
                End If
                ' Runs whether or not the value changed, so assigning the current value still
                ' marks the model, the item and, if attached, the list as modified.
                ItemModel.MarkAsModified()
                ' Only attached items propagate the dirty flag to the parent collection; a
                ' detached item stays dirty on its own.
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' OldValue was captured before ChangePropertyValue ran, so PropertyModified
                ' receives the true prior value.
                Me.PropertyModified(Of Guid)("ColumnID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ColumnID_Label As String
        Get
            Dim Result As String = ""
            ' A user-code label wins when UserGetLabelDsc returns True and fills Result; otherwise
            ' the language table is asked, with the English text as the fallback.
            If UserGetLabelDsc("ColumnID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ColumnID", "Column ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ColumnID_Visible As Boolean
        Get
            ' Hidden maps to False, Visible and Enabled both map to True in every view mode for
            ' this field, and any other enum value ends at the final Return False.
            Select Case UserCodeCheckVisibility("ColumnID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InsertMode Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ColumnID_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ColumnID")
            ' In VB a Nothing string compares equal to "", so this turns a Nothing tooltip from
            ' UserDefinedToolTip into an empty string.
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

#End Region

#Region "Tortenix.Core - TableColumnEnumValues Item Properties - Description"
    <VSEditor("tblTableColumnEnumValues", "Description", MaxLength:=100)>
    Public Property Description As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Description Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Description
            ElseIf LKTableColumnEnumValuesViewModel IsNot Nothing Then
                Return LKTableColumnEnumValuesViewModel.GetValue(Of String)("Description")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored so a binding cannot clear the field to Nothing; an empty string
            ' is still stored.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Description
                If Me.ChangePropertyValue(ItemModel.Description, value, "Description") = True Then
                    Me.RaisePropertyChanged("Description")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of String)("Description", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Description_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Description", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Description_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InsertMode Then
                        ' In insert mode an Enabled field is hidden while empty: a new record with
                        ' Description "" (or Nothing, which VB treats as "") gives False, and
                        ' after it is set to "abc" gives True.
                        If Me.Description = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Description_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Description")
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

#End Region

#Region "Tortenix.Core - TableColumnEnumValues Item Properties - EnumDescription"
    ''' <summary>
    ''' MaxLength here and on EnumValue is metadata for the VSEditor attribute; the setter itself
    ''' does not enforce it.
    ''' </summary>
    <VSEditor("tblTableColumnEnumValues", "EnumDescription", MaxLength:=100)>
    Public Property EnumDescription As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EnumDescription Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EnumDescription
            ElseIf LKTableColumnEnumValuesViewModel IsNot Nothing Then
                Return LKTableColumnEnumValuesViewModel.GetValue(Of String)("EnumDescription")
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.EnumDescription
                If Me.ChangePropertyValue(ItemModel.EnumDescription, value, "EnumDescription") = True Then
                    Me.RaisePropertyChanged("EnumDescription")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of String)("EnumDescription", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EnumDescription_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("EnumDescription", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("EnumDescription", "Enum Description")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property EnumDescription_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EnumDescription")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InsertMode Then
                        ' Same insert-mode rule as Description: hidden while EnumDescription is
                        ' empty or Nothing.
                        If Me.EnumDescription = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EnumDescription_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("EnumDescription")
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

#End Region

#Region "Tortenix.Core - TableColumnEnumValues Item Properties - EnumValue"
    <VSEditor("tblTableColumnEnumValues", "EnumValue", MaxLength:=20)>
    Public Property EnumValue As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EnumValue Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EnumValue
            ElseIf LKTableColumnEnumValuesViewModel IsNot Nothing Then
                Return LKTableColumnEnumValuesViewModel.GetValue(Of String)("EnumValue")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored, as for the other string fields.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.EnumValue
                If Me.ChangePropertyValue(ItemModel.EnumValue, value, "EnumValue") = True Then
                    Me.RaisePropertyChanged("EnumValue")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of String)("EnumValue", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EnumValue_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("EnumValue", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("EnumValue", "Enum Value")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property EnumValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EnumValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InsertMode Then
                        ' Same insert-mode rule: hidden while EnumValue is empty or Nothing.
                        If Me.EnumValue = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EnumValue_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("EnumValue")
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

#End Region

#Region "Tortenix.Core - TableColumnEnumValues Item Properties - TableColumnEnumID"
    ''' <summary>
    ''' The record's key; the parameterless GetItemAsync and the sync delete both use it.
    ''' </summary>
    <VSEditor("tblTableColumnEnumValues", "TableColumnEnumID")>
    Public Property TableColumnEnumID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TableColumnEnumID
            ElseIf LKTableColumnEnumValuesViewModel IsNot Nothing Then
                ' The lookup row holds the key under the column name "ID", not
                ' "TableColumnEnumID".
                Return LKTableColumnEnumValuesViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.TableColumnEnumID
                ' Unlike ColumnID, no extra lookup-display notification is raised for the key.
                If Me.ChangePropertyValue(ItemModel.TableColumnEnumID, value, "TableColumnEnumID") = True Then
                    Me.RaisePropertyChanged("TableColumnEnumID")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Guid)("TableColumnEnumID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TableColumnEnumID_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TableColumnEnumID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TableColumnEnumID", "Table Column Enum ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TableColumnEnumID_Visible As Boolean
        Get
            ' Like ColumnID, Enabled yields True both in and out of insert mode.
            Select Case UserCodeCheckVisibility("TableColumnEnumID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InsertMode Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TableColumnEnumID_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("TableColumnEnumID")
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

#End Region

#Region "Lookup ViewModel Properties"

    ''' <summary>
    ''' Casts the inherited LKViewModel, which is set by the constructor argument or replaced by
    ''' InitLookupViewModel.
    ''' </summary>
    Public ReadOnly Property LKTableColumnEnumValuesViewModel As LKTableColumnEnumValuesViewModel
        Get
            Return LKViewModel
        End Get
    End Property

#End Region

#Region "ParentView Properties"

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Nothing when the item has no parent collection, rather than throwing.
            Return ParentCollection?.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            Return ParentCollection?.ParentContainerViewModel
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Fields are assigned before the item is added to the parent's VmList and before
    ''' InitialiseViewModel runs, so both see a fully populated item; passing Attach as True
    ''' requires a non-Nothing ParentCollection.
    ''' </summary>
    Public Sub New(ParentCollection As TableColumnEnumValuesViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        MyBase.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "TableColumnEnumValuess"
        InitialiseViewModel()
    End Sub

#Region "Base Methods"

    ''' <summary>
    ''' Replaces LKViewModel with a lookup view model over a new, empty lookup model.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim NewVm As New LKTableColumnEnumValuesViewModel With {
            .LKTableColumnEnumValuesModel = New LKTableColumnEnumValuesModel
        }
        Me.LKViewModel = NewVm
    End Sub

    ''' <summary>
    ''' Fetches only when no item model is held; otherwise returns a new default reply without
    ''' contacting the server, so repeated calls are cheap.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            Dim R As ServerReplyContext = Await GetItemAsync()
            Return R
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Uses the current TableColumnEnumID, which with no item model comes from the lookup row's
        ' "ID" and with neither source is Guid.Empty.
        Return Await GetItemAsync(TableColumnEnumID, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports no update is needed, a new default reply is returned
        ' and no fetch, hook or model change happens.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

        ' Lookups are loaded here only for a standalone item; an item inside a collection skips
        ' this step.
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()

        'Handle BeforeGetItem
        BeforeGetItem()

        ' The proxy is built with UseMaster and False; SaveDataAsync builds it the same way.
        Dim Proxy As New TableColumnEnumValuesProxy(Me.UseMaster, False)
        Dim Reply As ServerModelReplyContext(Of TableColumnEnumValuesModel) = Await Proxy.GetTableColumnEnumValuesAsync(ID)

        If Reply.Success = True Then
            ' A successful call that returns no record is turned into a failure carrying an error
            ' that names the ID, and the existing item model is left unchanged.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext($"TableColumnEnumValues with ID {ID} not found", "", "")
                Return Reply.ToServerReplyContext
            End If

            'No DataTransformation After Get...
            Me.ItemModel = Reply.Model

            'Load Linked Tables
            Await LoadLinkedTablesAsync()

            'Handle AfterGetItem
            Await AfterGetItemAsync()
            ' Cleared after the linked-table and after-get steps so that changes they make do not
            ' leave a freshly loaded item marked dirty.
            Me.Modified = False
        End If
        Return Reply.ToServerReplyContext
    End Function

    'Any ChildTables should be Loaded Here...
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Returns a completed default reply; there are no child tables to load.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Same completed default reply; GetItemAsync awaits this after setting the item model.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Each step runs only if the previous one succeeded; the returned reply is from the first
        ' failing step or, if all succeed, from AfterUpdateUserCodeAsync.
        Dim Result As ServerReplyContext = Await BeforeUpdateUserCodeAsync()

        If Result.Success Then

            Dim Proxy As New TableColumnEnumValuesProxy(Me.UseMaster, False)
            Result = Await Proxy.UpdateTableColumnEnumValuesAsync(ItemModel)
            If Result.Success Then

                Result = Await AfterUpdateUserCodeAsync()
                If Result.Success Then
                    ' Modified is cleared and the sync copy sent only when the update and both
                    ' hooks succeed; the outcome of UpdateLKDataAsync does not change the returned
                    ' reply.
                    Me.Modified = False
                    Await UpdateLKDataAsync(Proxy)
                End If
            End If
        End If
        Return Result
    End Function

    Public Async Function UpdateLKDataAsync(TableColumnEnumValuesProxy As TableColumnEnumValuesProxy) As Task
        ' An added or modified record is sent as a new model copying the five fields through this
        ' view model's getters, which read the item model since it is set; a deleted record sends
        ' only its key; a record in neither state sends nothing.
        If Me.ItemModel.WasAddedOrModified Then
            Await TableColumnEnumValuesProxy.UpdateTableColumnEnumValuesToSyncAsync(True, New TableColumnEnumValuesModel With {
                .TableColumnEnumID = Me.TableColumnEnumID,
                .ColumnID = Me.ColumnID,
                .EnumValue = Me.EnumValue,
                .EnumDescription = Me.EnumDescription,
                .Description = Me.Description
            })
        ElseIf Me.ItemModel.WasDeleted Then
            ' The deletion is identified only by TableColumnEnumID.
            Await TableColumnEnumValuesProxy.DeleteTableColumnEnumValuesToSyncAsync(True, Me.TableColumnEnumID)
        End If
    End Function

#End Region

    ''' <summary>
    ''' There are no lookups to load, so this sets LookupsLoaded and returns True, which
    ''' GetItemAsync then assigns back to LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
End Class


#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
