' Backs the record card for a marketing list: it exposes the description, query and contact ID
' column fields with their labels, visibility and tooltips, and can run the chosen query to fill a
' data grid for Excel export. Field getters read from the loaded ItemModel and fall back to the
' lookup view model when no item is loaded. InitialiseDataloadAsync loads the shared and own query
' lookups and matches QueryID to one of them. GetItemAsync then loads the record, and the first
' visit to the Data tab runs that query's SQL, with DataStage tracking progress. SaveDataAsync
' runs user-code hooks around the server update, then pushes the record to the sync store and
' refreshes the console's marketing list lookup collection. The Export and Column Chooser toolbar
' buttons depend on DataStage and the selected tab whenever the base toolbar logic gives no
' answer.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Implements IExcelViewModel through CurrentExportRecord, DataGridUID and GetFilteredDataAction
''' below, and ProcessCommandAsync hands this instance to ExportGridToExcel for the export command.
''' </summary>
Public Class MarketingListViewModel
    Inherits RecordCardBaseViewModel(Of MarketingListModel)
    Implements IExcelViewModel

    Private Property ParentExtractViewModel As MarketingListViewModel

    ''' <summary>
    ''' Falls back in order: the value from GetAbbrv, then the lookup view model's AbbrvDsc, then an
    ''' abbreviation computed from DisplayName when there is no lookup. Design mode gets the fixed
    ''' text "AB" so the designer has something to show.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode Then
                Return "AB"
            Else
                Dim abbrvValue As String = GetAbbrv()
                If abbrvValue = "" Then
                    If Me.LKViewModel Is Nothing Then
                        abbrvValue = CoreFunctions.GetAbbreviation(Me.DisplayName)
                    Else
                        abbrvValue = Me.LKViewModel.AbbrvDsc
                    End If
                End If
                Return abbrvValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolution order: the GetDisplayName value if non-empty; otherwise the lookup view model's
    ''' DisplayName when one exists; otherwise MarketingListDsc. For example, with no override, no
    ''' lookup and a description of "Spring", the result is "Spring".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim displayValue As String = GetDisplayName()
            If displayValue = "" Then
                If Me.LKViewModel Is Nothing Then
                    ' A Nothing description becomes "", so this getter returns "" rather than
                    ' Nothing when there is no description.
                    displayValue = If(Me.MarketingListDsc Is Nothing, "", Me.MarketingListDsc)

                    If displayValue = "" Then
                        ' Only a record that is still being added gets the placeholder text; an
                        ' existing record with an empty description returns "".
                        If Not Me.ItemModel Is Nothing AndAlso Me.ItemModel.IsAdded Then
                            displayValue = "Adding New Record"
                            Return displayValue
                        End If
                    End If

                Else
                    displayValue = Me.LKViewModel.DisplayName
                End If
            End If
            Return displayValue
        End Get

    End Property
    ''' <summary>
    ''' Typed view of LKViewModel. Each field getter below uses it as its second source, reading by
    ''' column name, when no ItemModel has been loaded.
    ''' </summary>
    Public ReadOnly Property LKMarketingListViewModel As LKMarketingListViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property


    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Sets the root, the parent and the complex flag first and calls InitialiseViewModel last,
    ''' once all three are in place.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Stores the extract parent handed in by the base class framework.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    ''' <summary>
    ''' Has no lookup values to set and reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

#Region "Enums"
    ''' <summary>
    ''' NotRead moves to Reading while the query runs, then to Read on success or back to NotRead on
    ''' failure. TabIndexChangedAsync checks it to avoid re-running the query, and ShowToolBarTool
    ''' checks it for the grid buttons.
    ''' </summary>
    Private Enum DataStageEnum
        NotRead
        Reading
        Read
    End Enum

    ''' <summary>
    ''' The numeric values are compared with SelectedTabIndex and NewTabIndex, so they must match
    ''' the tab order: Detail first, then Data. GetTabVisible instead compares against the name text
    ''' "Data".
    ''' </summary>
    Private Enum TabIndexEnum
        Detail = 0
        Data = 1
    End Enum

#End Region

    Private m_DataStage As DataStageEnum = DataStageEnum.NotRead

    ''' <summary>
    ''' ChangePropertyValue reports whether the stored value actually changed, so the notification
    ''' fires only on a real stage change.
    ''' </summary>
    Private Property DataStage As DataStageEnum
        Get
            Return Me.m_DataStage
        End Get
        Set(value As DataStageEnum)
            If Me.ChangePropertyValue(Me.m_DataStage, value) Then
                RaisePropertyChanged(NameOf(DataStage))
            End If
        End Set
    End Property


    'Lookup Methods
    Protected Overrides Sub ClearDependencyLists()

    End Sub

#Region "Updatable Properties"

    ''' <summary>
    ''' Goes through the MarketingList setter, which does nothing while ItemModel is Nothing.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.MarketingList = ID
    End Sub

    ''' <summary>
    ''' Binds the property to the ContactIDColumn column of tblMarketingList, with a limit of 255
    ''' characters.
    ''' </summary>
    <VSEditor("tblMarketingList", "ContactIDColumn", MaxLength:=255)>
    Public Property ContactIDColumn As String
        Get
            ' Every field getter follows the same path: a fixed placeholder in design mode, then
            ' the loaded ItemModel, then the lookup view model by column name, and Nothing when
            ' neither exists.
            If IsDesignMode Then
                Return "(ContactIDColumn Value)"
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return ItemModel.ContactIDColumn
                Else
                    If Not Me.LKMarketingListViewModel Is Nothing Then
                        Return Me.LKMarketingListViewModel.GetValue(Of String)("ContactIDColumn")
                    Else
                        Return Nothing
                    End If
                End If

            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so binding cannot set the field to Nothing, although an
            ' empty string is still written.
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim oldValue As String = ItemModel.ContactIDColumn
                    If Me.ChangePropertyValue(ItemModel.ContactIDColumn, value, NameOf(ContactIDColumn)) Then
                        RaisePropertyChanged(NameOf(ContactIDColumn))
                    End If
                    ' PropertyModified is called with the pre-assignment value even when
                    ' ChangePropertyValue found no change.
                    Me.PropertyModified(Of String)(NameOf(ContactIDColumn), oldValue)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills displayLabel by reference when user code defines a label. Otherwise
    ''' the language table is looked up by the property name, with an English default.
    ''' </summary>
    Public ReadOnly Property ContactIDColumn_Label As String
        Get
            Dim displayLabel As String = ""
            If Not UserGetLabelDsc(NameOf(ContactIDColumn), displayLabel) Then
                displayLabel = XperiosLanguage.GetLanguageString(NameOf(ContactIDColumn), "Contact IDColumn")
            End If
            Return displayLabel
        End Get

    End Property

    ''' <summary>
    ''' A user-code Hide or Show decides outright. With Notspecified, Add mode hides the field while
    ''' it is empty and every other mode shows it. Any other visibility value hides it.
    ''' </summary>
    Public ReadOnly Property ContactIDColumn_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactIDColumn))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenModeCodeEnum.Add
                            ' VB string comparison treats Nothing as equal to "", so a missing
                            ' value also hides the field in Add mode. Once
                            ' AvailableContactIDColumnList fills in a first column, its setter
                            ' raises this property so the field appears.
                            If Me.ContactIDColumn = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property ContactIDColumn_ToolTip As String
        Get
            ' A user-defined tooltip wins; the language string keyed "ContactIDColumn_ToolTip" is
            ' the fallback.
            Dim tooltip As String = UserDefinedToolTip(NameOf(ContactIDColumn))
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("ContactIDColumn_ToolTip", "Enter Contact IDColumn")
            End If
            Return tooltip
        End Get
    End Property


    ''' <summary>
    ''' This Guid is the record's key. SetRecordID writes it, and UpdateLKDataAsync uses it to find
    ''' and delete the matching lookup entry.
    ''' </summary>
    <VSEditor("tblMarketingList", "MarketingList")>
    Public Property MarketingList As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse(("00000000-0000-0000-0000-000000000000"))
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return ItemModel.MarketingList
                Else
                    If Not Me.LKMarketingListViewModel Is Nothing Then
                        ' Without a loaded item, the key comes from the lookup's "ID" column
                        ' rather than a column named after the property.
                        Return Me.LKMarketingListViewModel.GetValue(Of Guid)("ID")
                    Else
                        Return Nothing
                    End If
                End If

            End If
        End Get
        Set(value As Guid)
            ' Guid is a value type, so unlike the string setters there is no Nothing check; only a
            ' missing ItemModel stops the write.
            If Not Me.ItemModel Is Nothing Then
                Dim oldValue As Guid = ItemModel.MarketingList
                If Me.ChangePropertyValue(ItemModel.MarketingList, value, NameOf(MarketingList)) Then
                    RaisePropertyChanged(NameOf(MarketingList))
                End If
                Me.PropertyModified(Of Guid)(NameOf(MarketingList), oldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property MarketingList_Label As String
        Get
            Dim displayLabel As String = ""
            If Not UserGetLabelDsc(NameOf(MarketingList), displayLabel) Then
                displayLabel = XperiosLanguage.GetLanguageString(NameOf(MarketingList), "Marketing List")
            End If
            Return displayLabel
        End Get

    End Property

    Public ReadOnly Property MarketingList_Visible As Boolean
        Get
            ' Has no Add-mode special case, so with Notspecified the key field shows in every view
            ' mode.
            Select Case UserCodeCheckVisibility(NameOf(MarketingList))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property MarketingList_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip(NameOf(MarketingList))
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("MarketingList_ToolTip", "Enter Marketing List")
            End If
            Return tooltip
        End Get
    End Property

    <VSEditor("tblMarketingList", "MarketingListDsc", MaxLength:=100)>
    Public Property MarketingListDsc As String
        Get
            If IsDesignMode Then
                Return "(MarketingListDsc Value)"
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return ItemModel.MarketingListDsc
                Else
                    If Not Me.LKMarketingListViewModel Is Nothing Then
                        Return Me.LKMarketingListViewModel.GetValue(Of String)("MarketingListDsc")
                    Else
                        Return Nothing
                    End If
                End If

            End If
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim oldValue As String = ItemModel.MarketingListDsc
                    If Me.ChangePropertyValue(ItemModel.MarketingListDsc, value, NameOf(MarketingListDsc)) Then
                        RaisePropertyChanged(NameOf(MarketingListDsc))
                    End If
                    Me.PropertyModified(Of String)(NameOf(MarketingListDsc), oldValue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property MarketingListDsc_Label As String
        Get
            Dim displayLabel As String = ""
            If Not UserGetLabelDsc(NameOf(MarketingListDsc), displayLabel) Then
                displayLabel = XperiosLanguage.GetLanguageString(NameOf(MarketingListDsc), "Marketing List")
            End If
            Return displayLabel
        End Get

    End Property

    Public ReadOnly Property MarketingListDsc_Visible As Boolean
        Get
            ' Same rules as ContactIDColumn_Visible: in Add mode the description stays hidden
            ' until it is non-empty.
            Select Case UserCodeCheckVisibility(NameOf(MarketingListDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenModeCodeEnum.Add
                            If Me.MarketingListDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property MarketingListDsc_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip(NameOf(MarketingListDsc))
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("MarketingListDsc_ToolTip", "Enter Marketing List")
            End If
            Return tooltip
        End Get
    End Property

#Region "QueryID"


    ''' <summary>
    ''' A query is optional; no value means no query is chosen. That state hides the field and the
    ''' Data tab in Add mode.
    ''' </summary>
    <VSEditor("tblMarketingList", "QueryID")>
    Public Property QueryID As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse(("00000000-0000-0000-0000-000000000000"))
            Else
                If Not Me.ItemModel Is Nothing Then
                    ' Passes an empty nullable through as Nothing instead of returning the stored
                    ' value.
                    If ItemModel.QueryID.HasValue Then
                        Return ItemModel.QueryID
                    Else
                        Return Nothing
                    End If
                Else
                    If Not Me.LKMarketingListViewModel Is Nothing Then
                        Return Me.LKMarketingListViewModel.GetValue(Of Guid?)("QueryID")
                    Else
                        Return Nothing
                    End If
                End If

            End If
        End Get
        Set(value As Guid?)
            If Not Me.ItemModel Is Nothing Then
                Dim oldValue As Guid? = ItemModel.QueryID
                If Me.ChangePropertyValue(ItemModel.QueryID, value, NameOf(QueryID)) Then
                    RaisePropertyChanged(NameOf(QueryID))
                    ' QueryID_Visible is raised together with QueryID because in Add mode
                    ' visibility depends on QueryID.HasValue.
                    RaisePropertyChanged(NameOf(QueryID_Visible))
                End If
                Me.PropertyModified(Of Guid?)(NameOf(QueryID), oldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property QueryID_Label As String
        Get
            Dim displayLabel As String = ""
            If Not UserGetLabelDsc(NameOf(QueryID), displayLabel) Then
                displayLabel = XperiosLanguage.GetLanguageString(NameOf(QueryID), "Query ID")
            End If
            Return displayLabel
        End Get

    End Property

    Public Property QueryID_IsChecked As Boolean
        Get
            ' Checked exactly when QueryID has a value.
            Return QueryID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldVal As Boolean = Me.QueryID.HasValue
            If Not value Then
                Me.QueryID = Nothing
            Else
                Me.QueryID = Nothing
            End If
            ' PropertyModified receives the HasValue state captured before QueryID was assigned,
            ' not the incoming Boolean.
            RaisePropertyChanged(NameOf(QueryID_IsChecked))
            RaisePropertyChanged(NameOf(QueryID_Visible))
            Me.PropertyModified(Of Boolean)(NameOf(QueryID_IsChecked), oldVal)

        End Set
    End Property

    ''' <summary>
    ''' Uses the same Add-mode condition as GetTabVisible for the Data tab: hidden until a query is
    ''' chosen, shown in every other mode.
    ''' </summary>
    Public ReadOnly Property QueryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(QueryID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenModeCodeEnum.Add
                            If Not Me.QueryID.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property QueryID_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip(NameOf(QueryID))
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("QueryID_ToolTip", "Enter Query ID")
            End If
            Return tooltip
        End Get
    End Property

#End Region

#End Region


#Region "Lookups"

#Region "SharedQueryLK"
    ''' <summary>
    ''' Filled by LoadQueryListAsync from the QueryProxy created with True. When that call fails, or
    ''' for the customer number tested there, it is an empty list.
    ''' </summary>
    Public Property SharedQueryLK As List(Of LKQueryViewModel)

    ''' <summary>
    ''' Merges the own and shared lists, and Union drops entries that compare equal under the
    ''' element type's default equality. The result then passes through the "Query" filter. It
    ''' returns Nothing until both lists are loaded.
    ''' </summary>
    Public ReadOnly Property CombinedQueryLK As List(Of LKQueryViewModel)
        Get
            If Not Me.QueryLK Is Nothing AndAlso Not Me.SharedQueryLK Is Nothing Then
                Return Me.FilterLookup(Of LKQueryViewModel)("Query", Me.QueryLK.Union(Me.SharedQueryLK).ToList)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "QueryLK"
    ''' <summary>
    ''' The query lookups from the default QueryProxy. A failed load leaves an empty list, not
    ''' Nothing.
    ''' </summary>
    Public Property QueryLK As List(Of LKQueryViewModel)

