' Wraps a dashboard item record (a description, a chosen query and X/Y axis column and operator
' settings) as a bindable record-card view model. Each field getter reads from the loaded
' ItemModel, falls back to the lighter lookup view model (LKViewModel), and returns fixed values
' in design mode. Setters push changes into ItemModel and raise change notifications. Each field
' also has label, visibility and tooltip companions that consult user overrides first. Lookups
' must be loaded before GetItem or SetLookupValues rely on QueryLK. Save writes the record through
' the proxy and then syncs the lookup list and any open lookup collection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class DashboardItemViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.DashboardItemModel)

#Region "Model Properties"

    ''' <summary>
    ''' The record's key. The getter checks sources in a fixed order: design mode, the full
    ''' ItemModel, then the lookup row's "ID" column.
    ''' </summary>
    <VSEditor("tblDashboardItem", "DashBoardItem")>
    Public Property DashBoardItem As Guid
        Get
            ' Design-mode check comes first, so the designer gets a fixed GUID without any
            ' ItemModel or lookup being present.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return ItemModel.DashBoardItem
            If Me.LKDashboardItemViewModel IsNot Nothing Then Return Me.LKDashboardItemViewModel.GetValue(Of Guid)("ID")
            ' With neither model loaded, Return Nothing yields the default Guid value, because
            ' Guid is a value type.
            Return Nothing
        End Get
        Set(value As Guid)
            ' The setter requires ItemModel to be loaded, because it reads the old value from it
            ' before changing anything.
            Dim oldValue As Guid = ItemModel.DashBoardItem
            If ChangePropertyValue(ItemModel.DashBoardItem, value, "DashBoardItem") = True Then
                RaisePropertyChanged("DashBoardItem")
            End If
            ' PropertyModified runs even when ChangePropertyValue reports no change, so the old
            ' value is reported on every assignment.
            PropertyModified("DashBoardItem", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The label comes from a user override via UserGetLabelDsc, which fills s by reference; only
    ''' when it returns False is the ensemble text lookup used, with the given default text.
    ''' </summary>
    Public ReadOnly Property DashBoardItem_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("DashBoardItem", s) = False Then s = EnsembleViewModel.GetTextString("DashBoardItem", "Dash Board Item")
            Return s
        End Get
    End Property

    Public ReadOnly Property DashBoardItem_Visible As Boolean
        Get
            ' Visibility is driven by the user-code result: No hides, Yes shows, and any unlisted
            ' result hides. For this field Hide still gives True in both view modes.
            Select Case UserCodeCheckVisibility("DashBoardItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then Return True
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins; an empty result falls back to a generated "Enter ..." prompt.
    ''' </summary>
    Public ReadOnly Property DashBoardItem_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("DashBoardItem")
            If s = "" Then s = "Enter DashBoardItem"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Description text, limited to 100 characters by the editor attribute; getter fallbacks match
    ''' DashBoardItem, reading the "DashBoardItemDsc" lookup column.
    ''' </summary>
    <VSEditor("tblDashboardItem", "DashBoardItemDsc", MaxLength:=100)>
    Public Property DashBoardItemDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DashBoardItemDsc Value)"
            If Me.ItemModel IsNot Nothing Then Return ItemModel.DashBoardItemDsc
            If Me.LKDashboardItemViewModel IsNot Nothing Then Return Me.LKDashboardItemViewModel.GetValue(Of String)("DashBoardItemDsc")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored outright, so neither the model, the notifications
            ' nor PropertyModified see it.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.DashBoardItemDsc
            If ChangePropertyValue(ItemModel.DashBoardItemDsc, value, "DashBoardItemDsc") = True Then
                RaisePropertyChanged("DashBoardItemDsc")
            End If
            PropertyModified("DashBoardItemDsc", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DashBoardItemDsc_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("DashBoardItemDsc", s) = False Then s = EnsembleViewModel.GetTextString("DashBoardItemDsc", "Dash Board Item")
            Return s
        End Get
    End Property

    Public ReadOnly Property DashBoardItemDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashBoardItemDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Under Hide in display mode, an empty description is hidden. VB string
                    ' comparison treats Nothing as equal to "", so a missing description is hidden
                    ' too. In edit mode the field stays visible so it can be filled in.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        If DashBoardItemDsc = "" Then Return False
                        Return True
                    End If

                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DashBoardItemDsc_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("DashBoardItemDsc")
            If s = "" Then s = "Enter DashBoardItemDsc"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Foreign key to the selected query. The lookup fallback reads the "QueryID" column, and
    ''' QueryID_QueryLK and the QueryID_* mirror properties all resolve against this value.
    ''' </summary>
    <VSEditor("tblDashboardItem", "QueryID")>
    Public Property QueryID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return ItemModel.QueryID
            If Me.LKDashboardItemViewModel IsNot Nothing Then Return Me.LKDashboardItemViewModel.GetValue(Of Guid)("QueryID")
            Return Nothing
        End Get
        Set(value As Guid)
            Dim oldValue As Guid = ItemModel.QueryID
            If ChangePropertyValue(ItemModel.QueryID, value, "QueryID") = True Then
                RaisePropertyChanged("QueryID")
            End If
            PropertyModified("QueryID", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property QueryID_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("QueryID", s) = False Then s = EnsembleViewModel.GetTextString("QueryID", "Query ID")
            Return s
        End Get
    End Property

    Public ReadOnly Property QueryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then Return True
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property QueryID_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("QueryID")
            If s = "" Then s = "Enter QueryID"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Converts the numeric X operator into display text unless UserGetFormattedValue supplies its
    ''' own text by reference.
    ''' </summary>
    Public ReadOnly Property XAxisOperator_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("XAxisOperator", s) = False Then
                ' Example: XAxisOperator = 3 gives "Month". A Nothing operator makes every
                ' nullable comparison here Nothing, so it falls through to Case Else, as does any
                ' value outside 0–4, such as 7.
                Select Case XAxisOperator
                    Case 0
                        s = "None"
                    Case 1
                        s = "Sum"
                    Case 2
                        s = "Count"
                    Case 3
                        s = "Month"
                    Case 4
                        s = "Day"

                    Case Else
                        s = ""
                End Select
            End If
            Return (s)
        End Get
    End Property

    ''' <summary>
    ''' Nullable operator code. Design mode reports 0, which the formatter shows as "None".
    ''' </summary>
    <VSEditor("tblDashboardItem", "XAxisOperator")>
    Public Property XAxisOperator As Integer?
        Get
            If Bootstrapper.isDesignMode Then Return 0
            If Me.ItemModel IsNot Nothing Then Return ItemModel.XAxisOperator
            If Me.LKDashboardItemViewModel IsNot Nothing Then Return Me.LKDashboardItemViewModel.GetValue(Of Integer?)("XAxisOperator")
            Return Nothing
        End Get
        Set(value As Integer?)
            ' Nothing is ignored, so once set the model's operator can't be cleared through this
            ' property.
            If value IsNot Nothing Then
                Dim oldValue As Integer? = ItemModel.XAxisOperator
                ' Only the underlying Integer is passed on, after the null check above.
                If ChangePropertyValue(ItemModel.XAxisOperator, value.Value, "XAxisOperator") = True Then
                    RaisePropertyChanged("XAxisOperator")
                    ' The formatted text depends on this value, so bindings to
                    ' XAxisOperator_Formatted are refreshed together with the raw value.
                    RaisePropertyChanged("XAxisOperator_Formatted")
                End If
                PropertyModified("XAxisOperator", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property XAxisOperator_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("XAxisOperator", s) = False Then s = EnsembleViewModel.GetTextString("XAxisOperator", "XAxis Operator")
            Return s
        End Get
    End Property

    Public ReadOnly Property XAxisOperator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("XAxisOperator")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        ' Operator 0 ("None") is hidden in display mode under Hide. A Nothing
                        ' operator makes this comparison Nothing, which If treats as False, so the
                        ' field stays visible.
                        If XAxisOperator = 0 Then Return False
                        Return True
                    End If

                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property XAxisOperator_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("XAxisOperator")
            If s = "" Then s = "Enter XAxisOperator"
            Return s
        End Get
    End Property

    <VSEditor("tblDashboardItem", "XAxisColumn", MaxLength:=100)>
    Public Property XAxisColumn As String
        Get
            If Bootstrapper.isDesignMode Then Return "(XAxisColumn Value)"
            If Me.ItemModel IsNot Nothing Then Return ItemModel.XAxisColumn
            If Me.LKDashboardItemViewModel IsNot Nothing Then Return Me.LKDashboardItemViewModel.GetValue(Of String)("XAxisColumn")
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.XAxisColumn
            If ChangePropertyValue(ItemModel.XAxisColumn, value, "XAxisColumn") = True Then
                RaisePropertyChanged("XAxisColumn")
            End If
            PropertyModified("XAxisColumn", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property XAxisColumn_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("XAxisColumn", s) = False Then s = EnsembleViewModel.GetTextString("XAxisColumn", "XAxis Column")
            Return s
        End Get
    End Property

    Public ReadOnly Property XAxisColumn_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("XAxisColumn")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        ' Under Hide in display mode, an empty or Nothing column name hides the
                        ' field; edit mode keeps it visible.
                        If XAxisColumn = "" Then Return False
                        Return True
                    End If

                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property XAxisColumn_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("XAxisColumn")
            If s = "" Then s = "Enter XAxisColumn"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Same mapping as XAxisOperator_Formatted but for the Y axis: for example YAxisOperator = 2
    ''' gives "Count", and Nothing or an unlisted code gives "".
    ''' </summary>
    Public ReadOnly Property YAxisOperator_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("YAxisOperator", s) = False Then
                Select Case YAxisOperator
                    Case 0
                        s = "None"
                    Case 1
                        s = "Sum"
                    Case 2
                        s = "Count"
                    Case 3
                        s = "Month"
                    Case 4
                        s = "Day"

                    Case Else
                        s = ""
                End Select
            End If
            Return (s)
        End Get
    End Property

    ''' <summary>
    ''' Nullable Y operator code. It follows the same getter order and null-ignoring setter as
    ''' XAxisOperator, and a change also refreshes YAxisOperator_Formatted.
    ''' </summary>
    <VSEditor("tblDashboardItem", "YAxisOperator")>
    Public Property YAxisOperator As Integer?
        Get
            If Bootstrapper.isDesignMode Then Return 0
            If Me.ItemModel IsNot Nothing Then Return ItemModel.YAxisOperator
            If Me.LKDashboardItemViewModel IsNot Nothing Then Return Me.LKDashboardItemViewModel.GetValue(Of Integer?)("YAxisOperator")
            Return Nothing
        End Get
        Set(value As Integer?)
            If value IsNot Nothing Then
                Dim oldValue As Integer? = ItemModel.YAxisOperator
                If ChangePropertyValue(ItemModel.YAxisOperator, value.Value, "YAxisOperator") = True Then
                    RaisePropertyChanged("YAxisOperator")
                    RaisePropertyChanged("YAxisOperator_Formatted")
                End If
                PropertyModified("YAxisOperator", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property YAxisOperator_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("YAxisOperator", s) = False Then s = EnsembleViewModel.GetTextString("YAxisOperator", "YAxis Operator")
            Return s
        End Get
    End Property

    Public ReadOnly Property YAxisOperator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YAxisOperator")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        ' Hides the "None" code (0) in display mode under Hide; a Nothing code
                        ' leaves the field visible, as on the X axis.
                        If YAxisOperator = 0 Then Return False
                        Return True
                    End If

                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property YAxisOperator_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("YAxisOperator")
            If s = "" Then s = "Enter YAxisOperator"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Y-axis column name, 100 characters at most, with getter and setter rules matching
    ''' XAxisColumn.
    ''' </summary>
    <VSEditor("tblDashboardItem", "YAxisColumn", MaxLength:=100)>
    Public Property YAxisColumn As String
        Get
            If Bootstrapper.isDesignMode Then Return "(YAxisColumn Value)"
            If Me.ItemModel IsNot Nothing Then Return ItemModel.YAxisColumn
            If Me.LKDashboardItemViewModel IsNot Nothing Then Return Me.LKDashboardItemViewModel.GetValue(Of String)("YAxisColumn")
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.YAxisColumn
            If ChangePropertyValue(ItemModel.YAxisColumn, value, "YAxisColumn") = True Then
                RaisePropertyChanged("YAxisColumn")
            End If
            PropertyModified("YAxisColumn", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property YAxisColumn_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("YAxisColumn", s) = False Then s = EnsembleViewModel.GetTextString("YAxisColumn", "YAxis Column")
            Return s
        End Get
    End Property

    Public ReadOnly Property YAxisColumn_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YAxisColumn")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        If YAxisColumn = "" Then Return False
                        Return True
                    End If

                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property YAxisColumn_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("YAxisColumn")
            If s = "" Then s = "Enter YAxisColumn"
            Return s
        End Get
    End Property

#End Region

#Region "People Management"

    ''' <summary>
    ''' Short abbreviation for the record. A base value wins; otherwise the lookup view model's
    ''' abbreviation is used, or one is derived from DisplayName when no lookup is attached.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "AB"

            ' In the derived case CoreFunctions.GetAbbreviation works on DisplayName, so its own
            ' fallbacks, including "Adding New Record", carry through here.
            Dim s As String = MyBase.GetAbbrv()
            If s = "" Then
                If LKViewModel Is Nothing Then
                    s = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    s = LKViewModel.AbbrvDsc
                End If
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Caption for the record. Precedence runs: base GetDisplayName, then the lookup view model's
    ''' DisplayName, then the description.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Dim s As String = MyBase.GetDisplayName()

            If s = "" Then
                If LKViewModel Is Nothing Then
                    ' The description is normalised to "" when Nothing, so the empty check below
                    ' covers both cases.
                    s = CoreFunctions.IIf(Of String)(DashBoardItemDsc Is Nothing, "", DashBoardItemDsc)
                    ' A new record with no description yet shows "Adding New Record" instead of a
                    ' blank caption. An existing record with no description stays "".
                    If s = "" AndAlso Me.ItemModel IsNot Nothing AndAlso Me.ItemModel.IsAdded Then s = "Adding New Record"
                Else
                    s = LKViewModel.DisplayName
                End If
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Form size defaults to 800 wide unless the user code returns a positive width; zero or
    ''' negative values fall back to the default.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If MyBase.UserGetFormWidth > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property

    ''' <summary>
    ''' Height defaults to 440, on the same positive-only override rule as FormWidth.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If MyBase.UserGetFormHeight > 0 Then Return UserGetFormHeight()
            Return 440
        End Get
    End Property

#End Region
#Region "Data Collections"

    Private Property vmLK As ObjectModel.ObservableCollection(Of ILKDashboardItemViewModel)

    ''' <summary>
    ''' Typed view of the base LKViewModel. The field getters use it as their second source once
    ''' ItemModel is absent.
    ''' </summary>
    Public ReadOnly Property LKDashboardItemViewModel As LKDashboardItemViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

#End Region
#Region "New and Destroy"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Wires the card into its parents. The optional ViewModel only replaces the parent record card
    ''' as ParentViewModel when supplied.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' Without an explicit view model, the parent record card doubles as the general parent, so
        ' ParentViewModel is set in either case.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If

    End Sub

#End Region

#Region "Initial Loading"

    ''' <summary>
    ''' Sets the defaults for a new record. The foreign key starts at the first query in the lookup
    ''' list, which requires QueryLK to be loaded first, for example by LoadLookups.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim ok As Boolean = True
        ' An empty lookup list (LoadLookups leaves one when its fetch fails) blocks creation,
        ' because QueryID would have no valid target.
        If QueryLK.Count > 0 Then
            QueryID = QueryLK.First.ID
        Else
            ' Returning False after showing the message tells the caller to abandon the new
            ' record.
            BaseViewModel.DisplayErrorMessage("Add New DashboardItem", "Cannot create DashboardItem As no entries In tblQuery list")
            ok = False
        End If
        Return ok
    End Function

    ''' <summary>
    ''' No dependent lists exist for this record type, so this override does nothing.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' No linked tables are loaded for this record type, so GetItem's call here has no effect.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

    'Covenience functions to access model properties using viewmodel properties
    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the DashBoardItem setter so the key change gets the same notification and
        ' PropertyModified tracking as a user edit.
        Me.DashBoardItem = ID
    End Sub

#End Region
#Region "Lookup Collections"

    ''' <summary>
    ''' Full query lookup list, filled by LoadLookups; it stays Nothing until then.
    ''' </summary>
    Public Property QueryLK As List(Of LKQueryViewModel)

    ''' <summary>
    ''' Bindable subset of QueryLK with archived queries removed. It is Nothing until lookups load,
    ''' and empty if every query is archived.
    ''' </summary>
    Public ReadOnly Property AvailableQueryLK As List(Of LKQueryViewModel)
        Get
            ' ToList builds a new list on each read, so edits to the returned list don't affect
            ' QueryLK.
            If QueryLK IsNot Nothing Then Return QueryLK.Where(Function(x) x.Archive = False).ToList
            Return Nothing
        End Get
    End Property

#Region "Property: QueryID Properties"

    ''' <summary>
    ''' Cached lookup row for the current QueryID, so repeated reads by the QueryID_* mirror
    ''' properties skip the list scan.
    ''' </summary>
    Private m_QueryID_QueryLK As LKQueryViewModel
    Public Property QueryID_QueryLK As LKQueryViewModel
        Get
            If QueryLK Is Nothing Then Return Nothing

            ' The cache is rebuilt when empty or when QueryID has moved on. Example: cache holds
            ' query A, QueryID is changed to B, so the cache is cleared and the loop finds B, or
            ' leaves Nothing if B isn't in QueryLK.
            If m_QueryID_QueryLK Is Nothing OrElse (m_QueryID_QueryLK.ID <> QueryID) Then
                m_QueryID_QueryLK = Nothing
                'Find Lookup Value
                For Each value In QueryLK
                    ' Linear scan that stops at the first match; with duplicate IDs the earliest
                    ' entry wins.
                    If value.ID = QueryID Then
                        m_QueryID_QueryLK = value
                        Exit For
                    End If
                Next
            End If
            Return m_QueryID_QueryLK

        End Get
        Set(value As LKQueryViewModel)
            ' Picking a lookup row stores it as the cache. Assigning Nothing clears the cache
            ' only, leaving QueryID as it was, so the next read finds the row again.
            m_QueryID_QueryLK = value
            If m_QueryID_QueryLK IsNot Nothing Then
                ' QueryID is written only when the selection really differs, so re-selecting the
                ' current query doesn't mark the record modified.
                If QueryID <> m_QueryID_QueryLK.ID Then
                    QueryID = m_QueryID_QueryLK.ID
                    ' The record is flagged dirty after QueryID is written through its own setter.
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the selected query, or Nothing when lookups aren't loaded or no row matches
    ''' QueryID.
    ''' </summary>
    Public ReadOnly Property QueryID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim lk As LKQueryViewModel = QueryID_QueryLK
            If lk Is Nothing Then Return Nothing
            Return lk.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Read-only mirror of the selected query's short description taken from the cached lookup row;
    ''' it can't be edited from this card.
    ''' </summary>
    <VSEditor("tblQuery", "QueryDsc", MaxLength:=100)>
    Public ReadOnly Property QueryID_QueryDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(QueryDsc Value)"
            Dim lk As LKQueryViewModel = QueryID_QueryLK
            If lk Is Nothing Then Return Nothing
            Return lk.QueryDsc
        End Get
    End Property

    Public ReadOnly Property QueryID_QueryDsc_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("QueryID_QueryDsc", s) = False Then s = EnsembleViewModel.GetTextString("QueryDsc", "Query")
            Return s
        End Get
    End Property

    Public ReadOnly Property QueryID_QueryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        ' Under Hide in display mode the field disappears when no query is
                        ' resolved, since Nothing compares equal to "" in VB.
                        If QueryID_QueryDsc = "" Then Return False
                        Return True
                    End If

                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblQuery", "QueryFullDsc", MaxLength:=4000)>
    Public ReadOnly Property QueryID_QueryFullDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(QueryFullDsc Value)"
            Dim lk As LKQueryViewModel = QueryID_QueryLK
            If lk Is Nothing Then Return Nothing
            Return lk.QueryFullDsc
        End Get
    End Property

    Public ReadOnly Property QueryID_QueryFullDsc_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("QueryID_QueryFullDsc", s) = False Then s = EnsembleViewModel.GetTextString("QueryFullDsc", "Query Full")
            Return s
        End Get
    End Property

    Public ReadOnly Property QueryID_QueryFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        If QueryID_QueryFullDsc = "" Then Return False
                        Return True
                    End If

                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the query's Locked flag, reporting False when no lookup row resolves.
    ''' </summary>
    <VSEditor("tblQuery", "Locked")>
    Public ReadOnly Property QueryID_Locked As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim lk As LKQueryViewModel = QueryID_QueryLK
            ' An unresolved query counts as unlocked, not as an error.
            If lk Is Nothing Then Return False
            Return lk.Locked
        End Get
    End Property

    Public ReadOnly Property QueryID_Locked_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("QueryID_Locked", s) = False Then s = EnsembleViewModel.GetTextString("Locked", "Locked")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Hide gives True in both view modes here, so only No or an unlisted result hides this flag.
    ''' </summary>
    Public ReadOnly Property QueryID_Locked_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_Locked")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then Return True
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblQuery", "QuerySQL", MaxLength:=10000)>
    Public ReadOnly Property QueryID_QuerySQL As String
        Get
            If Bootstrapper.isDesignMode Then Return "(QuerySQL Value)"
            Dim lk As LKQueryViewModel = QueryID_QueryLK
            If lk Is Nothing Then Return Nothing
            Return lk.QuerySQL
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySQL_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("QueryID_QuerySQL", s) = False Then s = EnsembleViewModel.GetTextString("QuerySQL", "Query SQL")
            Return s
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySQL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySQL")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        If QueryID_QuerySQL = "" Then Return False
                        Return True
                    End If

                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the selected query's Archive flag; False when unresolved. AvailableQueryLK removes
    ''' archived queries from selection, but a record already pointing at one still resolves it here
    ''' through QueryLK.
    ''' </summary>
    <VSEditor("tblQuery", "Archive")>
    Public ReadOnly Property QueryID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim lk As LKQueryViewModel = QueryID_QueryLK
            If lk Is Nothing Then Return False
            Return lk.Archive
        End Get
    End Property

    Public ReadOnly Property QueryID_Archive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("QueryID_Archive", s) = False Then s = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return s
        End Get
    End Property

    Public ReadOnly Property QueryID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then Return True
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region
#Region "Design Mode"

    ''' <summary>
    ''' Builds a fresh instance for the designer on each read, with empty item and lookup models, so
    ''' bindings resolve without any data access.
    ''' </summary>
    Public Shared ReadOnly Property DashboardItemViewModel_DesignMode As DashboardItemViewModel
        Get
            'Create a design view version
            Dim DesignModeViewModel As New DashboardItemViewModel

            'Setup Model
            Dim Model As New Tortenix.Models.DashboardItemModel
            ' An empty model is assigned so property paths exist; the getters themselves return
            ' the design-mode values before touching it.
            DesignModeViewModel.ItemModel = Model

            'Setup a linked table entries
            Dim LKModel As New Tortenix.Models.LKDashboardItemModel

            Dim LinkedModel As New LKDashboardItemViewModel
            LinkedModel.LKDashboardItemModel = LKModel

            ' The linked lookup view model is attached so LKDashboardItemViewModel is non-null in
            ' design mode as well.
            DesignModeViewModel.LKViewModel = LinkedModel
            Return DesignModeViewModel

        End Get
    End Property

#End Region
#Region "Saving and Retrieval"

    ''' <summary>
    ''' Stores the key first because the parameterless overload loads by Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Me.ID = ID
        Return Await Me.GetItem(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Loads the full record. Steps run in order: set the mask, exit early if no refresh is needed,
    ''' load lookups, run the pre-load hook, fetch, then install the model and run the post-load
    ''' hooks.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        'Indicate Which Dependants to Include
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, a new reply context is returned and the current model is
        ' left untouched.
        If UpdateRequired() = False Then Return New ServerReplyContext

        ' Lookups are loaded before the record so that QueryID_QueryLK and its mirrors can resolve
        ' as soon as the model arrives.
        If LookupsLoaded = False Then Await LoadLookups()

        BeforeGetItem()

        'Load Record from Database
        Dim proxy As New Tortenix.DataProxy.DashboardItemProxy
        ' Proxy call by Me.ID; a successful call can still carry no model when the key doesn't
        ' exist.
        Dim rc As Tortenix.Xperios.Core.ServerModelReplyContext(Of Tortenix.Models.DashboardItemModel) = Await proxy.GetDashboardItemAsync(Me.ID, False)
        If rc.Success Then
            'Check if Record Found
            If rc.Model Is Nothing Then
                ' A missing record is turned from success into a failure with an error text naming
                ' the ID, so callers can test Success alone.
                rc.ResultInformation = ""
                rc.Success = False
                rc.ErrorContext = New ErrorContext("DashboardItem with ID " & Me.ID.ToString & " not found", "", "")
                Return rc.ToServerReplyContext
            End If

            'Move Record to Viewmodel
            ItemModel = rc.Model

            ' Linked tables load only after ItemModel is set, since they would key off the loaded
            ' record.
            LoadLinkedTables()

            'Move setting after Get Item Usercode was executed
            AfterGetItem()

            'Update Screen
            RaisePropertyChanged("")
            ' The dirty flag is cleared last, after the hooks and the refresh-all notification
            ' (the empty property name), so the freshly loaded record starts unmodified.
            Modified = False
        End If

        'Not Found. Return to user
        Return rc.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Loads only the lightweight lookup row, once per instance: when LKViewModel already exists,
    ''' nothing is fetched.
    ''' </summary>
    Public Overrides Async Function GetLookupItem() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' The proxy is disposed by the Using block whether or not the lookup succeeds.
        If LKViewModel Is Nothing Then
            'Get Record
            Using proxy As New Tortenix.DataProxy.DashboardItemProxy

                ' Lookup fetch by Me.ID; on failure the reply context is returned as is and
                ' LKViewModel stays Nothing, so a later call retries.
                Dim rc As Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKDashboardItemModel) = Await proxy.DashboardItemLookupItemAsync(Me.ID, False)
                If rc.Success Then
                    LKViewModel = New LKDashboardItemViewModel With {.LKDashboardItemModel = rc.Model}
                    ' Query lookups load after the row is attached; LoadLookups itself returns
                    ' early on repeat calls.
                    Await LoadLookups()
                End If

                'Not Found. Return to user
                Return rc
            End Using
        End If

        ' Reached only when a lookup view model was already present.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Persists the record. Validation and the before-update hook can stop it; the server write is
    ''' skipped when the model has no changes, and on success the lookup data is synced and change
    ''' tracking is reset.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' A failing OKToSave returns before the screen-update bracket opens, so EndScreenUpdate
        ' isn't needed on that path.
        Dim rc As ServerReplyContext = OKToSave()
        If rc.Success = False Then Return rc

        ' Opens the progress bracket that EndScreenUpdate closes at the end, on every path that
        ' returns normally.
        StartScreenUpdate("Updating " & Me.DisplayName, 0)

        rc = Await BeforeUpdateUserCode()
        If rc.Success Then
            Dim proxy As New Tortenix.DataProxy.DashboardItemProxy
            ' With no pending add, edit or delete, rc keeps the BeforeUpdateUserCode result and
            ' nothing is sent.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                ' Stage and progress counters advance around the single server call so the
                ' progress display moves.
                UpdateStages += 1
                rc = Await proxy.UpdateDashboardItemAsync(ItemModel, False)
                UpdateProgress += 1
                If rc.Success Then
                    'Get LK Collection
                    Dim LKVM As LKDashboardItemViewModelCollection = Nothing
                    ' The console's current lookup collection is used only when it holds dashboard
                    ' items; otherwise LKVM stays Nothing and only the server-side sync runs.
                    If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKDashboardItemViewModelCollection Then
                        LKVM = DirectCast(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKDashboardItemViewModelCollection)
                    End If

                    ' The after-update hook can veto the remaining local bookkeeping, but the
                    ' record has already been written by then.
                    rc = Await AfterUpdateUserCode()
                    If rc.Success Then
                        ' The record is marked clean before the lookup sync so bindings stop
                        ' showing it as dirty.
                        Modified = False

                        'Update LK Tables
                        Await UpdateLKData(proxy, LKVM)

                        'Lookups are done against the master lookup list, so refreshing it should correct all other list sources
                        If LKVM IsNot Nothing Then LKVM.RefreshLookupList()
                        ' Notifies bindings on LKViewModel so displays that rely on the lookup
                        ' view pick up the refreshed data.
                        RaisePropertyChanged("LKViewModel")
                        ' Change tracking is accepted last, after UpdateLKData, which branches on
                        ' the model's WasAdded, WasAddedOrModified and WasDeleted flags.
                        ItemModel.AcceptAllChanges()
                    End If
                End If

            End If
        End If
        ' Closes the bracket opened by StartScreenUpdate, also when a hook or the proxy reported
        ' failure.
        EndScreenUpdate()

        Return rc
    End Function

    ''' <summary>
    ''' Mirrors a saved record into the sync store and, when a collection is given, into the open
    ''' lookup collection: added rows are appended, edited rows replaced and deleted rows removed.
    ''' </summary>
    Public Async Function UpdateLKData(DashboardItemProxy As DataProxy.DashboardItemProxy, LKDashboardItemViewModelCollection As LKDashboardItemViewModelCollection) As Task
        ' Branches on the model's post-save flags: added or modified records are upserted, deleted
        ' ones are removed. A model with none of these flags does nothing.
        If ItemModel.WasAddedOrModified Then
            'Update LK List
            Dim SyncM As New Tortenix.Models.syncDashboardItemModel
            ' The sync model is filled from the view-model properties, not from ItemModel
            ' directly, so the getter fallbacks apply; both operators are read through .Value.
            SyncM.DashBoardItem = DashBoardItem
            SyncM.DashBoardItemDsc = DashBoardItemDsc
            SyncM.QueryID = QueryID
            SyncM.XAxisOperator = XAxisOperator.Value
            SyncM.XAxisColumn = XAxisColumn
            SyncM.YAxisOperator = YAxisOperator.Value
            SyncM.YAxisColumn = YAxisColumn
            SyncM.Archive = Archive

            Dim syncDashboardItemModel As Tortenix.Models.syncDashboardItemModel = SyncM
            ' Sends the upsert to the sync store before the open collection is touched.
            Await DashboardItemProxy.UpdateDashboardItemToSyncAsync(True, syncDashboardItemModel, False)

            'Also update Viewmodel
            If LKDashboardItemViewModelCollection IsNot Nothing Then
                ' The lookup row is fetched again from the server so the collection shows the
                ' stored values, not the local copies.
                Dim rc As Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKDashboardItemModel) = Await DashboardItemProxy.DashboardItemLookupItemAsync(DashBoardItem, False)

                If rc.Success AndAlso rc.Model IsNot Nothing Then
                    Dim NewLK As Tortenix.Models.LKDashboardItemModel = rc.Model
                    ' New records are appended to the collection's vmLK list, and existing ones
                    ' have their model swapped in place so bindings to that row stay attached.
                    If ItemModel.WasAdded Then
                        'This is a new record. Add to viewmodel list
                        If LKDashboardItemViewModelCollection.vmLK IsNot Nothing Then
                            LKDashboardItemViewModelCollection.vmLK.Add(New LKDashboardItemViewModel With {.LKDashboardItemModel = NewLK})
                        End If
                    Else
                        'Find exiting linked record viewmodel and update it
                        Dim v As LKDashboardItemViewModel = LKDashboardItemViewModelCollection.vmLK.Where(Function(lk) lk.ID = DashBoardItem).FirstOrDefault()
                        ' When the row isn't in the collection, for example because it was
                        ' filtered out, the update is skipped quietly.
                        If v IsNot Nothing Then
                            v.LKDashboardItemModel = NewLK
                        End If
                    End If

                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            'This record is being deleted
            Dim v As LKDashboardItemViewModel = Nothing
            Dim LK As Tortenix.Models.LKDashboardItemModel
            If LKDashboardItemViewModelCollection IsNot Nothing Then
                ' The matching lookup row is removed from the open collection before the delete
                ' goes to the sync store.
                v = LKDashboardItemViewModelCollection.vmLK.Where(Function(x) x.ID = DashBoardItem).FirstOrDefault
                If v IsNot Nothing Then
                    LK = v.LKDashboardItemModel
                    LKDashboardItemViewModelCollection.vmLK.Remove(v)
                End If
            End If

            ' The delete is sent to the sync store whether or not a collection was supplied.
            Await DashboardItemProxy.DeleteDashboardItemToSyncAsync(True, DashBoardItem, False)

        End If

    End Function

    ''' <summary>
    ''' Overload for callers with no open lookup collection; it performs only the sync-store upsert
    ''' or delete, with the same field mapping and flag tests as the full version.
    ''' </summary>
    Public Async Function UpdateLKData(DashboardItemProxy As DataProxy.DashboardItemProxy) As Task
        If ItemModel.WasAddedOrModified Then
            'Update LK List
            Dim SyncM As New Tortenix.Models.syncDashboardItemModel
            SyncM.DashBoardItem = DashBoardItem
            SyncM.DashBoardItemDsc = DashBoardItemDsc
            SyncM.QueryID = QueryID
            SyncM.XAxisOperator = XAxisOperator.Value
            SyncM.XAxisColumn = XAxisColumn
            SyncM.YAxisOperator = YAxisOperator.Value
            SyncM.YAxisColumn = YAxisColumn
            SyncM.Archive = Archive

            Dim syncDashboardItemModel As Tortenix.Models.syncDashboardItemModel = SyncM
            Await DashboardItemProxy.UpdateDashboardItemToSyncAsync(True, syncDashboardItemModel, False)
        ElseIf ItemModel.WasDeleted Then
            'This record is being deleted
            Await DashboardItemProxy.DeleteDashboardItemToSyncAsync(True, DashBoardItem, False)
        End If
    End Function

    ''' <summary>
    ''' Loads the query lookup list once per instance and returns True whether or not the fetch
    ''' succeeded.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' The flag is set before the await, so a second call made while the fetch is in flight
        ' returns at once without fetching again.
        If LookupsLoaded = False Then
            LookupsLoaded = True

            'This View Model uses a list of Queries as a Lookup Reference.
            Dim proxy As New Tortenix.DataProxy.QueryProxy
            ' Fetches with an empty filter string. ConfigureAwait(False) lets the rest of this
            ' method, including the change notifications below, resume on a thread-pool thread.
            Dim rc As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKQueryModel) = Await proxy.QueryLookupAsync("", False).ConfigureAwait(False)
            Dim LKVM As New List(Of LKQueryViewModel)
            If rc.Success Then
                'Create a list of viewmodels to hold lookup values
                For Each LK In rc.ModelList
                    Dim v As New LKQueryViewModel
                    v.LKQueryModel = LK
                    LKVM.Add(v)
                Next
                QueryLK = LKVM
            Else
                ' On failure QueryLK becomes an empty list rather than Nothing, so SetLookupValues
                ' shows its "no entries" message instead of finding no list at all.
                QueryLK = New List(Of LKQueryViewModel)
            End If

            ' Bindings for the filtered list and the query's display name are refreshed once the
            ' list is in place.
            RaisePropertyChanged("AvailableQueryLK")
            RaisePropertyChanged("Query_DisplayName")
            RaisePropertyChanged("QueryID_DisplayName")
        End If
        ' The result only signals completion; a failed fetch shows up as an empty QueryLK, not as
        ' False.
        Return True
    End Function

#End Region

End Class
