' Presents one table-column record for editing and display, wrapping a TableColumnModel and its
' list of child enum values. Each data property reads from the loaded model when there is one,
' otherwise from the LKTableColumnViewModel by field name. Each write goes through
' ChangePropertyValue and then flags the model, the item and, when attached, the parent collection
' as modified. Companion _Label, _Visible and _ToolTip properties let user code override captions,
' visibility and hints before falling back to language strings. GetItemAsync fetches the record
' through TableColumnProxy and hands its enum values to the child collection, while SaveDataAsync
' wraps the server update in user-code hooks and then calls the proxy's sync methods.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class TableColumnViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Child collection of enum-value view models, created in the constructor with this item as
    ''' owner; AddTableColumnEnumValues and LoadLinkedTablesAsync both work through it.
    ''' </summary>
    Private _TableColumnEnumValuesViewModelCollection As TableColumnEnumValuesViewModelCollection
    Private m_SelectedFormatType As String
    ''' <summary>
    ''' Display labels for the format types, in a fixed order that ColumnFormatType_Formatted and
    ''' SetFormatType rely on: list positions 0 to 2 equal the stored codes, and positions 3 to 5
    ''' stand for codes 4 to 6, so code 3 has no entry of its own. The labels are resolved through
    ''' XperiosLanguage once, when the instance is created.
    ''' </summary>
    Private _FormatTypeList As New List(Of String)(New String() {XperiosLanguage.GetLanguageString("None_Label", "None"), XperiosLanguage.GetLanguageString("Radio_Label", "Radio"), XperiosLanguage.GetLanguageString("FormatString_Label", "FormatString"), XperiosLanguage.GetLanguageString("Bitmapping_Label", "Bitmapping"), XperiosLanguage.GetLanguageString("Time", "Time"), XperiosLanguage.GetLanguageString("Media_Label", "Media")})

    Public ReadOnly Property ParentCollection As TableColumnViewModelCollection
        Get
            ' DirectCast throws InvalidCastException if the base holds a collection of another
            ' type; a missing parent gives Nothing, which ParentUpdateableViewModel and
            ' ParentContainerViewModel check for.
            Return DirectCast(MyBase.ParentListCollection, TableColumnViewModelCollection)
        End Get
    End Property

    Public Property ItemModel As TableColumnModel
        Get
            ' Shares storage with ItemModelBase, so both the constructor's assignment of
            ' ItemModelBase and GetItemAsync's assignment here feed every property getter below.
            Return DirectCast(ItemModelBase, TableColumnModel)
        End Get
        Set(value As TableColumnModel)
            ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblTableColumn", "ColumnDisplayType")>
    Public Property ColumnDisplayType As Byte
        Get
            ' Getter order used by every data property: design mode returns a fixed placeholder, a
            ' loaded model comes next, then the LKTableColumnViewModel value stored under the
            ' field name, and only when neither exists does the type's default come back.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ColumnDisplayType
            ElseIf LKTableColumnViewModel IsNot Nothing Then
                Return LKTableColumnViewModel.GetValue(Of Byte)("ColumnDisplayType")
            Else
                Return 0
            End If
        End Get
        Set(value As Byte)
            ' Writes are dropped when no model is loaded. MarkAsModified, the Modified flags and
            ' PropertyModified run whether or not ChangePropertyValue reports a change.
            If ItemModel IsNot Nothing Then
                ' Captured before the change so that PropertyModified receives the previous value.
                Dim oldValue As Byte = ItemModel.ColumnDisplayType
                If ChangePropertyValue(ItemModel.ColumnDisplayType, value, "ColumnDisplayType") Then
                    RaisePropertyChanged("ColumnDisplayType")
                End If
                ItemModel.MarkAsModified()
                ' Only an attached item raises its parent collection's flag; a detached item marks
                ' only itself.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ColumnDisplayType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ColumnDisplayType_Label As String
        Get
            Dim label As String = ""
            ' User code gets the first say on the caption. Only when UserGetLabelDsc returns False
            ' is the language string used, with the English text as its default.
            If Not UserGetLabelDsc("ColumnDisplayType", label) Then
                label = XperiosLanguage.GetLanguageString("ColumnDisplayType", "Column Display Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ColumnDisplayType_Visible As Boolean
        Get
            ' Hide and Show from user code are final. UseDefault shows this field in every view
            ' mode, and any other result hides it.
            Select Case UserCodeCheckVisibility("ColumnDisplayType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ColumnDisplayType_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ColumnDisplayType")
            ' An empty user tooltip leaves the result empty, because this field has no built-in
            ' fallback text.
            If toolTip = "" Then
                toolTip = ""
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblTableColumn", "ColumnFormatType")>
    Public Property ColumnFormatType As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ColumnFormatType
            ElseIf LKTableColumnViewModel IsNot Nothing Then
                Return LKTableColumnViewModel.GetValue(Of Byte)("ColumnFormatType")
            Else
                Return 0
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Byte = ItemModel.ColumnFormatType
                If ChangePropertyValue(ItemModel.ColumnFormatType, value, "ColumnFormatType") Then
                    RaisePropertyChanged("ColumnFormatType")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ColumnFormatType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ColumnFormatType_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ColumnFormatType", label) Then
                label = XperiosLanguage.GetLanguageString("ColumnFormatType", "Column Format Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ColumnFormatType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColumnFormatType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ColumnFormatType_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ColumnFormatType")
            If toolTip = "" Then
                ' Fallback hint listing the stored codes a user may enter. Code 3 is not among
                ' them, which matches the gap in FormatTypeList.
                toolTip = XperiosLanguage.GetLanguageString("ColumnFormatType_ToolTip", "1 - Enum" & vbCrLf & "2 - Use Format String" & vbCrLf & "4 - Enum Bitwise" & vbCrLf & "5 - Time" & vbCrLf & "6 - Azure Image'")
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblTableColumn", "ColumnID")>
    Public Property ColumnID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ColumnID
            ElseIf LKTableColumnViewModel IsNot Nothing Then
                ' The LK view model keeps this value under the key ID, not under the property's
                ' own name as the other fields do.
                Return LKTableColumnViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ColumnID
                If ChangePropertyValue(ItemModel.ColumnID, value, "ColumnID") Then
                    RaisePropertyChanged("ColumnID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ColumnID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ColumnID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ColumnID", label) Then
                label = XperiosLanguage.GetLanguageString("ColumnID", "Column ID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ColumnID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColumnID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ColumnID_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ColumnID")
            If toolTip = "" Then
                toolTip = ""
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblTableColumn", "ColumnLabel", MaxLength:=200)>
    Public Property ColumnLabel As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ColumnLabel Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ColumnLabel
            ElseIf LKTableColumnViewModel IsNot Nothing Then
                Return LKTableColumnViewModel.GetValue(Of String)("ColumnLabel")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Null strings are ignored rather than stored, so a binding cannot set this field to
            ' Nothing. An empty string is still accepted and recorded.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ColumnLabel
                If ChangePropertyValue(ItemModel.ColumnLabel, value, "ColumnLabel") Then
                    RaisePropertyChanged("ColumnLabel")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ColumnLabel", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ColumnLabel_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ColumnLabel", label) Then
                label = XperiosLanguage.GetLanguageString("ColumnLabel", "Column Label")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ColumnLabel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColumnLabel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty label hides the field. VB string equality treats
                        ' Nothing as equal to "", so a missing value also hides it.
                        If ColumnLabel = "" Then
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

    Public ReadOnly Property ColumnLabel_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ColumnLabel")
            If toolTip = "" Then
                toolTip = ""
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblTableColumn", "ColumnName", MaxLength:=128)>
    Public Property ColumnName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ColumnName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ColumnName
            ElseIf LKTableColumnViewModel IsNot Nothing Then
                Return LKTableColumnViewModel.GetValue(Of String)("ColumnName")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ColumnName
                If ChangePropertyValue(ItemModel.ColumnName, value, "ColumnName") Then
                    RaisePropertyChanged("ColumnName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ColumnName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ColumnName_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ColumnName", label) Then
                label = XperiosLanguage.GetLanguageString("ColumnName", "Column Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ColumnName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColumnName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ColumnName = "" Then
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

    Public ReadOnly Property ColumnName_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ColumnName")
            If toolTip = "" Then
                ' Falls back to a language entry whose default is empty, so the tooltip stays
                ' blank unless a translation supplies text.
                toolTip = XperiosLanguage.GetLanguageString("ColumnName_ToolTip", "")
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblTableColumn", "FormatString", MaxLength:=20)>
    Public Property FormatString As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FormatString Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FormatString
            ElseIf LKTableColumnViewModel IsNot Nothing Then
                Return LKTableColumnViewModel.GetValue(Of String)("FormatString")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.FormatString
                If ChangePropertyValue(ItemModel.FormatString, value, "FormatString") Then
                    RaisePropertyChanged("FormatString")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("FormatString", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FormatString_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("FormatString", label) Then
                label = XperiosLanguage.GetLanguageString("FormatString", "Format String")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property FormatString_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FormatString")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If FormatString = "" Then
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

    Public ReadOnly Property FormatString_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("FormatString")
            If toolTip = "" Then
                toolTip = ""
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblTableColumn", "TableID")>
    Public Property TableID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TableID
            ElseIf LKTableColumnViewModel IsNot Nothing Then
                Return LKTableColumnViewModel.GetValue(Of Guid)("TableID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.TableID
                If ChangePropertyValue(ItemModel.TableID, value, "TableID") Then
                    RaisePropertyChanged("TableID")
                    ' TableID_TableIDLK is raised alongside TableID so that bindings on that
                    ' dependent property refresh when the table changes. It is raised only when
                    ' ChangePropertyValue reports a change.
                    RaisePropertyChanged("TableID_TableIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TableID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TableID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TableID", label) Then
                label = XperiosLanguage.GetLanguageString("TableID", "Table ID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property TableID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TableID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
            Dim toolTip As String = UserDefinedToolTip("TableID")
            If toolTip = "" Then
                toolTip = ""
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblTableColumn", "ToolTipText", MaxLength:=4000)>
    Public Property ToolTipText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ToolTipText Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ToolTipText
            ElseIf LKTableColumnViewModel IsNot Nothing Then
                Return LKTableColumnViewModel.GetValue(Of String)("ToolTipText")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ToolTipText
                If ChangePropertyValue(ItemModel.ToolTipText, value, "ToolTipText") Then
                    RaisePropertyChanged("ToolTipText")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ToolTipText", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ToolTipText_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ToolTipText", label) Then
                label = XperiosLanguage.GetLanguageString("ToolTipText", "Tool Tip Text")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ToolTipText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToolTipText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ToolTipText = "" Then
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

    Public ReadOnly Property ToolTipText_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ToolTipText")
            If toolTip = "" Then
                toolTip = ""
            End If
            Return toolTip
        End Get
    End Property

    Public Property TableColumnEnumValuesViewModelCollection As TableColumnEnumValuesViewModelCollection
        Get
            Return _TableColumnEnumValuesViewModelCollection
        End Get
        Set(value As TableColumnEnumValuesViewModelCollection)
            _TableColumnEnumValuesViewModelCollection = value
        End Set
    End Property

    Public Property CurrentTableColumnEnumValuesViewModel As TableColumnEnumValuesViewModel
        Get
            ' Delegates to the child collection's current item, so that collection must exist
            ' before this is read; the constructor creates it before InitialiseViewModel runs.
            Return TableColumnEnumValuesViewModelCollection.CurrentListViewModel
        End Get
        Set(value As TableColumnEnumValuesViewModel)
            ' Writes straight into the child collection's current item and raises the change under
            ' this property's name.
            If ChangePropertyValue(TableColumnEnumValuesViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentTableColumnEnumValuesViewModel")
            End If
        End Set
    End Property

    Public ReadOnly Property LKTableColumnViewModel As LKTableColumnViewModel
        Get
            Return DirectCast(LKViewModel, LKTableColumnViewModel)
        End Get
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Both parent lookups return Nothing for an item without a collection. The constructor
            ' passes their results on to the child collection.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    Public Sub New(ParentCollection As TableColumnViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        ' The parent collection must be set first, because ParentCollection,
        ' ParentUpdateableViewModel and ParentContainerViewModel all read it, and the attach step
        ' and the child collection below use them.
        MyBase.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching adds the item to the parent's VmList, so Attach True needs a non-null
        ' ParentCollection.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "TableColumns"
        ' Created after the parent links exist, so the child collection receives this item's
        ' updateable and container view models and this item as owner. InitialiseViewModel runs
        ' last, once every member it may use is set.
        TableColumnEnumValuesViewModelCollection = New TableColumnEnumValuesViewModelCollection(ParentUpdateableViewModel, ParentContainerViewModel, Me, True)
        InitialiseViewModel()
    End Sub

    Public Function AddTableColumnEnumValues() As TableColumnEnumValuesViewModel
        ' The model creates the child record first. The new view model is built attached, which
        ' adds it to the child collection's VmList, and refreshing with Last makes it the current
        ' record. Only this item's Modified flag is raised here.
        Dim tableColumnEnumValues = ItemModel.AddTableColumnEnumValues()
        Dim viewModel As New TableColumnEnumValuesViewModel(TableColumnEnumValuesViewModelCollection, True, tableColumnEnumValues, Nothing, True)
        Modified = True
        TableColumnEnumValuesViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
        Return viewModel
    End Function

    Protected Overrides Sub InitLookupViewModel()
        ' Replaces the LK view model with a fresh LKTableColumnViewModel that holds an empty
        ' LKTableColumnModel. The getters above read from it when no item model is loaded.
        Dim lookupViewModel As New LKTableColumnViewModel() With {.LKTableColumnModel = New LKTableColumnModel()}
        LKViewModel = lookupViewModel
    End Sub

    Public ReadOnly Property ColumnFormatType_Formatted As String
        Get
            ' Maps a stored code to its list label by skipping the missing code 3. Code 4 gives
            ' index 3, Bitmapping, and code 6 gives index 5, Media, while codes 0 to 2 index the
            ' list directly. Code 3 lands on index 2, the FormatString label, and codes above 6
            ' fall outside the list and throw ArgumentOutOfRangeException.
            If ColumnFormatType > 2 Then
                Return FormatTypeList(ColumnFormatType - 1)
            Else
                Return FormatTypeList(ColumnFormatType)
            End If
        End Get
    End Property

    Public Property SelectedFormatType As String
        Get
            ' Derived rather than stored: the selection always reflects ColumnFormatType, so
            ' changing the code anywhere moves the selected label with it.
            Return ColumnFormatType_Formatted
        End Get
        Set(value As String)
            ' Only a label that differs from the current one is passed to SetFormatType, which
            ' turns it back into a code.
            If ChangePropertyValue(ColumnFormatType_Formatted, value, "") Then
                SetFormatType(value)
                RaisePropertyChanged("SelectedFormatType")
            End If
        End Set
    End Property

    Public ReadOnly Property FormatTypeList As List(Of String)
        Get
            Return _FormatTypeList
        End Get
    End Property

    Private Sub SetFormatType([Type] As String)
        ' Reverse of ColumnFormatType_Formatted: list index 3 becomes code 4, so picking Time at
        ' index 4 stores 5. A label not in the list yields -1, which CByte rejects with
        ' OverflowException.
        Dim index As Integer = FormatTypeList.IndexOf([Type])
        If index > 2 Then
            index = index + 1
        End If
        ' Goes through the ColumnFormatType setter, so the usual modified flags and
        ' PropertyModified record the change.
        ColumnFormatType = CByte(index)
        RaisePropertyChanged("ColumnFormatType_Formatted")
    End Sub

    Public Overrides Sub BeforeGetItem()
        MyBase.BeforeGetItem()
        ' Set after the base call so that it wins: every fetch through GetItemAsync asks the proxy
        ' for dependants with bit 1, whatever mask the caller passed.
        IncludeDependantsMask = 1
    End Sub

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' No lookup data is needed here. The flag is only set so that callers treat lookups as
        ' loaded.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Fetches only when no model is loaded. The mask of 0 is raised to 1 by BeforeGetItem, so
        ' the enum values still arrive. When a model is present, an empty reply is returned
        ' without a server call.
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        End If
        Return New ServerReplyContext()
    End Function

    ''' Gets a single item of type TableColumn from the data server.
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Uses the current ColumnID, which comes from the loaded model or, before loading, from
        ' the LK view model's ID value.
        Return Await GetItemAsync(ColumnID, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stored first, then replaced with 1 when BeforeGetItem runs before the proxy call.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, the item is left untouched and an empty reply is returned.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If
        ' A standalone item that no collection owns loads its own lookups.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        Dim reply As ServerModelReplyContext(Of TableColumnModel) = Await New TableColumnProxy(UseMaster, False).GetTableColumnAsync(ID, Me.IncludeDependantsMask)
        If reply.Success Then
            ' A successful call that returns no model is turned into a failure with a not-found
            ' message, so callers only need to check Success.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("TableColumn with ID {0} not found", ID), "", "")
                Return reply.ToServerReplyContext()
            End If
            ' Order matters here: the model must be set before LoadLinkedTablesAsync reads its
            ' child list, and Modified is cleared last so that loading leaves the item unmodified.
            ItemModel = reply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            Modified = False
        End If
        Return reply.ToServerReplyContext()
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Bit 1 of the mask selects the enum-value children. This path prepares the child
        ' collection's lookups and data load, fetches the children by ColumnID and stores the list
        ' on the model. A failure is shown to the user and returned without touching the model.
        If (IncludeDependantsMask And 1) <> 0 Then
            Await TableColumnEnumValuesViewModelCollection.LoadLookupsAsync()
            Await TableColumnEnumValuesViewModelCollection.InitialiseDataloadAsync()
            ' Using disposes the reply once its list has been copied to the model.
            Using reply As ServerModelListReplyContext(Of TableColumnEnumValuesModel) = Await TableColumnEnumValuesViewModelCollection.GetItemsByColumnIDAsync(ColumnID)
                If Not reply.Success Then
                    DisplayErrorMessage("Get child TableColumnEnumValues records", reply.ErrorContext, Nothing)
                    Return reply.ToServerReplyContext()
                End If
                ItemModel.TableColumnEnumValuesModels = reply.ModelList
            End Using
        End If
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        If (IncludeDependantsMask And 1) <> 0 Then
            ' Hands the children that arrived with the model, when bit 1 was requested, to the
            ' child collection.
            Await TableColumnEnumValuesViewModelCollection.LoadDependantListAsync(ItemModel.TableColumnEnumValuesModels)
        End If
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Each step runs only if the one before succeeded: user pre-update code, the server
        ' update, user post-update code, then the sync call. The first failing reply is returned
        ' as is.
        Dim reply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If reply.Success Then
            Dim proxy As New TableColumnProxy(UseMaster, False)
            reply = Await proxy.UpdateTableColumnAsync(ItemModel)
            If reply.Success Then
                reply = Await AfterUpdateUserCodeAsync()
                If reply.Success Then
                    ' Cleared before the sync call, and the sync step's outcome is not returned,
                    ' so it cannot change the reply or the Modified flag.
                    Modified = False
                    Await UpdateLKDataAsync(proxy)
                End If
            End If
        End If
        Return reply
    End Function

    Public Async Function UpdateLKDataAsync(TableColumnProxy As TableColumnProxy) As Task
        ' Chooses between two sync actions by the model's state: an added or modified item sends a
        ' full copy, a deleted item sends only ColumnID, and an unchanged item sends nothing.
        If ItemModel.WasAddedOrModified() Then
            ' Builds a fresh model from the eight data properties rather than sending ItemModel
            ' itself, so no child enum values go with the copy.
            Dim syncModel As New TableColumnModel() With {.ColumnID = ColumnID, .TableID = TableID, .ColumnName = ColumnName, .ColumnFormatType = ColumnFormatType, .ColumnDisplayType = ColumnDisplayType, .FormatString = FormatString, .ColumnLabel = ColumnLabel, .ToolTipText = ToolTipText}
            Await TableColumnProxy.UpdateTableColumnToSyncAsync(True, syncModel)
        ElseIf ItemModel.WasDeleted() Then
            Await TableColumnProxy.DeleteTableColumnToSyncAsync(True, ColumnID)
        End If
    End Function
End Class