#Region "Available QueryLK"
    ''' <summary>
    ''' Same filter as CombinedQueryLK but over the own queries only, without the shared ones.
    ''' </summary>
    Public ReadOnly Property AvailableQueryLK As List(Of LKQueryViewModel)
        Get
            If Not Me.QueryLK Is Nothing Then
                Return Me.FilterLookup(Of LKQueryViewModel)("Query", Me.QueryLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#End Region

#Region "ID to Lookup Selection"
    'This section defines the ID to lookup selection

#Region "QueryID - Query"
    ''' <summary>
    ''' The lookup entry matched to QueryID. Its QuerySQL is the text run for the Data tab and
    ''' inspected for column names.
    ''' </summary>
    Private m_QueryID_QueryLK As LKQueryViewModel

    ''' <summary>
    ''' The setter raises no change notification, so bindings on QueryID_DisplayName are not told
    ''' when the match changes.
    ''' </summary>
    Public Property QueryID_QueryLK As LKQueryViewModel
        Get
            Return Me.m_QueryID_QueryLK
        End Get
        Set(value As LKQueryViewModel)
            Me.m_QueryID_QueryLK = value
        End Set
    End Property

    ''' <summary>
    ''' Shows the matched query's description, or "" when QueryID has no matching lookup entry.
    ''' </summary>
    Public ReadOnly Property QueryID_DisplayName As String
        Get
            If Me.QueryID_QueryLK Is Nothing Then
                Return ""
            Else
                Return Me.QueryID_QueryLK.QueryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property QueryID_DisplayName_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("QueryDsc", "Query")
        End Get
    End Property

    ''' <summary>
    ''' Follows the QueryID field's visibility rules.
    ''' </summary>
    Public ReadOnly Property QueryID_DisplayName_Visible As Boolean
        Get
            Return QueryID_Visible
        End Get
    End Property

#End Region

#End Region


#End Region

#Region "Marketing List Query"

    Private m_AvailableContactIDColumnList As List(Of String)
    ''' <summary>
    ''' When a new non-empty list is assigned, the first entry becomes ContactIDColumn. For example,
    ''' {"ContactID", "OwnerID"} selects "ContactID". Assigning Nothing, as InitialiseDataloadAsync
    ''' does, or an empty list leaves ContactIDColumn as it was.
    ''' </summary>
    Public Property AvailableContactIDColumnList As List(Of String)
        Get
            Return m_AvailableContactIDColumnList
        End Get
        Set(value As List(Of String))
            If Me.ChangePropertyValue(m_AvailableContactIDColumnList, value) Then
                RaisePropertyChanged(NameOf(AvailableContactIDColumnList))
                If Not Me.AvailableContactIDColumnList Is Nothing AndAlso Me.AvailableContactIDColumnList.Count > 0 Then
                    Me.ContactIDColumn = Me.AvailableContactIDColumnList.Item(0)
                    RaisePropertyChanged(NameOf(ContactIDColumn_Visible))
                End If
            End If
        End Set

    End Property

    Private m_ExtractDataViewModel As ExtractDataViewModel

    Public Property ExtractDataViewModel As ExtractDataViewModel
        Get
            Return Me.m_ExtractDataViewModel
        End Get
        Set(value As ExtractDataViewModel)
            If Me.ChangePropertyValue(Me.m_ExtractDataViewModel, value) Then
                RaisePropertyChanged(NameOf(ExtractDataViewModel))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Toggled by the "ColumnChooser" command in ProcessCommandAsync.
    ''' </summary>
    Private m_ColumnChooserVisible As Boolean

    Public Property ColumnChooserVisible As Boolean
        Get
            Return Me.m_ColumnChooserVisible
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_ColumnChooserVisible, value) Then
                RaisePropertyChanged(NameOf(ColumnChooserVisible))
            End If
        End Set
    End Property

    Public ReadOnly Property ExtractDsc As String
        Get
            Return "xxxx"
        End Get
    End Property

    Private m_CurrentExportRecord As Integer

    ''' <summary>
    ''' Exposed through IExcelViewModel; it only stores the position and raises a change
    ''' notification.
    ''' </summary>
    Public Property CurrentExportRecord As Integer Implements IExcelViewModel.CurrentExportRecord
        Get
            Return Me.m_CurrentExportRecord
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(Me.m_CurrentExportRecord, value) Then
                RaisePropertyChanged(NameOf(CurrentExportRecord))
            End If
        End Set
    End Property

    Private m_DataGridUID As String

    Public Property DataGridUID As String Implements IExcelViewModel.DataGridUID
        Get
            Return Me.m_DataGridUID
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_DataGridUID, value) Then
                RaisePropertyChanged(NameOf(DataGridUID))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fixed at False; no header is requested.
    ''' </summary>
    Public ReadOnly Property DisplayHeader As Boolean
        Get
            Return False
        End Get
    End Property

    Private m_ExtractDataTable As DataTable

    ''' <summary>
    ''' Set with the first result table when the Data tab query succeeds. RefreshToolbarOnce lets
    ''' the toolbar re-evaluate its buttons for the new data.
    ''' </summary>
    Public Property ExtractDataTable As DataTable
        Get
            Return Me.m_ExtractDataTable
        End Get
        Set(value As DataTable)
            If Me.ChangePropertyValue(Me.m_ExtractDataTable, value) Then
                RaisePropertyChanged(NameOf(ExtractDataTable))
                ToolbarCoordinator.RefreshToolbarOnce()
            End If

        End Set
    End Property

