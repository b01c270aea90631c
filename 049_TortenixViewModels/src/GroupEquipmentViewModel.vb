' Presents one group-equipment record to bound views as an editable list item. It wraps a
' GroupEquipmentModel and, while no model is loaded, reads the same fields from a lookup view
' model instead. Each editable field has label, visibility and tooltip companions that first ask
' user-code hooks and then fall back to built-in text or rules. The record's GroupID is resolved
' against a list of group lookups, taken from the parent GroupEquipmentViewModelCollection when
' there is one and held locally otherwise, and the resolved entry feeds a long set of read-only
' GroupID_ projections. GetItem loads the record through the data proxy, loading the group lookups
' itself only when there is no parent collection. Save runs validation and user-code hooks around
' the proxy update and then mirrors the change into the sync store.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
''' <summary>
''' Item view model for one group-equipment row. ItemModelBase, LKViewModel, Attached and Modified
''' are not declared here; field values live in the model slot, and edits flag both this item and,
''' when attached, its collection.
''' </summary>
Public Class GroupEquipmentViewModel
    Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' Owning collection. The setter acts only when ChangePropertyValue reports a new value. It
    ''' passes an empty name to ChangePropertyValue and raises the ParentCollection notification
    ''' itself. Field setters, GroupLK, GroupID_GroupLK and both parent links all read through this
    ''' property, and an attached item reaches into it to set the collection's Modified flag.
    ''' </summary>
    Public Property ParentCollection As GroupEquipmentViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As GroupEquipmentViewModelCollection)
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                ' Assigning the same collection again skips both the notification and this mirror,
                ' so ParentListCollection follows ParentCollection only through real changes.
                Me.ParentListCollection = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Typed view of the ItemModelBase slot, which holds the loaded GroupEquipmentModel. While it
    ''' is Nothing, every field getter falls back to the lookup view model; GetItem fills it after a
    ''' successful fetch.
    ''' </summary>
    Public Property ItemModel As GroupEquipmentModel
        Get
            Return ItemModelBase
        End Get
        Set(value As GroupEquipmentModel)
            ItemModelBase = value
        End Set
    End Property
    ''' <summary>
    ''' Record key. The getter resolves in a fixed order: design mode first, then the loaded model,
    ''' then the lookup view model, and finally Nothing, which for a Guid becomes the type's default
    ''' value.
    ''' </summary>
    <VSEditor("tblGroupEquipment", "GroupEquipment")>
    Public Property GroupEquipment As Guid
        Get
            ' Design mode short-circuits this getter, like every field getter in the class, to a
            ' fixed placeholder before the model or lookup is consulted.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.GroupEquipment
            Else
                ' Fallback when no model is loaded: the key is read from the lookup's ID column
                ' rather than from a column named GroupEquipment.
                If LKGroupEquipmentViewModel IsNot Nothing Then Return LKGroupEquipmentViewModel.GetValue(Of Guid)("ID")
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' The old value is captured before the write so that PropertyModified can report it.
            ' The setter expects ItemModel to be assigned, because it reads from it before
            ' writing.
            Dim originalValue As Guid = ItemModel.GroupEquipment
            ' Only the change notification depends on ChangePropertyValue's result; the lines
            ' after it run whatever that result is.
            If ChangePropertyValue(ItemModel.GroupEquipment, value, "GroupEquipment") Then RaisePropertyChanged("GroupEquipment")
            ' Marking the model, flagging the collection and the item, and calling
            ' PropertyModified happen on every assignment, including one that repeats the stored
            ' value.
            ItemModel.MarkAsModified()
            ' An attached item is listed in ParentCollection.vmList, so its edits also mark the
            ' whole collection as modified. A detached item only marks itself.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' PropertyModified receives the field name, the value from before the write and True;
            ' the new value is already in ItemModel by the time it runs.
            PropertyModified("GroupEquipment", originalValue, True)
        End Set
    End Property
    Public ReadOnly Property GroupEquipment_Label As String
        Get
            Dim lbl As String = ""
            ' Label resolution: when UserGetLabelDsc returns True, the text it placed in lbl wins.
            ' Otherwise the text is looked up by key, with "Group Equipment" as the default. Every
            ' _Label property in the class follows this order.
            If Not UserGetLabelDsc("GroupEquipment", lbl) Then lbl = EnsembleViewModel.GetTextString("GroupEquipment", "Group Equipment")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_Visible As Boolean
        Get
            ' Visibility comes from the user-code hook. Hidden gives False, Visible gives True,
            ' Dynamic defers to ViewMode, and any other result gives False. For this field the
            ' Form branch and every other mode both return True, so Dynamic shows it in every
            ' view.
            Select Case UserCodeCheckVisibility("GroupEquipment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("GroupEquipment")
            ' An empty tooltip from UserDefinedToolTip is replaced by the fixed prompt. Under VB
            ' string comparison a Nothing result also equals "", so it gets the prompt as well.
            If toolTip = "" Then toolTip = "Enter GroupEquipment"
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' Description text, read in the same order as GroupEquipment but falling back to the lookup's
    ''' GroupEquipmentDsc column. The attribute caps it at 50 characters.
    ''' </summary>
    <VSEditor("tblGroupEquipment", "GroupEquipmentDsc", MaxLength:=50)>
    Public Property GroupEquipmentDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(GroupEquipmentDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.GroupEquipmentDsc
            Else
                If LKGroupEquipmentViewModel IsNot Nothing Then Return LKGroupEquipmentViewModel.GetValue(Of String)("GroupEquipmentDsc")
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored outright: no value, flag or PropertyModified call
            ' changes. An empty string still goes through the full setter.
            If value Is Nothing Then Exit Property
            Dim originalValue As String = ItemModel.GroupEquipmentDsc
            If ChangePropertyValue(ItemModel.GroupEquipmentDsc, value, "GroupEquipmentDsc") Then RaisePropertyChanged("GroupEquipmentDsc")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("GroupEquipmentDsc", originalValue, True)
        End Set
    End Property
    Public ReadOnly Property GroupEquipmentDsc_Label As String
        Get
            Dim lbl As String = ""
            ' The default label text is "Group Equipment", the same as the GroupEquipment field's
            ' default, unless the text store or a user override tells them apart.
            If Not UserGetLabelDsc("GroupEquipmentDsc", lbl) Then lbl = EnsembleViewModel.GetTextString("GroupEquipmentDsc", "Group Equipment")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupEquipmentDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupEquipmentDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' In Form view a Dynamic description is hidden when it is empty.
                            ' Because VB treats Nothing as equal to "", a description missing from
                            ' both the model and the lookup is hidden too. Example: "Helmet" shows
                            ' and "" hides; in other view modes the field always shows.
                            If GroupEquipmentDsc = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GroupEquipmentDsc_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("GroupEquipmentDsc")
            If toolTip = "" Then toolTip = "Enter GroupEquipmentDsc"
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' Foreign key to the owning group. GroupID_GroupLK matches lookup entries against this value,
    ''' so writing a different GroupID makes the cached entry stale and the next read searches
    ''' again.
    ''' </summary>
    <VSEditor("tblGroupEquipment", "GroupID")>
    Public Property GroupID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.GroupID
            Else
                If LKGroupEquipmentViewModel IsNot Nothing Then Return LKGroupEquipmentViewModel.GetValue(Of Guid)("GroupID")
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            Dim originalValue As Guid = ItemModel.GroupID
            If ChangePropertyValue(ItemModel.GroupID, value, "GroupID") Then RaisePropertyChanged("GroupID")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("GroupID", originalValue, True)
        End Set
    End Property
    Public ReadOnly Property GroupID_Label As String
        Get
            Dim lbl As String = ""
            ' Default label "Group ID". For the record's own fields, the text-store key equals the
            ' property name.
            If Not UserGetLabelDsc("GroupID", lbl) Then lbl = EnsembleViewModel.GetTextString("GroupID", "Group ID")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GroupID_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("GroupID")
            If toolTip = "" Then toolTip = "Enter GroupID"
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' Boolean field. When neither a model nor a lookup is present, the getter's Nothing becomes
    ''' False.
    ''' </summary>
    <VSEditor("tblGroupEquipment", "SizeRequired")>
    Public Property SizeRequired As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.SizeRequired
            Else
                If LKGroupEquipmentViewModel IsNot Nothing Then Return LKGroupEquipmentViewModel.GetValue(Of Boolean)("SizeRequired")
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' A Boolean parameter cannot hold Nothing, so unlike the string setters this one has
            ' no early exit; otherwise it follows the GroupEquipment setter step for step.
            Dim originalValue As Boolean = ItemModel.SizeRequired
            If ChangePropertyValue(ItemModel.SizeRequired, value, "SizeRequired") Then RaisePropertyChanged("SizeRequired")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SizeRequired", originalValue, True)
        End Set
    End Property
    Public ReadOnly Property SizeRequired_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("SizeRequired", lbl) Then lbl = EnsembleViewModel.GetTextString("SizeRequired", "Size Required")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property SizeRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SizeRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SizeRequired_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("SizeRequired")
            If toolTip = "" Then toolTip = "Enter SizeRequired"
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' Follows the same text rules as GroupEquipmentDsc: a 50-character cap, Nothing ignored on
    ''' assignment, and hidden in Form view under Dynamic when empty.
    ''' </summary>
    <VSEditor("tblGroupEquipment", "SizeExample", MaxLength:=50)>
    Public Property SizeExample As String
        Get
            If Bootstrapper.isDesignMode Then Return "(SizeExample Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.SizeExample
            Else
                If LKGroupEquipmentViewModel IsNot Nothing Then Return LKGroupEquipmentViewModel.GetValue(Of String)("SizeExample")
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim originalValue As String = ItemModel.SizeExample
            If ChangePropertyValue(ItemModel.SizeExample, value, "SizeExample") Then RaisePropertyChanged("SizeExample")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SizeExample", originalValue, True)
        End Set
    End Property
    Public ReadOnly Property SizeExample_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("SizeExample", lbl) Then lbl = EnsembleViewModel.GetTextString("SizeExample", "Size Example")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property SizeExample_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SizeExample")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Example: a record with SizeExample "M, L, XL" shows the field in
                            ' Form view, while an empty or missing example hides it.
                            If SizeExample = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SizeExample_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("SizeExample")
            If toolTip = "" Then toolTip = "Enter SizeExample"
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag stored on the record. It reads as False when nothing is loaded, and under
    ''' Dynamic it is shown in every view mode.
    ''' </summary>
    <VSEditor("tblGroupEquipment", "Mandatory")>
    Public Property Mandatory As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.Mandatory
            Else
                If LKGroupEquipmentViewModel IsNot Nothing Then Return LKGroupEquipmentViewModel.GetValue(Of Boolean)("Mandatory")
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = ItemModel.Mandatory
            If ChangePropertyValue(ItemModel.Mandatory, value, "Mandatory") Then RaisePropertyChanged("Mandatory")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Mandatory", originalValue, True)
        End Set
    End Property
    Public ReadOnly Property Mandatory_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Mandatory", lbl) Then lbl = EnsembleViewModel.GetTextString("Mandatory", "Mandatory")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Mandatory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mandatory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Mandatory_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Mandatory")
            If toolTip = "" Then toolTip = "Enter Mandatory"
            Return toolTip
        End Get
    End Property
    '---------- get item cost ------------------------------------------------------------
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim frmtd As String = ""
            ' A user-code formatter wins. Otherwise the value is rendered with the "c" currency
            ' format of the current culture, so 12.5 becomes "$12.50" under en-US. In design mode
            ' Cost is 1, so one currency unit is shown.
            If Not UserGetFormattedValue("Cost", frmtd) Then frmtd = String.Format("{0:c}", Cost)
            Return frmtd
        End Get
    End Property
    ''' <summary>
    ''' Decimal cost. When no model or lookup is available, the getter's Nothing becomes 0.
    ''' </summary>
    <VSEditor("tblGroupEquipment", "Cost")>
    Public Property Cost As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Cost
            Else
                ' The lookup fallback reads the Cost column typed as Decimal through GetValue(Of
                ' Decimal).
                If LKGroupEquipmentViewModel IsNot Nothing Then Return LKGroupEquipmentViewModel.GetValue(Of Decimal)("Cost")
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            Dim originalValue As Decimal = ItemModel.Cost
            If ChangePropertyValue(ItemModel.Cost, value, "Cost") Then
                ' Cost_Formatted is derived from Cost, so both names are announced in the same
                ' change and bound text stays in step; without the second notification a display
                ' would keep the old amount.
                RaisePropertyChanged("Cost")
                RaisePropertyChanged("Cost_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Cost", originalValue, True)
        End Set
    End Property
    Public ReadOnly Property Cost_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Cost", lbl) Then lbl = EnsembleViewModel.GetTextString("Cost", "Cost")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Dynamic in Form view hides a zero cost: 0 hides and 4.75 shows. An
                            ' unloaded record also reads as 0 and is hidden.
                            If Cost = 0 Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Cost_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Cost")
            If toolTip = "" Then toolTip = "Enter Cost"
            Return toolTip
        End Get
    End Property
    '---- screen and form geometry ---------------
    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive width from the user-code hook overrides the default of 800, while zero or
            ' a negative value keeps the default. The hook is evaluated twice when it wins.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth, with a default height of 410.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 410
        End Get
    End Property


    ''' <summary>
    ''' Backing store for ParentCollection; it is written only through the ParentCollection setter.
    ''' </summary>
    Private m_ParentCollection As GroupEquipmentViewModelCollection
    Private Property vmLK As ObservableCollection(Of ILKGroupEquipmentViewModel)

    ''' <summary>
    ''' Lookup counterpart used by every field getter while ItemModel is Nothing. DirectCast gives
    ''' Nothing when LKViewModel is Nothing and throws InvalidCastException if it holds another
    ''' type; InitLookupViewModel stores the matching type.
    ''' </summary>
    Public ReadOnly Property LKGroupEquipmentViewModel As LKGroupEquipmentViewModel
        Get
            Return DirectCast(LKViewModel, LKGroupEquipmentViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Both parent links pass through the collection rather than being stored on the item, so an
    ''' item with no ParentCollection reports Nothing for each.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            ' Because the link is forwarded rather than stored, reassigning ParentCollection
            ' immediately changes what this returns.
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' ParentCollection is assigned before Attached because the Attach branch dereferences it. The
    ''' collection therefore must not be Nothing when Attach is True.
    ''' </summary>
    Public Sub New(ParentCollection As GroupEquipmentViewModelCollection, Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        ' Attaching registers the item in the collection's vmList. A detached item is not listed
        ' there, and its edits never set the collection's Modified flag.
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ' Initialisation runs after the parent link is in place. It selects the first tab, sets
        ' the caption "GroupEquipments" and, outside design mode, builds the menu toolbar.
        ViewModelInitialisation()
    End Sub
    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "GroupEquipments"
        If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' Left empty, so no linked tables are loaded. GetItem still calls it after each successful
    ''' fetch, between assigning the model and AfterGetItem.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub
    ''' <summary>
    ''' Creates the lookup view model with an empty LKGroupEquipmentModel and stores it in
    ''' LKViewModel. That is the type the LKGroupEquipmentViewModel cast expects, so the getters'
    ''' fallback reads succeed.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim vm As New LKGroupEquipmentViewModel
        vm.LKGroupEquipmentModel = New LKGroupEquipmentModel
        LKViewModel = vm
    End Sub

    ''' <summary>
    ''' Group lookup list. With a parent collection, the collection's list is returned and the local
    ''' field is ignored. The setter only writes the local field, so an assigned list is visible
    ''' only while ParentCollection is Nothing.
    ''' </summary>
    Public Property GroupLK As List(Of LKGroupViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.GroupLK
            Return m_GroupLK
        End Get
        Set(value As List(Of LKGroupViewModel))
            ' The setter acts only on a change reported by ChangePropertyValue, and the
            ' notification it raises uses the name Group.
            If ChangePropertyValue(m_GroupLK, value, "") Then RaisePropertyChanged("Group")
        End Set
    End Property
    Public ReadOnly Property AvailableGroupLK As List(Of LKGroupViewModel)
        Get
            ' Selectable groups: a non-Nothing result from GetAvailableLK is used as is. Otherwise
            ' the non-archived entries of GroupLK are offered; for example, three groups with one
            ' archived yields two. With no list at all the result is Nothing.
            Dim lkList As IEnumerable(Of LKGroupViewModel) = GetAvailableLK(Of LKGroupViewModel)()
            If lkList IsNot Nothing Then Return lkList.ToList
            ' ToList builds a new list on each read, so callers get a snapshot that later changes
            ' to GroupLK do not touch.
            If GroupLK IsNot Nothing Then Return GroupLK.Where(Function(x) x.Archive = False).ToList
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Local group list, filled by LoadLookups or the GroupLK setter. It is read only while the
    ''' item has no parent collection.
    ''' </summary>
    Private m_GroupLK As List(Of LKGroupViewModel)
    ''' <summary>
    ''' Cached lookup entry for the current GroupID; it spares a linear search on every projection
    ''' read while GroupID is unchanged.
    ''' </summary>
    Private m_GroupID_GroupLK As LKGroupViewModel
    Public Property GroupID_GroupLK As LKGroupViewModel
        Get
            ' When the parent record card is exactly a GroupViewModel (GetType Is, so subclasses
            ' do not match), that card's own LKGroupViewModel is returned without searching. This
            ' path leaves the cache untouched and does not compare against GroupID.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(GroupViewModel) Then Return DirectCast(ParentCollection.ParentRecordCardViewModel, GroupViewModel).LKGroupViewModel
            ' With a parent collection whose list is not yet loaded there is nothing to search, so
            ' Nothing is returned.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.GroupLK Is Nothing Then Return Nothing
            ' Without a parent, the local list stands in, and it stays Nothing until LoadLookups
            ' or the setter fills it.
            If ParentCollection Is Nothing AndAlso GroupLK Is Nothing Then Return Nothing
            ' The cache is rebuilt only when it is empty or points at an ID other than GroupID.
            ' When no list entry matches GroupID, Nothing is returned.
            If m_GroupID_GroupLK Is Nothing OrElse m_GroupID_GroupLK.ID <> GroupID Then
                ' The old entry is dropped before searching. The first entry whose ID matches
                ' wins, so duplicate IDs resolve to the earliest entry in list order.
                m_GroupID_GroupLK = Nothing
                If ParentCollection IsNot Nothing Then
                    ' The collection's list is enumerated directly; the early return above
                    ' guarantees it is not Nothing here.
                    For Each item As LKGroupViewModel In ParentCollection.GroupLK
                        If item.ID = GroupID Then
                            m_GroupID_GroupLK = item
                            Exit For
                        End If
                    Next
                Else
                    ' In this branch GroupLK is the local list, and the check above guarantees it
                    ' is not Nothing.
                    For Each item As LKGroupViewModel In GroupLK
                        If item.ID = GroupID Then
                            m_GroupID_GroupLK = item
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_GroupID_GroupLK
        End Get
        Set(value As LKGroupViewModel)
            ' The assignment is cached even when the value is Nothing. That leaves GroupID
            ' untouched, and the next read searches again because the cache is empty.
            m_GroupID_GroupLK = value
            If m_GroupID_GroupLK Is Nothing Then Exit Property
            ' Only a different ID is written back. The GroupID setter then notifies, marks the
            ' model and sets the flags, and the next line sets one flag again: the collection's
            ' when attached, otherwise the item's own.
            If GroupID <> m_GroupID_GroupLK.ID Then
                GroupID = m_GroupID_GroupLK.ID
                If Attached Then ParentCollection.Modified = True Else Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display text of the resolved group; Nothing while GroupID matches no lookup entry.
    ''' </summary>
    Public ReadOnly Property GroupID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Reading GroupID_GroupLK may refresh the cache, so each projection pays for a search
            ' only after GroupID has changed.
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' The GroupID_ projections are read-only and take their fields straight from the resolved
    ''' lookup entry. When nothing resolves, each returns Nothing converted to its type: Nothing for
    ''' strings and nullable Guids, False for Booleans, and 0 for numbers.
    ''' </summary>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public ReadOnly Property GroupID_GroupDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(GroupDsc Value)"
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.GroupDsc
        End Get
    End Property
    Public ReadOnly Property GroupID_GroupDsc_Label As String
        Get
            Dim lbl As String = ""
            ' The text-store key drops the GroupID_ prefix, while the user-code hook is asked with
            ' the full property name.
            If Not UserGetLabelDsc("GroupID_GroupDsc", lbl) Then lbl = EnsembleViewModel.GetTextString("GroupDsc", "Group")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_GroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Dynamic in Form view hides the group description when it is empty or
                            ' when the group is unresolved.
                            If GroupID_GroupDsc = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property GroupID_FullDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FullDsc Value)"
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.FullDsc
        End Get
    End Property
    Public ReadOnly Property GroupID_FullDsc_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_FullDsc", lbl) Then lbl = EnsembleViewModel.GetTextString("FullDsc", "Full")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' The full description (up to 10000 characters per the attribute) is
                            ' likewise hidden in Form view when empty or unresolved.
                            If GroupID_FullDsc = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "Audience", MaxLength:=10000)>
    Public ReadOnly Property GroupID_Audience As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Audience Value)"
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.Audience
        End Get
    End Property
    Public ReadOnly Property GroupID_Audience_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_Audience", lbl) Then lbl = EnsembleViewModel.GetTextString("Audience", "Audience")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' The same empty-string rule applies to Audience, MinimumRequirements
                            ' and Instructions, each checked against its own projection.
                            If GroupID_Audience = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property GroupID_MinimumRequirements As String
        Get
            If Bootstrapper.isDesignMode Then Return "(MinimumRequirements Value)"
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.MinimumRequirements
        End Get
    End Property
    Public ReadOnly Property GroupID_MinimumRequirements_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_MinimumRequirements", lbl) Then lbl = EnsembleViewModel.GetTextString("MinimumRequirements", "Minimum Requirements")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_MinimumRequirements_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If GroupID_MinimumRequirements = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property GroupID_Instructions As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Instructions Value)"
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.Instructions
        End Get
    End Property
    Public ReadOnly Property GroupID_Instructions_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_Instructions", lbl) Then lbl = EnsembleViewModel.GetTextString("Instructions", "Instructions")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_Instructions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If GroupID_Instructions = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid. An unresolved group and a group with no genre both give no value.
    ''' </summary>
    <VSEditor("tblGroup", "Genre")>
    Public ReadOnly Property GroupID_Genre As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.Genre
        End Get
    End Property
    Public ReadOnly Property GroupID_Genre_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_Genre", lbl) Then lbl = EnsembleViewModel.GetTextString("Genre", "Genre")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_Genre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Genre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' HasValue decides visibility here, so a missing genre, whether unset
                            ' on the group or unresolved, hides the field in Form view.
                            If Not GroupID_Genre.HasValue Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean projection of the group's Chargeable flag; it reads as False when the group is
    ''' unresolved.
    ''' </summary>
    <VSEditor("tblGroup", "Chargeable")>
    Public ReadOnly Property GroupID_Chargeable As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.Chargeable
        End Get
    End Property
    Public ReadOnly Property GroupID_Chargeable_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_Chargeable", lbl) Then lbl = EnsembleViewModel.GetTextString("Chargeable", "Chargeable")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_Chargeable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Chargeable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                ' Any hook result other than the three cases returns Nothing, which VB converts to
                ' False for this Boolean property.
                Case Else : Return Nothing
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "ActivityRate")>
    Public ReadOnly Property GroupID_ActivityRate As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.ActivityRate
        End Get
    End Property
    Public ReadOnly Property GroupID_ActivityRate_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_ActivityRate", lbl) Then lbl = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Not GroupID_ActivityRate.HasValue Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' When the group is unresolved, Nothing becomes 0. The formatted text then shows zero
    ''' currency, and Dynamic Form visibility hides the fee.
    ''' </summary>
    <VSEditor("tblGroup", "EnrolmentFee")>
    Public ReadOnly Property GroupID_EnrolmentFee As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.EnrolmentFee
        End Get
    End Property
    Public ReadOnly Property GroupID_EnrolmentFee_Formatted As String
        Get
            Dim frmtd As String = ""
            ' Follows the same formatting path as Cost_Formatted, keyed GroupID_EnrolmentFee for
            ' the user-code formatter.
            If Not UserGetFormattedValue("GroupID_EnrolmentFee", frmtd) Then frmtd = String.Format("{0:c}", GroupID_EnrolmentFee)
            Return frmtd
        End Get
    End Property
    Public ReadOnly Property GroupID_EnrolmentFee_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_EnrolmentFee", lbl) Then lbl = EnsembleViewModel.GetTextString("EnrolmentFee", "Enrolment Fee")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_EnrolmentFee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_EnrolmentFee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' A zero fee, including the 0 that an unresolved group yields, hides
                            ' the fee in Form view.
                            If GroupID_EnrolmentFee = 0 Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "VATCode")>
    Public ReadOnly Property GroupID_VATCode As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.VATCode
        End Get
    End Property
    Public ReadOnly Property GroupID_VATCode_Label As String
        Get
            Dim lbl As String = ""
            ' The fallback label for VATCode is the text "VATCode" with no space.
            If Not UserGetLabelDsc("GroupID_VATCode", lbl) Then lbl = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' VATCode, TeacherID, Department and LedgerCode are nullable, so each
                            ' is hidden in Form view when it has no value.
                            If Not GroupID_VATCode.HasValue Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "GAEnabled")>
    Public ReadOnly Property GroupID_GAEnabled As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.GAEnabled
        End Get
    End Property
    Public ReadOnly Property GroupID_GAEnabled_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_GAEnabled", lbl) Then lbl = EnsembleViewModel.GetTextString("GAEnabled", "GAEnabled")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_GAEnabled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_GAEnabled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return Nothing
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "TeacherID")>
    Public ReadOnly Property GroupID_TeacherID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.TeacherID
        End Get
    End Property
    Public ReadOnly Property GroupID_TeacherID_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_TeacherID", lbl) Then lbl = EnsembleViewModel.GetTextString("TeacherID", "Teacher ID")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Not GroupID_TeacherID.HasValue Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "Department")>
    Public ReadOnly Property GroupID_Department As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.Department
        End Get
    End Property
    Public ReadOnly Property GroupID_Department_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_Department", lbl) Then lbl = EnsembleViewModel.GetTextString("Department", "Department")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Not GroupID_Department.HasValue Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "LedgerCode")>
    Public ReadOnly Property GroupID_LedgerCode As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.LedgerCode
        End Get
    End Property
    Public ReadOnly Property GroupID_LedgerCode_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_LedgerCode", lbl) Then lbl = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Not GroupID_LedgerCode.HasValue Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CentreID is a non-nullable Guid, so unlike the nullable projections it has no HasValue test,
    ''' and Dynamic shows it in every view.
    ''' </summary>
    <VSEditor("tblGroup", "CentreID")>
    Public ReadOnly Property GroupID_CentreID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.CentreID
        End Get
    End Property
    Public ReadOnly Property GroupID_CentreID_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_CentreID", lbl) Then lbl = EnsembleViewModel.GetTextString("CentreID", "Centre ID")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_CentreID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return Nothing
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property GroupID_ServiceType As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.ServiceType
        End Get
    End Property
    Public ReadOnly Property GroupID_ServiceType_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_ServiceType", lbl) Then lbl = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return Nothing
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Byte code from the group; an unresolved group reads as 0 and design mode as 1.
    ''' </summary>
    <VSEditor("tblGroup", "StartDateOption")>
    Public ReadOnly Property GroupID_StartDateOption As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.StartDateOption
        End Get
    End Property
    Public ReadOnly Property GroupID_StartDateOption_Formatted As String
        Get
            Dim frmtd As String = ""
            ' Without a user formatter, 1 maps to "Start anytime" and 2 to "Start of Term". Any
            ' other value, including the 0 of an unresolved group, yields "". Design mode returns
            ' 1, so the designer shows "Start anytime".
            If Not UserGetFormattedValue("GroupID_StartDateOption", frmtd) Then
                Select Case GroupID_StartDateOption
                    Case 1 : frmtd = "Start anytime"
                    Case 2 : frmtd = "Start of Term"
                    Case Else : frmtd = ""
                End Select
            End If
            Return frmtd
        End Get
    End Property
    Public ReadOnly Property GroupID_StartDateOption_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_StartDateOption", lbl) Then lbl = EnsembleViewModel.GetTextString("StartDateOption", "Start Date Option")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return Nothing
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "AgeFrom")>
    Public ReadOnly Property GroupID_AgeFrom As Byte
        Get
            ' AgeFrom and AgeTo are Bytes, which limits them to 0 through 255. Unresolved reads as
            ' 0 and design mode as 1.
            If Bootstrapper.isDesignMode Then Return 1
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.AgeFrom
        End Get
    End Property
    Public ReadOnly Property GroupID_AgeFrom_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_AgeFrom", lbl) Then lbl = EnsembleViewModel.GetTextString("AgeFrom", "Age From")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return Nothing
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "AgeTo")>
    Public ReadOnly Property GroupID_AgeTo As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.AgeTo
        End Get
    End Property
    Public ReadOnly Property GroupID_AgeTo_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_AgeTo", lbl) Then lbl = EnsembleViewModel.GetTextString("AgeTo", "Age To")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_AgeTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return Nothing
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "IncludeInCatalog")>
    Public ReadOnly Property GroupID_IncludeInCatalog As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.IncludeInCatalog
        End Get
    End Property
    Public ReadOnly Property GroupID_IncludeInCatalog_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_IncludeInCatalog", lbl) Then lbl = EnsembleViewModel.GetTextString("IncludeInCatalog", "Include In Catalog")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_IncludeInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_IncludeInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return Nothing
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "ActivitySection")>
    Public ReadOnly Property GroupID_ActivitySection As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.ActivitySection
        End Get
    End Property
    Public ReadOnly Property GroupID_ActivitySection_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_ActivitySection", lbl) Then lbl = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Not GroupID_ActivitySection.HasValue Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                ' Section and level use HasValue like Genre, but an unexpected hook result returns
                ' Nothing here, which converts to False.
                Case Else : Return Nothing
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "ActivityLevel")>
    Public ReadOnly Property GroupID_ActivityLevel As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.ActivityLevel
        End Get
    End Property
    Public ReadOnly Property GroupID_ActivityLevel_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_ActivityLevel", lbl) Then lbl = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Not GroupID_ActivityLevel.HasValue Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return Nothing
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Single-character code (MaxLength 1); design mode returns "F".
    ''' </summary>
    <VSEditor("tblGroup", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property GroupID_InstallmentOption As String
        Get
            If Bootstrapper.isDesignMode Then Return "F"
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.InstallmentOption
        End Get
    End Property
    Public ReadOnly Property GroupID_InstallmentOption_Formatted As String
        Get
            Dim frmtd As String = ""
            If Not UserGetFormattedValue("GroupID_InstallmentOption", frmtd) Then
                ' Nothing is checked before the Select, so an unresolved group gives "" directly.
                ' The codes F, M and T map to their payment wording; for example, "T" becomes
                ' "Payment per Term". Any other code gives "".
                If GroupID_InstallmentOption Is Nothing Then
                    frmtd = ""
                Else
                    Select Case GroupID_InstallmentOption
                        Case "F" : frmtd = "Payment in Full"
                        Case "M" : frmtd = "Payment over 10 Months"
                        Case "T" : frmtd = "Payment per Term"
                        Case Else : frmtd = ""
                    End Select
                End If
            End If
            Return frmtd
        End Get
    End Property
    Public ReadOnly Property GroupID_InstallmentOption_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_InstallmentOption", lbl) Then lbl = EnsembleViewModel.GetTextString("InstallmentOption", "Installment Option")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Hidden in Form view when the code is empty or the group is
                            ' unresolved, since VB's "" comparison also matches Nothing.
                            If GroupID_InstallmentOption = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "ImageExists")>
    Public ReadOnly Property GroupID_ImageExists As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.ImageExists
        End Get
    End Property
    Public ReadOnly Property GroupID_ImageExists_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_ImageExists", lbl) Then lbl = EnsembleViewModel.GetTextString("ImageExists", "Image Exists")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return Nothing
            End Select
        End Get
    End Property
    ''' <summary>
    ''' UsePart and UseMemberNo project Boolean switches of the group; both read as False when the
    ''' group is unresolved.
    ''' </summary>
    <VSEditor("tblGroup", "UsePart")>
    Public ReadOnly Property GroupID_UsePart As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.UsePart
        End Get
    End Property
    Public ReadOnly Property GroupID_UsePart_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_UsePart", lbl) Then lbl = EnsembleViewModel.GetTextString("UsePart", "Use Part")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_UsePart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_UsePart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return Nothing
            End Select
        End Get
    End Property
    <VSEditor("tblGroup", "UseMemberNo")>
    Public ReadOnly Property GroupID_UseMemberNo As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.UseMemberNo
        End Get
    End Property
    Public ReadOnly Property GroupID_UseMemberNo_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_UseMemberNo", lbl) Then lbl = EnsembleViewModel.GetTextString("UseMemberNo", "Use Member No")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_UseMemberNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_UseMemberNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return Nothing
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Archived flag of the resolved group. AvailableGroupLK tests the same flag to leave archived
    ''' groups out of the pick list.
    ''' </summary>
    <VSEditor("tblGroup", "Archive")>
    Public ReadOnly Property GroupID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim vmLK As LKGroupViewModel = GroupID_GroupLK
            If vmLK Is Nothing Then Return Nothing
            Return vmLK.Archive
        End Get
    End Property
    Public ReadOnly Property GroupID_Archive_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("GroupID_Archive", lbl) Then lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property GroupID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return Nothing
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Builds a sample item. Because Attach is True, the new collection receives the item in its
    ''' vmList. A blank GroupEquipmentModel fills the model slot, though in design mode the getters
    ''' return placeholders before reading it.
    ''' </summary>
    Public Shared ReadOnly Property GroupEquipmentViewModel_DesignMode As GroupEquipmentViewModel
        Get
            Dim vm As New GroupEquipmentViewModel(New GroupEquipmentViewModelCollection, True)
            Dim mdl As New GroupEquipmentModel
            ' ItemModelBase is set directly rather than through the ItemModel wrapper; both name
            ' the same slot.
            vm.ItemModelBase = mdl
            Return vm
        End Get
    End Property
