' Presents one dashboard item record to a data-bound UI. Each field reads from the loaded full
' model, else from a lighter lookup view model, and writes reach only the full model, raising
' change notifications and recording modifications. Label, tooltip, visibility and formatted-text
' companions first ask user code for an override, then fall back to language strings or fixed
' rules keyed on ViewMode. GetItemAsync loads the query lookups, fetches the record through the
' proxy and clears Modified. SaveDataAsync wraps the proxy update in user-code hooks, then mirrors
' the change into sync storage and the console's lookup list.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel


Partial Public Class DashboardItemViewModel
    Inherits RecordCardBaseViewModel(Of DashboardItemModel)

#Region " Enums "

    ''' <summary>
    ''' Builds the enum's key/display-text pairs afresh on every read and sorts them by display
    ''' text, so a bound list shows the options alphabetically rather than in numeric order.
    ''' </summary>
    Public ReadOnly Property XAxisOperatorEnums As IEnumerable(Of KeyValuePair(Of DashboardItemModel.XAxisOperatorEnum, String))
        Get
            Dim OrderList = CoreFunctions.GetEnumList(Of DashboardItemModel.XAxisOperatorEnum)()
            Return OrderList.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Maps the stored integer operator back to its pair by key. When the operator is unset or
    ''' matches no member, FirstOrDefault yields a default pair whose Value is Nothing.
    ''' </summary>
    Public Property SelectedXAxisOperator As KeyValuePair(Of DashboardItemModel.XAxisOperatorEnum, String)
        Get
            ' HasValue is tested inside the predicate so a null operator never reaches .Value; the
            ' whole sorted list is rebuilt on each get.
            Return XAxisOperatorEnums.Where(Function(x) XAxisOperator.HasValue AndAlso x.Key = XAxisOperator.Value).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of DashboardItemModel.XAxisOperatorEnum, String))
            ' Stores the enum as its integer through the XAxisOperator setter. The write is
            ' therefore dropped when no full model is loaded, and the notifications are raised
            ' from that setter.
            XAxisOperator = CType(value.Key, Integer)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the X-axis list: the pairs are rebuilt per read and ordered by display text
    ''' rather than by value.
    ''' </summary>
    Public ReadOnly Property YAxisOperatorEnums As IEnumerable(Of KeyValuePair(Of DashboardItemModel.YAxisOperatorEnum, String))
        Get
            Dim OrderList = CoreFunctions.GetEnumList(Of DashboardItemModel.YAxisOperatorEnum)()
            Return OrderList.OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedYAxisOperator As KeyValuePair(Of DashboardItemModel.YAxisOperatorEnum, String)
        Get
            ' Unset or unknown Y operators produce the default pair, as for the X axis.
            Return YAxisOperatorEnums.Where(Function(x) YAxisOperator.HasValue AndAlso x.Key = YAxisOperator.Value).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of DashboardItemModel.YAxisOperatorEnum, String))
            ' Goes through the YAxisOperator setter, so it carries the same full-model requirement
            ' and notifications.
            YAxisOperator = CType(value.Key, Integer)
        End Set
    End Property

#End Region

#Region " Record Properties "