#End Region
#Region "Tabs"

    ''' <summary>
    ''' Tab captions come from the language table, with English defaults.
    ''' </summary>
    Public ReadOnly Property TabDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabDetail_Label", "Detail")
        End Get
    End Property

    Public ReadOnly Property TabData_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabData_Label", "Data")
        End Get
    End Property

#End Region
#Region "IExcelViewModel Implementation"


    ''' <summary>
    ''' Auto-implemented IExcelViewModel member holding a delegate that returns rows as a List(Of
    ''' Object).
    ''' </summary>
    Public Property GetFilteredDataAction As Func(Of List(Of Object)) Implements IExcelViewModel.GetFilteredDataAction


#End Region

#Region "Filtered Lookups"


    ''' <summary>
    ''' For "Query" it keeps only entries whose QueryType equals 3 and that are not archived. For
    ''' example, five entries with two of type 3, one of them archived, give one result. The lambda
    ''' parameter is typed ILKQueryViewModel, so this branch expects query lookup elements. Every
    ''' other name is passed to the base filter.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)

        Select Case LKName
            Case "Query"
                Return LKList.Where(Function(x As ILKQueryViewModel) x.QueryType = 3 AndAlso Not x.Archive).ToList
            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function


#End Region


#Region "Toolbar"

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call fills ToolBarItems first and the two grid buttons are appended after it.
        ' Their visibility and tooltip delegates call ShowToolBarTool and SetToolBarToolTip each
        ' time they are evaluated, not once here.
        MyBase.DefineMenuToolBar()
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ColumnChooser", .ButtonPath = "ColumnChooser", .ToolBarToolTip = "Select Columns", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ColumnChooser"), .ToolBarItemToolTipAction = Function() Me.SetToolBarToolTip("ColumnChooser")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExportToExcel", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Open Grid in Excel", "Open Grid in Excel"), .ButtonPath = "ExportToExcel", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ExportToExcel"), .ToolBarItemToolTipAction = Function() Me.SetToolBarToolTip("ExportToExcel")})
        Return Me.ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The base decision takes priority. This class only answers when the base returns no
        ' value.
        Dim RetVal = MyBase.ShowToolBarTool(ToolBarItemKey)
        If Not RetVal.HasValue Then
            Select Case ToolBarItemKey
                Case "ExportToExcel"
                    ' Both grid buttons need read data and the Data tab selected. After a read
                    ' they are hidden on Detail and shown again on returning to Data.
                    Return Me.DataStage = DataStageEnum.Read AndAlso Me.SelectedTabIndex = TabIndexEnum.Data
                Case "ColumnChooser"
                    Return Me.DataStage = DataStageEnum.Read AndAlso Me.SelectedTabIndex = TabIndexEnum.Data
                Case Else
                    ' A key the base left undecided and this class does not know is hidden.
                    Return False
            End Select
        Else
            Return RetVal
        End If


    End Function

