' Binds one allowance record to a screen. Five editable fields read and write the loaded
' TeacherContractYearAllowanceModel, and each field has companion properties that let user
' settings override its label, visibility and tooltip. ParentCollection decides where lookups, the
' record card and the container come from: when it is set they are read from the collection,
' otherwise from fields this item fills itself in LoadLookups. The stored TeacherContractYear ID
' is resolved to a cached lookup row, and all the read-only TeacherContractYear_ columns read
' through that row. GetItem installs a fetched model and clears Modified, every setter marks the
' item modified, and Save sends the model back through the proxy before clearing Modified again.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
''' <summary>
''' One row of a teacher's contract-year allowance. It can stand alone, or sit in a
''' TeacherContractYearAllowanceViewModelCollection that supplies the shared lookups, the parent
''' record card and a modified flag. It also shows read-only columns of the linked contract year.
''' </summary>
Public Class TeacherContractYearAllowanceViewModel
    Inherits ListModifyItemBaseViewModel
#Region "Constructors"
''' <summary>
''' Backing field for ParentCollection. It is Nothing for a standalone item, and that one test
''' decides, throughout the class, whether lookups, the record card and the container come from a
''' collection or from this item.
''' </summary>
Private m_ParentCollection As TeacherContractYearAllowanceViewModelCollection
Public Property ParentCollection As TeacherContractYearAllowanceViewModelCollection
    Get
        Return m_ParentCollection
    End Get
    Set(value As TeacherContractYearAllowanceViewModelCollection)
        ' Passing "" stops ChangePropertyValue from raising its own notification. The event is
        ' raised here explicitly, and only when the value really changed. ParentListCollection is
        ' kept pointing at the same collection so the base list logic and this typed property
        ' agree.
        If ChangePropertyValue(Of TeacherContractYearAllowanceViewModelCollection)(m_ParentCollection, value, "") Then
            ' The event is raised before ParentListCollection is reassigned, so a handler for
            ' ParentCollection still sees the old value in ParentListCollection while it runs.
            RaisePropertyChanged("ParentCollection")
            ParentListCollection = value
        End If
    End Set
End Property
''' <summary>
''' Defines the ItemModel. This shadows the definition in the CommonViewModel which defined the ItemModel mas type IModel.
''' </summary>
''' <value></value>
''' <returns></returns>
''' <remarks></remarks>
Public Shadows Property ItemModel As Models.TeacherContractYearAllowanceModel
    Get
        ' CType throws InvalidCastException if ItemModelBase holds a model of another type. Only a
        ' TeacherContractYearAllowanceModel, or Nothing, may be stored in ItemModelBase for this
        ' class.
        Return CType(MyBase.ItemModelBase, Models.TeacherContractYearAllowanceModel)
    End Get
    Set(value As Models.TeacherContractYearAllowanceModel)
        ' GetItem assigns the fetched model through this setter. The design-mode factory writes
        ' ItemModelBase directly. Both reach the same base storage that the getter casts back.
        MyBase.ItemModelBase = value
    End Set
End Property
''' <summary>
''' Editable Guid held in the model's Allowance field. Like every field below, it pairs a value
''' property with _Label and _Visible properties, and for editable fields a _ToolTip property, all
''' keyed by the same name.
''' </summary>
<VSEditor("tblTeacherContractYearAllowance", "Allowance")>
Public Property Allowance As System.Guid
    Get
        ' Design mode returns a fixed value without touching ItemModel, so a designer can render
        ' the field whether or not a model exists.
        If Bootstrapper.isDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            ' Outside design mode, Nothing is returned when no model is loaded, so a binding read
            ' before GetItem does not throw.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Allowance
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(value As System.Guid)
        ' The setter requires ItemModel to be set; the getter has a Nothing branch, but this code
        ' reads the model directly. The old value is taken before the change so PropertyModified
        ' receives the value from before the assignment.
        Dim OldValue As System.Guid = ItemModel.Allowance
        If ChangePropertyValue(Of System.Guid)(ItemModel.Allowance, value, "Allowance") Then RaisePropertyChanged("Allowance")
        ' These three lines run even when the new value equals the old one, since only the event
        ' depends on ChangePropertyValue. Assigning an unchanged value still marks the model, the
        ' item and an attached collection as modified. A detached item with a ParentCollection
        ' does not flag that collection.
        ItemModel.MarkAsModified()
        ' ParentCollection is used here without a Nothing check. This relies on Attached being
        ' True only for an item that the constructor added to a collection's list.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified is called after the model already holds the new value, so a handler
        ' finds the new value in the model and the old one in the argument.
        PropertyModified(Of System.Guid)("Allowance", OldValue, True)
    End Set
End Property
''' <summary>
''' Caption for the Allowance field. A user label is looked up by the property name; when none
''' exists, the shared text store supplies the text.
''' </summary>
Public ReadOnly Property Allowance_Label() As String
    Get
        Dim lab As String = ""
        ' A label set by the user wins. Otherwise the text store is asked for the key, with the
        ' English text as the fallback default.
        If Not UserGetLabelDsc("Allowance", lab) Then
            lab = EnsembleViewModel.GetTextString("Allowance", "Allowance")
        End If
        Return lab
    End Get
End Property
''' <summary>
''' Visibility starts from UserCodeCheckVisibility for the key Allowance. For example, a user
''' override of CheckFalse hides the field in every view mode, Review included.
''' </summary>
Public ReadOnly Property Allowance_Visible() As Boolean
    Get
        ' CheckFalse and CheckTrue are user overrides that decide alone. SysCheck applies the
        ' built-in rule; for this field both of its paths show it. Any other result hides the
        ' field.
        Select Case UserCodeCheckVisibility("Allowance")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Tooltip for Allowance. The user tooltip is looked up by the same key that the label and
''' visibility checks use.
''' </summary>
Public ReadOnly Property Allowance_ToolTip() As String
    Get
        ' In VB, comparing a string with "" is also True for Nothing, so both a missing and an
        ' empty user tooltip fall back to the default text.
        Dim tip As String = UserDefinedToolTip("Allowance")
        If tip = "" Then tip = "Enter Allowance"
        Return tip
    End Get
End Property
''' <summary>
''' Editable Int32 held in the model's MinutesPerYear field. Its getter, setter and companions
''' follow the Allowance pattern, except that a zero value affects visibility.
''' </summary>
<VSEditor("tblTeacherContractYearAllowance", "MinutesPerYear")>
Public Property MinutesPerYear As System.Int32
    Get
        If Bootstrapper.isDesignMode Then
            ' The design-time value is 1, so a designer preview shows a non-zero number and the
            ' Review rule below does not hide the field.
            Return 1
        Else
            If ItemModel IsNot Nothing Then
                Return ItemModel.MinutesPerYear
            Else
                ' With no model loaded this returns 0, so in Review mode MinutesPerYear_Visible
                ' hides the field until a model arrives.
                Return 0
            End If
        End If
    End Get
    Set(value As System.Int32)
        ' Example: changing 600 to 540 reads 600 here, stores 540 in the model, and passes 600 as
        ' the old value to PropertyModified.
        Dim OldValue As System.Int32 = ItemModel.MinutesPerYear
        If ChangePropertyValue(Of System.Int32)(ItemModel.MinutesPerYear, value, "MinutesPerYear") Then RaisePropertyChanged("MinutesPerYear")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of System.Int32)("MinutesPerYear", OldValue, True)
    End Set
End Property
''' <summary>
''' Caption for MinutesPerYear. It falls back to the text-store key MinutesPerYear with the spaced
''' default text.
''' </summary>
Public ReadOnly Property MinutesPerYear_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("MinutesPerYear", lab) Then
            lab = EnsembleViewModel.GetTextString("MinutesPerYear", "Minutes Per Year")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property MinutesPerYear_Visible() As Boolean
    Get
        ' Same override order as Allowance_Visible; only the SysCheck branch differs, because here
        ' the value itself is tested.
        Select Case UserCodeCheckVisibility("MinutesPerYear")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                ' In Review mode a zero value is hidden. For example, 0 minutes per year is
                ' hidden, while 600 is shown. In any other mode the field is always shown under
                ' SysCheck.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review AndAlso MinutesPerYear = 0 Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' The default tooltip uses the unspaced property name, unlike the label's spaced default.
''' </summary>
Public ReadOnly Property MinutesPerYear_ToolTip() As String
    Get
        Dim tip As String = UserDefinedToolTip("MinutesPerYear")
        If tip = "" Then tip = "Enter MinutesPerYear"
        Return tip
    End Get
