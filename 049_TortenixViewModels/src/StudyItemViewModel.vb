' Wraps one study item record for editing and display. Each field has a value with matching label,
' visibility, tooltip and, for some, formatted-text members. Getters read from the loaded item
' model, or from the lookup view model when no model is set. Setters write into the model and flag
' the item and, when attached, its parent collection as modified. GetItem loads the record through
' StudyItemProxy, and Save runs checks, user hooks, the update and a sync step in order, stopping
' at the first failure. Lookup lists for Study and LedgerCode are loaded here when the item stands
' alone and are otherwise taken from the parent collection.
Option Compare Binary
Option Explicit On
Option Infer On
Option Strict On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels
Imports System.Collections.ObjectModel
Partial Public Class StudyItemViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Attributes"
    ''' <summary>
    ''' Backing store for ParentCollection. Its being Nothing is what marks the item as standalone,
    ''' and the lookup members below branch on that.
    ''' </summary>
    Private m_ParentCollection As StudyItemViewModelCollection
    ''' <summary>
    ''' Study lookup list. It is only filled by LoadLookups, which GetItem calls only for a
    ''' standalone item.
    ''' </summary>
    Private m_StudyLK As System.Collections.Generic.List(Of LKStudyViewModel)
    ''' <summary>
    ''' Ledger code list for standalone use. While a parent collection is set, the LedgerCodeLK
    ''' getter returns the collection's list instead of this field.
    ''' </summary>
    Private m_LedgerCodeLK As System.Collections.Generic.List(Of LKLedgerCodeViewModel)
    ''' <summary>
    ''' Cache of the ledger code lookup entry matching LedgerCode. LedgerCode_LedgerCodeLK keeps it
    ''' and replaces it whenever the cached entry's ID no longer equals LedgerCode.
    ''' </summary>
    Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel

#End Region

#Region "Constructor"
    ''' <summary>
    ''' The collection this item belongs to. Setting it also sets the base class's
    ''' ParentListCollection, so both references point to the same collection.
    ''' </summary>
    Public Property ParentCollection As StudyItemViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As StudyItemViewModelCollection)
            ' The ParentCollection notification is raised only when ChangePropertyValue reports a
            ' change. ParentListCollection is updated under the same condition, so the two stay
            ' paired.
            If ChangePropertyValue(m_ParentCollection, value, "")
                RaisePropertyChanged("ParentCollection")
                Me.ParentListCollection = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' A typed view of the base class's ItemModelBase. The CType fails with an InvalidCastException
    ''' if the base holds a model of another type.
    ''' </summary>
    Public Property ItemModel As StudyItemModel
        Get
            Return CType(Me.ItemModelBase, StudyItemModel)
        End Get
        Set(value As StudyItemModel)
            Me.ItemModelBase = value
        End Set
    End Property