#Region "Initialisation"
    ''' <summary>
    ''' The key is stored first because the parameterless overload fetches by Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the UpdateRequired check, so it is kept even when no fetch
        ' happens.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired reports no need, a new ServerReplyContext is returned, and nothing
        ' is fetched, reset or notified.
        If Not UpdateRequired() Then Return New ServerReplyContext
        ' A standalone item loads its own group lookups; inside a collection, the collection
        ' supplies them through GroupLK.
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookups()
        BeforeGetItem()
        Dim dp As New Tortenix.DataProxy.GroupEquipmentProxy
        Dim grc As ServerModelReplyContext(Of GroupEquipmentModel) = Await dp.GetGroupEquipmentAsync(ID, False)
        If grc.Success Then
            ' A successful call with no model means the ID was not found. The reply is turned into
            ' a failure carrying a message that names the ID, and ItemModel keeps its previous
            ' value.
            If grc.Model Is Nothing Then
                ' ResultInformation is cleared so that only the error context describes the
                ' failure.
                grc.ResultInformation = ""
                grc.Success = False
                grc.ErrorContext = New ErrorContext("GroupEquipment with ID " & ID.ToString & " not found", "", "")
                Return grc.ToServerReplyContext()
            End If
            ' Order matters here. The model is set before LoadLinkedTables and AfterGetItem so
            ' they see the new record. The notification then refreshes bindings, and Modified is
            ' cleared last so the loaded record starts unmodified whatever the hooks did.
            ItemModel = grc.Model
            LoadLinkedTables()
            AfterGetItem()
            ' An empty property name is the standard INotifyPropertyChanged signal that all
            ' properties changed, so every bound field, label and visibility re-reads.
            RaisePropertyChanged("")
            Modified = False
        End If
        ' A failed proxy call returns its reply as is, without touching ItemModel or Modified.
        Return grc.ToServerReplyContext()
    End Function
    ''' <summary>
    ''' The stages run in order, each only if the previous reply succeeded: OKToSave, the
    ''' before-update hook, the proxy update, then the after-update hook. The first failing reply is
    ''' returned and the later stages are skipped.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext = OKToSave()
        If rc.Success Then rc = Await BeforeUpdateUserCode
        If rc.Success Then
            Dim dp As New Tortenix.DataProxy.GroupEquipmentProxy
            ' ItemModel is sent whole, and the proxy's reply becomes the new rc that the
            ' after-update hook depends on.
            rc = Await dp.UpdateGroupEquipmentAsync(ItemModel, False)
            If rc.Success Then rc = Await AfterUpdateUserCode()
            If rc.Success Then
                ' Modified is cleared and the sync store updated only after every stage has
                ' succeeded. The outcome of UpdateLKData does not change the returned reply.
                Modified = False
                ' The same proxy instance is passed on, so the sync writes go through it too.
                Await UpdateLKData(dp)
            End If
            Return rc
        Else
            Return rc
        End If
    End Function

    ''' <summary>
    ''' Mirrors the saved record into the sync store. An added or modified record is copied field by
    ''' field into a syncGroupEquipmentModel and sent. A deleted record is removed by its
    ''' GroupEquipment key, and a record that is neither is left alone.
    ''' </summary>
    Public Async Function UpdateLKData(GroupEquipmentProxy As Tortenix.DataProxy.GroupEquipmentProxy) As Task
        ' The model's own added, modified or deleted state decides the sync action, not this view
        ' model's Modified flag, which Save has just cleared.
        If ItemModel.WasAddedOrModified() = True Then
            Dim mdl As syncGroupEquipmentModel = New syncGroupEquipmentModel
            With mdl
                ' Values come through this view model's getters, so they are the model's values
                ' while ItemModel is set.
                .GroupEquipment = Me.GroupEquipment
                .GroupEquipmentDsc = Me.GroupEquipmentDsc
                .GroupID = Me.GroupID
                .SizeRequired = Me.SizeRequired
                .SizeExample = Me.SizeExample
                .Mandatory = Me.Mandatory
                .Cost = Me.Cost
            End With
            Await GroupEquipmentProxy.UpdateGroupEquipmentToSyncAsync(True, mdl, False)
        Else
            ' Only the key is needed for deletion, so no sync model is built on this path.
            If ItemModel.WasDeleted() = True Then Await GroupEquipmentProxy.DeleteGroupEquipmentToSyncAsync(True, Me.GroupEquipment, False)
        End If
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' Returns at once when lookups are already loaded. The flag is set before the first Await,
        ' so a second call made while the first is still waiting also returns True without
        ' loading.
        If LookupsLoaded Then Return True
        LookupsLoaded = True
        ' Note : The 'parent listcollection viewmodel is responsible for instantiating and servicing the parent listcollections lookups. This routine instantiates local lookups only
        Dim dp As New Tortenix.DataProxy.GroupProxy
        ' ConfigureAwait(False) lets the rest of the method resume off the captured context, so
        ' the GroupLK assignment and the notifications below may run on a thread-pool thread.
        Dim rc As ServerLKModelListReplyContext(Of LKGroupModel) = Await dp.GroupLookupAsync("", False).ConfigureAwait(False)
        Dim m_mdlList As New List(Of LKGroupViewModel)
        If rc.Success Then
            ' Each LKGroupModel is wrapped in its own LKGroupViewModel, in reply order. That order
            ' decides which entry GroupID_GroupLK picks when IDs repeat.
            For Each mdl As LKGroupModel In rc.ModelList
                Dim vm As New LKGroupViewModel
                vm.LKGroupModel = mdl
                m_mdlList.Add(vm)
            Next
            ' The new list replaces GroupLK wholesale. With a parent collection set, it lands in
            ' the local field, which GroupLK's getter does not return.
            GroupLK = m_mdlList
        Else
            ' A failed lookup call still leaves an empty list rather than Nothing, so a standalone
            ' item's GroupID_GroupLK searches, finds no match and returns Nothing.
            GroupLK = New List(Of LKGroupViewModel)
        End If
        ' Bound pick lists and display names are told to re-read now that the list has changed.
        RaisePropertyChanged("AvailableGroupLK")
        RaisePropertyChanged("Group_DisplayName")
        RaisePropertyChanged("GroupID_DisplayName")
        ' Returns True on success and failure alike. LookupsLoaded stays set either way, so later
        ' calls do not retry a failed load.
        Return True
    End Function
#End Region
End Class