End Property
''' <summary>
''' Editable Int32 held in the model's MinimumMinutes field. It has the same design-time value, zero
''' default and Review-mode hiding as MinutesPerYear.
''' </summary>
<VSEditor("tblTeacherContractYearAllowance", "MinimumMinutes")>
Public Property MinimumMinutes As System.Int32
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            If ItemModel IsNot Nothing Then
                Return ItemModel.MinimumMinutes
            Else
                ' Returns 0 when no model is loaded. Together with MinimumMinutes_Visible, this
                ' hides the field in Review mode until a model is loaded.
                Return 0
            End If
        End If
    End Get
    Set(value As System.Int32)
        Dim OldValue As System.Int32 = ItemModel.MinimumMinutes
        If ChangePropertyValue(Of System.Int32)(ItemModel.MinimumMinutes, value, "MinimumMinutes") Then RaisePropertyChanged("MinimumMinutes")
        ' MarkAsModified acts on the model itself, apart from the view-model Modified flag set two
        ' lines later. Both are set on every assignment.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of System.Int32)("MinimumMinutes", OldValue, True)
    End Set
End Property
Public ReadOnly Property MinimumMinutes_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("MinimumMinutes", lab) Then
            lab = EnsembleViewModel.GetTextString("MinimumMinutes", "Minimum Minutes")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property MinimumMinutes_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("MinimumMinutes")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                ' Same rule as MinutesPerYear: hidden in Review mode only when the value is 0.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review AndAlso MinimumMinutes = 0 Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property MinimumMinutes_ToolTip() As String
    Get
        Dim tip As String = UserDefinedToolTip("MinimumMinutes")
        If tip = "" Then tip = "Enter MinimumMinutes"
        Return tip
    End Get
End Property
''' <summary>
''' Editable Guid in the model's TeacherContractYearAllowance field, handled exactly as Allowance: a
''' design-mode value, Nothing without a model, and the same modify sequence in the setter.
''' </summary>
<VSEditor("tblTeacherContractYearAllowance", "TeacherContractYearAllowance")>
Public Property TeacherContractYearAllowance As System.Guid
    Get
        If Bootstrapper.isDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            If ItemModel IsNot Nothing Then
                Return ItemModel.TeacherContractYearAllowance
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(value As System.Guid)
        Dim OldValue As System.Guid = ItemModel.TeacherContractYearAllowance
        If ChangePropertyValue(Of System.Guid)(ItemModel.TeacherContractYearAllowance, value, "TeacherContractYearAllowance") Then RaisePropertyChanged("TeacherContractYearAllowance")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of System.Guid)("TeacherContractYearAllowance", OldValue, True)
    End Set
End Property
Public ReadOnly Property TeacherContractYearAllowance_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYearAllowance", lab) Then
            lab = EnsembleViewModel.GetTextString("TeacherContractYearAllowance", "Teacher Contract Year Allowance")
        End If
        Return lab
    End Get
End Property
''' <summary>
''' Under SysCheck this field stays visible in every view mode; only a user override or an unhandled
''' result hides it.
''' </summary>
Public ReadOnly Property TeacherContractYearAllowance_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYearAllowance")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property TeacherContractYearAllowance_ToolTip() As String
    Get
        Dim tip As String = UserDefinedToolTip("TeacherContractYearAllowance")
        If tip = "" Then tip = "Enter TeacherContractYearAllowance"
        Return tip
    End Get
