' Presents one table-definition record for viewing and editing, together with its list of column
' view models and those columns' enum values. Each bound property reads from the loaded ItemModel,
' falls back to the lookup view model when only a lookup is loaded, and returns fixed placeholders
' in design mode; setters write through ChangePropertyValue, raise notifications and report the
' change. GetItemAsync loads lookups, calls BeforeGetItem, fetches the model through TableProxy,
' then loads the columns and clears Modified. SaveDataAsync wraps the update in user-code hooks,
' then mirrors the record and each column to the sync table and refreshes the shared lookup list.
' Toolbar commands add and remove columns and enum values, with button visibility worked out from
' the current selection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Public Class TableViewModel
    Inherits RecordCardBaseViewModel(Of TableModel)

    ''' <summary>
    ''' Getter precedence is design mode first (always False), then the loaded ItemModel, then the
    ''' lookup row read by the column name "LargeTable", and False when neither exists. The setter
    ''' does nothing when no ItemModel is loaded, so an instance holding only a lookup cannot be
    ''' edited.
    ''' </summary>
    <VSEditor("tblTable", "LargeTable")>
    Public Property LargeTable As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LargeTable
            ElseIf LKTableViewModel IsNot Nothing Then
                Return LKTableViewModel.GetValue(Of Boolean)("LargeTable")
            End If
            Return False
        End Get
        Set(Value As Boolean)
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue so PropertyModified
                ' receives the value from before the edit.
                Dim OldValue As Boolean = ItemModel.LargeTable
                If ChangePropertyValue(Of Boolean)(ItemModel.LargeTable, Value, "LargeTable") Then
                    RaisePropertyChanged("LargeTable")
                End If
                ' PropertyModified runs even when ChangePropertyValue reports no change, while the
                ' notification above is raised only on a real change.
                PropertyModified(Of Boolean)("LargeTable", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Value for label associated with the LargeTable property
    ''' </summary>
    Public ReadOnly Property LargeTable_Label As String
        Get
            Dim StrDesc As String = ""

            ' A label supplied by user code through StrDesc takes priority; otherwise the language
            ' table is asked, with the English text as the default.
            If Not UserGetLabelDsc("LargeTable", StrDesc) Then
                StrDesc = XperiosLanguage.GetLanguageString("LargeTable", "Large Table")
            End If
            Return StrDesc
        End Get
    End Property

    Public ReadOnly Property LargeTable_Visible As Boolean
        Get
            ' User code decides visibility; any result other than the three listed values hides
            ' the field.
            Select Case UserCodeCheckVisibility("LargeTable")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsViewMode
                    If Me.ViewMode <> Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Editing Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property LargeTable_ToolTip As String
        Get

            ' An empty user-defined tooltip counts as none and falls back to the language string.
            Dim ToolTip As String = UserDefinedToolTip("LargeTable")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("LargeTable_ToolTip", "Set if a large table that is split when performing a full sync")
            End If

            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' Same read and write pattern as LargeTable: design mode gives False, ItemModel wins over the
    ''' lookup row, and edits are ignored without an ItemModel.
    ''' </summary>
    <VSEditor("tblTable", "SharedTable")>
    Public Property SharedTable As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SharedTable
            ElseIf LKTableViewModel IsNot Nothing Then
                Return LKTableViewModel.GetValue(Of Boolean)("SharedTable")
            End If
            Return False
        End Get
        Set(Value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.SharedTable
                If ChangePropertyValue(Of Boolean)(ItemModel.SharedTable, Value, "SharedTable") Then
                    RaisePropertyChanged("SharedTable")
                End If
                PropertyModified(Of Boolean)("SharedTable", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Value for label associated with the SharedTable property
    ''' </summary>
    Public ReadOnly Property SharedTable_Label As String
        Get
            Dim StrDesc As String = ""

            If Not UserGetLabelDsc("SharedTable", StrDesc) Then
                StrDesc = XperiosLanguage.GetLanguageString("SharedTable", "Shared Table")
            End If
            Return StrDesc
        End Get
    End Property

    Public ReadOnly Property SharedTable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SharedTable")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsViewMode
                    If Me.ViewMode <> Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Editing Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property SharedTable_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip("SharedTable")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("SharedTable_ToolTip", "Set if data stored in customer and Master database")
            End If

            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' The lookup row stores this key under the name "ID", not "TableID".
    ''' </summary>
    <VSEditor("tblTable", "TableID")>
    Public Property TableID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TableID
            ElseIf LKTableViewModel IsNot Nothing Then
                Return LKTableViewModel.GetValue(Of Guid)("ID")
            End If
            Return New Guid()
        End Get
        Set(Value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.TableID
                If ChangePropertyValue(Of Guid)(ItemModel.TableID, Value, "TableID") Then
                    RaisePropertyChanged("TableID")
                    ' A second notification is raised so that anything bound to the TableID lookup
                    ' display refreshes along with the raw ID.
                    RaisePropertyChanged("TableID_TableIDLK")
                End If
                PropertyModified(Of Guid)("TableID", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Value for label associated with the TableID property
    ''' </summary>
    Public ReadOnly Property TableID_Label As String
        Get
            Dim StrDesc As String = ""

            If Not UserGetLabelDsc("TableID", StrDesc) Then
                StrDesc = XperiosLanguage.GetLanguageString("TableID", "Table ID")
            End If
            Return StrDesc
        End Get
    End Property

    Public ReadOnly Property TableID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TableID")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsViewMode
                    If Me.ViewMode <> Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Editing Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property TableID_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip("TableID")

            If ToolTip = "" Then
                ToolTip = ""
            End If

            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' MaxLength 128 is passed to the editor attribute. With neither model loaded the getter
    ''' returns Nothing rather than an empty string.
    ''' </summary>
    <VSEditor("tblTable", "TableName", MaxLength:=128)>
    Public Property TableName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TableName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TableName
            ElseIf LKTableViewModel IsNot Nothing Then
                Return LKTableViewModel.GetValue(Of String)("TableName")
            End If
            Return Nothing
        End Get
        Set(Value As String)
            ' Assigning Nothing is ignored and leaves the stored name unchanged, whereas an empty
            ' string is stored.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.TableName
                    If ChangePropertyValue(Of String)(ItemModel.TableName, Value, "TableName") Then
                        RaisePropertyChanged("TableName")
                    End If
                    PropertyModified(Of String)("TableName", OldValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Value for label associated with the TableName property
    ''' </summary>
    Public ReadOnly Property TableName_Label As String
        Get
            Dim StrDesc As String = ""

            If Not UserGetLabelDsc("TableName", StrDesc) Then
                StrDesc = XperiosLanguage.GetLanguageString("TableName", "Table Name")
            End If
            Return StrDesc
        End Get
    End Property

    Public ReadOnly Property TableName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TableName")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsViewMode
                    ' Only in Viewing mode is an empty name hidden. VB string equality treats
                    ' Nothing as "", so a record whose TableName is Nothing is also hidden in
                    ' Viewing mode, but shown in every other mode.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Viewing Then
                        If Me.TableName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property TableName_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip("TableName")

            If ToolTip = "" Then
                ToolTip = ""
            End If

            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter stored code into display text unless user code supplies its own. For
    ''' example "R" gives "Record Card", while an unlisted code such as "X" or a Nothing value gives
    ''' "".
    ''' </summary>
    Public ReadOnly Property TableType_Formatted As String
        Get
            Dim ValueDsc As String = ""

            If Not UserGetFormattedValue("TableType", ValueDsc) Then
                If Me.TableType Is Nothing Then
                    ValueDsc = ""
                Else
                    Select Case Me.TableType
                        Case "L"
                            ValueDsc = "List"

                        Case "R"
                            ValueDsc = "Record Card"

                        Case "S"
                            ValueDsc = "Single Card"

                        Case Else
                            ValueDsc = ""

                    End Select
                End If
            End If
            Return ValueDsc
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 holds the single-letter code that TableType_Formatted decodes. Design mode shows
    ''' "L" so the formatted text reads "List".
    ''' </summary>
    <VSEditor("tblTable", "TableType", MaxLength:=1)>
    Public Property TableType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "L"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TableType
            ElseIf LKTableViewModel IsNot Nothing Then
                Return LKTableViewModel.GetValue(Of String)("TableType")
            End If
            Return Nothing
        End Get
        Set(Value As String)
            ' As with TableName, Nothing is ignored rather than stored.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.TableType
                    If ChangePropertyValue(Of String)(ItemModel.TableType, Value, "TableType") Then
                        RaisePropertyChanged("TableType")
                        ' TableType_Formatted is derived from this value, so it needs its own
                        ' notification whenever the code changes.
                        RaisePropertyChanged("TableType_Formatted")
                    End If
                    PropertyModified(Of String)("TableType", OldValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Value for label associated with the TableType property
    ''' </summary>
    Public ReadOnly Property TableType_Label As String
        Get
            Dim StrDesc As String = ""

            If Not UserGetLabelDsc("TableType", StrDesc) Then
                StrDesc = XperiosLanguage.GetLanguageString("TableType", "Table Type")
            End If
            Return StrDesc
        End Get
    End Property

    Public ReadOnly Property TableType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TableType")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsViewMode
                    ' Mirrors TableName_Visible: only an empty type in Viewing mode is hidden.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Viewing Then
                        If Me.TableType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Visibility of the individual "List" option, keyed separately from the TableType field.
    ''' VisibleAsViewMode shows it regardless of the current view mode.
    ''' </summary>
    Public ReadOnly Property TableType_List_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TableType_List")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsViewMode
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as TableType_List_Visible, applied to the "Record Card" option.
    ''' </summary>
    Public ReadOnly Property TableType_RecordCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TableType_RecordCard")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsViewMode
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as TableType_List_Visible, applied to the "Single Card" option.
    ''' </summary>
    Public ReadOnly Property TableType_SingleCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TableType_SingleCard")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsViewMode
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TableType_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip("TableType")

            If ToolTip = "" Then
                ToolTip = ""
            End If

            Return ToolTip

        End Get
    End Property


    ''' <summary>
    ''' Property value typically used for tabs and icons to show an abbreviation of the DisplayName
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            ' The order is the design placeholder, then GetAbbrv, then, if that is empty, the
            ' lookup's own abbreviation or one derived from DisplayName when no lookup is loaded.
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            End If
            Dim Abbrv As String = GetAbbrv()

            If Abbrv = "" Then
                If LKViewModel Is Nothing Then
                    Abbrv = Core.CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    Abbrv = LKViewModel.AbbrvDsc
                End If
            End If

            Return Abbrv

        End Get
    End Property

    ''' <summary>
    ''' Property value used to provide a user friendly value for Archive and Delete Decision Boxes
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            ' Fallback chain: GetDisplayName, then the lookup's DisplayName if a lookup exists,
            ' otherwise TableName with Nothing normalised to "". A newly added record with no name
            ' shows "Adding New Record", while an existing record with an empty name yields "".
            Dim DispName As String = GetDisplayName()

            If DispName = "" Then
                If LKViewModel Is Nothing Then
                    DispName = Me.TableName
                    If DispName Is Nothing Then
                        DispName = ""
                    End If
                    If DispName = "" Then
                        If ItemModel IsNot Nothing Then
                            If ItemModel.IsAdded Then
                                DispName = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    DispName = LKViewModel.DisplayName
                End If
            End If

            Return DispName

        End Get
    End Property

    ''' <summary>
    ''' Created in DefineDependantViewModels. The members below that dereference it need that step
    ''' to have run first.
    ''' </summary>
    Private _TableColumnViewModelCollection As TableColumnViewModelCollection
    Public Property TableColumnViewModelCollection As TableColumnViewModelCollection
        Get
            Return _TableColumnViewModelCollection
        End Get
        Set(value As TableColumnViewModelCollection)
            _TableColumnViewModelCollection = value
        End Set
    End Property
    ''' <summary>
    ''' The selection is held by the collection, not here, so setting this property moves the
    ''' collection's current item and vice versa.
    ''' </summary>
    Public Property CurrentTableColumnViewModel As TableColumnViewModel
        Get
            Return TableColumnViewModelCollection.CurrentListViewModel
        End Get
        Set(value As TableColumnViewModel)
            If ChangePropertyValue(Of TableColumnViewModel)(TableColumnViewModelCollection.CurrentListViewModel, value) Then
                RaisePropertyChanged("CurrentTableColumnViewModel")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The ViewModel of the LookupModel associated with the standard ItemModel.ID value in the ItemModel
    ''' </summary>
    Public ReadOnly Property LKTableViewModel As LKTableViewModel
        Get
            ' Exposes the base LKViewModel under its table-specific type. GetLookupItemAsync fills
            ' it with a LKTableViewModel.
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Set only through SetParentExtractViewModel.
    ''' </summary>
    Private _ParentExtractViewModel As TableViewModel
    Private Property ParentExtractViewModel As TableViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As TableViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property
#Region " Standard Designer Code "
    ''' <summary>
    ''' This constructor sets no parents and does not call InitialiseViewModel or DefineMenuToolBar.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' When ViewModel is omitted, the parent updateable view model also serves as ParentViewModel.
    ''' All parents and ComplexViewModel are assigned before InitialiseViewModel and
    ''' DefineMenuToolBar run.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ViewModel As IUpdateableViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = True)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Overrides Sub DefineDependantViewModels()
        ' The column collection is given this instance both as its updateable parent and as its
        ' view model.
        TableColumnViewModelCollection = New TableColumnViewModelCollection(Me, ParentContainerViewModel, Me, True)
    End Sub

    ''' <summary>
    ''' Clearing the columns here means a later load starts from an empty list. The result is always
    ''' True.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim result As Boolean = True

        TableColumnViewModelCollection.ClearCollection()

        Return result
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' DirectCast requires the argument to be a TableViewModel (or Nothing); any other type
        ' throws InvalidCastException.
        Me.ParentExtractViewModel = DirectCast(ParentExtractViewModel, TableViewModel)
    End Sub

    Protected Overrides Sub ClearDependencyLists()
        TableColumnViewModelCollection.ClearCollection()

    End Sub

    ''' <summary>
    ''' The column model is created by ItemModel, so it belongs to this table's model. ItemModel
    ''' must be loaded. Modified is set, and the refresh makes the last list entry current, which is
    ''' how the new column becomes selected.
    ''' </summary>
    Public Function AddTableColumn() As TableColumnViewModel
        Dim TableColumnModel As TableColumnModel = Me.ItemModel.AddTableColumn
        Dim ColumnVm As New TableColumnViewModel(Me.TableColumnViewModelCollection, True, TableColumnModel)
        Modified = True
        TableColumnViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.MakeCurrentLast)
        Return ColumnVm
    End Function

    ''' <summary>
    ''' Routing through the TableID setter gives the usual notifications and PropertyModified call,
    ''' and does nothing if ItemModel is not loaded.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        TableID = ID
    End Sub

#End Region
    ''' <summary>
    ''' Filled by LoadLookupsAsync. AvailableTableLK filters it under the key "Table" and returns
    ''' Nothing until lookups have been loaded.
    ''' </summary>
    Public Property TableLK As List(Of LKTableViewModel)

    Public ReadOnly Property AvailableTableLK As List(Of LKTableViewModel)
        Get
            If TableLK IsNot Nothing Then
                Return FilterLookup(Of LKTableViewModel)("Table", TableLK)
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property EnumExpanderHeader As String
        Get
            Return XperiosLanguage.GetLanguageString("EnumExpanderHeader", "Column Enums")
        End Get
    End Property

    Public Overrides Sub BeforeGetItem()

        MyBase.BeforeGetItem()

        ' GetItemAsync stores the caller's mask before calling this, so the mask sent to the proxy
        ' always ends as 1. For example, a caller passing 0 still gets columns, and a caller
        ' passing 6 loses bits 1 and 2.
        IncludeDependantsMask = 1 << 0

    End Sub

    ''' <summary>
    ''' Appends two groups after the base items: column add and remove, then enum add and remove,
    ''' each preceded by a separator. The visibility lambdas call ShowToolBarTool each time they are
    ''' evaluated, so button state follows the current selection.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddColumn", .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddColumn_ToolTip", "Add Column"), .ButtonPath = "ItemAdd",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddColumn")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RemoveColumn", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RemoveColumn_ToolTip", "Remove Column"), .ButtonPath = "ItemDelete",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveColumn")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep2", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddColumnEnum", .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddColumnEnum_ToolTip", "Add Column Enum"), .ButtonPath = "AddRecord",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddColumnEnum")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RemoveColumnEnum", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RemoveColumnEnum_ToolTip", "Remove Column Enum"), .ButtonPath = "DeleteRecord",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveColumnEnum")})

        Return ToolBarItems
    End Function

    ''' <summary>
    ''' AddColumn needs Editing mode only. RemoveColumn and AddColumnEnum also need a current
    ''' column, and RemoveColumnEnum further needs a current enum value inside that column. AndAlso
    ''' short-circuits, so a missing column is never dereferenced. Unknown keys go to the base
    ''' class.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "AddColumn"
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
                    Return True
                Else
                    Return False
                End If

            Case "RemoveColumn",
                 "AddColumnEnum"
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Editing AndAlso TableColumnViewModelCollection.CurrentListViewModel IsNot Nothing Then
                    Return True
                Else
                    Return False
                End If

            Case "RemoveColumnEnum"
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Editing AndAlso TableColumnViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso
                                     TableColumnViewModelCollection.CurrentListViewModel.TableColumnEnumValuesViewModelCollection.CurrentListViewModel IsNot Nothing Then
                    Return True
                Else
                    Return False
                End If

            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the overload below fetches by Me.ID.
        Me.ID = ID
        Dim Rc As ServerReplyContext = Await GetItemAsync(IncludeDependantsMask)

        Return Rc
    End Function

    ''' <summary>
    ''' Lookups are loaded and BeforeGetItem runs before the fetch, so the proxy receives the mask
    ''' BeforeGetItem forces. When UpdateRequiredAsync says no update is needed, nothing is fetched
    ''' and a new empty reply is returned.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
        Dim replyContext As ServerModelReplyContext(Of TableModel)

        Me.IncludeDependantsMask = IncludeDependantsMask

        If Await UpdateRequiredAsync() Then
            LookupsLoaded = Await LoadLookupsAsync()
            BeforeGetItem()

            replyContext = Await New TableProxy(Me.UseMaster).GetTableAsync(Me.ID, Me.IncludeDependantsMask)

            If replyContext.Success Then
                ' The proxy can succeed without returning a model. That case is turned into a
                ' failed reply with a not-found error, and ItemModel is left untouched.
                If replyContext.Model Is Nothing Then
                    replyContext.ResultInformation = ""
                    replyContext.Success = False
                    replyContext.ErrorContext = New ErrorContext(String.Format("Table with ID {0} not found", Me.ID), "")
                    Return replyContext.ToServerReplyContext
                Else
                    Me.ItemModel = replyContext.Model
                    Await LoadLinkedTablesAsync()
                    Await AfterGetItemAsync()
                    ' Modified is cleared last so that changes made while loading columns and in
                    ' AfterGetItemAsync do not leave the record marked as edited.
                    Modified = False
                End If
            End If

            Return replyContext.ToServerReplyContext
        Else
            Return New ServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Fetches a lookup only when none is held yet. On failure LKViewModel stays Nothing, so a
    ''' later call tries again. The proxy is disposed by Using on both paths.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        Dim replyContext As ServerLKModelReplyContext(Of LKTableModel)

        If LKViewModel Is Nothing Then
            Using Proxy As New TableProxy(Me.UseMaster)
                replyContext = Await Proxy.TableLookupItemAsync(Me.ID)

                If replyContext.Success Then
                    LKViewModel = New LKTableViewModel With {
                        .LKTableModel = replyContext.Model
                    }
                    Await LoadLookupsAsync()
                End If

                Return replyContext
            End Using
        Else
            Return New ServerReplyContext
        End If

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Load any depending ViewModels from models loaded from GetItem
        If IncludeDependantsMask And (1 << 0) Then
            Await TableColumnViewModelCollection.LoadDependantListAsync(ItemModel.TableColumnModels)
        End If

        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Flow: the user pre-process hook, then the server update only if the model is added, modified
    ''' or deleted, then the user after-update hook, then lookup and sync-table mirroring. The
    ''' after-process hook runs whenever the result is still successful, including when nothing was
    ''' changed.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Rc As ServerReplyContext


        Rc = Await BeforeUpdateProcessUserCodeAsync()
        If Rc.Success Then
            Dim tableProxy As New TableProxy(Me.UseMaster)
            If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                Rc = Await BeforeUpdateUserCodeAsync()
                ' These counters track progress across the update stages.
                UpdateStages += 1
                Rc = Await tableProxy.UpdateTableAsync(ItemModel)
                UpdateProgress += 1
                If Rc.Success Then
                    Rc = Await AfterUpdateUserCodeAsync()
                    If Rc.Success Then
                        Modified = False
                        Dim LookupList As LKTableViewModelCollection = Nothing
                        ' The shared lookup list is updated only when the console's current
                        ' display container holds a table lookup collection. Otherwise LookupList
                        ' stays Nothing and only the sync table is updated.
                        If TypeOf Xperios.ViewModels.XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKTableViewModelCollection Then
                            LookupList = DirectCast(Xperios.ViewModels.XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKTableViewModelCollection)
                        End If
                        Await UpdateLKDataAsync(tableProxy, LookupList)
                        If LookupList IsNot Nothing Then
                            LookupList.RefreshLookupList()
                        End If
                        Dim tableColumnProxy As New TableColumnProxy(Me.UseMaster)
                        ' Each column in the filtered list that has a model mirrors its own change
                        ' to the column sync table.
                        For Each TableColumnVM As TableColumnViewModel In TableColumnViewModelCollection.VmFilteredList
                            If TableColumnVM.ItemModel IsNot Nothing Then
                                Await TableColumnVM.UpdateLKDataAsync(tableColumnProxy)
                            End If
                        Next
                        Me.TableColumnViewModelCollection.RefreshDependantList()
                        MyBase.RaisePropertyChanged("LKViewModel")
                        ' Accepting changes comes after every step that reads the model's
                        ' WasAdded, WasModified and WasDeleted state.
                        Me.ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
        End If

        If Rc.Success Then
            Rc = Await AfterUpdateProcessUserCodeAsync()
        End If

        Return Rc
    End Function

    ''' <summary>
    ''' For an added or modified record, a column-free copy of the five table fields plus Archive is
    ''' sent to the sync table. The lookup row is then fetched again and either appended and made
    ''' current (for an add) or swapped into the matching entry by ID (for a modify). For a delete,
    ''' the lookup entry is removed before the sync row is deleted.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(TableProxy As TableProxy, LKTableViewModelCollection As LKTableViewModelCollection) As Task

        If ItemModel.WasAddedOrModified Then
            ' Update / Add record
            Dim TableModel As New TableModel With {
                .TableID = Me.TableID,
                .TableName = Me.TableName,
                .TableType = Me.TableType,
                .LargeTable = Me.LargeTable,
                .SharedTable = Me.SharedTable
            }
            TableModel.Archive = Me.Archive
            Await TableProxy.UpdateTableToSyncAsync(True, TableModel)
            If LKTableViewModelCollection IsNot Nothing Then
                Dim replyContext As ServerLKModelReplyContext(Of LKTableModel) = Await TableProxy.TableLookupItemAsync(Me.TableID)
                If replyContext.Success AndAlso replyContext.Model IsNot Nothing Then
                    If ItemModel.WasAdded Then
                        If LKTableViewModelCollection.VMLK IsNot Nothing Then
                            Dim NewVM As New LKTableViewModel With {.LKTableModel = replyContext.Model}
                            LKTableViewModelCollection.VMLK.Add(NewVM)
                            LKTableViewModelCollection.CurrentLKModel = NewVM
                        End If
                    Else
                        If LKTableViewModelCollection IsNot Nothing Then
                            If LKTableViewModelCollection.VMLK IsNot Nothing Then
                                Dim CurrentLKModelView As LKTableViewModel = LKTableViewModelCollection.VMLK.Where(Function(lk) lk.ID = Me.TableID).FirstOrDefault
                                If CurrentLKModelView IsNot Nothing Then
                                    CurrentLKModelView.LKTableModel = replyContext.Model
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim LKTableViewModelDeleted As LKTableViewModel = Nothing
            If LKTableViewModelCollection IsNot Nothing Then
                ' Remove the deleted item from the Lookup model list
                LKTableViewModelDeleted = LKTableViewModelCollection.VMLK.Where(Function(lk) lk.ID = Me.TableID).FirstOrDefault
                If LKTableViewModelDeleted IsNot Nothing Then
                    Dim LKTableToDelete As LKTableModel = LKTableViewModelDeleted.LKTableModel
                    LKTableViewModelCollection.VMLK.Remove(LKTableViewModelDeleted)
                    ' After a removal, the current item is cleared if the filtered list is empty;
                    ' otherwise SetSelected is called with -1.
                    If LKTableViewModelCollection.VMFilteredLK.Count = 0 Then
                        LKTableViewModelCollection.CurrentLKModel = Nothing
                    Else
                        LKTableViewModelCollection.SetSelected(-1)
                    End If

                End If
            End If
            ' Delete the record in the syncronise table
            Await TableProxy.DeleteTableToSyncAsync(True, Me.TableID)
        End If
    End Function

    ''' <summary>
    ''' Performs the same sync-table add, update or delete as the overload above, without touching
    ''' any lookup list.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(TableProxy As TableProxy) As Task

        If ItemModel.WasAddedOrModified Then
            ' Update / Add record
            Dim TableModel As New TableModel With {
                .TableID = Me.TableID,
                .TableName = Me.TableName,
                .TableType = Me.TableType,
                .LargeTable = Me.LargeTable,
                .SharedTable = Me.SharedTable
            }
            TableModel.Archive = Me.Archive
            Await TableProxy.UpdateTableToSyncAsync(True, TableModel)
        ElseIf ItemModel.WasDeleted Then
            ' Delete the record in the syncronise table
            Await TableProxy.DeleteTableToSyncAsync(True, Me.TableID)
        End If

    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            ' The flag is set before the first await, so a second call made while loading is in
            ' progress returns at once instead of starting another load.
            Me.LookupsLoaded = True
            Dim replyContext As ServerLKModelListReplyContext(Of LKTableModel) = Await New TableProxy(Me.UseMaster).TableLookupAsync.ConfigureAwait(False)
            Dim VmLKList As New List(Of LKTableViewModel)
            If replyContext.Success Then
                For Each LKModel As LKTableModel In replyContext.ModelList
                    VmLKList.Add(New LKTableViewModel With {.LKTableModel = LKModel}
                    )
                Next
                Me.TableLK = VmLKList
            Else
                ' On failure TableLK becomes an empty list rather than Nothing, so
                ' AvailableTableLK returns an empty result instead of Nothing.
                Me.TableLK = New List(Of LKTableViewModel)
            End If
            MyBase.RaisePropertyChanged("AvailableTableLK")
            MyBase.RaisePropertyChanged("TableID_DisplayName")
        End If

        ' The result is always True, so GetItemAsync records lookups as loaded even when the
        ' server call failed.
        Return True
    End Function


    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Select Case CStr(Param)
            Case "AddColumn"
                ' AddTableColumn has already made the new column current; the defaults below are
                ' applied to it, and RetainCurrent keeps it selected.
                With AddTableColumn()
                    .ColumnName = "New Column"
                    .ColumnFormatType = XperiosModelEnums.ColumnFormat.Unformatted
                    .ToolTipText = "New ToolTip"
                End With
                TableColumnViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.RetainCurrent)
                Return New CommandReplyContext(True)

            Case "RemoveColumn"
                TableColumnViewModelCollection.DeleteCurrent()
                TableColumnViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.RetainCurrent)
                ' The toolbar is refreshed because the remove and enum buttons depend on whether a
                ' column is still selected.
                RefreshToolBar()
                Return New CommandReplyContext(True)

            Case "AddColumnEnum"
                ' A current column is required here, as ShowToolBarTool enforces for this command;
                ' the new enum value gets placeholder defaults.
                With TableColumnViewModelCollection.CurrentListViewModel.AddTableColumnEnumValues
                    .EnumValue = "N"
                    .Description = "NewEnum"
                    .EnumDescription = "New Enum"
                End With
                TableColumnViewModelCollection.CurrentListViewModel.TableColumnEnumValuesViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.RetainCurrent)
                RefreshToolBar()
            Case "RemoveColumnEnum"
                TableColumnViewModelCollection.CurrentListViewModel.TableColumnEnumValuesViewModelCollection.DeleteCurrent()
                RefreshToolBar()
                ' The toolbar is refreshed before the enum list, and the list refresh keeps
                ' whichever entry the collection holds as current.
                TableColumnViewModelCollection.CurrentListViewModel.TableColumnEnumValuesViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.RetainCurrent)
                Return New CommandReplyContext(True)
        End Select

        ' Commands not handled above are passed to the base class.
        Return Await MyBase.ProcessCommandAsync(Param)
    End Function
End Class