#End Region

    Public Overrides Function GetTabVisible(param As Object) As Boolean
        ' param is a tab name compared as text, so the Data case matches the string "Data". In Add
        ' mode that tab appears only once a query is chosen; any other tab name goes to the base.
        Select Case CType(param, String)
            Case NameOf(TabIndexEnum.Data)
                Select Case Me.ViewMode
                    Case ScreenModeCodeEnum.Add
                        If Me.QueryID.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Case Else
                        Return True
                End Select
            Case Else
                Return MyBase.GetTabVisible(param)
        End Select

    End Function

    ''' <summary>
    ''' Runs the query only on the first visit to the Data tab with a query set. The Reading
    ''' stage blocks a second run from starting while the first is still awaited. After a
    ''' successful read the stage stays Read, so later tab changes never re-query.
    ''' </summary>
    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task
        Select Case NewTabIndex
            Case TabIndexEnum.Data
                ' Also needs QueryID_QueryLK, so a QueryID with no match in CombinedQueryLK (for
                ' example an archived query) leaves the tab empty and the stage at NotRead.
                If Me.DataStage = DataStageEnum.NotRead AndAlso Not Me.QueryID_QueryLK Is Nothing Then
                    Me.DataStage = DataStageEnum.Reading
                    Using DP = New DataProxy.SQLManagerProxy
                        ' Uses QueryID_QueryLK.QuerySQL, set by LoadQueryListAsync.
                        Dim SQL = New SQLCommandModel With {.Commandtext = Me.QueryID_QueryLK.QuerySQL, .isProceedure = False}
                        Dim RC = Await DP.ExecuteSelectQueryAsync(SQL)
                        If RC.Success Then
                            ' Only the first table of the result set feeds the grid.
                            Me.ExtractDataTable = RC.DataSet.Tables.Item(0)
                            Me.DataStage = DataStageEnum.Read
                        Else
                            BaseViewModel.DisplayErrorMessage("Read Data", RC.ErrorContext)
                            ' Going back to NotRead after a failure lets the next visit to the
                            ' Data tab try again.
                            Me.DataStage = DataStageEnum.NotRead
                        End If
                    End Using
                End If

        End Select


    End Function

#Region "Initialise Data"


    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' Clears the column choices before anything else; the setter keeps the current
        ' ContactIDColumn because the list is Nothing.
        Me.AvailableContactIDColumnList = Nothing
        ' Query lookups are loaded, and QueryID matched, before the base data load runs.
        Await Me.LoadQueryListAsync()
        Return Await MyBase.InitialiseDataloadAsync()
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Select Case CType(Param, String)
            Case "ExportToExcel"
                ' Export and column chooser are handled here without awaiting and report success.
                ' Any other command goes to the base.
                ExportGridToExcel(Me)
                Return New CommandReplyContext(True)
            Case "ColumnChooser"
                Me.ColumnChooserVisible = Not Me.ColumnChooserVisible
                Return New CommandReplyContext(True)
            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select
    End Function

    ''' <summary>
    ''' Builds SharedQueryLK first and QueryLK second, then announces CombinedQueryLK and resolves
    ''' QueryID_QueryLK. ConfigureAwait(False) lets the code after each await resume on a
    ''' thread-pool thread instead of the caller's context.
    ''' </summary>
    Private Async Function LoadQueryListAsync() As Task

        ' For this customer number the shared list is empty and no server call is made; otherwise
        ' QueryProxy(True) supplies it.
        If XperiosViewModel.CurrentCustomerModel.CustomerNo = 100001 Then
            Me.SharedQueryLK = New List(Of LKQueryViewModel)
        Else
            Using DP = New QueryProxy(True)
                ' The empty string is passed as the lookup argument; each returned model is
                ' wrapped in a new LKQueryViewModel.
                Dim rc = Await DP.QueryLookupAsync("").ConfigureAwait(False)
                Dim vmlk As New List(Of LKQueryViewModel)
                If rc.Success Then
                    For Each mlk In rc.ModelList
                        vmlk.Add(New LKQueryViewModel With {.LKQueryModel = mlk})
                    Next
                    Me.SharedQueryLK = vmlk
                Else
                    Me.SharedQueryLK = New List(Of LKQueryViewModel)
                End If
            End Using
        End If
        Using DP = New QueryProxy
            Dim rc = Await DP.QueryLookupAsync("").ConfigureAwait(False)
            Dim vmlk As New List(Of LKQueryViewModel)
            If rc.Success Then
                For Each mlk In rc.ModelList
                    vmlk.Add(New LKQueryViewModel With {.LKQueryModel = mlk})
                Next
                Me.QueryLK = vmlk
            Else
                Me.QueryLK = New List(Of LKQueryViewModel)
            End If
        End Using
        ' Raised once both lists are set, because CombinedQueryLK stays Nothing until neither is
        ' Nothing.
        Me.RaisePropertyChanged(NameOf(CombinedQueryLK))
        If Me.QueryID.HasValue Then
            ' Nullable comparison matches the entry whose ID equals QueryID. FirstOrDefault gives
            ' Nothing when the query was filtered out of CombinedQueryLK or is missing.
            Me.QueryID_QueryLK = (From L In Me.CombinedQueryLK Where L.ID = Me.QueryID).FirstOrDefault
        End If
    End Function

    ''' <summary>
    ''' Requires QueryID_QueryLK to be set, because its QuerySQL is read straight away. The server
    ''' returns a schema table with one row per result column.
    ''' </summary>
    Private Async Function LoadQueryColumnNamesAsync() As Task
        Dim SQL = New SQLCommandModel With {.Commandtext = Me.QueryID_QueryLK.QuerySQL, .isProceedure = False}

        Using DP = New SQLManagerProxy
            Dim RC = Await DP.QuerySchemaInfoAsync(SQL)
            If RC.Success Then
                Dim _ColumnList = New List(Of String)
                For Each rwCol In RC.DataSet.Tables.Item(0).Rows
                    ' Keeps columns whose DataType text starts with System.Guid and whose value at
                    ' index 20 of the schema row is false.
                    If CStr(rwCol(System.Data.Common.SchemaTableColumn.DataType)).StartsWith("System.Guid") AndAlso Not CBool(rwCol(20)) Then
                        Dim colName As String = rwCol(System.Data.Common.SchemaTableColumn.BaseColumnName)
                        ' An aliased column is listed by its alias. For example, "c.ID AS
                        ' ContactID" yields "ContactID" instead of the base name "ID".
                        If CBool(rwCol(System.Data.Common.SchemaTableColumn.IsAliased)) = True Then
                            colName = rwCol(System.Data.Common.SchemaTableColumn.ColumnName)
                        End If
                        _ColumnList.Add(colName)
                    End If
                Next
                ' Assigning the list also makes its first entry the ContactIDColumn, through the
                ' property setter.
                Me.AvailableContactIDColumnList = _ColumnList
            Else
                BaseViewModel.DisplayErrorMessage("Read Query", RC.ErrorContext)
            End If
        End Using
    End Function