End Property
''' <summary>
''' Editable ID of the linked contract year. The resolver TeacherContractYear_TeacherContractYearLK
''' keys on this value, so changing it changes every read-only TeacherContractYear_ column at its
''' next read.
''' </summary>
<VSEditor("tblTeacherContractYearAllowance", "TeacherContractYear")>
Public Property TeacherContractYear As System.Guid
    Get
        If Bootstrapper.isDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            If ItemModel IsNot Nothing Then
                Return ItemModel.TeacherContractYear
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(value As System.Guid)
        Dim OldValue As System.Guid = ItemModel.TeacherContractYear
        ' Only the TeacherContractYear notification is raised here. Bindings to the derived
        ' TeacherContractYear_ columns pick up the new row when their own names are raised or when
        ' the whole item is refreshed.
        If ChangePropertyValue(Of System.Guid)(ItemModel.TeacherContractYear, value, "TeacherContractYear") Then RaisePropertyChanged("TeacherContractYear")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of System.Guid)("TeacherContractYear", OldValue, True)
    End Set
End Property
Public ReadOnly Property TeacherContractYear_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear", lab) Then
            lab = EnsembleViewModel.GetTextString("TeacherContractYear", "Teacher Contract Year")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property TeacherContractYear_ToolTip() As String
    Get
        Dim tip As String = UserDefinedToolTip("TeacherContractYear")
        If tip = "" Then tip = "Enter TeacherContractYear"
        Return tip
    End Get
End Property
Public ReadOnly Property FormWidth As Integer
    Get
        ' A stored width of zero or less means no user setting, and the width falls back to 800.
        ' For example, 0 gives 800 and 950 gives 950. UserGetFormWidth is called twice, once to
        ' test and once to return.
        If UserGetFormWidth() > 0 Then
            Return UserGetFormWidth()
        Else
            Return 800
        End If
    End Get
End Property
Public ReadOnly Property FormHeight As Integer
    Get
        ' Same rule as FormWidth, with a default height of 300.
        If UserGetFormHeight() > 0 Then
            Return UserGetFormHeight()
        Else
            Return 300
        End If
    End Get
End Property
''' <summary>
''' Nothing when the item has no collection. The card and container are reached only through
''' ParentCollection, never stored on the item.
''' </summary>
Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
        If ParentCollection Is Nothing Then
            Return Nothing
        Else
            Return ParentCollection.ParentRecordCardViewModel
        End If
    End Get
End Property
''' <summary>
''' Same rule as ParentRecordCardViewModel: the container is read through ParentCollection, and the
''' result is Nothing when the item stands alone.
''' </summary>
Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
        If ParentCollection Is Nothing Then
            Return Nothing
        Else
            Return ParentCollection.ParentContainerViewModel
        End If
    End Get
End Property
''' <summary>
''' The order is fixed. ParentCollection is assigned first, which also sets ParentListCollection.
''' Attached is set before the item joins vmList. Initialisation runs last. Passing Attach = True
''' with no collection fails at vmList. With Attach = False, the item can still read the
''' collection's lookups but does not add itself to its list.
''' </summary>
Public Sub New(ParentCollection As TeacherContractYearAllowanceViewModelCollection, Attach As Boolean)
    ' The base constructor runs first, so base state exists before the ParentCollection setter
    ' below calls ChangePropertyValue and RaisePropertyChanged.
    MyBase.New
    ' Me. is needed because the parameter has the same name as the property. Without it the
    ' parameter would only be assigned to itself, and ParentListCollection would not be set.
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach
    If Attach Then
        Me.ParentCollection.vmList.Add(Me)
    End If
    ViewModelInitialisation
End Sub
''' <summary>
''' Sets the per-item defaults. It is private and called only from the constructor, after the
''' collection link and Attached are in place.
''' </summary>
Private Sub ViewModelInitialisation()
    ' Every new item starts on the first tab.
    MyBase.SelectedTabIndex = 0
    ItemTypeDsc = "TeacherContractYearAllowances"
    ' The menu toolbar is built only at run time; in design mode the designer gets a bare item.
    If Not Bootstrapper.isDesignMode Then
        DefineMenuToolBar()
    End If
End Sub
''' <summary>
''' Left empty: this record has no linked tables to load. GetItem still calls it between installing
''' the model and AfterGetItem.
''' </summary>
Protected Overrides Sub LoadLinkedTables()
    'if a item has no linked tables - delete this function as it overrides a funtion in
    'the CoomonViewModel and is redundant if unused....
End Sub
#End Region
#Region "LookupTables"
''' <summary>
''' The getter prefers the parent collection's list, so every row in a collection shares one lookup
''' list. The setter writes only the private field. While a ParentCollection is set, assigning here
''' does not change what the getter returns. The change notification uses the name "Activity", not
''' "ActivityLK".
''' </summary>
Public Property ActivityLK() As List(Of LKActivityViewModel)
    Get
        ' When a collection is set, every row returns the collection's list object. All rows
        ' therefore share one list rather than holding copies.
        If ParentCollection IsNot Nothing Then
            Return ParentCollection.ActivityLK
        Else
            Return m_ActivityLK
        End If
    End Get
    Set(ByVal value As List(Of LKActivityViewModel))
        ' As with ParentCollection, the empty name suppresses ChangePropertyValue's own
        ' notification, so the event below is raised only on a real change.
        If ChangePropertyValue(Of List(Of LKActivityViewModel))(m_ActivityLK, value, "") Then
            RaisePropertyChanged("Activity")
        End If
    End Set
End Property
''' <summary>
''' Filled through the setter by LoadLookups. The getter reads it only while ParentCollection is
''' Nothing.
''' </summary>
Private m_ActivityLK As List(Of LKActivityViewModel)
''' <summary>
''' An override from GetAvailableLK wins and is returned without the Archive filter. Without an
''' override, archived rows are removed. The result is Nothing only when no list has been loaded.
''' Each read builds a new list, so a binding receives a new instance every time it asks.
''' </summary>
Public ReadOnly Property AvailableActivityLK() As List(Of LKActivityViewModel)
    Get
        'Is there is an override in terms of available lookups, then return that and quit
        Dim LLK = GetAvailableLK(Of LKActivityViewModel)()
        ' ToList copies the override into a new list, so a caller that edits the result does not
        ' change the override.
        If LLK IsNot Nothing Then Return LLK.ToList
        If ActivityLK IsNot Nothing Then
            ' Example: with five activities loaded and two of them archived, this returns a new
            ' list of three in their original order.
            Return (From x In ActivityLK Where x.Archive = False).ToList
        End If
        ' Nothing here means ActivityLK has not been loaded. After a failed LoadLookups the list
        ' is empty instead, and the result is an empty list.
        Return Nothing
    End Get
End Property
''' <summary>
''' Same sharing rule as ActivityLK: with a ParentCollection set, the getter returns the
''' collection's list and the setter's field is not read. The notification is raised as
''' "TeacherContractYear", which also refreshes bindings to the ID property.
''' </summary>
Public Property TeacherContractYearLK() As List(Of LKTeacherContractYearViewModel)
    Get
        ' Same choice as ActivityLK: the collection's list when a collection is set, otherwise
        ' this item's own field.
        If ParentCollection IsNot Nothing Then
            Return ParentCollection.TeacherContractYearLK
        Else
            Return m_TeacherContractYearLK
        End If
    End Get
    Set(ByVal value As List(Of LKTeacherContractYearViewModel))
        If ChangePropertyValue(Of List(Of LKTeacherContractYearViewModel))(m_TeacherContractYearLK, value, "") Then
            RaisePropertyChanged("TeacherContractYear")
        End If
    End Set
End Property
''' <summary>
''' Backing list for a standalone item. It is also the list the resolver searches when
''' ParentCollection is Nothing.
''' </summary>
Private m_TeacherContractYearLK As List(Of LKTeacherContractYearViewModel)
''' <summary>
''' Same rules as AvailableActivityLK: an override is returned as it stands, archived rows are
''' dropped otherwise, and Nothing means no list has been loaded.
''' </summary>
Public ReadOnly Property AvailableTeacherContractYearLK() As List(Of LKTeacherContractYearViewModel)
    Get
        'Is there is an override in terms of available lookups, then return that and quit
        Dim LLK = GetAvailableLK(Of LKTeacherContractYearViewModel)()
        If LLK IsNot Nothing Then Return LLK.ToList
        If TeacherContractYearLK IsNot Nothing Then
            ' Example: of four contract-year rows with one archived, three are returned in list
            ' order. The resolver does not use this filtered list.
            Return (From x In TeacherContractYearLK Where x.Archive = False).ToList
        End If
        Return Nothing
    End Get
End Property
''' <summary>
''' This resolves the contract-year lookup row for the current TeacherContractYear ID. The rules are
''' checked in order. First, when the parent record card is exactly a TeacherContractYearViewModel,
''' that card's own lookup row is returned, whatever ID this item holds. The test uses GetType Is,
''' so a subclass of that view model does not match. Second, when no lookup list is reachable, the
''' result is Nothing. Otherwise the list is searched.
''' </summary>
Public Property TeacherContractYear_TeacherContractYearLK() As LKTeacherContractYearViewModel
    Get
        'First try and find the corresponding lookup in any ParentCollection
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TeacherContractYearViewModel) Then
            ' This branch returns the card's row directly and leaves the cache field untouched; it
            ' neither reads nor updates m_TeacherContractYear_TeacherContractYearLK.
            Return CType(ParentCollection.ParentRecordCardViewModel, TeacherContractYearViewModel).LKTeacherContractYearViewModel
            'See if a parent collection is attached, if not, then there is no point in carrying on with searching the LK
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TeacherContractYearLK Is Nothing Then
            ' Returning here leaves any previously cached row in place. The cache is cleared only
            ' when a search runs.
            Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso TeacherContractYearLK Is Nothing Then
            ' A standalone item whose lookups have not loaded cannot search, so Nothing is
            ' returned without consulting the cache.
            Return Nothing
            'ok, so here if a ParentCollection is attached we can go and LK directly here
        Else
            ' The cached row is reused while its ID still equals TeacherContractYear, so repeated
            ' reads by the many week properties do not rescan the list. The scan is linear and
            ' stops at the first row with a matching ID. If IDs repeat in the list, the earliest
            ' row wins.
            If m_TeacherContractYear_TeacherContractYearLK Is Nothing OrElse m_TeacherContractYear_TeacherContractYearLK.ID <> TeacherContractYear Then
                ' Clearing first means a search that finds no match returns Nothing rather than a
                ' stale row. Example: the cached row has ID A, TeacherContractYear becomes B, B is
                ' not in the list, and the result is Nothing.
                m_TeacherContractYear_TeacherContractYearLK = Nothing
                ' An attached parent's list takes priority over this item's own field. This
                ' mirrors the TeacherContractYearLK getter, which also ignores
                ' m_TeacherContractYearLK while ParentCollection is set.
                If ParentCollection IsNot Nothing Then
                    ' The earlier branch has already returned when this list is Nothing, so the
                    ' loop always has a list to walk.
                    For Each LK As LKTeacherContractYearViewModel In ParentCollection.TeacherContractYearLK
                        If LK.ID = TeacherContractYear Then
                            m_TeacherContractYear_TeacherContractYearLK = LK
                            Exit For
                        End If
                    Next
                Else
                    ' With no collection, this reads m_TeacherContractYearLK through the getter;
                    ' the branch above ensured it is not Nothing.
                    For Each LK As LKTeacherContractYearViewModel In TeacherContractYearLK
                        If LK.ID = TeacherContractYear Then
                            m_TeacherContractYear_TeacherContractYearLK = LK
                            Exit For
                        End If
                    Next
                End If
            End If
            ' Returns the cached row, whether it was found now or on an earlier read.
            Return m_TeacherContractYear_TeacherContractYearLK
        End If
    End Get
    Set(ByVal value As LKTeacherContractYearViewModel)
        ' Assigning Nothing clears the cache only; TeacherContractYear keeps its value. Assigning
        ' a row whose ID already equals TeacherContractYear replaces the cached row without
        ' marking anything modified.
        m_TeacherContractYear_TeacherContractYearLK = value
        If m_TeacherContractYear_TeacherContractYearLK IsNot Nothing AndAlso TeacherContractYear <> m_TeacherContractYear_TeacherContractYearLK.ID Then
            ' This goes through the TeacherContractYear setter, which already marks the model, the
            ' item and, when attached, the collection as modified, and records the old value. The
            ' flag set just below repeats part of that work.
            TeacherContractYear = m_TeacherContractYear_TeacherContractYearLK.ID
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
        End If
    End Set