#Region "PROPERTIES - StudyItem, StudyItemDsc, Study, Cost, StudyItemType, LedgerCode"
    ' /**
    '  *
    '  * @property {Guid} StudyItem
    '  * @final
    ' */
    <VSEditor("tblStudyItem", "StudyItem")>
    Public Property StudyItem As Guid
        Get
            ' Value order: a fixed placeholder in the designer, then the loaded item model, then
            ' the "ID" column of the lookup view model. With none of them, Guid's default is
            ' returned.
            If Bootstrapper.isDesignMode
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not Me.ItemModel Is Nothing
                Return Me.ItemModel.StudyItem
            Else
                If Not Me.LKStudyItemViewModel Is Nothing
                    Return LKStudyItemViewModel.GetValue(Of Guid)("ID")
                End If
            End If
            ' Nothing converted to Guid gives Guid.Empty, so callers cannot tell "no source" apart
            ' from an empty key.
            Return nothing
        End Get
        Set(value As Guid)
            ' Setters read ItemModel without a null check, so an item model must be assigned
            ' before any field is set. The old value is captured first so that PropertyModified
            ' receives the value being replaced.
            Dim OldValue As Guid = ItemModel.StudyItem
            ' The change notification depends on ChangePropertyValue's result. The modified flags
            ' below are set even when the new value equals the old one.
            If Me.ChangePropertyValue(ItemModel.StudyItem, value, "StudyItem") Then Me.RaisePropertyChanged("StudyItem")
            Me.ItemModel.MarkAsModified()
            ' Attached items were added to their collection's vmList by the constructor, so
            ' ParentCollection is set whenever Attached is True.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            ' PropertyModified runs last, after the value and modified flags are in place, so
            ' handlers see the new state. The override below uses it to refresh ledger code
            ' dependants.
            Me.PropertyModified("StudyItem", OldValue)
        End Set
        End Property
        ''' <summary>
        ''' Get the label for StudyItem
        ''' </summary>
        ''' <returns>string containing the label</returns>
        Public ReadOnly Property StudyItem_Label As String
            Get
                ' A user-defined label takes precedence. Otherwise the text comes from
                ' EnsembleViewModel.GetTextString, keyed by the field name, with "Study Item" as
                ' the default.
                Dim CustomLabel As String = ""
                If Not Me.UserGetLabelDsc("StudyItem", CustomLabel) Then
                    CustomLabel = EnsembleViewModel.GetTextString("StudyItem", "Study Item")
                End If
                Return customLabel
            End Get
        End Property

        Public ReadOnly Property StudyItem_Visible As Boolean
            Get
                ' A user visibility rule decides. VisibleWhenNotBlank only tests for blank values
                ' on fields where blank can be detected. For this Guid field, both view modes
                ' return True, and any other or unrecognised result falls to False.
                Select Case Me.UserCodeCheckVisibility("StudyItem")
                    Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotBlank
                        Select Case Me.ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
                Return False
            End Get
        End Property
        '''<summary>
        '''Get user defined ToolTip
        '''</summary>
        Public ReadOnly Property StudyItem_ToolTip As String
            Get
                ' An empty user tooltip falls back to "Enter StudyItem". Because VB's string
                ' equality treats Nothing as "", a Nothing tooltip falls back too.
                Dim CustomToolTip As String = Me.UserDefinedToolTip("StudyItem")
                If CustomToolTip = "" Then CustomToolTip = "Enter StudyItem"
                Return CustomToolTip
            End Get
        End Property
    ' /**
    '  *
    '  * @property {String} StudyItemDsc
    '  * @final
    ' */
    <VSEditor("tblStudyItem", "StudyItemDsc", MaxLength:=100)>
    Public Property StudyItemDsc As String
        Get
            If Bootstrapper.isDesignMode
                Return "(StudyItemDsc Value)"
            End If
            If Not Me.ItemModel Is Nothing
                Return Me.ItemModel.StudyItemDsc
            Else
                If Not Me.LKStudyItemViewModel Is Nothing
                    Return LKStudyItemViewModel.GetValue(Of String)("StudyItemDsc")
                End If
            End If
            Return nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: no flags are set and no notification is
            ' raised, so a description can only be cleared by assigning "".
            If value Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.StudyItemDsc
            If Me.ChangePropertyValue(ItemModel.StudyItemDsc, value, "StudyItemDsc") Then Me.RaisePropertyChanged("StudyItemDsc")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            Me.PropertyModified("StudyItemDsc", OldValue)
        End Set
        End Property
        ''' <summary>
        ''' Get the label for StudyItemDsc
        ''' </summary>
        ''' <returns>string containing the label</returns>
        Public ReadOnly Property StudyItemDsc_Label As String
            Get
                Dim CustomLabel As String = ""
                If Not Me.UserGetLabelDsc("StudyItemDsc", CustomLabel) Then
                    CustomLabel = EnsembleViewModel.GetTextString("StudyItemDsc", "Study Item")
                End If
                Return customLabel
            End Get
        End Property

        Public ReadOnly Property StudyItemDsc_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("StudyItemDsc")
                    Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotBlank
                        Select Case Me.ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                                ' In read-only mode, an empty description hides the field. A
                                ' Nothing description also hides it, since VB compares Nothing
                                ' equal to "".
                                If Me.StudyItemDsc = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
                Return False
            End Get
        End Property
        '''<summary>
        '''Get user defined ToolTip
        '''</summary>
        Public ReadOnly Property StudyItemDsc_ToolTip As String
            Get
                Dim CustomToolTip As String = Me.UserDefinedToolTip("StudyItemDsc")
                If CustomToolTip = "" Then CustomToolTip = "Enter StudyItemDsc"
                Return CustomToolTip
            End Get
        End Property
    ' /**
    '  *
    '  * @property {Guid} Study
    '  * @final
    ' */
    <VSEditor("tblStudyItem", "Study")>
    Public Property Study As Guid
        Get
            If Bootstrapper.isDesignMode
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not Me.ItemModel Is Nothing
                Return Me.ItemModel.Study
            Else
                If Not Me.LKStudyItemViewModel Is Nothing
                    Return LKStudyItemViewModel.GetValue(Of Guid)("Study")
                End If
            End If
            Return nothing
        End Get
        Set(value As Guid)
            ' Same write path as StudyItem. The model must exist, the old value is kept for
            ' PropertyModified, and the item is marked modified regardless of whether the value
            ' changed.
            Dim OldValue As Guid = ItemModel.Study
            If Me.ChangePropertyValue(ItemModel.Study, value, "Study") Then Me.RaisePropertyChanged("Study")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            Me.PropertyModified("Study", OldValue)
        End Set
        End Property
        ''' <summary>
        ''' Get the label for Study
        ''' </summary>
        ''' <returns>string containing the label</returns>
        Public ReadOnly Property Study_Label As String
            Get
                Dim CustomLabel As String = ""
                If Not Me.UserGetLabelDsc("Study", CustomLabel) Then
                    CustomLabel = EnsembleViewModel.GetTextString("Study", "Study")
                End If
                Return customLabel
            End Get
        End Property

        Public ReadOnly Property Study_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("Study")
                    Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotBlank
                        Select Case Me.ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
                Return False
            End Get
        End Property
        '''<summary>
        '''Get user defined ToolTip
        '''</summary>
        Public ReadOnly Property Study_ToolTip As String
            Get
                Dim CustomToolTip As String = Me.UserDefinedToolTip("Study")
                If CustomToolTip = "" Then CustomToolTip = "Enter Study"
                Return CustomToolTip
            End Get
        End Property
    ' /**
    '  *
    '  * @property {decimal} Cost
    '  * @final
    ' */
    Public ReadOnly Property Cost_Formatted As String
        Get
            ' A user-supplied format wins. Otherwise Cost is shown with the current culture's
            ' currency format, e.g. 1234.5 as "$1,234.50" under en-US.
            Dim CustomFormat As String = ""
            If Not Me.UserGetFormattedValue("Cost", customFormat) Then
                CustomFormat = String.Format("{0:c}", Me.Cost)
            End If
            Return CustomFormat
        End Get
        End Property
        <VSEditor("tblStudyItem", "Cost")>
    Public Property Cost As Decimal
        Get
            If Bootstrapper.isDesignMode
                ' The designer shows a cost of 1. Outside it, an item with neither model nor
                ' lookup view model yields Decimal's default of 0.
                Return 1D
            End If
            If Not Me.ItemModel Is Nothing
                Return Me.ItemModel.Cost
            Else
                If Not Me.LKStudyItemViewModel Is Nothing
                    Return LKStudyItemViewModel.GetValue(Of Decimal)("Cost")
                End If
            End If
            Return nothing
        End Get
        Set(value As Decimal)
            Dim OldValue As Decimal = ItemModel.Cost
            ' Cost_Formatted depends on Cost, so both notifications are raised together when the
            ' value changes.
            If Me.ChangePropertyValue(ItemModel.Cost, value, "Cost") Then
                Me.RaisePropertyChanged("Cost")
                Me.RaisePropertyChanged("Cost_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            Me.PropertyModified("Cost", OldValue)
        End Set
        End Property
        ''' <summary>
        ''' Get the label for Cost
        ''' </summary>
        ''' <returns>string containing the label</returns>
        Public ReadOnly Property Cost_Label As String
            Get
                Dim CustomLabel As String = ""
                If Not Me.UserGetLabelDsc("Cost", CustomLabel) Then
                    CustomLabel = EnsembleViewModel.GetTextString("Cost", "Cost")
                End If
                Return customLabel
            End Get
        End Property

        Public ReadOnly Property Cost_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("Cost")
                    Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotBlank
                        Select Case Me.ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                                ' In read-only mode, a zero cost counts as blank and hides the
                                ' field, e.g. Cost = 0D gives False while 0.01D gives True.
                                If Me.Cost = 0 Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
                Return False
            End Get
        End Property
        '''<summary>
        '''Get user defined ToolTip
        '''</summary>
        Public ReadOnly Property Cost_ToolTip As String
            Get
                Dim CustomToolTip As String = Me.UserDefinedToolTip("Cost")
                If CustomToolTip = "" Then CustomToolTip = "Enter Cost"
                Return CustomToolTip
            End Get
        End Property
    Public ReadOnly Property StudyItemType_Formatted As String
        Get
            Dim CustomFormat As String = ""
            If Not Me.UserGetFormattedValue("StudyItemType", CustomFormat) Then
                ' The stored codes map to display text: "C" to "Core Subject", "E" to "Elective",
                ' and Nothing or any other code to "".
                If Me.StudyItemType Is Nothing Then
                    customFormat = ""
                Else
                    ' Option Compare Binary makes this Select Case case-sensitive, so "c" falls to
                    ' Case Else and shows an empty string.
                    Select Case Me.StudyItemType
                        Case "C"
                            customFormat="Core Subject"
                        Case "E"
                            customFormat="Elective"
                        Case Else
                            customFormat=""
                    End Select
                End If
            End If
            Return CustomFormat
        End Get
        End Property
        <VSEditor("tblStudyItem", "StudyItemType", MaxLength:=1)>
    Public Property StudyItemType As String
        Get
            If Bootstrapper.isDesignMode
                Return "C"
            End If
            If Not Me.ItemModel Is Nothing
                Return Me.ItemModel.StudyItemType
            Else
                If Not Me.LKStudyItemViewModel Is Nothing
                    Return LKStudyItemViewModel.GetValue(Of String)("StudyItemType")
                End If
            End If
            Return nothing
        End Get
        Set(value As String)
            ' Nothing is ignored as for StudyItemDsc. Any other string is passed to the model as
            ' given.
            If value Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.StudyItemType
            If Me.ChangePropertyValue(ItemModel.StudyItemType, value, "StudyItemType") Then
                Me.RaisePropertyChanged("StudyItemType")
                ' StudyItemType_Formatted is derived from this value, so it is notified alongside
                ' it.
                Me.RaisePropertyChanged("StudyItemType_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            Me.PropertyModified("StudyItemType", OldValue)
        End Set
        End Property
        ''' <summary>
        ''' Get the label for StudyItemType
        ''' </summary>
        ''' <returns>string containing the label</returns>
        Public ReadOnly Property StudyItemType_Label As String
            Get
                Dim CustomLabel As String = ""
                If Not Me.UserGetLabelDsc("StudyItemType", CustomLabel) Then
                    CustomLabel = EnsembleViewModel.GetTextString("StudyItemType", "Study Item Type")
                End If
                Return customLabel
            End Get
        End Property

        Public ReadOnly Property StudyItemType_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("StudyItemType")
                    Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotBlank
                        Select Case Me.ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                                ' With VisibleWhenNotBlank in read-only mode, a type of "" or
                                ' Nothing hides the field.
                                If Me.StudyItemType = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
                Return False
            End Get
        End Property
        '''<summary>
        '''Get user defined ToolTip
        '''</summary>
        Public ReadOnly Property StudyItemType_ToolTip As String
            Get
                Dim CustomToolTip As String = Me.UserDefinedToolTip("StudyItemType")
                If CustomToolTip = "" Then CustomToolTip = "Enter StudyItemType"
                Return CustomToolTip
            End Get
        End Property
    ' /**
    '  *
    '  * @property {Guid} LedgerCode
    '  * @final
    ' */
    <VSEditor("tblStudyItem", "LedgerCode")>
    Public Property LedgerCode As Guid
        Get
            If Bootstrapper.isDesignMode
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not Me.ItemModel Is Nothing
                Return Me.ItemModel.LedgerCode
            Else
                If Not Me.LKStudyItemViewModel Is Nothing
                    Return LKStudyItemViewModel.GetValue(Of Guid)("LedgerCode")
                End If
            End If
            Return nothing
        End Get
        Set(value As Guid)
            ' Changing LedgerCode reaches the PropertyModified override through the call below,
            ' which refreshes every LedgerCode_ lookup field.
            Dim OldValue As Guid = ItemModel.LedgerCode
            If Me.ChangePropertyValue(ItemModel.LedgerCode, value, "LedgerCode") Then Me.RaisePropertyChanged("LedgerCode")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            Me.PropertyModified("LedgerCode", OldValue)
        End Set
        End Property
        ''' <summary>
        ''' Get the label for LedgerCode
        ''' </summary>
        ''' <returns>string containing the label</returns>
        Public ReadOnly Property LedgerCode_Label As String
            Get
                Dim CustomLabel As String = ""
                If Not Me.UserGetLabelDsc("LedgerCode", CustomLabel) Then
                    CustomLabel = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
                End If
                Return customLabel
            End Get
        End Property

        Public ReadOnly Property LedgerCode_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("LedgerCode")
                    Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotBlank
                        Select Case Me.ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                                ' LedgerCode is a Guid, so no blank test is made and
                                ' VisibleWhenNotBlank shows it in both view modes.
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
                Return False
            End Get
        End Property
        '''<summary>
        '''Get user defined ToolTip
        '''</summary>
        Public ReadOnly Property LedgerCode_ToolTip As String
            Get
                Dim CustomToolTip As String = Me.UserDefinedToolTip("LedgerCode")
                If CustomToolTip = "" Then CustomToolTip = "Enter LedgerCode"
                Return CustomToolTip
            End Get
        End Property
#End Region
        Public ReadOnly Property FormWidth As Integer
            Get
                ' A positive user width wins. Zero or a negative value falls back to 800, e.g. 0
                ' gives 800 and 650 gives 650.
                If Me.UserGetFormWidth() > 0 Then Return Me.UserGetFormWidth()
                Return 800
            End Get
        End Property
        Public ReadOnly Property FormHeight As Integer
            Get
                ' Same rule as FormWidth, with a default height of 380.
                If Me.UserGetFormHeight() > 0 Then Return Me.UserGetFormHeight()
                Return 380
            End Get
        End Property

#End Region

#Region "Foreign keys"
    Private Property vmLK As ObservableCollection(Of ILKStudyItemViewModel)
#Region "StudyItem (tblStudyItem)"
    ' /**
    '  * Reference records from tblStudyItem
    '  * @property {tblStudyItem} LKStudyItem
    ' */
    ''' <exclude />
    ''' <summary>
    ''' Get the LKStudyItemViewModel (linked by StudyItem)
    ''' </summary>
    ''' <value>tblStudyItem, representing the required record</value>
    ''' <returns>LKStudyItemViewModel</returns>
    Public ReadOnly Property LKStudyItemViewModel As LKStudyItemViewModel
        Get
            ' The lookup view model is the one InitLookupViewModel places in LKViewModel. The
            ' field getters fall back to it when no item model is loaded.
            Return CType(Me.LKViewModel, LKStudyItemViewModel)
        End Get
    End Property
#End Region ' StudyItem (tblStudyItem)
#End Region ' foreign keys

    '/**
    ' * Implements IItemViewModel.ParentRecordCardViewModel - represents the next Level up Container or RecordCardViewmodel (if any) that this ViewModel is a part of
    ' * @property {IRecordCardBaseViewModel} ParentRecordCardViewModel
    '*/
    ''<exclude/>
    '''<summary>
    ''' Refernence this items Parent ViewModel
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' A standalone item has no record card, so Nothing is returned rather than calling
            ' through a missing collection.
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Same rule as ParentRecordCardViewModel: the container is reached only through the
            ' parent collection.
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property


#Region "Constructors"
    ''' <summary>
    ''' Constructor used when this is a fully participating member of the parent Collection
    ''' </summary>
    Public Sub New(ParentCollection As StudyItemViewModelCollection, Attach As Boolean)
        ' ParentCollection must be assigned before the Attach step, which adds to that
        ' collection's vmList. Passing Nothing with Attach True fails at that step.
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        ' Only attached items join vmList. Detached ones keep a reference to the collection but
        ' are not part of its list.
        If Attach Then Me.ParentCollection.vmList.add(Me)
        ' Initialisation runs after the parent links are set.
        ViewModelInitialisation()
    End Sub


    Private Sub ViewModelInitialisation()

        ' the default view is tabview
        Me.SelectedTabIndex = 0
        Me.ItemTypeDsc = "StudyItems"
        ' The menu toolbar is built only at run time. Design-mode instances skip it.
        If Not Bootstrapper.isDesignMode Then Me.DefineMenuToolBar()
    'TemplateSection Custom Initialisation begin
    'TemplateSection Custom Initialisation end
    End Sub

    ''' <summary>
    ''' Left empty, so the LoadLinkedTables step in GetItem does nothing for this item.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

    Protected Overrides Sub InitLookupViewModel()
        ' The lookup view model starts with a new, empty lookup model. The field getters therefore
        ' return that model's values until an item model is loaded.
        Dim vm As New LKStudyItemViewModel
        vm.LKStudyItemModel = New LKStudyItemModel
        Me.LKViewModel = vm
    End Sub

#End Region

#Region "Lookups"
    Public Property StudyLK As System.Collections.Generic.List(Of LKStudyViewModel)
        Get
            ' StudyLK may only be read on a standalone item. With a parent collection set, reading
            ' it raises an exception instead of returning a list.
            If Not Me.ParentCollection Is Nothing Then Throw New Exception("You cannot refer to StudyLK When using this model with a parent collection")
            Return m_StudyLK
        End Get
        Set(value As System.Collections.Generic.List(Of LKStudyViewModel))
            ' A new list raises "Study" so that bindings showing the study field are refreshed.
            If Me.ChangePropertyValue(m_StudyLK, value, "") Then Me.RaisePropertyChanged("Study")
        End Set
    End Property

    Public ReadOnly Property AvailableStudyLK As System.Collections.Generic.List(Of LKStudyViewModel)
        Get
            ' A list from GetAvailableLK takes precedence. Otherwise archived entries are filtered
            ' out of StudyLK, e.g. 5 entries with 2 archived give 3, and Nothing is returned when
            ' neither source exists.
            Dim AvailableLK As IEnumerable(Of LKStudyViewModel) = Me.GetAvailableLK(Of LKStudyViewModel)()
            If Not AvailableLK Is Nothing Then Return AvailableLK.ToList()
            If Not Me.StudyLK Is Nothing Then
                Return Me.StudyLK.Where(Function(x) Not x.Archive).ToList()
            End If
            Return Nothing
        End Get
    End Property

    Public Property LedgerCodeLK As System.Collections.Generic.List(Of LKLedgerCodeViewModel)
        Get
            ' With a parent collection, the collection's list is returned and the field set below
            ' is not consulted.
            If Not Me.ParentCollection Is Nothing Then Return Me.ParentCollection.LedgerCodeLK
            Return m_LedgerCodeLK
        End Get
        Set(value As System.Collections.Generic.List(Of LKLedgerCodeViewModel))
            ' "LedgerCode" is raised so that bindings depending on the list are refreshed.
            If Me.ChangePropertyValue(m_LedgerCodeLK, value, "") Then Me.RaisePropertyChanged("LedgerCode")
        End Set
    End Property

    Public ReadOnly Property AvailableLedgerCodeLK As System.Collections.Generic.List(Of LKLedgerCodeViewModel)
        Get
            ' Same precedence as AvailableStudyLK: GetAvailableLK first, then the non-archived
            ' LedgerCodeLK entries, then Nothing.
            Dim AvailableLK As IEnumerable(Of LKLedgerCodeViewModel) = Me.GetAvailableLK(Of LKLedgerCodeViewModel)()
            If Not AvailableLK Is Nothing Then Return AvailableLK.ToList()
            If Not Me.LedgerCodeLK Is Nothing Then
                Return Me.LedgerCodeLK.Where(Function(x) Not x.Archive).ToList()
            End If
            Return Nothing
        End Get
    End Property

    Public Property LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
        Get
            ' Uses an exact type match, not an inheritance check. When the owning record card is a
            ' LedgerCodeViewModel, its own lookup view model is returned directly and the cache is
            ' bypassed.
            If Not Me.ParentCollection Is Nothing AndAlso Not Me.ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(LedgerCodeViewModel) Then
                Return CType(Me.ParentCollection.ParentRecordCardViewModel, LedgerCodeViewModel).LKLedgerCodeViewModel
            ElseIf Not Me.ParentCollection Is Nothing AndAlso Me.ParentCollection.LedgerCodeLK Is Nothing Then
                Return Nothing
            ElseIf Me.ParentCollection Is Nothing AndAlso Me.LedgerCodeLK Is Nothing Then
                Return Nothing
            Else
                ' The cache is reused while its ID still equals LedgerCode. For example, after
                ' LedgerCode changes from A to B, the cached entry for A fails the test and a new
                ' search runs.
                If m_LedgerCode_LedgerCodeLK Is Nothing OrElse m_LedgerCode_LedgerCodeLK.ID <> Me.LedgerCode Then
                    ' The cache is cleared before searching. If no entry has the current
                    ' LedgerCode, it stays Nothing and every later read searches again.
                    m_LedgerCode_LedgerCodeLK = Nothing
                    If Not Me.ParentCollection Is Nothing Then
                        ' Linear search of the collection's list. The first entry whose ID matches
                        ' is kept, so with duplicate IDs the earlier entry wins.
                        For Each LK As LKLedgerCodeViewModel In Me.ParentCollection.LedgerCodeLK
                            If LK.ID = Me.LedgerCode Then
                                m_LedgerCode_LedgerCodeLK = LK
                                Exit For
                            End If
                        Next
                    Else
                        ' Same search over the standalone list loaded by LoadLookups.
                        For Each LK As LKLedgerCodeViewModel In Me.LedgerCodeLK
                            If LK.ID = Me.LedgerCode Then
                                m_LedgerCode_LedgerCodeLK = LK
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' Returns the cached match, or Nothing when the search found no entry.
                Return m_LedgerCode_LedgerCodeLK
            End If
        End Get
        Set(value As LKLedgerCodeViewModel)
            ' The entry is stored first, so a later read reuses it when its ID matches LedgerCode.
            ' Assigning Nothing only clears the cache and leaves LedgerCode unchanged.
            m_LedgerCode_LedgerCodeLK = value
            ' LedgerCode is written only when the chosen entry's ID differs. Picking the entry
            ' already selected does not mark the item modified.
            If Not m_LedgerCode_LedgerCodeLK Is Nothing AndAlso Me.LedgerCode <> m_LedgerCode_LedgerCodeLK.ID Then
                Me.LedgerCode = m_LedgerCode_LedgerCodeLK.ID
                ' Attached items flag their parent collection. Detached ones flag themselves,
                ' since they have no collection to report to.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCode_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' The null-conditional read yields Nothing when no matching ledger code entry is
            ' found.
            Return Me.LedgerCode_LedgerCodeLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LedgerCodeDsc Value)"
            ' Like LedgerCode_DisplayName, this is Nothing when no lookup entry matches
            ' LedgerCode.
            Return Me.LedgerCode_LedgerCodeLK?.LedgerCodeDsc
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
        Get
            Dim CustomLabel As String = ""
            If Not Me.UserGetLabelDsc("LedgerCode_LedgerCodeDsc", CustomLabel) Then
                ' The user label key carries the LedgerCode_ prefix, but the fallback text is
                ' keyed by the plain column name "LedgerCodeDsc".
                CustomLabel = EnsembleViewModel.GetTextString("LedgerCodeDsc", "Ledger Code")
            End If
            Return CustomLabel
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotBlank
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In read-only mode, the description is hidden when it is empty or
                            ' when no lookup entry was found, because Nothing compares equal to
                            ' "".
                            If Me.LedgerCode_LedgerCodeDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeRef As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LedgerCodeRef Value)"
            Return Me.LedgerCode_LedgerCodeLK?.LedgerCodeRef
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
        Get
            Dim CustomLabel As String = ""
            If Not Me.UserGetLabelDsc("LedgerCode_LedgerCodeRef", CustomLabel) Then
                CustomLabel = EnsembleViewModel.GetTextString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return CustomLabel
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotBlank
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Same blank rule as the description, applied to the reference text.
                            If Me.LedgerCode_LedgerCodeRef = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblLedgerCode", "Archive")>
    Public ReadOnly Property LedgerCode_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim LK As LKLedgerCodeViewModel = Me.LedgerCode_LedgerCodeLK
            ' A missing lookup entry is reported as not archived.
            If LK Is Nothing Then Return False
            Return LK.Archive
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Archive_Label As String
        Get
            Dim CustomLabel As String = ""
            If Not Me.UserGetLabelDsc("LedgerCode_Archive", CustomLabel) Then
                CustomLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return CustomLabel
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LedgerCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotBlank
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' Lookups


#Region "Property Update Overrides"
    ''' <summary>
    ''' Implements IItemViewModel.PropertyModified <R/>
    ''' if a foreign key is changed we need to fire a notify change on any dependant lookup
    ''' </summary>
    ''' <param name="PropertyName"></param>
    ''' <param name="OldValue"></param>
    ''' <param name="SetModified"></param>
    '''<excludes/>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = true)
         ' Only a LedgerCode change has dependants here. Any other property name passes through
         ' without effect.
         Select Case PropertyName
             ' case can return lookup label messages
            Case "LedgerCode"
                ' A new LedgerCode can point to another lookup entry, so the fields shown
                ' through it are refreshed.
                Me.RaisePropertyChanged("LedgerCode_LedgerCodeRef")
                ' These four members all read through LedgerCode_LedgerCodeLK, whose cache is
                ' checked against the new LedgerCode on the next read.
                Me.RaisePropertyChanged("LedgerCode_DisplayName")
                Me.RaisePropertyChanged("LedgerCode_LedgerCodeDsc")
                Me.RaisePropertyChanged("LedgerCode_Archive")
    'TemplateSection Property change
    'TemplateSection Custom PropertyModified begin
    'TemplateSection Custom PropertyModified end
        End Select
    End Sub
#End Region

#Region "GetItem Methods - overriden from Base because they have foreign keys"
    ''' <summary> 
    ''' Ovveride from base to include the foreign Keys
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <param name="IncludeDependantsMask"></param> 
    ''' <returns>ServerReplyContext which is also set into ResultContext property</returns>
    ''' <excludes/>
    Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID first, because the parameterless overload loads by Me.ID.
        Me.ID = ID
        Return Await Me.GetItem(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Ovveride from base to include the foreign Keys
    ''' </summary>
    ''' <returns>ServerReplyContext which is also set into ResultContext property</returns>
    ''' <excludes/>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the UpdateRequired check, so it is kept even when no fetch
        ' follows.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired reports no reload is needed, a new, empty reply context is returned
        ' and the proxy is not called.
        If Not Me.UpdateRequired() Then Return New ServerReplyContext
        ' ensure the lookups are loaded before we refer to their labels for any foreign keys
        If Me.ParentCollection Is Nothing Then Me.LookupsLoaded = Await Me.LoadLookups()

        ' Lookups are loaded before this step only for a standalone item. Items in a collection
        ' use the collection's lists.
        Me.BeforeGetItem()
        Dim StudyItemProxy As New StudyItemProxy
        ' Fetches the record by the ID stored on this item.
        Dim Response As ServerModelReplyContext(Of StudyItemModel) = Await StudyItemProxy.GetStudyItemModelAsync(Me.ID)
        If Response.Success Then
            ' A successful call with no model is turned into a failure reply carrying a not-found
            ' error with the requested ID.
            If Response.Model Is Nothing
                Response.ResultInformation = ""
                Response.Success = false
                Response.ErrorContext = New ErrorContext(String.Format("StudyItem with ID {0} not found", Me.ID), "", "")
                Return Response.ToServerReplyContext()
            End If
            ' The model is replaced before the linked-table and AfterGetItem steps, so those steps
            ' see the fetched values. A property-changed notification with an empty name then
            ' tells bindings that all properties changed.
            Me.ItemModel = Response.Model
            'TemplateSection Custom BeforeLoadLinkedTables begin
            'TemplateSection Custom BeforeLoadLinkedTables end
            Me.LoadLinkedTables()
            'TemplateSection Custom AfterLoadLinkedTables begin
            'TemplateSection Custom AfterLoadLinkedTables end
            Me.AfterGetItem()
            'TemplateSection CustomYield begin
            'TemplateSection Custom YieldLK end
            Me.RaisePropertyChanged("")
            ' Reset last, so flags set while applying the loaded model do not leave a freshly
            ' loaded item marked modified.
            Me.Modified = False
        End If
        ' On a failed fetch, the current model and flags are left as they were and the proxy's
        ' reply is returned.
        Return Response.ToServerReplyContext()
    End Function
#End Region ' GetItem Methods - overriden from Base because they have foreign keys


#Region "SaveMethods - overriden from Base because they have foreign keys"
    ''' <summary>
    ''' The reply of the last save step, as Save leaves it.
    ''' </summary>
    Public Property ResultContext As ServerReplyContext

    ''' <summary>
    ''' Overriden from Base because this viewmodel has foreign keys
    '''    updates any lookup viewmodels incase their labels have cahnged <R/>
    ''' Performs checks to ensure the Item is OK to save, then calls the Proxy passing the Model <R/>
    ''' If the save was successful the the Model is refreshed with any changes from the Server <R/>
    ''' makes sure that any lookup data is up to date <R/>
    ''' </summary>
    ''' <returns>ServerReplyContext which is also set into ResultContext property</returns>
    ''' <excludes/>
    Public Overrides Async Function Save() as task(of ServerReplyContext)
        ' Each step replaces ResultContext, and a failure stops the chain. The returned value is
        ' therefore the reply of the last step that ran.
        ResultContext = Me.OKToSave()
        If ResultContext.Success
            ' The user hook runs only after OKToSave succeeds and before anything is sent to the
            ' server.
            ResultContext = Await Me.BeforeUpdateUserCode()
            If ResultContext.Success
                Dim  StudyItemProxy As New StudyItemProxy
                ' The whole item model is sent in one update call.
                ResultContext = Await StudyItemProxy.UpdateStudyItemModelAsync(Me.ItemModel)
                If ResultContext.Success
    'TemplateSection Custom AfterUpdate begin
                    ResultContext = Await Me.AfterUpdateUserCode()
                    ' Modified is cleared only after both the server update and the after-update
                    ' hook succeed. A failure in either leaves the item marked modified.
                    If ResultContext.Success
                        ' UpdateLKData then runs with the same proxy, after the flag is reset.
                        Me.Modified = False
                        ' if this viewModel was used for lookups then update the LKViewModels now
                        ' after the has been saved
                        Await Me.UpdateLKData(StudyItemProxy)
                    End If
                End If
    'TemplateSection Custom AfterUpdate end
            End If
        End If
        Return ResultContext
    End Function
#End Region ' SaveMethods - overriden from Base because they have foreign keys


    Public Async Function UpdateLKData(StudyItemProxy As StudyItemProxy) As Task
        ' The sync call depends on the model's own state. An added or modified record is pushed, a
        ' deleted one is removed by key, and in any other state no call is made.
        If Me.ItemModel.WasAddedOrModified Then
            ' The sync model is built from the view model's getters rather than directly from the
            ' item model.
            Dim SyncModel As New syncStudyItemModel With {
                .StudyItem = Me.StudyItem,
                .StudyItemDsc = Me.StudyItemDsc,
                .Study = Me.Study,
                .Cost = Me.Cost,
                .StudyItemType = Me.StudyItemType,
                .LedgerCode = Me.LedgerCode
            }

            Await StudyItemProxy.UpdateStudyItemToSyncAsync(True, SyncModel, False)
        Else
            If Me.ItemModel.WasDeleted Then
                ' Deletion sends only the StudyItem key, not the other fields.
                Await StudyItemProxy.DeleteStudyItemToSyncAsync(True, Me.StudyItem, False)
            End If
        End If
    End Function

    ''' <summary>
    ''' Override from base
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' The flag is set before the first await. A second call arriving while the fetches are
        ' still running therefore returns True at once, before the lists are filled.
        If Me.LookupsLoaded Then Return True
        Me.LookupsLoaded = True
        ' The Study and LedgerCode fetches run one after the other, not in parallel.
        Dim StudyProxy As New StudyProxy
        ' Without ConfigureAwait the rest of this method, including the lookup assignments and
        ' change notifications, resumes on the caller's synchronization context.
        Dim StudyFetch As ServerLKModelListReplyContext(Of LKStudyModel) = Await StudyProxy.StudyLookupAsync("", False)
        Dim StudyVMList As New System.Collections.Generic.List(Of LKStudyViewModel)
        ' Each returned model is wrapped in its own lookup view model, in the order the proxy
        ' returned them.
        If StudyFetch.Success Then
            For Each Item As LKStudyModel In StudyFetch.ModelList
                Dim LKStudyVM As New LKStudyViewModel With {
                    .LKStudyModel = Item
                }
                StudyVMList.add(LKStudyVM)
            Next
            ' update the list of LKViewmodels with any farward LK records
            Me.StudyLK = StudyVMList
        Else
            ' A failed fetch leaves an empty list rather than Nothing. AvailableStudyLK then
            ' returns an empty list instead of Nothing.
            Me.StudyLK = New System.Collections.Generic.List(Of LKStudyViewModel)
        End If
        ' Notifies the filtered list so bound selectors reload from the new StudyLK.
        Me.RaisePropertyChanged("AvailableStudyLK")
        Me.RaisePropertyChanged("Study_DisplayName")
        Me.RaisePropertyChanged("Study_DisplayName")

        Dim LedgerCodeProxy As New LedgerCodeProxy
        ' Same pattern for ledger codes. Each is assigned through LedgerCodeLK, whose setter
        ' stores it in the standalone field.
        Dim LedgerCodeFetch As ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await LedgerCodeProxy.LedgerCodeLookupAsync("", False)
        Dim LedgerCodeVMList As New System.Collections.Generic.List(Of LKLedgerCodeViewModel)
        If LedgerCodeFetch.Success Then
            For Each Item As LKLedgerCodeModel In LedgerCodeFetch.ModelList
                Dim LKLedgerCodeVM As New LKLedgerCodeViewModel With {
                    .LKLedgerCodeModel = Item
                }
                LedgerCodeVMList.add(LKLedgerCodeVM)
            Next
            ' update the list of LKViewmodels with any farward LK records
            Me.LedgerCodeLK = LedgerCodeVMList
        Else
            ' An empty list on failure, so LedgerCode_LedgerCodeLK searches an empty list and
            ' returns Nothing instead of taking the missing-list branch.
            Me.LedgerCodeLK = New System.Collections.Generic.List(Of LKLedgerCodeViewModel)
        End If
        ' Refreshes the filtered ledger code list and the display name built from it.
        Me.RaisePropertyChanged("AvailableLedgerCodeLK")
        Me.RaisePropertyChanged("LedgerCode_DisplayName")
        Me.RaisePropertyChanged("LedgerCode_DisplayName")

        ' The result is True whether or not either fetch succeeded. Failures show up only as empty
        ' lists.
        Return True
    End Function

    ''' <exclude />
    ''' <summary>
    ''' Initialise some values - ideally use this syntax rather than create a New
    ''' </summary>
    Public Shared ReadOnly Property StudyItemViewModel_DesignMode As StudyItemViewModel
        Get
            ' Each read builds a new instance, attached to a new empty collection and given an
            ' empty item model, so getters return that model's values.
            Dim vm As New StudyItemViewModel(New StudyItemViewModelCollection(), True)
            Dim SingleModel As New StudyItemModel
            vm.ItemModelBase = SingleModel
            Return vm
        End Get
    End Property

End Class