#End Region

#Region "Item and Lookup Load"

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID first, because the parameterless overload loads using Me.ID.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)


        Me.IncludeDependantsMask = IncludeDependantsMask


        ' When the base reports no update is needed, an empty reply is returned and the current
        ' item is kept.
        If Await UpdateRequiredAsync() Then
            'Lookups
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()

            ' Lookups are flagged as loaded before the record is fetched; in this class
            ' LoadLookupsAsync makes no server call.
            Me.BeforeGetItem()
            Dim RC As ServerModelReplyContext(Of MarketingListModel)
            Dim DPMarketingList = New DataProxy.MarketingListProxy(UseMaster)
            RC = Await DPMarketingList.GetMarketingListModelAsync(Me.ID)
            Dim IsLoaded As Boolean = RC.Success
            ' A successful call with no model is turned into a failure carrying a not-found
            ' message with the ID, so callers see a missing record as an error.
            If RC.Success AndAlso RC.Model Is Nothing Then
                IsLoaded = False
                RC.ResultInformation = ""
                RC.Success = False
                RC.ErrorContext = New ErrorContext($"MarketingList with ID {Me.ID} not found")
            End If
            If IsLoaded Then
                Me.ItemModel = RC.Model
                Await Me.LoadLinkedTablesAsync()
                Await Me.AfterGetItemAsync
                ' Modified is cleared after the linked-table load and the AfterGetItemAsync hook,
                ' so values they set do not leave the record marked as changed.
                Me.Modified = False
            End If
            Return RC.ToServerReplyContext
        Else

            Return New ServerReplyContext()
        End If

    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        'Only perform if LKxxx is Nothing

        Dim RC As ServerLKModelReplyContext(Of LKMarketingListModel)
        ' Fetches only when no lookup view model exists yet; otherwise an empty reply is returned
        ' and nothing is reloaded.
        If Me.LKViewModel Is Nothing Then
            Using DPMarketingList = New DataProxy.MarketingListProxy(UseMaster)
                RC = Await DPMarketingList.MarketingListLookupItemAsync(Me.ID)
                If RC.Success Then
                    Me.LKViewModel = New LKMarketingListViewModel With {.LKMarketingListModel = RC.Model}
                    Await Me.LoadLookupsAsync()
                End If
            End Using
        Else
            Return New ServerReplyContext()
        End If
        Return RC

    End Function

    ''' <summary>
    ''' This record has no linked tables, so it returns an empty reply straight away.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Dim RC = Await Task.FromResult(New ServerReplyContext())

        Return RC
    End Function