End Property
''' <summary>
''' Cache of the last resolved lookup row. The getter fills it by search and the setter writes it
''' directly. GetItem does not clear it; the ID comparison in the getter keeps it in step with
''' TeacherContractYear.
''' </summary>
Private m_TeacherContractYear_TeacherContractYearLK As LKTeacherContractYearViewModel
''' <summary>
''' Display text of the resolved contract-year row. It is read through the resolver on every access.
''' </summary>
Public ReadOnly Property TeacherContractYear_DisplayName() As String
    Get
        If Bootstrapper.isDesignMode Then
            ' A fixed placeholder lets the designer show text without any lookup.
            Return "(DisplayName)"
        Else
            ' Nothing when no lookup row resolves, for example before lookups are loaded or when
            ' the ID matches no row.
            Return TeacherContractYear_TeacherContractYearLK?.DisplayName
        End If
    End Get
End Property
''' <summary>
''' The TeacherContractYear_ read-only properties from here on show columns of the linked
''' contract-year row through the resolved lookup row. They cannot be edited from this screen.
''' </summary>
<VSEditor("tblTeacherContractYear", "TeacherContract")>
Public ReadOnly Property TeacherContractYear_TeacherContract As System.Guid
    Get
        If Bootstrapper.isDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            ' Reads the TeacherContract column of the resolved row. For an item hosted on a
            ' TeacherContractYearViewModel card, this is the card's own row, whatever ID this item
            ' stores.
            Return TeacherContractYear_TeacherContractYearLK?.TeacherContract
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_TeacherContract_Label() As String
    Get
        Dim lab As String = ""
        ' The user label key keeps the TeacherContractYear_ prefix, but the text-store key does
        ' not. A label text shared with other screens uses the plain column name.
        If Not UserGetLabelDsc("TeacherContractYear_TeacherContract", lab) Then
            lab = EnsembleViewModel.GetTextString("TeacherContract", "Teacher Contract")
        End If
        Return lab
    End Get
End Property
''' <summary>
''' Shown under SysCheck in every view mode. No value test applies, unlike the three hour totals
''' further down.
''' </summary>
Public ReadOnly Property TeacherContractYear_TeacherContract_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_TeacherContract")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Read-only AcademicYear Guid of the linked contract year, taken from the same resolved row as
''' TeacherContract.
''' </summary>
<VSEditor("tblTeacherContractYear", "AcademicYear")>
Public ReadOnly Property TeacherContractYear_AcademicYear As System.Guid
    Get
        If Bootstrapper.isDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            Return TeacherContractYear_TeacherContractYearLK?.AcademicYear
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_AcademicYear_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_AcademicYear", lab) Then
            ' The text-store key is the plain column name AcademicYear, while the user label is
            ' keyed with the TeacherContractYear_ prefix.
            lab = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_AcademicYear_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_AcademicYear")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Number of contracted weeks of the linked year, read from the resolved row. The design-time value
''' is 1.
''' </summary>
<VSEditor("tblTeacherContractYear", "ContractedWeeks")>
Public ReadOnly Property TeacherContractYear_ContractedWeeks As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.ContractedWeeks
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_ContractedWeeks_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_ContractedWeeks", lab) Then
            lab = EnsembleViewModel.GetTextString("ContractedWeeks", "Contracted Weeks")
        End If
        Return lab
    End Get