#Region " DashboardItem Link "

    ''' <summary>
    ''' Record key. Reads go in order: design mode, then the loaded full model, then the lookup view
    ''' model, and Nothing when neither source exists.
    ''' </summary>
    <VSEditor("tblDashboardItem", "DashboardItem")>
    Public Property DashboardItem As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.DashboardItem
            ' The lookup row exposes this key under the column name "ID", while the other fields
            ' read columns with their own names.
            If LKDashboardItemViewModel IsNot Nothing Then Return LKDashboardItemViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(value As Guid)
            ' Writes apply only to the full model, so with just a lookup view model loaded the
            ' assignment is silently ignored. Guid is a value type, so unlike the string setters
            ' there is no null guard.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.DashboardItem
                ' PropertyChanged is raised only when ChangePropertyValue returns True, but
                ' PropertyModified below runs on every accepted write, with the value captured
                ' before the change.
                If ChangePropertyValue(ItemModel.DashboardItem, value, "DashboardItem") Then
                    RaisePropertyChanged("DashboardItem")
                End If
                PropertyModified("DashboardItem", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User code may supply the label through the ByRef LabelDsc argument. Otherwise the language
    ''' lookup gets the key together with the English default text.
    ''' </summary>
    Public ReadOnly Property DashboardItem_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("DashboardItem", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("DashboardItem", "Dashboard Item")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property DashboardItem_Visible As Boolean
        Get
            ' Visibility rule shared by the fields below: a user-code Hide or Show answer wins,
            ' Notspecified falls through to the field's default rule, and any other enum value
            ' hides the field.
            Select Case UserCodeCheckVisibility("DashboardItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.Combined, TortenixCoreEnums.WindowsDisplayMode.SelectView

                    End Select
                    ' For this field, Notspecified means visible in every ViewMode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DashboardItem_ToolTip As String
        Get
            ' A user-defined tooltip wins. VB's = treats Nothing as equal to "", so both a null
            ' and an empty override fall back to the language string.
            Dim ToolTip As String = UserDefinedToolTip("DashboardItem")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DashboardItem_ToolTip", "Enter Dashboard Item")
            Return ToolTip
        End Get
    End Property

#End Region

#Region " DashboardItemDsc "

    ''' <summary>
    ''' Description text, marked with MaxLength 100 in its VSEditor metadata. Reads follow the same
    ''' design-mode, full-model, lookup order as DashboardItem.
    ''' </summary>
    <VSEditor("tblDashboardItem", "DashboardItemDsc", MaxLength:=100)>
    Public Property DashboardItemDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DashboardItemDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.DashboardItemDsc
            ' Lookup fallback for when only the light lookup row is loaded, for example after
            ' GetLookupItemAsync without a full fetch.
            If LKDashboardItemViewModel IsNot Nothing Then Return LKDashboardItemViewModel.GetValue(Of String)("DashboardItemDsc")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored rather than written, so a binding that pushes Nothing
            ' leaves the stored description as it was. The same guard appears in every string and
            ' nullable setter of the record.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.DashboardItemDsc
                If ChangePropertyValue(ItemModel.DashboardItemDsc, value, "DashboardItemDsc") Then
                    RaisePropertyChanged("DashboardItemDsc")
                End If
                PropertyModified("DashboardItemDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DashboardItemDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("DashboardItemDsc", LabelDsc) Then Return LabelDsc
            ' Uses its own language key but the same English default text as DashboardItem's
            ' label.
            Return XperiosLanguage.GetLanguageString("DashboardItemDsc", "Dashboard Item")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property DashboardItemDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItemDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In SelectView, an empty description hides the field, and in every other mode
                    ' Notspecified shows it. Because VB's string = treats Nothing as "", a null
                    ' description is hidden as well.
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.SelectView
                            If DashboardItemDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DashboardItemDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DashboardItemDsc")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DashboardItemDsc_ToolTip", "Enter Dashboard Item")
            Return ToolTip
        End Get
    End Property

#End Region

#Region " QueryID "

    ''' <summary>
    ''' Foreign key to the linked query, read in the same order as the other record fields.
    ''' </summary>
    <VSEditor("tblDashboardItem", "QueryID")>
    Public Property QueryID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.QueryID
            If LKDashboardItemViewModel IsNot Nothing Then Return LKDashboardItemViewModel.GetValue(Of Guid)("QueryID")
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.QueryID
                ' Besides QueryID itself, a QueryID_QueryIDLK notification is raised, so anything
                ' bound under that name re-reads after the key changes.
                If ChangePropertyValue(ItemModel.QueryID, value, "QueryID") Then
                    RaisePropertyChanged("QueryID")
                    RaisePropertyChanged("QueryID_QueryIDLK")
                End If
                PropertyModified("QueryID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property QueryID_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("QueryID", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("QueryID", "Query ID")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property QueryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.Combined, TortenixCoreEnums.WindowsDisplayMode.SelectView

                    End Select
                    ' For this field, Notspecified always shows it, whatever the view mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property QueryID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("QueryID")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("QueryID_ToolTip", "Enter Query ID")
            Return ToolTip
        End Get
    End Property

#End Region

#Region " XAxisColumn "

    ''' <summary>
    ''' X-axis column text, marked with MaxLength 100 in its VSEditor metadata, with the same read
    ''' order as the other fields.
    ''' </summary>
    <VSEditor("tblDashboardItem", "XAxisColumn", MaxLength:=100)>
    Public Property XAxisColumn As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(XAxisColumn Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.XAxisColumn
            If LKDashboardItemViewModel IsNot Nothing Then Return LKDashboardItemViewModel.GetValue(Of String)("XAxisColumn")
            Return Nothing
        End Get
        Set(value As String)
            ' Same Nothing guard and full-model requirement as the description setter.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.XAxisColumn
                If ChangePropertyValue(ItemModel.XAxisColumn, value, "XAxisColumn") Then
                    RaisePropertyChanged("XAxisColumn")
                End If
                PropertyModified("XAxisColumn", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property XAxisColumn_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("XAxisColumn", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("XAxisColumn", "XAxis Column")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property XAxisColumn_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("XAxisColumn")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.SelectView
                            ' Example: in SelectView, XAxisColumn set to "" or Nothing hides the
                            ' field, while any non-empty text shows it.
                            If XAxisColumn = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property XAxisColumn_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("XAxisColumn")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("XAxisColumn_ToolTip", "Enter XAxis Column")
            Return ToolTip
        End Get
    End Property

#End Region

#Region " XAxisOperator_None "

    ''' <summary>
    ''' User code may override the text. Otherwise the stored integer is matched against five
    ''' operator members and mapped to fixed English text, not a language string, and any other
    ''' value gives an empty string.
    ''' </summary>
    Public ReadOnly Property XAxisOperator_Formatted As String
        Get
            Dim FormattedValue As String = ""

            If UserGetFormattedValue("XAxisOperator", FormattedValue) = True Then
                Return FormattedValue
            End If

            ' Select Case compares the nullable integer with each enum value. An unset operator
            ' matches no Case and reaches Case Else.
            Select Case XAxisOperator
                Case DashboardItemModel.XAxisOperatorEnum.None
                    Return "None"

                Case DashboardItemModel.XAxisOperatorEnum.Sum
                    Return "Sum"

                Case DashboardItemModel.XAxisOperatorEnum.Count
                    Return "Count"

                Case DashboardItemModel.XAxisOperatorEnum.Month
                    Return "Month"

                Case DashboardItemModel.XAxisOperatorEnum.Day
                    Return "Day"

                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable integer holding an XAxisOperatorEnum value. Design mode and the no-source case both
    ''' return 0, unlike the Guid and string fields, which return Nothing when there is no source.
    ''' </summary>
    <VSEditor("tblDashboardItem", "XAxisOperator")>
    Public Property XAxisOperator As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            If ItemModel IsNot Nothing Then Return ItemModel.XAxisOperator
            If LKDashboardItemViewModel IsNot Nothing Then Return LKDashboardItemViewModel.GetValue(Of Integer?)("XAxisOperator")
            Return 0
        End Get
        Set(value As Integer?)
            ' A Nothing value is dropped. A valued write also raises XAxisOperator_Formatted, so
            ' the displayed text follows the stored number.
            If value.HasValue AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As Integer? = ItemModel.XAxisOperator
                If ChangePropertyValue(ItemModel.XAxisOperator, value.Value, "XAxisOperator") Then
                    RaisePropertyChanged("XAxisOperator")
                    RaisePropertyChanged("XAxisOperator_Formatted")
                End If
                ' OldValue is kept as Integer?, so PropertyModified receives the prior nullable
                ' value as it was.
                PropertyModified("XAxisOperator", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property XAxisOperator_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("XAxisOperator", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("XAxisOperator", "XAxis Operator")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property XAxisOperator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("XAxisOperator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.SelectView
                            ' The comparison is made on a nullable. When the operator is Nothing,
                            ' the comparison yields Nothing, which If treats as False, so an unset
                            ' operator stays visible in SelectView while a stored 0 hides it.
                            If XAxisOperator = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility for each operator choice, keyed by the field name plus the option
    ''' suffix. Unlike the field-level rule, Notspecified shows the option in every view mode.
    ''' </summary>
    Public ReadOnly Property XAxisOperator_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("XAxisOperator_None")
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

    ''' <summary>
    ''' Sum choice of the X operator, under the same per-option rule.
    ''' </summary>
    Public ReadOnly Property XAxisOperator_Sum_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("XAxisOperator_Sum")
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

    Public ReadOnly Property XAxisOperator_Count_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("XAxisOperator_Count")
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

    ''' <summary>
    ''' Month choice, under the same per-option rule; the user-code key is "XAxisOperator_Month".
    ''' </summary>
    Public ReadOnly Property XAxisOperator_Month_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("XAxisOperator_Month")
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

    Public ReadOnly Property XAxisOperator_Day_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("XAxisOperator_Day")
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

#End Region

    ''' <summary>
    ''' Tooltip for the X operator field. It sits outside the region but follows the same
    ''' override-then-language rule.
    ''' </summary>
    Public ReadOnly Property XAxisOperator_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("XAxisOperator")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("XAxisOperator_ToolTip", "Enter XAxis Operator")
            Return ToolTip
        End Get
    End Property


#Region " YAxisColumn "

    ''' <summary>
    ''' Y-axis column text, mirroring XAxisColumn in reads, writes and its MaxLength 100 metadata.
    ''' </summary>
    <VSEditor("tblDashboardItem", "YAxisColumn", MaxLength:=100)>
    Public Property YAxisColumn As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(YAxisColumn Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.YAxisColumn
            If LKDashboardItemViewModel IsNot Nothing Then Return LKDashboardItemViewModel.GetValue(Of String)("YAxisColumn")
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.YAxisColumn
                If ChangePropertyValue(ItemModel.YAxisColumn, value, "YAxisColumn") Then
                    RaisePropertyChanged("YAxisColumn")
                End If
                PropertyModified("YAxisColumn", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property YAxisColumn_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("YAxisColumn", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("YAxisColumn", "YAxis Column")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property YAxisColumn_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YAxisColumn")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.SelectView
                            ' In SelectView, an empty or Nothing Y column hides the field.
                            If YAxisColumn = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property YAxisColumn_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("YAxisColumn")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("YAxisColumn_ToolTip", "Enter YAxis Column")
            Return ToolTip
        End Get
    End Property

#End Region

#Region " YAxisOperator "

    ''' <summary>
    ''' Mirrors XAxisOperator_Formatted for the Y axis, with its own user-code override key and the
    ''' same five fixed texts.
    ''' </summary>
    Public ReadOnly Property YAxisOperator_Formatted As String
        Get
            Dim FormattedValue As String = ""

            If UserGetFormattedValue("YAxisOperator", FormattedValue) = True Then
                Return FormattedValue
            End If

            ' An unset or unlisted Y operator falls through to Case Else and gives "".
            Select Case YAxisOperator
                Case DashboardItemModel.YAxisOperatorEnum.None
                    Return "None"

                Case DashboardItemModel.YAxisOperatorEnum.Sum
                    Return "Sum"

                Case DashboardItemModel.YAxisOperatorEnum.Count
                    Return "Count"

                Case DashboardItemModel.YAxisOperatorEnum.Month
                    Return "Month"

                Case DashboardItemModel.YAxisOperatorEnum.Day
                    Return "Day"

                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Y operator. Design mode and the no-source case return 0, as on the X axis.
    ''' </summary>
    <VSEditor("tblDashboardItem", "YAxisOperator")>
    Public Property YAxisOperator As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 0

            If ItemModel IsNot Nothing Then Return ItemModel.YAxisOperator

            If LKDashboardItemViewModel IsNot Nothing Then Return LKDashboardItemViewModel.GetValue(Of Integer?)("YAxisOperator")

            Return 0
        End Get
        Set(value As Integer?)
            ' The write needs both a value and a full model. A successful change also refreshes
            ' YAxisOperator_Formatted.
            If value.HasValue AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As Integer? = ItemModel.YAxisOperator
                If ChangePropertyValue(ItemModel.YAxisOperator, value.Value, "YAxisOperator") Then
                    RaisePropertyChanged("YAxisOperator")
                    RaisePropertyChanged("YAxisOperator_Formatted")
                End If
                PropertyModified("YAxisOperator", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property YAxisOperator_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("YAxisOperator", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("YAxisOperator", "YAxis Operator")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property YAxisOperator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YAxisOperator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.SelectView
                            ' As on the X axis, a null operator makes this comparison Nothing, so
                            ' the field stays visible. Only a stored 0 hides it in SelectView.
                            If YAxisOperator = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility for the Y operator choices: Notspecified shows each option in every
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property YAxisOperator_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YAxisOperator_None")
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

    Public ReadOnly Property YAxisOperator_Sum_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YAxisOperator_Sum")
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

    Public ReadOnly Property YAxisOperator_Count_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YAxisOperator_Count")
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

    ''' <summary>
    ''' Month choice of the Y operator, with the same per-option rule.
    ''' </summary>
    Public ReadOnly Property YAxisOperator_Month_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YAxisOperator_Month")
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

    Public ReadOnly Property YAxisOperator_Day_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YAxisOperator_Day")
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

#End Region

    Public ReadOnly Property YAxisOperator_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("YAxisOperator")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("YAxisOperator_ToolTip", "Enter YAxis Operator")
            Return ToolTip
        End Get
    End Property

#End Region

#Region " LookupItem "

    ''' <summary>
    ''' Abbreviation chain: a non-empty GetAbbrv result wins. Otherwise it is the lookup view
    ''' model's AbbrvDsc when one exists, or an abbreviation computed from DisplayName. Design mode
    ''' returns fixed text.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"
            Dim Ab As String = GetAbbrv()
            If Ab = "" Then
                If (LKViewModel Is Nothing) Then
                    Return CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    Return LKViewModel.AbbrvDsc
                End If
            Else
                Return Ab
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text chain: a non-empty GetDisplayName result wins. Without a lookup view model, the
    ''' description is used, and a blank description on a record whose model IsAdded becomes "Adding
    ''' New Record". Example: a new record with description Nothing shows "Adding New Record", while
    ''' a loaded record with a blank description shows "".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Dsp As String = GetDisplayName()
            If Dsp = "" Then
                If (LKViewModel Is Nothing) Then
                    ' Nothing is turned into "", so the emptiness test below and the returned text
                    ' never see a null.
                    Dsp = If(DashboardItemDsc Is Nothing, "", DashboardItemDsc)
                    If Dsp = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then Dsp = "Adding New Record"
                    Return Dsp
                Else
                    ' When a lookup view model is held, its DisplayName is used even if ItemModel
                    ' is also loaded.
                    Return LKViewModel.DisplayName
                End If
            Else
                Return Dsp
            End If

        End Get
    End Property

    ''' <summary>
    ''' Exposes LKViewModel as an LKDashboardItemViewModel. The record getters fall back to it when
    ''' no full model is loaded.
    ''' </summary>
    Public ReadOnly Property LKDashboardItemViewModel As LKDashboardItemViewModel
        Get
            Return LKViewModel
        End Get
    End Property

#End Region

    ' Paths to parent viewmodels (extracts)
    Private Property ParentExtractViewModel As DashboardItemViewModel

#Region " Construtor "

    ''' <summary>
    ''' Parameterless constructor for the designer. It skips the root, parent and base
    ''' initialisation.
    ''' </summary>
    Public Sub New()
        ' Designer Only
    End Sub

    ''' <summary>
    ''' Runtime constructor. Root, parent and the complexity flag are assigned before
    ''' MyBase.InitialiseViewModel runs, so initialisation sees them already set.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        MyBase.InitialiseViewModel()

    End Sub

#End Region

#Region " Dependency Processing "

    ''' <summary>
    ''' CType throws InvalidCastException when the supplied view model is not a
    ''' DashboardItemViewModel, so callers must pass this same type.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, DashboardItemViewModel)
    End Sub

    ''' <summary>
    ''' Overridden with an empty body: this record keeps no dependency lists to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

    End Sub

    ''' <summary>
    ''' Routes the ID through the DashboardItem setter, so it takes effect only once a full model is
    ''' loaded, and it is recorded through PropertyModified.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        DashboardItem = ID
    End Sub

#End Region

#Region " Linked Properties "

    ' --- QueryID_Query ---

    Private m_QueryID_QueryLK As LKQueryViewModel

    ''' <summary>
    ''' Holds the query lookups loaded by LoadLookupsAsync. It stays Nothing until the first load
    ''' and becomes an empty list if that load fails.
    ''' </summary>
    Public Property QueryLK As List(Of LKQueryViewModel)

    ''' <summary>
    ''' Filtered view of QueryLK under the "Query" lookup key, or Nothing before lookups are loaded.
    ''' LoadLookupsAsync raises this property's change notification after replacing QueryLK.
    ''' </summary>
    Public ReadOnly Property AvailableQueryLK As List(Of LKQueryViewModel)
        Get
            If QueryLK IsNot Nothing Then
                Return FilterLookup("Query", QueryLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Linked query description, read through the null-conditional operator, so it is Nothing
    ''' whenever QueryID_QueryLK is Nothing.
    ''' </summary>
    <VSEditor("tblQuery", "QueryDsc", MaxLength:=100)>
    Public ReadOnly Property QueryID_QueryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(QueryDsc Value)"
            Return QueryID_QueryLK?.QueryDsc
        End Get
    End Property

    Public ReadOnly Property QueryID_QueryDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("QueryID_QueryDsc", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("QueryDsc", "Query")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property QueryID_QueryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.SelectView
                            ' In SelectView, a query with no description, or no linked query at
                            ' all, hides this field.
                            If QueryID_QueryDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ' --- QueryID_Query ---

    <VSEditor("tblQuery", "QueryFullDsc", MaxLength:=4000)>
    Public ReadOnly Property QueryID_QueryFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(QueryFullDsc Value)"
            ' Full query description, marked with MaxLength 4000, and Nothing when no linked query
            ' is present.
            Return QueryID_QueryLK?.QueryFullDsc
        End Get
    End Property

    Public ReadOnly Property QueryID_QueryFullDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("QueryID_QueryFullDsc", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("QueryFullDsc", "Query Full")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property QueryID_QueryFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.SelectView
                            If QueryID_QueryFullDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ' --- QueryID_Query ---

    <VSEditor("tblQuery", "Share")>
    Public ReadOnly Property QueryID_Share As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return QueryID_QueryLK?.Share
        End Get
    End Property

    Public ReadOnly Property QueryID_Share_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("QueryID_Share", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("Share", "Share")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property QueryID_Share_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_Share")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.Combined, TortenixCoreEnums.WindowsDisplayMode.SelectView

                    End Select
                    ' For Share, Notspecified always shows the field.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '---QueryID---
    ' --- QueryType ---


    <VSEditor("tblQuery", "QueryType")>
    Public ReadOnly Property QueryID_QueryType As Integer
        Get
            ' Design mode reports the General type; otherwise the value comes from the linked
            ' query.
            If Bootstrapper.IsDesignMode Then Return QueryModel.QueryTypeEnum.General
            Return QueryID_QueryLK?.QueryType
        End Get
    End Property

    ''' <summary>
    ''' User-code text comes first. Otherwise the three listed query types map to fixed English
    ''' labels and anything else to "". Example: QueryTypeEnum.Report gives "Report", and
    ''' QueryTypeEnum.General gives "General Query".
    ''' </summary>
    Public ReadOnly Property QueryID_QueryType_Formatted As String
        Get
            Dim FormattedValue As String = ""

            If UserGetFormattedValue("QueryID_QueryType", FormattedValue) = True Then
                Return FormattedValue
            End If

            Select Case QueryID_QueryType
                Case QueryModel.QueryTypeEnum.General
                    Return "General Query"

                Case QueryModel.QueryTypeEnum.Report
                    Return "Report"

                Case QueryModel.QueryTypeEnum.MarketingList
                    Return "Marketing List"

                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property QueryID_QueryType_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("QueryID_QueryType", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("QueryType", "Query Type")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property QueryID_QueryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.SelectView
                            ' In SelectView the field is hidden only when the type is unset (0).
                            Select Case QueryID_QueryType
                                Case 0
                                    Return False

                            End Select

                    End Select
                    ' Reached for every view mode other than a SelectView that hid the field
                    ' above.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the General query type. Notspecified shows it in every view mode,
    ''' as for the Report and MarketingList options below.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryType_General_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryType_General")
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

    Public ReadOnly Property QueryID_QueryType_Report_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryType_Report")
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

    ''' <summary>
    ''' MarketingList option, under the same per-option rule with its own user-code key.
    ''' </summary>
    Public ReadOnly Property QueryID_QueryType_MarketingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryType_MarketingList")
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

    ' --- QueryID_Query ---

    <VSEditor("tblQuery", "Tags", MaxLength:=4000)>
    Public ReadOnly Property QueryID_Tags As String
        Get
            ' Linked query tags, marked with MaxLength 4000, and Nothing without a linked query.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            Return QueryID_QueryLK?.Tags
        End Get
    End Property

    Public ReadOnly Property QueryID_Tags_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("QueryID_Tags", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property QueryID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.SelectView
                            ' In SelectView, empty or missing tags hide the field.
                            If QueryID_Tags = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' --- QueryID_Query ---

    <VSEditor("tblQuery", "Author", MaxLength:=128)>
    Public ReadOnly Property QueryID_Author As String
        Get
            ' Linked query author, marked with MaxLength 128.
            If Bootstrapper.IsDesignMode Then Return "(Author Value)"
            Return QueryID_QueryLK?.Author
        End Get
    End Property

    Public ReadOnly Property QueryID_Author_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("QueryID_Author", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("Author", "Author")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property QueryID_Author_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_Author")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.SelectView
                            ' In SelectView, an empty or missing author hides the field.
                            If QueryID_Author = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' --- QueryID_Query ---

    <VSEditor("tblQuery", "QuerySQL", MaxLength:=10000)>
    Public ReadOnly Property QueryID_QuerySQL As String
        Get
            ' The linked query's SQL text, exposed read-only and marked with MaxLength 10000 in
            ' its attribute metadata.
            If Bootstrapper.IsDesignMode Then Return "(QuerySQL Value)"
            Return QueryID_QueryLK?.QuerySQL
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySQL_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("QueryID_QuerySQL", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("QuerySQL", "Query SQL")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property QueryID_QuerySQL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySQL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.SelectView
                            ' In SelectView, a query with no SQL text hides the field.
                            If QueryID_QuerySQL = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ' --- QuerySection ---


    <VSEditor("tblQuery", "QuerySection")>
    Public ReadOnly Property QueryID_QuerySection As Integer
        Get
            ' Design mode reports the System section; live values come from the linked query.
            If Bootstrapper.IsDesignMode Then Return QueryModel.QuerySectionEnum.System
            Return QueryID_QueryLK?.QuerySection
        End Get
    End Property

    ''' <summary>
    ''' Maps fifteen QuerySectionEnum members to fixed English names, with ExamsSessions shown as
    ''' "Exam Sessions". Any other number yields "", and a user-code override takes precedence over
    ''' all of them.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Formatted As String
        Get
            Dim FormattedValue As String = ""

            If UserGetFormattedValue("QueryID_QuerySection", FormattedValue) = True Then
                Return FormattedValue
            End If

            Select Case QueryID_QuerySection
                Case QueryModel.QuerySectionEnum.System
                    Return "System"

                Case QueryModel.QuerySectionEnum.Finance
                    Return "Finance"

                Case QueryModel.QuerySectionEnum.CRM
                    Return "CRM"

                Case QueryModel.QuerySectionEnum.Pupils
                    Return "Pupils"

                Case QueryModel.QuerySectionEnum.Teachers
                    Return "Teachers"

                Case QueryModel.QuerySectionEnum.Resources
                    Return "Resources"

                Case QueryModel.QuerySectionEnum.Schools
                    Return "Schools"

                Case QueryModel.QuerySectionEnum.Consultation
                    Return "Consultation"

                Case QueryModel.QuerySectionEnum.Contacts
                    Return "Contacts"

                Case QueryModel.QuerySectionEnum.Debtors
                    Return "Debtors"

                Case QueryModel.QuerySectionEnum.Events
                    Return "Events"

                Case QueryModel.QuerySectionEnum.Auditions
                    Return "Auditions"

                Case QueryModel.QuerySectionEnum.ExamsSessions
                    Return "Exam Sessions"

                Case QueryModel.QuerySectionEnum.Study
                    Return "Study"

                Case QueryModel.QuerySectionEnum.Groups
                    Return "Groups"

                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySection_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("QueryID_QuerySection", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("QuerySection", "Query Section")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property QueryID_QuerySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.SelectView
                            ' In SelectView the field is hidden only when the section is System (0).
                            Select Case QueryID_QuerySection
                                Case QueryModel.QuerySectionEnum.System
                                    Return False

                            End Select

                    End Select
                    ' Reached in all view modes except a SelectView whose section matched System
                    ' above.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for each section choice, keyed "QueryID_QuerySection_" plus the member
    ''' name. Notspecified shows every option in every view mode.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_System_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_System")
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

    ''' <summary>
    ''' Finance option, under the same per-option rule.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Finance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Finance")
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

    Public ReadOnly Property QueryID_QuerySection_CRM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_CRM")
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

    Public ReadOnly Property QueryID_QuerySection_Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Pupils")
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


    Public ReadOnly Property QueryID_QuerySection_Teachers_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Teachers")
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


    Public ReadOnly Property QueryID_QuerySection_Resources_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Resources")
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


    Public ReadOnly Property QueryID_QuerySection_Schools_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Schools")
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

    Public ReadOnly Property QueryID_QuerySection_Consultation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Consultation")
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

    Public ReadOnly Property QueryID_QuerySection_Contacts_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Contacts")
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


    Public ReadOnly Property QueryID_QuerySection_Debtors_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Debtors")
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


    Public ReadOnly Property QueryID_QuerySection_Events_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Events")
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


    Public ReadOnly Property QueryID_QuerySection_Auditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Auditions")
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

    Public ReadOnly Property QueryID_QuerySection_ExamsSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_ExamsSessions")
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

    ''' <summary>
    ''' Study option, under the same per-option rule.
    ''' </summary>
    Public ReadOnly Property QueryID_QuerySection_Study_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Study")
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

    Public ReadOnly Property QueryID_QuerySection_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySection_Groups")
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

    ' --- QueryID_Query ---

    <VSEditor("tblQuery", "QuerySubSection", MaxLength:=128)>
    Public ReadOnly Property QueryID_QuerySubSection As String
        Get
            ' Linked query sub-section text, marked with MaxLength 128, and Nothing without a
            ' linked query.
            If Bootstrapper.IsDesignMode Then Return "(QuerySubSection Value)"
            Return QueryID_QueryLK?.QuerySubSection
        End Get
    End Property

    Public ReadOnly Property QueryID_QuerySubSection_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("QueryID_QuerySubSection", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("QuerySubSection", "Query Sub Section")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property QueryID_QuerySubSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySubSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.SelectView
                            ' In SelectView, an empty or missing sub-section hides the field.
                            If QueryID_QuerySubSection = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Label for the linked query's Archive field, with the usual user-code override and language
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property QueryID_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("QueryID_Archive", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ' Visible
    Public ReadOnly Property QueryID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowsDisplayMode.Combined, TortenixCoreEnums.WindowsDisplayMode.SelectView

                    End Select
                    ' For Archive, Notspecified always shows the field.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Non Record Overrides "

    ''' <summary>
    ''' Stores the requested ID on the view model before delegating, because the other overload
    ''' fetches by Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stored before the update check, so it is recorded even when no refresh follows.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync reports that no refresh is needed, an empty ServerReplyContext
        ' is returned and the current model is left in place.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

        ' Lookups are loaded before the record, so QueryLK is already populated by the time
        ' ItemModel is assigned. LoadLookupsAsync returns True on every path.
        LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()

        Dim Proxy As New DashboardItemProxy(UseMaster, False)
        Dim ReplyContext = Await Proxy.GetDashboardItemModelAsync(ID)

        ' A failed fetch is passed back, converted to a ServerReplyContext, before any state
        ' changes.
        If Not ReplyContext.Success Then Return ReplyContext.ToServerReplyContext
        ' A successful call that carries no model is turned into a failure with a not-found
        ' message naming the ID, so callers see Success False instead of a null model.
        If ReplyContext.Model Is Nothing Then
            ReplyContext.ResultInformation = ""
            ReplyContext.Success = False
            ReplyContext.ErrorContext = New ErrorContext($"DashboardItem with ID {ID} not found", "", "")
            Return ReplyContext.ToServerReplyContext
        End If

        ' The model is assigned only after both checks, so a failed or empty fetch leaves the
        ' previous ItemModel in place.
        ItemModel = ReplyContext.Model

        ' LoadLinkedTablesAsync does nothing for this record but keeps its place in the sequence,
        ' before AfterGetItemAsync.
        Await LoadLinkedTablesAsync()

        Await AfterGetItemAsync()

        ' Cleared last, after the user-code hook, so the freshly loaded record starts unmodified
        ' whatever the preceding steps set.
        Modified = False

        Return ReplyContext.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Fetches the light lookup form only when none is held. Repeat calls return an empty
    ''' ServerReplyContext without contacting the proxy.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        If LKViewModel Is Nothing Then
            Using Proxy As New DashboardItemProxy(UseMaster, False)
                Dim LkReplyContext = Await Proxy.DashboardItemLookupItemAsync(ID)

                ' On failure LKViewModel stays Nothing, so a later call tries the fetch again.
                If Not LkReplyContext.Success Then Return LkReplyContext

                ' Wraps the returned lookup model. The record getters then fall back to it while
                ' ItemModel is Nothing.
                LKViewModel = New LKDashboardItemViewModel() With {.LKDashboardItemModel = LkReplyContext.Model}
                ' The Boolean result is discarded, and LoadLookupsAsync itself skips the query
                ' fetch when lookups are already loaded.
                Await LoadLookupsAsync()

                Return LkReplyContext
            End Using
        End If

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' This record has no linked tables to load, so the method completes with an empty reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    ''' <summary>
    ''' Save sequence: a pre-process user-code hook that can abort the save. Then, only when the
    ''' model has pending changes, the proxy update runs between before and after user-code hooks,
    ''' followed by the sync and lookup-list refresh. The after-process hook runs last whether or
    ''' not anything was saved.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim ReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If Not ReplyContext.Success Then Return ReplyContext

        Dim Proxy As New DashboardItemProxy(UseMaster, False)

        ' With no pending add, edit or delete, the proxy is never called and control goes straight
        ' to the after-process hook.
        If ItemModel.IsAddedOrModifiedOrDeleted Then
            ReplyContext = Await BeforeUpdateUserCodeAsync()
            ' UpdateStages counts the planned steps and UpdateProgress the finished ones, one each
            ' here for the main record.
            UpdateStages += 1 ' added, modified, deleted

            ' Save the main record
            ReplyContext = Await Proxy.UpdateDashboardItemModelAsync(ItemModel)
            UpdateProgress += 1 ' Added, modified, deleted
            ' A failed update returns before Modified is cleared or any sync or lookup work
            ' happens, leaving the model's pending state in place.
            If Not ReplyContext.Success Then Return ReplyContext

            ReplyContext = Await AfterUpdateUserCodeAsync()
            If Not ReplyContext.Success Then Return ReplyContext

            Modified = False

            Dim LKDashboardItemVm As LKDashboardItemViewModelCollection = Nothing
            ' The console's current lookup collection is used only when it holds dashboard items.
            ' Otherwise Nothing is passed, and the sync still happens without touching any list.
            If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKDashboardItemViewModelCollection Then
                LKDashboardItemVm = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKDashboardItemViewModelCollection)
            End If

            ' UpdateLKDataAsync runs before AcceptAllChanges below, since it branches on the
            ' model's WasAdded, WasAddedOrModified and WasDeleted state.
            Await UpdateLKDataAsync(Proxy, LKDashboardItemVm)
            If LKDashboardItemVm IsNot Nothing Then LKDashboardItemVm.RefreshLookupList()

            ' Notifies bindings on LKViewModel after the lookup list has been refreshed.
            RaisePropertyChanged("LKViewModel")

            ' Accepted last, after the sync and lookup refresh have read the change state.
            ItemModel.AcceptAllChanges()

        End If

        ' Checks the result of the last step that ran: the pre-process hook when nothing was
        ' saved, otherwise AfterUpdateUserCodeAsync.
        If Not ReplyContext.Success Then Return ReplyContext
        ReplyContext = Await AfterUpdateProcessUserCodeAsync()

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Mirrors a saved change into sync storage and the console lookup list. For an add or edit, a
    ''' separate snapshot model is built from the view-model properties and sent to
    ''' UpdateDashboardItemToSyncAsync. The lookup form is then fetched again and either appended
    ''' and made current (add) or swapped into the matching entry (edit). For a delete, the list
    ''' entry is removed and the selection reset before the sync delete.
    ''' </summary>
    Public Overloads Async Function UpdateLKDataAsync(DashboardItemProxy As DashboardItemProxy, LKDashboardItemViewModelCollection As LKDashboardItemViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            ' Reads XAxisOperator.Value and YAxisOperator.Value, so both operators must hold
            ' values here, or Nullable throws InvalidOperationException.
            Dim DashboardItemModel = New DashboardItemModel() With {.DashboardItem = DashboardItem, .DashboardItemDsc = DashboardItemDsc, .QueryID = QueryID, .XAxisOperator = XAxisOperator.Value, .XAxisColumn = XAxisColumn, .YAxisOperator = YAxisOperator.Value, .YAxisColumn = YAxisColumn, .Archive = Archive}
            Await DashboardItemProxy.UpdateDashboardItemToSyncAsync(True, DashboardItemModel)

            If LKDashboardItemViewModelCollection IsNot Nothing Then
                ' The lookup row is read again from the proxy after the sync update. A failed or
                ' empty reply ends the method quietly, leaving the list as it was.
                Dim LkReplyContext = Await DashboardItemProxy.DashboardItemLookupItemAsync(DashboardItem)
                If Not LkReplyContext.Success Then Return
                If LkReplyContext.Model Is Nothing Then Return

                Dim DashboardItemListModel = LkReplyContext.Model

                ' An added record gets a new lookup view model appended to VMLK and made the
                ' current one. Nothing happens if VMLK is Nothing.
                If ItemModel.WasAdded Then
                    If LKDashboardItemViewModelCollection.VMLK Is Nothing Then Return
                    Dim NewLkViewModel = New LKDashboardItemViewModel() With {.LKDashboardItemModel = DashboardItemListModel}
                    LKDashboardItemViewModelCollection.VMLK.Add(NewLkViewModel)
                    Await LKDashboardItemViewModelCollection.SetCurrentLKViewModelAsync(NewLkViewModel)
                Else
                    If LKDashboardItemViewModelCollection Is Nothing OrElse LKDashboardItemViewModelCollection.VMLK Is Nothing Then Return
                    ' An edited record is matched by its DashboardItem key, and only its lookup
                    ' model is replaced, keeping the existing view-model instance in the list. If
                    ' no entry matches, the list is left alone.
                    Dim ExistingLkViewModel = LKDashboardItemViewModelCollection.VMLK.Where(Function(x) x.LKDashboardItemModel.DashboardItem = DashboardItem).FirstOrDefault
                    If ExistingLkViewModel Is Nothing Then Return
                    ExistingLkViewModel.LKDashboardItemModel = DashboardItemListModel

                End If

            End If

        ElseIf ItemModel.WasDeleted Then
            ' The delete path updates the list first and the sync store second. The sync delete
            ' runs even when no lookup collection was passed.
            Dim LkViewToRemove As LKDashboardItemViewModel = Nothing
            If LKDashboardItemViewModelCollection IsNot Nothing AndAlso LKDashboardItemViewModelCollection.VMLK IsNot Nothing Then
                LkViewToRemove = LKDashboardItemViewModelCollection.VMLK.Where(Function(x) x.LKDashboardItemModel.DashboardItem = DashboardItem).FirstOrDefault
                Dim LkModel = If(LkViewToRemove Is Nothing, Nothing, LkViewToRemove.LKDashboardItemModel)
                LKDashboardItemViewModelCollection.VMLK.Remove(LkViewToRemove)
                ' The current item is cleared when the filtered list is now empty; otherwise index
                ' -1 is passed to SetSelectedAsync.
                If LKDashboardItemViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKDashboardItemViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKDashboardItemViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            Await DashboardItemProxy.DeleteDashboardItemToSyncAsync(True, DashboardItem)
        End If

    End Function

    ''' <summary>
    ''' Sync-only variant for callers without a lookup collection: the same snapshot and delete
    ''' calls, with no list changes and no second lookup fetch.
    ''' </summary>
    Public Overloads Async Function UpdateLKDataAsync(DashboardItemProxy As DashboardItemProxy) As Task
        If ItemModel.WasAddedOrModified Then
            ' Same snapshot as the other overload, so both operators again need values at this
            ' point.
            Dim DashboardItemModel = New DashboardItemModel() With {.DashboardItem = DashboardItem, .DashboardItemDsc = DashboardItemDsc, .QueryID = QueryID, .XAxisOperator = XAxisOperator.Value, .XAxisColumn = XAxisColumn, .YAxisOperator = YAxisOperator.Value, .YAxisColumn = YAxisColumn, .Archive = Archive}
            Await DashboardItemProxy.UpdateDashboardItemToSyncAsync(True, DashboardItemModel)
        ElseIf ItemModel.WasDeleted Then
            Await DashboardItemProxy.DeleteDashboardItemToSyncAsync(True, DashboardItem)
        End If
    End Function

    ''' <summary>
    ''' Loads the query lookup list once per instance. LoadLookupsCompletedAsync runs on every call,
    ''' loaded or not, and the result is always True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not LookupsLoaded Then

            ' Set before the first Await, so a second call that arrives while the fetch is pending
            ' sees True and skips a duplicate load. It also means a failed fetch is not retried.
            LookupsLoaded = True

            ' Complex Lookup Query for QueryID

            Dim QueryLkReplyContext = Await New QueryProxy(UseMaster, False).QueryLookupAsync("").ConfigureAwait(False)
            Dim ViewModels As New List(Of LKQueryViewModel)
            ' Each returned lookup model is wrapped in an LKQueryViewModel. On failure QueryLK
            ' becomes an empty list, so AvailableQueryLK filters an empty list rather than
            ' returning Nothing.
            If QueryLkReplyContext.Success Then

                For Each LkModel In QueryLkReplyContext.ModelList
                    Dim ViewModel = New LKQueryViewModel() With {.LKQueryModel = LkModel}
                    ViewModels.Add(ViewModel)
                Next
                QueryLK = ViewModels
            Else
                QueryLK = New List(Of LKQueryViewModel)
            End If

            ' These notifications follow a fetch awaited with ConfigureAwait(False), so they may
            ' be raised off the original synchronization context.
            RaisePropertyChanged("AvailableQueryLK")
            RaisePropertyChanged("QueryID_DisplayName")


        End If

        ' Runs even when lookups were already loaded, for example when GetLookupItemAsync calls in
        ' after GetItemAsync has loaded them.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

#End Region

End Class