#End Region


#Region "SaveItem"

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' The Before Update Sub can reject the update.
        Dim RC As ServerReplyContext
        ' A failed reply from this hook skips the update and the after-process hook; that reply is
        ' returned as is.
        RC = Await Me.BeforeUpdateProcessUserCodeAsync()

        If RC.Success Then

            Dim DP = New DataProxy.MarketingListProxy(UseMaster)

            'Update Parent Model
            '~~~~~~~~~~~~~~~~~~~~~
            If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                RC = Await Me.BeforeUpdateUserCodeAsync()
                ' UpdateStages is increased before the server update and UpdateProgress after it.
                Me.UpdateStages += 1
                RC = Await DP.UpdateMarketingListModelAsync(Me.ItemModel)
                Me.UpdateProgress += 1

                If RC.Success Then
                    RC = Await Me.AfterUpdateUserCodeAsync
                    If RC.Success Then
                        Me.Modified = False
                        Dim LKMarketingListVMC As LKMarketingListViewModelCollection = Nothing
                        ' The console's lookup collection is used only when it is the marketing
                        ' list type; otherwise UpdateLKDataAsync receives Nothing and only updates
                        ' the sync store.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKMarketingListViewModelCollection Then
                            LKMarketingListVMC = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKMarketingListViewModelCollection)
                        End If
                        Await Me.UpdateLKDataAsync(DP, LKMarketingListVMC)
                        If Not LKMarketingListVMC Is Nothing Then LKMarketingListVMC.RefreshLookupList()

                        Me.RaisePropertyChanged(NameOf(LKViewModel))
                        ' AcceptAllChanges runs after UpdateLKDataAsync, which chooses between its
                        ' update and delete paths from the model's WasAddedOrModified and
                        ' WasDeleted flags.
                        Me.ItemModel.AcceptAllChanges()

                    End If

                End If

            End If

            ' Reached also when the model had no changes, so the after-process hook runs whenever
            ' the before-process hook succeeded and any update succeeded.
            If RC.Success = True Then

                RC = Await Me.AfterUpdateProcessUserCodeAsync
                Return RC

            End If

        End If
        Return RC


    End Function

    Public Async Function UpdateLKDataAsync(MarketingListProxy As DataProxy.MarketingListProxy, LKMarketingListViewModelCollection As LKMarketingListViewModelCollection) As Task

        'Check to see if Added or Modified
        If Me.ItemModel.WasAddedOrModified Then

            ' A fresh model carrying the key, description, Archive flag, query and contact column
            ' is what gets written to the sync store, not ItemModel itself.
            Dim LKModel = New MarketingListModel With {
                                    .MarketingList = Me.MarketingList,
                                   .MarketingListDsc = Me.MarketingListDsc,
                                   .Archive = Me.Archive,
                                   .QueryID = Me.QueryID,
                                   .ContactIDColumn = Me.ContactIDColumn
            }


            Await MarketingListProxy.UpdateMarketingListToSyncAsync(True, LKModel)

            If Not LKMarketingListViewModelCollection Is Nothing Then

                ' Re-reads the lookup row from the server so the collection shows what the server
                ' stored.
                Dim RC = Await MarketingListProxy.MarketingListLookupItemAsync(Me.MarketingList)

                If RC.Success AndAlso Not RC.Model Is Nothing Then

                    Dim _lkModel As LKMarketingListModel = RC.Model

                    ' A new record gets a new lookup entry that also becomes current; an existing
                    ' record has its matching entry's model replaced in place.
                    If Me.ItemModel.WasAdded Then
                        If Not LKMarketingListViewModelCollection.VMLK Is Nothing Then
                            Dim newLKVM As New LKMarketingListViewModel() With {.LKMarketingListModel = _lkModel}
                            LKMarketingListViewModelCollection.VMLK.Add(newLKVM)
                            Await LKMarketingListViewModelCollection.SetCurrentLKViewModelAsync(newLKVM)
                        End If

                    Else
                        If Not LKMarketingListViewModelCollection Is Nothing AndAlso Not LKMarketingListViewModelCollection.VMLK Is Nothing Then
                            Dim LKVM = (From mlk In LKMarketingListViewModelCollection.VMLK Where mlk.ID = Me.MarketingList).FirstOrDefault
                            If Not LKVM Is Nothing Then
                                LKVM.LKMarketingListModel = _lkModel
                            End If
                        End If
                    End If
                End If
            End If

        ElseIf Me.ItemModel.WasDeleted Then
            ' For a delete, the entry with this key is removed from the collection first. If the
            ' filtered list is then empty, the current selection is cleared; otherwise the
            ' selection index is set to -1.
            Dim LKVM As LKMarketingListViewModel = Nothing
            If Not LKMarketingListViewModelCollection Is Nothing Then
                LKVM = (From mlk In LKMarketingListViewModelCollection.VMLK Where mlk.ID = Me.MarketingList).FirstOrDefault
                Dim lkModel = LKVM.LKMarketingListModel
                LKMarketingListViewModelCollection.VMLK.Remove(LKVM)
                If LKMarketingListViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKMarketingListViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKMarketingListViewModelCollection.SetSelectedAsync(-1)
                End If

            End If
            ' The sync-store delete runs whether or not a lookup collection was supplied.
            Await MarketingListProxy.DeleteMarketingListToSyncAsync(True, Me.MarketingList)

        End If

    End Function


