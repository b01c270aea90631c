' Presents one dashboard part record (chart type, description, dashboard item key and user key) to
' a bound UI, and loads and saves it through DashboardPartProxy. Each editable property reads from
' ItemModel when one is loaded, otherwise from the lookup view model. Its setter writes into
' ItemModel, marks the model, this view model and an attached parent collection as modified, and
' raises change events. Read-only properties prefixed DashboardItem_ and UserID_ expose columns of
' the related dashboard item and user lookups. Label, tooltip, formatted-value and visibility
' properties ask user-code hooks first and then fall back to language strings or built-in rules.
' GetItemAsync loads the record, loading the user lookup list first when needed; SaveDataAsync
' saves it and then pushes a copy to the sync store.
Option Explicit On

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DashboardPartViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Rebuilt on every read from the enum's key/text pairs and ordered by the text, so a bound
    ''' list shows chart types alphabetically rather than in numeric order. Each read returns a
    ''' fresh sequence.
    ''' </summary>
    Public ReadOnly Property ChartTypeEnums As IEnumerable(Of KeyValuePair(Of DashboardPartModel.ChartTypeEnum, String))
        Get
            Dim lst = CoreFunctions.GetEnumList(Of DashboardPartModel.ChartTypeEnum)
            Return lst.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Bridges an enum-typed picker to the integer ChartType column. The getter scans
    ''' ChartTypeEnums for the pair whose numeric key equals ChartType. When nothing matches,
    ''' FirstOrDefault yields a default pair whose text is Nothing, so the picker shows no
    ''' selection.
    ''' </summary>
    Public Property SelectedChartType As KeyValuePair(Of DashboardPartModel.ChartTypeEnum, String)
        Get
            Return ChartTypeEnums.Where(Function(x) CInt(x.Key) = Me.ChartType).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of DashboardPartModel.ChartTypeEnum, String))
            ' Going through the ChartType setter rather than ItemModel keeps the modified flags
            ' and change events in one place; with no ItemModel loaded the assignment has no
            ' effect.
            ChartType = CInt(value.Key)
        End Set
    End Property

    ''' <summary>
    ''' Overloads hides the base member behind a typed view of ParentListCollection. It is Nothing
    ''' when the item was built without a collection, and RootViewModel and UserLK check for that
    ''' case.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As DashboardPartViewModelCollection
        Get
            Return CType(ParentListCollection, DashboardPartViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over ItemModelBase that every editable property goes through. While it is
    ''' Nothing, getters fall back to the lookup view model and setters do nothing.
    ''' </summary>
    Public Overloads Property ItemModel As DashboardPartModel
        Get
            Return CType(ItemModelBase, DashboardPartModel)
        End Get
        Set(value As DashboardPartModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Display text for the chart type code. User code may supply the text first. Otherwise 1, 2
    ''' and 3 map to fixed English names, and any other value, including 0, gives an empty string;
    ''' for example ChartType 2 gives "Bar".
    ''' </summary>
    Public ReadOnly Property ChartType_Formatted As String
        Get
            Dim result As String = ""
            ' UserGetFormattedValue fills result by reference and returns True when user code
            ' supplies its own text; that text is returned as is, even when empty.
            If UserGetFormattedValue("ChartType", result) Then Return result

            Select Case ChartType
                Case 1
                    Return "Pie"
                Case 2
                    Return "Bar"
                Case 3
                    Return "Line"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The getter resolves in order: the literal 1 in design mode, the loaded model's value, the
    ''' lookup view model's "ChartType" entry, then 0. Only the lookup path can yield Nothing. For
    ''' example, a row built from a lookup entry with ChartType 3 and no ItemModel reports 3.
    ''' </summary>
    <VSEditor("tblDashboardPart", "ChartType")>
    Public Property ChartType As Integer?
        Get
            Return If(IsDesignMode, Integer.Parse("1"), If(ItemModel IsNot Nothing, ItemModel.ChartType, If(LKDashboardPartViewModel IsNot Nothing, LKDashboardPartViewModel.GetValue(Of Integer?)("ChartType"), Integer.Parse("0"))))
        End Get
        Set(value As Integer?)
            ' A Nothing value is ignored, so this setter cannot clear the column; with no model
            ' loaded, nothing is written either.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The previous value is captured as Integer? before the change, so
                ' PropertyModified receives the same type the property exposes.
                Dim oldValue As New Nullable(Of Integer)(ItemModel.ChartType)
                ' Change events fire only when ChangePropertyValue reports a change.
                ' ChartType_Formatted is raised too because its text derives from this value. The
                ' lines after the If run in every case, so assigning an equal value still marks
                ' the item modified.
                If ChangePropertyValue(ItemModel.ChartType, value.Value, "ChartType") Then
                    RaisePropertyChanged("ChartType")
                    RaisePropertyChanged("ChartType_Formatted")
                End If
                ItemModel.MarkAsModified()
                ' Only an attached item flags its parent collection; a detached item records the
                ' change on itself alone.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified is called last, after the model and every modified flag are
                ' updated, with the old value captured before the write.
                PropertyModified("ChartType", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User code may supply a label through result. Otherwise the language table is looked up by
    ''' the column name, with an English default when no translation exists.
    ''' </summary>
    Public ReadOnly Property ChartType_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ChartType", result) Then Return result

            Return XperiosLanguage.GetLanguageString("ChartType", "Chart Type")
        End Get
    End Property

    ''' <summary>
    ''' Field visibility rule. User code may force Hide or Show. With no user decision, the field is
    ''' always shown outside View mode, and in View mode it is hidden when it holds 0. Any other
    ''' enum value hides it. Example: in View mode ChartType 0 gives False and ChartType 3 gives
    ''' True.
    ''' </summary>
    Public ReadOnly Property ChartType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChartType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' When ChartType is Nothing the comparison yields Nothing, which If treats
                        ' as False, so the field stays visible in View mode.
                        If ChartType = Integer.Parse("0") Then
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
    ''' Option-level visibility for the Pie choice. Unlike the field rule, an unspecified decision
    ''' shows the option in every view mode, so only user code can hide it.
    ''' </summary>
    Public ReadOnly Property ChartType_Pie_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChartType_Pie")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Pie option, keyed by "ChartType_Bar" in the user-code hook.
    ''' </summary>
    Public ReadOnly Property ChartType_Bar_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChartType_Bar")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule again, keyed by "ChartType_Line"; adding a chart type needs a matching property of
    ''' this shape if the UI binds option visibility.
    ''' </summary>
    Public ReadOnly Property ChartType_Line_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChartType_Line")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-empty user tooltip wins. An empty result falls back to the language string
    ''' "ChartType_ToolTip" with an English default. Every _ToolTip property in this class follows
    ''' this pattern.
    ''' </summary>
    Public ReadOnly Property ChartType_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ChartType")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ChartType_ToolTip", "Enter Chart Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Resolves like ChartType, but with Guid fallbacks: a parsed literal in design mode, the
    ''' model's key, the lookup's "DashboardItem" entry, then New Guid.
    ''' </summary>
    <VSEditor("tblDashboardPart", "DashboardItem")>
    Public Property DashboardItem As Guid
        Get
            Return If(IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel IsNot Nothing, ItemModel.DashboardItem, If(LKDashboardPartViewModel IsNot Nothing, LKDashboardPartViewModel.GetValue(Of Guid)("DashboardItem"), New Guid)))
        End Get
        Set(value As Guid)
            ' There is no Nothing check on value because Guid is a value type; only a missing
            ' ItemModel blocks the write.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.DashboardItem
                If ChangePropertyValue(ItemModel.DashboardItem, value, "DashboardItem") Then
                    RaisePropertyChanged("DashboardItem")
                    ' The related dashboard item lookup property is announced as well, so bindings
                    ' over it re-read after the key changes.
                    RaisePropertyChanged("DashboardItem_DashboardItemLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' As with every setter here, the old key is reported even when ChangePropertyValue
                ' found no change.
                PropertyModified("DashboardItem", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DashboardItem_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DashboardItem", result) Then Return result

            Return XperiosLanguage.GetLanguageString("DashboardItem", "Dashboard Item")
        End Get
    End Property

    ''' <summary>
    ''' Both branches of the View-mode check return True, so with no user decision this field is
    ''' always visible and only user code can hide it.
    ''' </summary>
    Public ReadOnly Property DashboardItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DashboardItem_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DashboardItem")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DashboardItem_ToolTip", "Enter Dashboard Item")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Key of this part. The lookup fallback reads the "ID" entry rather than "DashboardPart".
    ''' GetItemAsync without an ID fetches by this value, so a part built from a lookup reloads by
    ''' the lookup's ID.
    ''' </summary>
    <VSEditor("tblDashboardPart", "DashboardPart")>
    Public Property DashboardPart As Guid
        Get
            Return If(IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel IsNot Nothing, ItemModel.DashboardPart, If(LKDashboardPartViewModel IsNot Nothing, LKDashboardPartViewModel.GetValue(Of Guid)("ID"), New Guid)))
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.DashboardPart
                If ChangePropertyValue(ItemModel.DashboardPart, value, "DashboardPart") Then
                    RaisePropertyChanged("DashboardPart")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Changing the key marks the model modified like any other column, and
                ' UpdateLKDataAsync later syncs under the new key.
                PropertyModified("DashboardPart", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DashboardPart_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DashboardPart", result) Then Return result

            Return XperiosLanguage.GetLanguageString("DashboardPart", "Dashboard Part")
        End Get
    End Property

    ''' <summary>
    ''' Always visible unless user code hides it, in either view mode.
    ''' </summary>
    Public ReadOnly Property DashboardPart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardPart")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DashboardPart_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DashboardPart")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DashboardPart_ToolTip", "Enter Dashboard Part")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute's MaxLength of 100 is editor metadata; this setter does not check length.
    ''' Design mode returns a fixed sample string, and the final fallback is Nothing rather than an
    ''' empty string.
    ''' </summary>
    <VSEditor("tblDashboardPart", "DashboardPartDsc", MaxLength:=100)>
    Public Property DashboardPartDsc As String
        Get
            Return If(IsDesignMode, "(DashboardPartDsc Value)", If(ItemModel IsNot Nothing, ItemModel.DashboardPartDsc, If(LKDashboardPartViewModel IsNot Nothing, LKDashboardPartViewModel.GetValue(Of String)("DashboardPartDsc"), Nothing)))
        End Get
        Set(value As String)
            ' Nothing is ignored, as for ChartType; an empty string passes the check and is
            ' stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DashboardPartDsc
                If ChangePropertyValue(ItemModel.DashboardPartDsc, value, "DashboardPartDsc") Then
                    RaisePropertyChanged("DashboardPartDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DashboardPartDsc", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label falls back to the same English default as DashboardPart_Label, but it is looked up
    ''' under its own language key, so a translation can tell them apart.
    ''' </summary>
    Public ReadOnly Property DashboardPartDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DashboardPartDsc", result) Then Return result

            Return XperiosLanguage.GetLanguageString("DashboardPartDsc", "Dashboard Part")
        End Get
    End Property

    Public ReadOnly Property DashboardPartDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardPartDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' In Visual Basic a Nothing string compares equal to "", so both a missing
                        ' description and an empty one hide the field in View mode.
                        If DashboardPartDsc = "" Then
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

    Public ReadOnly Property DashboardPartDsc_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DashboardPartDsc")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DashboardPartDsc_ToolTip", "Enter Dashboard Part")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same resolution chain as DashboardItem, reading the lookup's "UserID" entry.
    ''' </summary>
    <VSEditor("tblDashboardPart", "UserID")>
    Public Property UserID As Guid
        Get
            Return If(IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel IsNot Nothing, ItemModel.UserID, If(LKDashboardPartViewModel IsNot Nothing, LKDashboardPartViewModel.GetValue(Of Guid)("UserID"), New Guid)))
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.UserID
                If ChangePropertyValue(ItemModel.UserID, value, "UserID") Then
                    RaisePropertyChanged("UserID")
                    ' The user lookup property is announced with the key, as DashboardItem does
                    ' for its lookup.
                    RaisePropertyChanged("UserID_UserIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("UserID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property UserID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("UserID", result) Then Return result

            Return XperiosLanguage.GetLanguageString("UserID", "User ID")
        End Get
    End Property

    ''' <summary>
    ''' Like DashboardItem_Visible, both View-mode branches return True.
    ''' </summary>
    Public ReadOnly Property UserID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserID_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UserID")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("UserID_ToolTip", "Enter User ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Casts whatever LKViewModel holds, whether set by the constructor argument or by
    ''' InitLookupViewModel. DirectCast throws InvalidCastException for a lookup of another type and
    ''' passes Nothing through, which is what the property getters test for.
    ''' </summary>
    Public ReadOnly Property LKDashboardPartViewModel As LKDashboardPartViewModel
        Get
            Return DirectCast(LKViewModel, LKDashboardPartViewModel)
        End Get
    End Property

    ''' <summary>
    ''' An item with no parent collection has no root; otherwise the root is whatever the collection
    ''' reports.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' Order matters. ParentListCollection must be set before the ParentCollection property is read
    ''' to register the item. InitialiseViewModel runs last, so it sees the model, lookup,
    ''' attachment and complex flags already in place.
    ''' </summary>
    Public Sub New(ParentCollection As DashboardPartViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' The collection's parent view model is taken over, so the item and its siblings share one
        ' parent; without a collection it stays Nothing.
        Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attach True needs a non-Nothing collection, because Me.ParentCollection.VmList is
        ' dereferenced. With Attach False the item is built but not added to the collection's
        ' list.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ' The item type text is fixed for every instance of this class.
        Me.ItemTypeDsc = "DashboardParts"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Supplies an empty lookup view model backed by a new LKDashboardPartModel.
    ''' LKDashboardPartViewModel is then non-Nothing, and getters without an ItemModel read from it
    ''' before reaching their final defaults.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim lk As New LKDashboardPartViewModel
        lk.LKDashboardPartModel = New LKDashboardPartModel
        LKViewModel = lk
    End Sub

    ''' <summary>
    ''' Private copy of the user lookup list, returned only when the item has no parent collection.
    ''' </summary>
    Private m_UserLK As List(Of LKUserViewModel)
    Private m_DashboardItem_DashboardItemLK As LKDashboardItemViewModel
    Private m_UserID_UserLK As LKUserViewModel

    ''' <summary>
    ''' Items in a collection share the collection's list, so users are fetched once per collection.
    ''' The setter writes only the private copy, so a value set while a parent collection exists is
    ''' not what the getter returns. Its change event is raised under the name "User".
    ''' </summary>
    Public Property UserLK As List(Of LKUserViewModel)
        Get
            Return If(ParentCollection IsNot Nothing, ParentCollection.UserLK, m_UserLK)
        End Get
        Set(value As List(Of LKUserViewModel))
            If ChangePropertyValue(m_UserLK, value, "") Then RaisePropertyChanged("User")
        End Set
    End Property

    ''' <summary>
    ''' Resolution order: a list from GetAvailableLK, copied with ToList; otherwise UserLK filtered
    ''' by FilterLookup under the "User" key; otherwise Nothing while no list is loaded. Each read
    ''' builds a new list.
    ''' </summary>
    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            Dim lkList As IEnumerable(Of LKUserViewModel) = GetAvailableLK(Of LKUserViewModel)()
            If lkList IsNot Nothing Then Return lkList.ToList()
            If UserLK IsNot Nothing Then Return FilterLookup(Of LKUserViewModel)("User", UserLK)
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Related item columns are read through DashboardItem_DashboardItemLK with ?., so they are
    ''' Nothing while no related lookup is present. Design mode returns a fixed sample text.
    ''' </summary>
    <VSEditor("tblDashboardItem", "DashboardItemDsc", MaxLength:=100)>
    Public ReadOnly Property DashboardItem_DashboardItemDsc As String
        Get
            Return If(IsDesignMode, "(DashboardItemDsc Value)", DashboardItem_DashboardItemLK?.DashboardItemDsc)
        End Get
    End Property

    Public ReadOnly Property DashboardItem_DashboardItemDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DashboardItem_DashboardItemDsc", result) Then Return result

            ' The user override is checked under the prefixed name, but the language string uses
            ' the bare column name, so this label shares its translation with the column of the
            ' same name elsewhere.
            Return XperiosLanguage.GetLanguageString("DashboardItemDsc", "Dashboard Item")
        End Get
    End Property

    Public ReadOnly Property DashboardItem_DashboardItemDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_DashboardItemDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' A missing related lookup yields Nothing, which equals "" here, so the
                        ' description is hidden in View mode until the lookup is present.
                        If DashboardItem_DashboardItemDsc = "" Then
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

    <VSEditor("tblDashboardItem", "QueryID")>
    Public ReadOnly Property DashboardItem_QueryID As Guid
        Get
            ' Falls back to New Guid, not Nothing, when no related lookup is loaded, because the
            ' property type is a non-nullable Guid.
            Return If(IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(DashboardItem_DashboardItemLK IsNot Nothing, DashboardItem_DashboardItemLK.QueryID, New Guid))
        End Get
    End Property

    Public ReadOnly Property DashboardItem_QueryID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DashboardItem_QueryID", result) Then Return result

            Return XperiosLanguage.GetLanguageString("QueryID", "Query ID")
        End Get
    End Property

    ''' <summary>
    ''' Always visible with no user decision, even when no related lookup is loaded.
    ''' </summary>
    Public ReadOnly Property DashboardItem_QueryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_QueryID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDashboardItem", "XAxisOperator")>
    Public ReadOnly Property DashboardItem_XAxisOperator As Integer
        Get
            ' Operator code of the related item, with 0 both in design mode and when no lookup is
            ' present.
            Return If(IsDesignMode, Integer.Parse("0"), If(DashboardItem_DashboardItemLK IsNot Nothing, DashboardItem_DashboardItemLK.XAxisOperator, Integer.Parse("0")))
        End Get
    End Property

    Public ReadOnly Property DashboardItem_XAxisOperator_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("DashboardItem_XAxisOperator", result) Then Return result

            ' Codes 0 to 4 map to fixed English names and any other code gives an empty string;
            ' for example code 2 gives "Count" and code 7 gives "".
            Select Case DashboardItem_XAxisOperator
                Case 0
                    Return "None"
                Case 1
                    Return "Sum"
                Case 2
                    Return "Count"
                Case 3
                    Return "Month"
                Case 4
                    Return "Day"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property DashboardItem_XAxisOperator_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DashboardItem_XAxisOperator", result) Then Return result

            Return XperiosLanguage.GetLanguageString("XAxisOperator", "XAxis Operator")
        End Get
    End Property

    Public ReadOnly Property DashboardItem_XAxisOperator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_XAxisOperator")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Code 0 hides the field in View mode, so a "None" operator and a missing
                        ' lookup look the same there unless user code forces Show.
                        If DashboardItem_XAxisOperator = 0 Then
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
    ''' Option visibility as for the chart type options: shown unless user code hides it, in any
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property DashboardItem_XAxisOperator_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_XAxisOperator_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Sum, Count, Month and Day options repeat this rule, each under its own user-code key.
    ''' </summary>
    Public ReadOnly Property DashboardItem_XAxisOperator_Sum_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_XAxisOperator_Sum")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DashboardItem_XAxisOperator_Count_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_XAxisOperator_Count")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DashboardItem_XAxisOperator_Month_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_XAxisOperator_Month")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DashboardItem_XAxisOperator_Day_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_XAxisOperator_Day")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDashboardItem", "XAxisColumn", MaxLength:=100)>
    Public ReadOnly Property DashboardItem_XAxisColumn As String
        Get
            ' Nothing without a related lookup; the View-mode rule below treats that as empty and
            ' hides the field.
            Return If(IsDesignMode, "(XAxisColumn Value)", DashboardItem_DashboardItemLK?.XAxisColumn)
        End Get
    End Property

    Public ReadOnly Property DashboardItem_XAxisColumn_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DashboardItem_XAxisColumn", result) Then Return result

            Return XperiosLanguage.GetLanguageString("XAxisColumn", "XAxis Column")
        End Get
    End Property

    Public ReadOnly Property DashboardItem_XAxisColumn_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_XAxisColumn")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If DashboardItem_XAxisColumn = "" Then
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

    <VSEditor("tblDashboardItem", "YAxisOperator")>
    Public ReadOnly Property DashboardItem_YAxisOperator As Integer
        Get
            ' Same fallbacks as the X axis operator: 0 in design mode and when no lookup is
            ' present.
            Return If(IsDesignMode, Integer.Parse("0"), If(DashboardItem_DashboardItemLK IsNot Nothing, DashboardItem_DashboardItemLK.YAxisOperator, Integer.Parse("0")))
        End Get
    End Property

    Public ReadOnly Property DashboardItem_YAxisOperator_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("DashboardItem_YAxisOperator", result) Then Return result

            ' Same code table as the X axis; for example code 4 gives "Day".
            Select Case DashboardItem_YAxisOperator
                Case 0
                    Return "None"
                Case 1
                    Return "Sum"
                Case 2
                    Return "Count"
                Case 3
                    Return "Month"
                Case 4
                    Return "Day"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property DashboardItem_YAxisOperator_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DashboardItem_YAxisOperator", result) Then Return result

            Return XperiosLanguage.GetLanguageString("YAxisOperator", "YAxis Operator")
        End Get
    End Property

    Public ReadOnly Property DashboardItem_YAxisOperator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_YAxisOperator")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' As on the X axis, code 0 and a missing lookup both hide this field in
                        ' View mode.
                        If DashboardItem_YAxisOperator = 0 Then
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
    ''' The Y axis operator options use the same rule as the X axis ones, under their own user-code
    ''' keys.
    ''' </summary>
    Public ReadOnly Property DashboardItem_YAxisOperator_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_YAxisOperator_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DashboardItem_YAxisOperator_Sum_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_YAxisOperator_Sum")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DashboardItem_YAxisOperator_Count_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_YAxisOperator_Count")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DashboardItem_YAxisOperator_Month_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_YAxisOperator_Month")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DashboardItem_YAxisOperator_Day_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_YAxisOperator_Day")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDashboardItem", "YAxisColumn", MaxLength:=100)>
    Public ReadOnly Property DashboardItem_YAxisColumn As String
        Get
            ' Nothing when no related lookup is present, so the View rule below hides it.
            Return If(IsDesignMode, "(YAxisColumn Value)", DashboardItem_DashboardItemLK?.YAxisColumn)
        End Get
    End Property

    Public ReadOnly Property DashboardItem_YAxisColumn_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DashboardItem_YAxisColumn", result) Then Return result

            Return XperiosLanguage.GetLanguageString("YAxisColumn", "YAxis Column")
        End Get
    End Property

    Public ReadOnly Property DashboardItem_YAxisColumn_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_YAxisColumn")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If DashboardItem_YAxisColumn = "" Then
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
    ''' Only a label and a visibility are exposed for Archive, with no value property in this class;
    ''' with no user decision it is always visible.
    ''' </summary>
    Public ReadOnly Property DashboardItem_Archive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DashboardItem_Archive", result) Then Return result

            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property DashboardItem_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User columns are read from UserID_UserLK with ?., so each is Nothing when no user lookup is
    ''' present; design mode returns fixed sample text.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property UserID_EmailSignature As String
        Get
            Return If(IsDesignMode, "(EmailSignature Value)", UserID_UserLK?.EmailSignature)
        End Get
    End Property

    Public ReadOnly Property UserID_EmailSignature_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("UserID_EmailSignature", result) Then Return result

            Return XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
        End Get
    End Property

    Public ReadOnly Property UserID_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_EmailSignature")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' A missing signature hides the field in View mode, whether the lookup
                        ' lacks it or is absent altogether.
                        If UserID_EmailSignature = "" Then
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

    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property UserID_LicenceAllocated As Boolean
        Get
            ' Boolean.Parse("false") is False, which is returned both in design mode and when no
            ' user lookup exists.
            Return If(IsDesignMode, Boolean.Parse("false"), If(UserID_UserLK IsNot Nothing, UserID_UserLK.LicenceAllocated, Boolean.Parse("false")))
        End Get
    End Property

    Public ReadOnly Property UserID_LicenceAllocated_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("UserID_LicenceAllocated", result) Then Return result

            Return XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
        End Get
    End Property

    ''' <summary>
    ''' A Boolean column has no empty state, so with no user decision it is always visible.
    ''' </summary>
    Public ReadOnly Property UserID_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_LicenceAllocated")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property UserID_Theme As String
        Get
            Return If(IsDesignMode, "(Theme Value)", UserID_UserLK?.Theme)
        End Get
    End Property

    Public ReadOnly Property UserID_Theme_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("UserID_Theme", result) Then Return result

            Return XperiosLanguage.GetLanguageString("Theme", "Theme")
        End Get
    End Property

    Public ReadOnly Property UserID_Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Theme")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Nothing and an empty theme both hide the field in View mode.
                        If UserID_Theme = "" Then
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

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property UserID_WorkEmail As String
        Get
            ' The attribute names tblContact rather than tblUser, but the value is still read from
            ' the user lookup.
            Return If(IsDesignMode, "(WorkEmail Value)", UserID_UserLK?.WorkEmail)
        End Get
    End Property

    Public ReadOnly Property UserID_WorkEmail_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("UserID_WorkEmail", result) Then Return result

            Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
        End Get
    End Property

    Public ReadOnly Property UserID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_WorkEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Same empty-value rule as the other string columns of the user lookup.
                        If UserID_WorkEmail = "" Then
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

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property UserID_Email As String
        Get
            Return If(IsDesignMode, "(Email Value)", UserID_UserLK?.Email)
        End Get
    End Property

    Public ReadOnly Property UserID_Email_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("UserID_Email", result) Then Return result

            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property

    Public ReadOnly Property UserID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Email")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If UserID_Email = "" Then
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

    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property UserID_Title As String
        Get
            ' The attribute allows at most 10 characters; this property only reads the value.
            Return If(IsDesignMode, "(Title Value)", UserID_UserLK?.Title)
        End Get
    End Property

    Public ReadOnly Property UserID_Title_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("UserID_Title", result) Then Return result

            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property

    Public ReadOnly Property UserID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Title")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If UserID_Title = "" Then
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

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property UserID_FirstName As String
        Get
            Return If(IsDesignMode, "(FirstName Value)", UserID_UserLK?.FirstName)
        End Get
    End Property

    Public ReadOnly Property UserID_FirstName_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("UserID_FirstName", result) Then Return result

            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property

    Public ReadOnly Property UserID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' A user lookup without a first name hides this field in View mode; the
                        ' last name below follows the same rule on its own.
                        If UserID_FirstName = "" Then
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

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property UserID_LastName As String
        Get
            Return If(IsDesignMode, "(LastName Value)", UserID_UserLK?.LastName)
        End Get
    End Property

    Public ReadOnly Property UserID_LastName_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("UserID_LastName", result) Then Return result

            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property

    Public ReadOnly Property UserID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If UserID_LastName = "" Then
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

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property UserID_Mobile1 As String
        Get
            ' Nothing without a user lookup, like the other user string columns.
            Return If(IsDesignMode, "(Mobile1 Value)", UserID_UserLK?.Mobile1)
        End Get
    End Property

    Public ReadOnly Property UserID_Mobile1_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("UserID_Mobile1", result) Then Return result

            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property

    Public ReadOnly Property UserID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Mobile1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If UserID_Mobile1 = "" Then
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

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property UserID_ZendevioContactID As Guid?
        Get
            ' The contact ID is a nullable Guid, so ?. on UserID_UserLK yields Nothing when the
            ' lookup is missing; design mode returns a parsed fixed Guid.
            Return If(IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), UserID_UserLK?.ZendevioContactID)
        End Get
    End Property

    Public ReadOnly Property UserID_ZendevioContactID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("UserID_ZendevioContactID", result) Then Return result

            Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
        End Get
    End Property

    Public ReadOnly Property UserID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_ZendevioContactID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Tested with Is Nothing because the value is nullable; a missing lookup
                        ' and a missing ID both hide it in View mode.
                        If UserID_ZendevioContactID Is Nothing Then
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

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property UserID_BlockAllCommunication As Boolean
        Get
            ' Same fallbacks as LicenceAllocated: False in design mode and without a user lookup.
            Return If(IsDesignMode, Boolean.Parse("false"), If(UserID_UserLK IsNot Nothing, UserID_UserLK.BlockAllCommunication, Boolean.Parse("false")))
        End Get
    End Property

    Public ReadOnly Property UserID_BlockAllCommunication_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("UserID_BlockAllCommunication", result) Then Return result

            Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property

    Public ReadOnly Property UserID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserID_Archive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("UserID_Archive", result) Then Return result

            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Always visible with no user decision, like DashboardItem_Archive.
    ''' </summary>
    Public ReadOnly Property UserID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Chart data for binding. As an auto-property it raises no change event when replaced, so
    ''' InitChart announces its data only through the new object's own event.
    ''' </summary>
    Public Property ChartDataViewModel As ChartDataViewModel

    ''' <summary>
    ''' These labels have no user-code hook: only the language table with an English default is
    ''' consulted.
    ''' </summary>
    Public ReadOnly Property Breakdown_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Breakdown_Label", "View breakdown of actual income and discounts given")
        End Get
    End Property

    Public ReadOnly Property [Delegate_Label] As String
        Get
            Return XperiosLanguage.GetLanguageString("Delegate_Label", "Delegates by Discount")
        End Get
    End Property

    Public ReadOnly Property DelegateView_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DelegateView_Label", "View breakdown of delegates grouped by discount")
        End Get
    End Property

    ''' <summary>
    ''' Builds a new ChartDataViewModel holding three fixed entries with values 10, 20 and 30, then
    ''' rewrites each label to start with its value in currency format.
    ''' </summary>
    Public Sub InitChart()
        ChartDataViewModel = New ChartDataViewModel() With {
            .ChartCollection = New List(Of ChartStringValuePair)
        }
        ChartDataViewModel.ChartCollection.Add(New ChartStringValuePair() With {
            .Label = "Value 1",
            .Value = 10
        })
        ChartDataViewModel.ChartCollection.Add(New ChartStringValuePair() With {
            .Label = "Value 2",
            .Value = 20
        })
        ChartDataViewModel.ChartCollection.Add(New ChartStringValuePair() With {
            .Label = "Value 3",
            .Value = 30
        })
        For Each cd In ChartDataViewModel.ChartCollection
            ' "{0:C}" formats with the current culture's currency. Under en-US, value 10 and label
            ' "Value 1" become "$10.00 - Value 1". The loop must come after the adds because it
            ' rewrites labels already in the list.
            cd.Label = String.Format("{0:C} - {1}", cd.Value, cd.Label)
        Next
        ' A plain List raises no change events of its own, so the change is announced through
        ' ChartDataViewModel once every entry is in place.
        ChartDataViewModel.RaisePropertyChanged("ChartCollection")
    End Sub

    ''' <summary>
    ''' Fetches only when no ItemModel is loaded. Otherwise it returns a new ServerReplyContext
    ''' without a server call, so repeated calls cost nothing once the item is loaded.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync()
        End If

        'List is already loaded
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Reloads the current part by the key from the DashboardPart property, passing the dependants
    ''' mask through.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(DashboardPart, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Steps: store the mask, skip if no update is required, load lookups for a standalone item,
    ''' run BeforeGetItem, fetch, then assign the model, load linked tables, run the after-load hook
    ''' and clear Modified. On a failed fetch ItemModel is left as it was and the failure is
    ''' returned.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'Update Model if needed
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports no update, a new reply is returned without contacting
        ' the proxy, and the mask stored just before stays set.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

        'Ensure Lookups Loaded
        If ParentCollection Is Nothing Then
            ' Only a standalone item loads lookups itself; an item in a collection reads UserLK
            ' from the collection instead.
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()
        ' UseMaster is passed to the proxy, with the second argument False here and in
        ' SaveDataAsync.
        Dim replyContext = Await (New DashboardPartProxy(UseMaster, False)).GetDashboardPartModelAsync(ID)
        If replyContext.Success Then
            ' A successful call with no model means the ID was not found. The reply becomes a
            ' failure with a message naming the ID, and ItemModel keeps its previous value.
            If replyContext.Model Is Nothing Then
                replyContext.ResultInformation = ""
                replyContext.Success = False
                replyContext.ErrorContext = New ErrorContext($"DashboardPart with ID {ID} not found", "", "")
                Return replyContext.ToServerReplyContext
            End If

            ' The model is assigned before linked tables and the after-load hook run, so both see
            ' it.
            ItemModel = replyContext.Model

            Dim linkedReplyContext As ServerReplyContext = Await LoadLinkedTablesAsync()

            Dim replyContextAfter As ServerReplyContext = Await AfterGetItemAsync()

            ' Cleared last, so property writes made while loading or in the after-load hook do not
            ' leave the item marked as modified.
            Modified = False
        End If
        Return replyContext.ToServerReplyContext
    End Function

    ''' <summary>
    ''' No linked tables exist for this type; both methods return a completed new
    ''' ServerReplyContext.
    ''' </summary>
    Protected Friend Overloads Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Save pipeline: user code before update, proxy update of ItemModel, user code after update,
    ''' then clear Modified and sync. Each step runs only when the previous reply succeeded. The
    ''' first failing reply is returned, and Modified is then still True.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext
        replyContext = Await BeforeUpdateUserCodeAsync()
        If replyContext.Success Then
            Dim partProxy As New DashboardPartProxy(UseMaster, False)
            replyContext = Await partProxy.UpdateDashboardPartModelAsync(ItemModel)
            If replyContext.Success Then
                replyContext = Await AfterUpdateUserCodeAsync()
                If replyContext.Success Then
                    Modified = False
                    ' The same proxy instance is reused for the sync calls, and their outcome does
                    ' not change the reply returned.
                    Await UpdateLKDataAsync(partProxy)
                End If
            End If
        End If
        Return replyContext
    End Function

    ''' <summary>
    ''' Pushes a flat copy of the part to the sync store when the model was added or modified, or
    ''' removes it by key when deleted. The added-or-modified check comes first. With neither flag
    ''' set the store is left as it is.
    ''' </summary>
    Public Overloads Async Function UpdateLKDataAsync(DashboardPartProxy As DashboardPartProxy) As Task
        If ItemModel.WasAddedOrModified Then
            ' The copy is built from this view model's properties, which here read the loaded
            ' ItemModel. ChartType must hold a value, since .Value on a Nothing Integer? throws
            ' InvalidOperationException.
            Dim LKModel As New DashboardPartModel With {
                .DashboardPart = DashboardPart,
                .DashboardPartDsc = DashboardPartDsc,
                .DashboardItem = DashboardItem,
                .UserID = UserID,
                .ChartType = ChartType.Value
            }
            Await DashboardPartProxy.UpdateDashboardPartToSyncAsync(True, LKModel)
        ElseIf ItemModel.WasDeleted Then
            ' Deletion passes only the key, taken from the DashboardPart property.
            Await DashboardPartProxy.DeleteDashboardPartToSyncAsync(True, DashboardPart)
        End If
    End Function

    ''' <summary>
    ''' Loads the user lookup list once per view model. The flag is set before the await, so a
    ''' second call made while the first is in flight skips the fetch instead of starting another.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            LookupsLoaded = True
            ' ConfigureAwait(False) lets the rest of the method continue on a thread-pool thread,
            ' so UserLK and the change events below may be set off the UI thread.
            Dim replyContext As Core.ServerLKModelListReplyContext(Of LKUserModel) = Await (New UserProxy(UseMaster, False)).UserLookupAsync("").ConfigureAwait(False)
            Dim lst As New List(Of LKUserViewModel)
            If replyContext.Success Then
                ' Each user model is wrapped in its own LKUserViewModel, in the order the proxy
                ' returned them.
                For Each m In replyContext.ModelList
                    lst.Add(New LKUserViewModel With {
                        .LKUserModel = m
                    })
                Next
                UserLK = lst
            Else
                ' A failed fetch leaves an empty list rather than Nothing, so AvailableUserLK
                ' filters an empty list instead of returning Nothing.
                UserLK = New List(Of LKUserViewModel)
            End If
            ' AvailableUserLK derives from UserLK, so it is announced again; UserID_DisplayName is
            ' raised too for bindings over the user's display name.
            RaisePropertyChanged("AvailableUserLK")
            RaisePropertyChanged("UserID_DisplayName")
        End If
        ' Runs on every call, including ones that skip the fetch. The method always returns True,
        ' which GetItemAsync stores in LookupsLoaded.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function
End Class