End Property
''' <summary>
''' A zero ContractedWeeks is not hidden in Review mode; only the three hour totals below apply a
''' zero test.
''' </summary>
Public ReadOnly Property TeacherContractYear_ContractedWeeks_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_ContractedWeeks")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Read-only Int32 total, read from the resolved row's UnprogrammedHours.
''' </summary>
<VSEditor("tblTeacherContractYear", "UnprogrammedHours")>
Public ReadOnly Property TeacherContractYear_UnprogrammedHours As System.Int32
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.UnprogrammedHours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_UnprogrammedHours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_UnprogrammedHours", lab) Then
            lab = EnsembleViewModel.GetTextString("UnprogrammedHours", "Unprogrammed Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_UnprogrammedHours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_UnprogrammedHours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                ' Comparing an Int32 with Nothing compares it with 0. In Review mode the field is
                ' hidden when the hours are 0.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review AndAlso TeacherContractYear_UnprogrammedHours = Nothing Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Read-only Int32 ContactHours of the linked year, resolved the same way as the other
''' TeacherContractYear_ columns.
''' </summary>
<VSEditor("tblTeacherContractYear", "ContactHours")>
Public ReadOnly Property TeacherContractYear_ContactHours As System.Int32
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.ContactHours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_ContactHours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_ContactHours", lab) Then
            lab = EnsembleViewModel.GetTextString("ContactHours", "Contact Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_ContactHours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_ContactHours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                ' Hidden in Review mode when contact hours are 0, by the same comparison with
                ' Nothing.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review AndAlso TeacherContractYear_ContactHours = Nothing Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Read-only OtherDirectedHours of the linked year. It is the third of the hour totals that hide at
''' zero in Review mode.
''' </summary>
<VSEditor("tblTeacherContractYear", "OtherDirectedHours")>
Public ReadOnly Property TeacherContractYear_OtherDirectedHours As System.Int32
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.OtherDirectedHours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_OtherDirectedHours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_OtherDirectedHours", lab) Then
            lab = EnsembleViewModel.GetTextString("OtherDirectedHours", "Other Directed Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_OtherDirectedHours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_OtherDirectedHours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                ' Hidden in Review mode when other directed hours are 0.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review AndAlso TeacherContractYear_OtherDirectedHours = Nothing Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week1Hours to Week53Hours are one fixed column per week. Fifty-three columns allow for a year
''' that spans a 53rd week. Each is a Byte, so a week holds 0 to 255 hours. Unlike the hour totals
''' above, a zero week stays visible in Review mode.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week1Hours")>
Public ReadOnly Property TeacherContractYear_Week1Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            ' In design mode every week cell shows 1, so a designer preview has a value in each
            ' column.
            Return 1
        Else
            ' Reads Week1Hours from the row the resolver returns. Example: a resolved row holding
            ' 37 for week 1 gives 37 here.
            Return TeacherContractYear_TeacherContractYearLK?.Week1Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week1Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week1Hours", lab) Then
            ' The text-store key is the column name, so one translated label covers the same
            ' column wherever it is shown.
            lab = EnsembleViewModel.GetTextString("Week1Hours", "Week 1Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week1Hours_Visible() As Boolean
    Get
        ' The visibility key for week 1 is the prefixed property name, not the bare column name
        ' used for the label text.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week1Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Read-only Byte for week 2, taken from the resolved row's Week2Hours. On a
''' TeacherContractYearViewModel card, that row is the card's own.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week2Hours")>
Public ReadOnly Property TeacherContractYear_Week2Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week2Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week2Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week2Hours", lab) Then
            ' Label text comes from the text store under Week2Hours, unless a user label exists
            ' under TeacherContractYear_Week2Hours.
            lab = EnsembleViewModel.GetTextString("Week2Hours", "Week 2Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week2Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week2Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 3 hours of the linked year. Example: if TeacherContractYear changes, the next read resolves
''' the new row and returns its Week3Hours.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week3Hours")>
Public ReadOnly Property TeacherContractYear_Week3Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week3Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week3Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week3Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week3Hours", "Week 3Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week3Hours_Visible() As Boolean
    Get
        ' Under SysCheck, week 3 is shown in all view modes, including Review with 0 hours.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week3Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 4 hours. The value cannot be edited here, because the property has no setter and the lookup
''' row is only read.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week4Hours")>
Public ReadOnly Property TeacherContractYear_Week4Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week4Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week4Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week4Hours", lab) Then
            ' Text-store key Week4Hours, with the default text given inline as the second
            ' argument.
            lab = EnsembleViewModel.GetTextString("Week4Hours", "Week 4Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week4Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week4Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 5 hours of the resolved row. Example: a row with 22 in Week5Hours gives 22.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week5Hours")>
Public ReadOnly Property TeacherContractYear_Week5Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week5Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week5Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week5Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week5Hours", "Week 5Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week5Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week5Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                ' The Review test returns True, and so does the line after it, so week 5 is shown
                ' in every mode under SysCheck.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 6 hours. This property caches nothing itself; each read asks the resolver, which reuses its
''' cached row while the ID still matches.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week6Hours")>
Public ReadOnly Property TeacherContractYear_Week6Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            ' Design-time value for week 6. It is the same 1 as every other week, so the column is
            ' never blank in a preview.
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week6Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week6Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week6Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week6Hours", "Week 6Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week6Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week6Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 7 hours of the linked year. After GetItem raises the empty-name PropertyChanged, this is
''' re-read together with every other week.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week7Hours")>
Public ReadOnly Property TeacherContractYear_Week7Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week7Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week7Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week7Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week7Hours", "Week 7Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week7Hours_Visible() As Boolean
    Get
        ' A CheckFalse override hides week 7 even when the row holds a non-zero value such as 30.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week7Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 8 hours. When LoadLookups replaces the contract-year list, the resolver searches again only
''' if the cached ID differs, so a cached row with the same ID stays in use.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week8Hours")>
Public ReadOnly Property TeacherContractYear_Week8Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week8Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week8Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week8Hours", lab) Then
            ' A user label under TeacherContractYear_Week8Hours skips the text-store lookup
            ' entirely.
            lab = EnsembleViewModel.GetTextString("Week8Hours", "Week 8Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week8Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week8Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 9 hours. The attribute names tblTeacherContractYear, a different table from the one named
''' on the editable fields.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week9Hours")>
Public ReadOnly Property TeacherContractYear_Week9Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week9Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week9Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week9Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week9Hours", "Week 9Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week9Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week9Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                ' As for the other weeks, both SysCheck paths return True, so Review mode does not
                ' hide week 9.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 10 hours from the resolved row. Example: a row with 36 for week 10 yields 36.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week10Hours")>
Public ReadOnly Property TeacherContractYear_Week10Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week10Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week10Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week10Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week10Hours", "Week 10Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week10Hours_Visible() As Boolean
    Get
        ' The visibility for week 10 is decided by UserCodeCheckVisibility first; only SysCheck
        ' falls through to the built-in rule.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week10Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 11 hours. A standalone item resolves against its own loaded list; a row in a collection
''' resolves against the collection's list.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week11Hours")>
Public ReadOnly Property TeacherContractYear_Week11Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week11Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week11Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week11Hours", lab) Then
            ' Text-store key Week11Hours, the bare column name, with the inline default text.
            lab = EnsembleViewModel.GetTextString("Week11Hours", "Week 11Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week11Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week11Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 12 hours of the linked year, for display only.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week12Hours")>
Public ReadOnly Property TeacherContractYear_Week12Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week12Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week12Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week12Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week12Hours", "Week 12Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week12Hours_Visible() As Boolean
    Get
        ' CheckTrue or SysCheck shows week 12; CheckFalse or any other result hides it.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week12Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 13 hours. Example: a resolved row with 0 for week 13 returns 0, and the week still stays
''' visible in Review mode.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week13Hours")>
Public ReadOnly Property TeacherContractYear_Week13Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week13Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week13Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week13Hours", lab) Then
            ' The label key for week 13 in the text store omits the TeacherContractYear_ prefix.
            lab = EnsembleViewModel.GetTextString("Week13Hours", "Week 13Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week13Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week13Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 14 hours from the resolved row's Week14Hours.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week14Hours")>
Public ReadOnly Property TeacherContractYear_Week14Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week14Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week14Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week14Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week14Hours", "Week 14Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week14Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week14Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                ' Review mode makes no difference for week 14, since both SysCheck paths return
                ' True.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 15 hours. The resolver is asked on each read, so the value follows any change of
''' TeacherContractYear without an explicit refresh of the cache.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week15Hours")>
Public ReadOnly Property TeacherContractYear_Week15Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week15Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week15Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week15Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week15Hours", "Week 15Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week15Hours_Visible() As Boolean
    Get
        ' The override key passed for week 15 is TeacherContractYear_Week15Hours.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week15Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 16 hours of the linked year. Example: 18 hours in the row shows as 18.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week16Hours")>
Public ReadOnly Property TeacherContractYear_Week16Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week16Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week16Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week16Hours", lab) Then
            ' A missing user label for week 16 falls back to the text store key Week16Hours.
            lab = EnsembleViewModel.GetTextString("Week16Hours", "Week 16Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week16Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week16Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 17 hours, read-only and taken from whichever row the resolver returns.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week17Hours")>
Public ReadOnly Property TeacherContractYear_Week17Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week17Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week17Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week17Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week17Hours", "Week 17Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week17Hours_Visible() As Boolean
    Get
        ' Week 17 shows under CheckTrue and SysCheck in every view mode.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week17Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 18 hours. The design-mode branch returns before the resolver is called.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week18Hours")>
Public ReadOnly Property TeacherContractYear_Week18Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week18Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week18Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week18Hours", lab) Then
            ' Label for week 18 from the text store under Week18Hours, unless a user label exists.
            lab = EnsembleViewModel.GetTextString("Week18Hours", "Week 18Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week18Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week18Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 19 hours from the resolved row. Example: 25 in Week19Hours gives 25.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week19Hours")>
Public ReadOnly Property TeacherContractYear_Week19Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week19Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week19Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week19Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week19Hours", "Week 19Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week19Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week19Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                ' The Review check for week 19 returns True, as does the following line, so zero
                ' values are not hidden.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 20 hours of the linked contract year, for display only.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week20Hours")>
Public ReadOnly Property TeacherContractYear_Week20Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week20Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week20Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week20Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week20Hours", "Week 20Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week20Hours_Visible() As Boolean
    Get
        ' Only a CheckFalse override or an unhandled result hides week 20.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week20Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 21 hours. On a TeacherContractYearViewModel card this reads the card's row, not a row found
''' by this item's ID.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week21Hours")>
Public ReadOnly Property TeacherContractYear_Week21Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week21Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week21Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week21Hours", lab) Then
            ' Text-store key Week21Hours with the inline default text.
            lab = EnsembleViewModel.GetTextString("Week21Hours", "Week 21Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week21Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week21Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 22 hours. Example: switching TeacherContractYear to a year with 12 hours in week 22 makes
''' the next read return 12.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week22Hours")>
Public ReadOnly Property TeacherContractYear_Week22Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week22Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week22Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week22Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week22Hours", "Week 22Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week22Hours_Visible() As Boolean
    Get
        ' Visibility for week 22 is looked up under the prefixed property name.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week22Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 23 hours from the resolved row's Week23Hours.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week23Hours")>
Public ReadOnly Property TeacherContractYear_Week23Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week23Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week23Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week23Hours", lab) Then
            ' A user label keyed TeacherContractYear_Week23Hours takes precedence over the text
            ' store.
            lab = EnsembleViewModel.GetTextString("Week23Hours", "Week 23Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week23Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week23Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 24 hours of the linked year, read-only.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week24Hours")>
Public ReadOnly Property TeacherContractYear_Week24Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week24Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week24Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week24Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week24Hours", "Week 24Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week24Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week24Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                ' Both SysCheck paths show week 24, so a zero week stays on screen in Review mode.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 25 hours. Example: a row with 40 for week 25 returns 40.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week25Hours")>
Public ReadOnly Property TeacherContractYear_Week25Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week25Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week25Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week25Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week25Hours", "Week 25Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week25Hours_Visible() As Boolean
    Get
        ' CheckFalse hides week 25 and CheckTrue shows it, whatever the stored hours.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week25Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 26 hours, read through the resolver like every other week.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week26Hours")>
Public ReadOnly Property TeacherContractYear_Week26Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week26Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week26Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week26Hours", lab) Then
            ' Text-store key Week26Hours, with the default text supplied inline.
            lab = EnsembleViewModel.GetTextString("Week26Hours", "Week 26Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week26Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week26Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 27 hours of the linked year.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week27Hours")>
Public ReadOnly Property TeacherContractYear_Week27Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week27Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week27Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week27Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week27Hours", "Week 27Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week27Hours_Visible() As Boolean
    Get
        ' The override key for week 27 keeps the TeacherContractYear_ prefix.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week27Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 28 hours. In design mode 1 is returned and the resolver is not called.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week28Hours")>
Public ReadOnly Property TeacherContractYear_Week28Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week28Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week28Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week28Hours", lab) Then
            ' A missing user label for week 28 falls back to the text store under Week28Hours.
            lab = EnsembleViewModel.GetTextString("Week28Hours", "Week 28Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week28Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week28Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 29 hours from the resolved row. Example: 15 stored for week 29 gives 15.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week29Hours")>
Public ReadOnly Property TeacherContractYear_Week29Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week29Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week29Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week29Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week29Hours", "Week 29Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week29Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week29Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                ' The Review test for week 29 returns True, and so does the following line.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 30 hours of the linked contract year, for display only.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week30Hours")>
Public ReadOnly Property TeacherContractYear_Week30Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week30Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week30Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week30Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week30Hours", "Week 30Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week30Hours_Visible() As Boolean
    Get
        ' Week 30 shows under CheckTrue and SysCheck; any other result hides it.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week30Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 31 hours. Rows in a collection resolve against the collection's lookup list rather than
''' their own.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week31Hours")>
Public ReadOnly Property TeacherContractYear_Week31Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week31Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week31Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week31Hours", lab) Then
            ' Text-store key Week31Hours, the bare column name.
            lab = EnsembleViewModel.GetTextString("Week31Hours", "Week 31Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week31Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week31Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 32 hours from the resolved row's Week32Hours.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week32Hours")>
Public ReadOnly Property TeacherContractYear_Week32Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week32Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week32Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week32Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week32Hours", "Week 32Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week32Hours_Visible() As Boolean
    Get
        ' UserCodeCheckVisibility is keyed TeacherContractYear_Week32Hours for this week.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week32Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 33 hours. Example: a row with 33 hours for week 33 returns 33.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week33Hours")>
Public ReadOnly Property TeacherContractYear_Week33Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week33Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week33Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week33Hours", lab) Then
            ' A user label for week 33 skips the text store completely.
            lab = EnsembleViewModel.GetTextString("Week33Hours", "Week 33Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week33Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week33Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 34 hours of the linked year, read-only.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week34Hours")>
Public ReadOnly Property TeacherContractYear_Week34Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week34Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week34Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week34Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week34Hours", "Week 34Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week34Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week34Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                ' Week 34 is not hidden at zero in Review mode; both SysCheck paths return True.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 35 hours, taken from the row the resolver returns on each read.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week35Hours")>
Public ReadOnly Property TeacherContractYear_Week35Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week35Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week35Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week35Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week35Hours", "Week 35Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week35Hours_Visible() As Boolean
    Get
        ' Only CheckFalse or an unhandled result hides week 35.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week35Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 36 hours. On a TeacherContractYearViewModel card, the card's own row supplies this value.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week36Hours")>
Public ReadOnly Property TeacherContractYear_Week36Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week36Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week36Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week36Hours", lab) Then
            ' Label for week 36 from the text store under Week36Hours, unless a user label exists.
            lab = EnsembleViewModel.GetTextString("Week36Hours", "Week 36Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week36Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week36Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 37 hours from the resolved row. Example: 28 stored for week 37 yields 28.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week37Hours")>
Public ReadOnly Property TeacherContractYear_Week37Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week37Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week37Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week37Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week37Hours", "Week 37Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week37Hours_Visible() As Boolean
    Get
        ' The override key for week 37 is the full prefixed property name.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week37Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 38 hours of the linked contract year.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week38Hours")>
Public ReadOnly Property TeacherContractYear_Week38Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week38Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week38Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week38Hours", lab) Then
            ' Text-store key Week38Hours with the inline default text.
            lab = EnsembleViewModel.GetTextString("Week38Hours", "Week 38Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week38Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week38Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 39 hours, for display only; there is no setter.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week39Hours")>
Public ReadOnly Property TeacherContractYear_Week39Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week39Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week39Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week39Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week39Hours", "Week 39Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week39Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week39Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                ' The Review check for week 39 returns True, as does the following line, so zero
                ' stays visible.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 40 hours. Example: after TeacherContractYear changes to a year with 20 in week 40, the next
''' read gives 20.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week40Hours")>
Public ReadOnly Property TeacherContractYear_Week40Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week40Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week40Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week40Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week40Hours", "Week 40Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week40Hours_Visible() As Boolean
    Get
        ' CheckTrue or SysCheck shows week 40 in every view mode.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week40Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 41 hours from the resolved row's Week41Hours.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week41Hours")>
Public ReadOnly Property TeacherContractYear_Week41Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week41Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week41Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week41Hours", lab) Then
            ' A missing user label for week 41 falls back to the text store key Week41Hours.
            lab = EnsembleViewModel.GetTextString("Week41Hours", "Week 41Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week41Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week41Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 42 hours of the linked year, read-only.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week42Hours")>
Public ReadOnly Property TeacherContractYear_Week42Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week42Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week42Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week42Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week42Hours", "Week 42Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week42Hours_Visible() As Boolean
    Get
        ' Visibility for week 42 is looked up under TeacherContractYear_Week42Hours.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week42Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 43 hours. In design mode 1 is returned without any lookup.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week43Hours")>
Public ReadOnly Property TeacherContractYear_Week43Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week43Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week43Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week43Hours", lab) Then
            ' A user label under TeacherContractYear_Week43Hours takes precedence over the text
            ' store.
            lab = EnsembleViewModel.GetTextString("Week43Hours", "Week 43Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week43Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week43Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 44 hours from the resolved row. Example: 10 stored for week 44 gives 10.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week44Hours")>
Public ReadOnly Property TeacherContractYear_Week44Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week44Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week44Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week44Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week44Hours", "Week 44Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week44Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week44Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                ' Both SysCheck paths return True for week 44, so Review mode does not hide it.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 45 hours of the linked contract year.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week45Hours")>
Public ReadOnly Property TeacherContractYear_Week45Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week45Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week45Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week45Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week45Hours", "Week 45Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week45Hours_Visible() As Boolean
    Get
        ' CheckFalse hides week 45 whatever hours the row holds.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week45Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 46 hours, read through the resolver like the other weeks.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week46Hours")>
Public ReadOnly Property TeacherContractYear_Week46Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week46Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week46Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week46Hours", lab) Then
            ' Text-store key Week46Hours, the bare column name.
            lab = EnsembleViewModel.GetTextString("Week46Hours", "Week 46Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week46Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week46Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 47 hours. Rows in a collection resolve against the collection's list.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week47Hours")>
Public ReadOnly Property TeacherContractYear_Week47Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week47Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week47Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week47Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week47Hours", "Week 47Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week47Hours_Visible() As Boolean
    Get
        ' The override key for week 47 keeps the TeacherContractYear_ prefix.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week47Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 48 hours from the resolved row's Week48Hours.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week48Hours")>
Public ReadOnly Property TeacherContractYear_Week48Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week48Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week48Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week48Hours", lab) Then
            ' Label for week 48 from the text store under Week48Hours, unless a user label exists.
            lab = EnsembleViewModel.GetTextString("Week48Hours", "Week 48Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week48Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week48Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 49 hours. Example: a row with 7 hours in week 49 returns 7.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week49Hours")>
Public ReadOnly Property TeacherContractYear_Week49Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week49Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week49Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week49Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week49Hours", "Week 49Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week49Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week49Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                ' The Review test for week 49 returns True, and so does the following line.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 50 hours of the linked year, for display only.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week50Hours")>
Public ReadOnly Property TeacherContractYear_Week50Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week50Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week50Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week50Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week50Hours", "Week 50Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week50Hours_Visible() As Boolean
    Get
        ' Week 50 shows under CheckTrue and SysCheck; any other result hides it.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week50Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 51 hours. On a TeacherContractYearViewModel card, this reads the card's own row.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week51Hours")>
Public ReadOnly Property TeacherContractYear_Week51Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week51Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week51Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week51Hours", lab) Then
            ' A missing user label for week 51 falls back to the text store under Week51Hours.
            lab = EnsembleViewModel.GetTextString("Week51Hours", "Week 51Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week51Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week51Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 52 hours from the resolved row's Week52Hours.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week52Hours")>
Public ReadOnly Property TeacherContractYear_Week52Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week52Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week52Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week52Hours", lab) Then
            lab = EnsembleViewModel.GetTextString("Week52Hours", "Week 52Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week52Hours_Visible() As Boolean
    Get
        ' Visibility for week 52 is looked up under the prefixed property name.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week52Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Week 53 hours, the last of the fixed week columns, read from the resolved row like the rest.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week53Hours")>
Public ReadOnly Property TeacherContractYear_Week53Hours As System.Byte
    Get
        If Bootstrapper.isDesignMode Then
            Return 1
        Else
            Return TeacherContractYear_TeacherContractYearLK?.Week53Hours
        End If
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week53Hours_Label() As String
    Get
        Dim lab As String = ""
        If Not UserGetLabelDsc("TeacherContractYear_Week53Hours", lab) Then
            ' Text-store key Week53Hours with the inline default text.
            lab = EnsembleViewModel.GetTextString("Week53Hours", "Week 53Hours")
        End If
        Return lab
    End Get
End Property
Public ReadOnly Property TeacherContractYear_Week53Hours_Visible() As Boolean
    Get
        ' Week 53 follows the same rule as the other weeks: shown under SysCheck in every view
        ' mode, even at 0 hours.
        Select Case UserCodeCheckVisibility("TeacherContractYear_Week53Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckFalse : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.CheckTrue : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.SysCheck
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Review Then Return True
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property

#End Region


''' <summary>
''' Each read builds a new attached item inside a new empty collection, with a new empty model, for
''' designers to bind against. Nothing is fetched from the server.
''' </summary>
Public Shared ReadOnly Property TeacherContractYearAllowanceViewModel_DesignMode() As TeacherContractYearAllowanceViewModel
    Get
        ' The new collection passed here is what the constructor adds the item to, so Attach =
        ' True does not fail in design mode.
        Dim vm As New TeacherContractYearAllowanceViewModel(New TeacherContractYearAllowanceViewModelCollection, True)
        ' An empty model gives every getter a model to read, although in design mode the getters
        ' return fixed values anyway.
        Dim m As New Models.TeacherContractYearAllowanceModel
        vm.ItemModelBase = m
        Return vm
    End Get
End Property
#Region "Process functions - This region implements the functions that allow processing against the ViewModel"
''' <summary>
''' This overload only stores the ID and delegates, so all fetch logic lives in the parameterless
''' overload.
''' </summary>
Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' ID is assigned before delegating because the parameterless overload fetches by Me.ID.
    ' Reversing these two lines would load the previous record.
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
End Function
    ''' <summary>
    ''' Loads the record for Me.ID. On a server failure the reply is returned as it came, and
    ''' ItemModel, the lookups and Modified keep their previous state.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the UpdateRequired check so that the check, and the hooks
        ' below, see the mask for this request rather than the one from the previous load.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' UpdateRequired decides whether a fetch happens at all. When it returns False, a new
        ' ServerReplyContext is returned, and the item, lookups and Modified flag are left exactly
        ' as they were.
        If Not UpdateRequired() Then Return New ServerReplyContext
        ' Lookups are loaded here only when the item stands alone. An item inside a collection
        ' reads ActivityLK and TeacherContractYearLK from the collection, so loading them per row
        ' would only fill fields the getters never read.
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookups()
        ' BeforeGetItem runs after the lookups, so the hook can rely on them for a standalone
        ' item.
        BeforeGetItem()
        ' A new proxy is created for each call; no proxy object is kept on the item between loads.
        Dim dp As New TeacherContractYearAllowanceProxy
        ' The False argument is passed the same way as in the update and lookup calls.
        Dim ServerReply As ServerModelReplyContext(Of Models.TeacherContractYearAllowanceModel) = Await dp.GetTeacherContractYearAllowanceAsync(ID, False)
        If ServerReply.Success Then
            ' The proxy can report success and still return no model. That case is turned into a
            ' failure with a "not found" message. ItemModel is left as it was, so a caller that
            ' ignores Success keeps seeing the previous record.
            If ServerReply.Model Is Nothing Then
                ' ResultInformation is emptied so that the reply carries only the not-found error.
                ServerReply.ResultInformation = ""
                ServerReply.Success = False
                ' The message embeds the requested ID through String.Format, so the caller can
                ' report which record was missing.
                ServerReply.ErrorContext = New ErrorContext(String.Format("TeacherContractYearAllowance with ID {0} not found", ID), "", "")
                Return ServerReply.ToServerReplyContext
            End If
            ' Order matters here. The model is installed first, then linked tables and the
            ' AfterGetItem hook run against the new model, then every binding is refreshed.
            ' Modified is cleared last so that loading does not count as an edit.
            ItemModel = ServerReply.Model
            LoadLinkedTables()
            AfterGetItem()
            ' An empty property name in a PropertyChanged event tells bindings that every property
            ' changed. This refreshes the labels, visibility flags and all 53 week values together
            ' after a load.
            RaisePropertyChanged("")
            Modified = False
        End If
        ' Also reached with a failed reply; in that case none of the item's state has changed.
        Return ServerReply.ToServerReplyContext
    End Function
    ''' <summary>
    ''' Save is a chain of four steps: OKToSave, BeforeUpdateUserCode, the proxy update and
    ''' AfterUpdateUserCode. The first step that fails ends the chain, and its reply is returned
    ''' unchanged. Modified is cleared only when all four succeed. If the after-update hook fails,
    ''' the record may already be stored on the server, yet the item still reads as modified.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' OKToSave runs before any await, so a validation failure returns without contacting the
        ' server.
        Dim ServerReply As ServerReplyContext = OKToSave()
        If ServerReply.Success Then
            ServerReply = Await BeforeUpdateUserCode()
            If ServerReply.Success Then
                Dim dp As New TeacherContractYearAllowanceProxy
                ' The whole model is sent. The proxy reply replaces the earlier reply object, so
                ' from here on the caller receives the server's result rather than the result of
                ' the earlier steps.
                ServerReply = Await dp.UpdateTeacherContractYearAllowanceAsync(ItemModel, False)
                If ServerReply.Success Then
                    ServerReply = Await AfterUpdateUserCode()
                    If ServerReply.Success Then
                        Modified = False
                        Return ServerReply
                    Else
                        Return ServerReply
                    End If
                Else
                    Return ServerReply
                End If
            Else
                Return ServerReply
            End If
        End If
        ' Reached only when OKToSave fails, and its reply is returned unchanged.
        Return ServerReply
    End Function
    ''' <summary>
    ''' Lookups load once per instance. LookupsLoaded is set to True before the first Await, so a
    ''' second call made while the first is still waiting skips the load. The flag is never cleared,
    ''' even when a proxy reply fails, so a failed load is not retried on this instance. The
    ''' function returns True in every path, so its result does not tell the caller whether either
    ''' lookup arrived.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not LookupsLoaded Then
            LookupsLoaded = True
            ' A new proxy is created per call, as in GetItem.
            Dim dp As New ActivityProxy
            ' ConfigureAwait(False) lets the code after this await run on a thread-pool thread.
            ' The ActivityLK setter, the PropertyChanged events below and the second proxy call
            ' can therefore run off the thread that called LoadLookups. Any binding that reacts to
            ' these events must cope with that.
            Dim ServerReply = Await dp.ActivityLookupAsync("", False).ConfigureAwait(False)
            ' The list is built in full before it is assigned, so a binding never sees a
            ' half-filled lookup list.
            Dim zzzActivityLKList As New List(Of LKActivityViewModel)
            If ServerReply.Success Then
                ' Every returned model is wrapped in its own lookup view model; the list keeps the
                ' order the server returned.
                For Each m In ServerReply.ModelList
                    Dim zzzActivityLK As New LKActivityViewModel
                    ' The server model is attached to a new wrapper. No row is filtered out here,
                    ' so archived activities are kept and removed later only by
                    ' AvailableActivityLK.
                    zzzActivityLK.LKActivityModel = m
                    zzzActivityLKList.Add(zzzActivityLK)
                Next
                ' This assignment goes through the ActivityLK setter, so it raises the "Activity"
                ' notification as well as the events below.
                ActivityLK = zzzActivityLKList
            Else
                ' A failed reply installs an empty list rather than Nothing. AvailableActivityLK
                ' then returns an empty list, not Nothing, and a screen shows an empty choice list
                ' instead of an unloaded one.
                ActivityLK = New List(Of LKActivityViewModel)
            End If
            ' Raised after ActivityLK is set, so a binding that re-reads AvailableActivityLK sees
            ' the new list with archived rows filtered out.
            RaisePropertyChanged("AvailableActivityLK")
            RaisePropertyChanged("Activity_DisplayName")
            ' Allowance_DisplayName and Activity_DisplayName are raised by name only; this class
            ' defines neither property. A binding to either name is refreshed only if something
            ' else supplies it.
            RaisePropertyChanged("Allowance_DisplayName")
            ' The contract-year lookup is fetched only after the activity lookup has finished. The
            ' two calls run in sequence, so the total wait is the sum of both replies.
            Dim dp2 As New TeacherContractYearProxy
            Dim ServerReply2 = Await dp2.TeacherContractYearLookupAsync("", False).ConfigureAwait(False)
            ' Built and assigned the same way as the activity list.
            Dim zzzTeacherContractYearLKList As New List(Of LKTeacherContractYearViewModel)
            If ServerReply2.Success Then
                For Each m In ServerReply2.ModelList
                    Dim zzzTeacherContractYearLK As New LKTeacherContractYearViewModel
                    ' As with activities, archived contract-year rows are kept. The resolver
                    ' searches this unfiltered list, so an archived year still resolves for an
                    ' item that stores its ID.
                    zzzTeacherContractYearLK.LKTeacherContractYearModel = m
                    zzzTeacherContractYearLKList.Add(zzzTeacherContractYearLK)
                Next
                ' This goes through the TeacherContractYearLK setter, which raises
                ' "TeacherContractYear" before the two events below.
                TeacherContractYearLK = zzzTeacherContractYearLKList
            Else
                ' As with activities, a failed reply leaves an empty list.
                ' TeacherContractYear_TeacherContractYearLK then finds no match instead of taking
                ' the "no lookup list" branch.
                TeacherContractYearLK = New List(Of LKTeacherContractYearViewModel)
            End If
            ' Raised only once the contract-year list is in place, so re-reading the display name
            ' runs the resolver against the new list.
            RaisePropertyChanged("AvailableTeacherContractYearLK")
            RaisePropertyChanged("TeacherContractYear_DisplayName")
            RaisePropertyChanged("TeacherContractYear_DisplayName")
        End If
        Return True
    End Function
#End Region

End Class