#End Region


#Region "Sync Processing"


    ''' <summary>
    ''' Same sync-store writes as the two-argument overload, without touching any lookup collection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(MarketingListProxy As DataProxy.MarketingListProxy) As Task


        If Me.ItemModel.WasAddedOrModified Then
            Dim LKModel = New MarketingListModel With {
                                   .MarketingList = Me.MarketingList,
                                   .MarketingListDsc = Me.MarketingListDsc,
                                   .Archive = Me.Archive,
                                   .QueryID = Me.QueryID,
                                   .ContactIDColumn = Me.ContactIDColumn
            }

            Await MarketingListProxy.UpdateMarketingListToSyncAsync(True, LKModel)

        ElseIf Me.ItemModel.WasDeleted Then

            Await MarketingListProxy.DeleteMarketingListToSyncAsync(True, Me.MarketingList)
        End If


    End Function

#End Region


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Marks lookups as loaded and returns True without contacting the server, so GetItemAsync
        ' proceeds at once.
        Me.LookupsLoaded = True
        Return Await Task.FromResult(Of Boolean)(True)
    End Function

    Private Async Function LoadLookups() As Task
        ' Fills the contact ID column choices from the current query's schema, so QueryID_QueryLK
        ' must be set first.
        Await Me.LoadQueryColumnNamesAsync()
    End Function

End Class
