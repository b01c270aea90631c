' Wraps one TeachingContractYearAllowanceModel for data binding: five editable fields are read
' from and written to ItemModel, and each field has companion Label, Visible and ToolTip
' properties that ask user-code hooks first and fall back to XperiosLanguage strings. Read-only
' members prefixed AcademicYear_, Allowance_ and TeachingContract_ expose values read from the
' AcademicYear_AcademicYearLK, Allowance_ActivityLK and TeachingContract_TeachingContractLK
' objects, and some add a Formatted text. Lookup lists come from the parent collection when the
' item has one; otherwise they come from LoadLookupsAsync, which GetItemAsync calls only for an
' item without a collection. Loading runs UpdateRequiredAsync, lookups, BeforeGetItem, the proxy
' fetch, LoadLinkedTablesAsync and AfterGetItemAsync, then clears Modified. SaveDataAsync runs its
' before-hook, the proxy update and its after-hook, and stops at the first reply that fails.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core

Partial Public Class TeachingContractYearAllowanceViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Typed view of ParentListCollection, the collection the constructor stored. It is Nothing for
    ''' an item created without a collection, so RootViewModel and the LK getters test it before
    ''' using it.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As TeachingContractYearAllowanceViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed access to ItemModelBase. Every field getter and setter below goes through it, and each
    ''' one treats a Nothing model as "no data" instead of failing.
    ''' </summary>
    Public Overloads Property ItemModel As Tortenix.Xperios.Models.TeachingContractYearAllowanceModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Tortenix.Xperios.Models.TeachingContractYearAllowanceModel)
            ItemModelBase = value
        End Set
    End Property

#Region " TeachingContractYearAllowance members from tblTeachingContractYearAllowance"
    ''' <summary>
    ''' Gets or sets AcademicYear
    ''' </summary>
    <VSEditor("tblTeachingContractYearAllowance", "AcademicYear")>
    Public Property AcademicYear As System.Guid
        Get
            ' Design mode is checked first, so a designer can render the property with no model
            ' loaded. Outside design mode, a missing model returns the Guid type's default value
            ' instead of throwing.
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.AcademicYear
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            ' An assignment made while no model is present is dropped without notice: nothing is
            ' stored, no change notice is raised and Modified keeps its value.
            If Not ItemModel Is Nothing Then
                ' Prev is read before ChangePropertyValue runs, so PropertyModified receives the
                ' value the model held before this assignment.
                Dim Prev = ItemModel.AcademicYear
                ' Change notices go out only when ChangePropertyValue returns True. Besides the
                ' key itself, AcademicYear_AcademicYearLK is announced so that bindings showing
                ' the matching lookup row read it again.
                If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' The marking below sits outside the If, so it runs whether or not
                ' ChangePropertyValue reported a change. Assigning the value already held still
                ' marks the model and this item as modified.
                ItemModel.MarkAsModified()
                ' Only an attached item marks its collection as modified. An item built with
                ' Attach = False keeps its changes to itself, even when it holds a
                ' ParentCollection reference.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified receives the field name, the previous value and True. It is
                ' called on every assignment that reaches this point, whether the value changed or
                ' not.
                PropertyModified(Of System.Guid)("AcademicYear", Prev, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets the first chance to supply the caption through Result. The language
    ''' string is looked up only when it returns False, with "Academic Year" passed as the fallback
    ''' text.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("AcademicYear", Result) Then
                Result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility is resolved in order: user code may force Hide or Show, Notspecified falls back
    ''' to the view mode, and any other enum value hides the field. Both view-mode branches return
    ''' True here, so AcademicYear shows unless user code hides it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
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
    ''' UserDefinedToolTip is consulted first. VB string equality treats Nothing as equal to "", so
    ''' an override that is either empty or Nothing falls through to the "AcademicYear_ToolTip"
    ''' language string.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            Dim Result = UserDefinedToolTip("AcademicYear")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets Allowance
    ''' </summary>
    <VSEditor("tblTeachingContractYearAllowance", "Allowance")>
    Public Property Allowance As System.Guid
        Get
            ' The getter is built like AcademicYear's: a fixed value in design mode, the model's
            ' value when one exists, and the Guid default when none is present.
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.Allowance
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            If Not ItemModel Is Nothing Then
                Dim Prev = ItemModel.Allowance
                ' The sequence matches AcademicYear's setter. The value is stored through
                ' ChangePropertyValue, notices follow only on a real change, and the dirty-marking
                ' below runs once a model is present.
                If ChangePropertyValue(ItemModel.Allowance, value, "Allowance") Then
                    RaisePropertyChanged("Allowance")
                    RaisePropertyChanged("Allowance_AllowanceLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of System.Guid)("Allowance", Prev, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The language key and the fallback text are both "Allowance", so the caption reads
    ''' "Allowance" whichever of the two GetLanguageString returns, unless user code supplies its
    ''' own label.
    ''' </summary>
    Public ReadOnly Property Allowance_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("Allowance", Result) Then
                Result = XperiosLanguage.GetLanguageString("Allowance", "Allowance")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' When user code leaves the choice open, this key field is visible in Browse and in every
    ''' other view mode, whatever its value.
    ''' </summary>
    Public ReadOnly Property Allowance_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Allowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Allowance_ToolTip() As String
        Get
            ' An empty override gives way to the "Allowance_ToolTip" language string, with "Enter
            ' Allowance" as its fallback text.
            Dim Result = UserDefinedToolTip("Allowance")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("Allowance_ToolTip", "Enter Allowance")
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets MinimumMinutes
    ''' </summary>
    <VSEditor("tblTeachingContractYearAllowance", "MinimumMinutes")>
    Public Property MinimumMinutes As Integer
        Get
            ' Integer field. Design mode shows 1, and a missing model returns 0 because Nothing
            ' converts to the Integer default.
            If IsDesignMode Then
                Return 1
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.MinimumMinutes
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' No lookup depends on this number, so only MinimumMinutes itself is announced on a
            ' change. PropertyModified is called with the Integer type argument to match the
            ' field.
            If Not ItemModel Is Nothing Then
                Dim Prev = ItemModel.MinimumMinutes
                If ChangePropertyValue(ItemModel.MinimumMinutes, value, "MinimumMinutes") Then
                    RaisePropertyChanged("MinimumMinutes")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Integer)("MinimumMinutes", Prev, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MinimumMinutes_Label() As String
        Get
            Dim Result = ""
            ' The override is asked under "MinimumMinutes"; if it declines, the "MinimumMinutes"
            ' language key is used with "Minimum Minutes" as the fallback caption.
            If Not UserGetLabelDsc("MinimumMinutes", Result) Then
                Result = XperiosLanguage.GetLanguageString("MinimumMinutes", "Minimum Minutes")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property MinimumMinutes_Visible() As Boolean
        Get
            ' Unlike the key fields, the Notspecified case here depends on the field's own value
            ' while browsing.
            Select Case UserCodeCheckVisibility("MinimumMinutes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' MinimumMinutes = Nothing compares against 0. In Browse mode a value of 0
                        ' hides the field and 45 shows it; outside Browse the field stays visible,
                        ' so a 0 can still be edited.
                        If MinimumMinutes = Nothing Then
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

    Public ReadOnly Property MinimumMinutes_ToolTip() As String
        Get
            ' UserDefinedToolTip wins whenever it returns non-empty text; otherwise the
            ' "MinimumMinutes_ToolTip" string with "Enter Minimum Minutes" as its fallback is
            ' shown.
            Dim Result = UserDefinedToolTip("MinimumMinutes")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("MinimumMinutes_ToolTip", "Enter Minimum Minutes")
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets MinutesPerYear
    ''' </summary>
    <VSEditor("tblTeachingContractYearAllowance", "MinutesPerYear")>
    Public Property MinutesPerYear As Integer
        Get
            ' Same contract as MinimumMinutes: 1 in design mode, the model's number when one
            ' exists, 0 when no model is present.
            If IsDesignMode Then
                Return 1
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.MinutesPerYear
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Only MinutesPerYear is announced on a change. The model and, when attached, the
            ' collection are marked modified after the If regardless of the result.
            If Not ItemModel Is Nothing Then
                Dim Prev = ItemModel.MinutesPerYear
                If ChangePropertyValue(ItemModel.MinutesPerYear, value, "MinutesPerYear") Then
                    RaisePropertyChanged("MinutesPerYear")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Integer)("MinutesPerYear", Prev, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MinutesPerYear_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("MinutesPerYear", Result) Then
                Result = XperiosLanguage.GetLanguageString("MinutesPerYear", "Minutes Per Year")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property MinutesPerYear_Visible() As Boolean
        Get
            ' Resolution order is the same as for the other fields; only the Notspecified branch
            ' looks at the value.
            Select Case UserCodeCheckVisibility("MinutesPerYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A yearly total of 0 hides the field while browsing and 1200 shows it.
                        ' Any mode other than Browse keeps it visible regardless of the value.
                        If MinutesPerYear = Nothing Then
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

    Public ReadOnly Property MinutesPerYear_ToolTip() As String
        Get
            Dim Result = UserDefinedToolTip("MinutesPerYear")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("MinutesPerYear_ToolTip", "Enter Minutes Per Year")
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets TeachingContract
    ''' </summary>
    <VSEditor("tblTeachingContractYearAllowance", "TeachingContract")>
    Public Property TeachingContract As System.Guid
        Get
            ' Guid key field with the same three-way getter: fixed value in design mode, model
            ' value, or the Guid default when no model exists.
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.TeachingContract
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            If Not ItemModel Is Nothing Then
                Dim Prev = ItemModel.TeachingContract
                If ChangePropertyValue(ItemModel.TeachingContract, value, "TeachingContract") Then
                    RaisePropertyChanged("TeachingContract")
                    ' The extra notice names TeachingContract_TeachingContractLK, so bindings on
                    ' the contract lookup row refresh after the key changes.
                    RaisePropertyChanged("TeachingContract_TeachingContractLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of System.Guid)("TeachingContract", Prev, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeachingContract_Label() As String
        Get
            Dim Result = ""
            ' A user-code label for "TeachingContract" takes precedence; otherwise the
            ' "TeachingContract" language key is used, with "Teaching Contract" as its fallback.
            If Not UserGetLabelDsc("TeachingContract", Result) Then
                Result = XperiosLanguage.GetLanguageString("TeachingContract", "Teaching Contract")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TeachingContract_Visible() As Boolean
        Get
            ' No value test applies: unless user code hides it, the contract key is visible in
            ' every view mode.
            Select Case UserCodeCheckVisibility("TeachingContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ToolTip() As String
        Get
            Dim Result = UserDefinedToolTip("TeachingContract")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("TeachingContract_ToolTip", "Enter Teaching Contract")
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets TeachingContractYearAllowance
    ''' </summary>
    <VSEditor("tblTeachingContractYearAllowance", "TeachingContractYearAllowance")>
    Public Property TeachingContractYearAllowance As System.Guid
        Get
            ' This is the item's own key. In design mode and with no model it yields the same
            ' values as the other Guid fields.
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.TeachingContractYearAllowance
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            If Not ItemModel Is Nothing Then
                Dim Prev = ItemModel.TeachingContractYearAllowance
                ' The parameterless GetItemAsync passes this key to the proxy, so changing it
                ' changes which row a later reload fetches.
                If ChangePropertyValue(ItemModel.TeachingContractYearAllowance, value, "TeachingContractYearAllowance") Then
                    RaisePropertyChanged("TeachingContractYearAllowance")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of System.Guid)("TeachingContractYearAllowance", Prev, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeachingContractYearAllowance_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("TeachingContractYearAllowance", Result) Then
                Result = XperiosLanguage.GetLanguageString("TeachingContractYearAllowance", "Teaching Contract Year Allowance")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TeachingContractYearAllowance_Visible() As Boolean
        Get
            ' Like the other key fields, this one is hidden only by user code or by a
            ' CheckVisibilityEnum value outside the three handled cases.
            Select Case UserCodeCheckVisibility("TeachingContractYearAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeachingContractYearAllowance_ToolTip() As String
        Get
            ' The fallback tooltip comes from the "TeachingContractYearAllowance_ToolTip" key with
            ' "Enter Teaching Contract Year Allowance" as its default text.
            Dim Result = UserDefinedToolTip("TeachingContractYearAllowance")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("TeachingContractYearAllowance_ToolTip", "Enter Teaching Contract Year Allowance")
            Return Result
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The root is taken from the collection. A detached item reports Nothing and does not look for
    ''' a root through ParentViewModel.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fields are assigned before InitialiseViewModel runs, so it sees the collection, parent view
    ''' model, model, lookup view model and flags already in place. Attach = True needs a non-null
    ''' ParentCollection, because VmList is dereferenced without a null check.
    ''' </summary>
    Public Sub New(ParentCollection As TeachingContractYearAllowanceViewModelCollection, Attach As Boolean,
ItemModel As Tortenix.Xperios.Core.IBaseModel,
Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' The ?. operator lets an item be built with no collection; ParentViewModel is then
        ' Nothing.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        ' The model arrives typed as IBaseModel and is stored in ItemModelBase, which the typed
        ' ItemModel property reads back.
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Me.ParentCollection here is the property, which reads the ParentListCollection set
        ' above, not the parameter of the same name; both refer to the same object. Adding to
        ' VmList registers the item with its collection before initialisation.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ' ItemTypeDsc is a fixed plural name for this item type.
        Me.ItemTypeDsc = "TeachingContractYearAllowances"
        InitialiseViewModel()
    End Sub


#Region "LK Datasets"
    ''' <summary>
    ''' Local lookup lists, used by the LK getters only while the item has no ParentCollection.
    ''' LoadLookupsAsync fills them through the LK setters.
    ''' </summary>
    Private m_AcademicYearLK As List(Of Tortenix.Xperios.ViewModels.LKAcademicYearViewModel)
    Private m_ActivityLK As List(Of Tortenix.Xperios.ViewModels.LKActivityViewModel)
    Private m_TeachingContractLK As List(Of Tortenix.Xperios.ViewModels.LKTeachingContractViewModel)
    Private m_AcademicYear_AcademicYearLK As Tortenix.Xperios.ViewModels.LKAcademicYearViewModel
    Private m_Allowance_ActivityLK As Tortenix.Xperios.ViewModels.LKActivityViewModel
    Private m_TeachingContract_TeachingContractLK As Tortenix.Xperios.ViewModels.LKTeachingContractViewModel

    ''' <summary>
    ''' Reads prefer the collection's list, so all items of one collection share a single
    ''' AcademicYear lookup list. The setter writes only m_AcademicYearLK; while a collection is
    ''' present the getter keeps returning the collection's list, so an assigned list is seen only
    ''' by a detached item.
    ''' </summary>
    Public Property AcademicYearLK As List(Of Tortenix.Xperios.ViewModels.LKAcademicYearViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.AcademicYearLK
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of Tortenix.Xperios.ViewModels.LKAcademicYearViewModel))
            ' ChangePropertyValue is given an empty property name. On a change, the notice raised
            ' is for AcademicYear, so bindings on the key read their options again.
            If ChangePropertyValue(m_AcademicYearLK, value, "") Then RaisePropertyChanged("AcademicYear")
        End Set
    End Property
    ''' <summary>
    ''' Option list for the AcademicYear selector. GetAvailableLK has the first say and its result
    ''' is returned via ToList; otherwise the full list goes through FilterLookup under
    ''' "AcademicYear"; with neither, Nothing is returned, as happens before any lookup has been
    ''' loaded.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of Tortenix.Xperios.ViewModels.LKAcademicYearViewModel)
        Get
            Dim Available = GetAvailableLK(Of Tortenix.Xperios.ViewModels.LKAcademicYearViewModel)()
            If Available IsNot Nothing Then
                Return Available.ToList
            ElseIf Not AcademicYearLK Is Nothing Then
                Return FilterLookup(Of Tortenix.Xperios.ViewModels.LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Backs the Allowance key. The Activity list supplies the rows behind the Allowance_ members
    ''' and follows the same collection-first rule as AcademicYearLK.
    ''' </summary>
    Public Property ActivityLK As List(Of Tortenix.Xperios.ViewModels.LKActivityViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.ActivityLK
            Else
                Return m_ActivityLK
            End If
        End Get
        Set(value As List(Of Tortenix.Xperios.ViewModels.LKActivityViewModel))
            If ChangePropertyValue(m_ActivityLK, value, "") Then RaisePropertyChanged("Activity")
        End Set
    End Property
    Public ReadOnly Property AvailableActivityLK As List(Of Tortenix.Xperios.ViewModels.LKActivityViewModel)
        Get
            Dim Available = GetAvailableLK(Of Tortenix.Xperios.ViewModels.LKActivityViewModel)()
            If Available IsNot Nothing Then
                Return Available.ToList
            ElseIf Not ActivityLK Is Nothing Then
                ' The name passed to FilterLookup is "Activity", not the field name Allowance, so
                ' any filter keyed by name must use "Activity" for this list.
                Return FilterLookup(Of Tortenix.Xperios.ViewModels.LKActivityViewModel)("Activity", ActivityLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Contract lookup list. The collection's copy wins when there is a collection, and
    ''' m_TeachingContractLK is used only for a detached item.
    ''' </summary>
    Public Property TeachingContractLK As List(Of Tortenix.Xperios.ViewModels.LKTeachingContractViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.TeachingContractLK
            Else
                Return m_TeachingContractLK
            End If
        End Get
        Set(value As List(Of Tortenix.Xperios.ViewModels.LKTeachingContractViewModel))
            If ChangePropertyValue(m_TeachingContractLK, value, "") Then RaisePropertyChanged("TeachingContract")
        End Set
    End Property
    Public ReadOnly Property AvailableTeachingContractLK As List(Of Tortenix.Xperios.ViewModels.LKTeachingContractViewModel)
        Get
            ' The same three steps as the other Available lists: GetAvailableLK result, then
            ' FilterLookup over TeachingContractLK, then Nothing.
            Dim Available = GetAvailableLK(Of Tortenix.Xperios.ViewModels.LKTeachingContractViewModel)()
            If Available IsNot Nothing Then
                Return Available.ToList
            ElseIf Not TeachingContractLK Is Nothing Then
                Return FilterLookup(Of Tortenix.Xperios.ViewModels.LKTeachingContractViewModel)("TeachingContract", TeachingContractLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region

#Region "Private LK members from tblAcademicYear"
    ''' <summary>
    ''' Gets AcademicYearDsc
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            ' Outside design mode, ?. yields Nothing when no academic-year lookup row is
            ' available, so the description is Nothing instead of an exception.
            If IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                Return AcademicYear_AcademicYearLK?.AcademicYearDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label() As String
        Get
            Dim Result = ""
            ' The override key carries the AcademicYear_ prefix, but the language key is the bare
            ' column name "AcademicYearDsc". The same translation therefore serves any view model
            ' that shows this lookup column.
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", Result) Then
                Result = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A Nothing description compares equal to "" in VB. Both a missing lookup
                        ' row and an empty description therefore hide the value while browsing.
                        If AcademicYear_AcademicYearDsc = "" Then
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
    ''' Gets AcademicYearNo
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            ' Design mode shows 1; otherwise the number comes from the academic-year lookup row.
            If IsDesignMode Then
                Return 1
            Else
                Return AcademicYear_AcademicYearLK?.AcademicYearNo
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", Result) Then
                Result = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A year number of 0 hides the value while browsing, and any non-zero
                        ' number shows it. Edit modes always show it unless user code says Hide.
                        If AcademicYear_AcademicYearNo = Nothing Then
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
    ''' Gets DefaultFirstSession
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            If IsDesignMode Then
                ' Design mode returns a fixed date parsed with CDate, so layout can be checked
                ' without data.
                Return CDate("01-Jan-2000")
            Else
                Return AcademicYear_AcademicYearLK?.DefaultFirstSession
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted() As String
        Get
            Dim Result = ""
            ' User code may supply the text. Otherwise the date is formatted as dd-MMM-yy under
            ' the current UI culture: two-digit day, that culture's abbreviated month name,
            ' two-digit year. The property is a non-nullable Date, so some value is always
            ' formatted.
            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", Result) Then
                Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return Result
        End Get
    End Property


    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", Result) Then
                Result = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Comparing a Date with Nothing tests it against the default Date value.
                        ' An unset session date therefore hides the field while browsing.
                        If AcademicYear_DefaultFirstSession = Nothing Then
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
    ''' Gets DefaultSessions
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As System.Byte
        Get
            ' Byte column; design mode shows 1.
            If IsDesignMode Then
                Return 1
            Else
                Return AcademicYear_AcademicYearLK?.DefaultSessions
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", Result) Then
                Result = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' The value is not tested here, so even 0 sessions is shown while
                        ' browsing.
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
    ''' Gets OpenSchedule
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            If IsDesignMode Then
                ' Boolean lookup flag; design mode shows False.
                Return False
            Else
                Return AcademicYear_AcademicYearLK?.OpenSchedule
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("AcademicYear_OpenSchedule", Result) Then
                Result = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Like the other flags, it is visible in every mode unless user code hides
                        ' it, so both True and False are displayed.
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
    ''' Gets OpenProgression
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            If IsDesignMode Then
                ' Design mode shows False; otherwise the flag is read from the academic-year
                ' lookup row.
                Return False
            Else
                Return AcademicYear_AcademicYearLK?.OpenProgression
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("AcademicYear_OpenProgression", Result) Then
                Result = XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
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
    ''' Gets OpenOrganisationInvoicing
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As System.Nullable(Of Date)
        Get
            If IsDesignMode Then
                ' Nullable date. Design mode shows a fixed date; otherwise the result is Nothing
                ' when the lookup row is missing or carries no date.
                Return CDate("01-Jan-2000")
            Else
                Return AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted() As String
        Get
            Dim Result = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", Result) Then
                ' The date is formatted only when HasValue is true, so a missing date gives ""
                ' instead of a formatted default date.
                If AcademicYear_OpenOrganisationInvoicing.HasValue Then Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
            End If
            Return Result
        End Get
    End Property


    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", Result) Then
                Result = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Is Nothing on a Nullable(Of Date) is true when it holds no value, so an
                        ' absent date hides the field while browsing.
                        If AcademicYear_OpenOrganisationInvoicing Is Nothing Then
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
    ''' Gets OpenIndividualInvoicing
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As System.Nullable(Of Date)
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nullable like the other invoicing dates: Nothing when either the lookup row or
                ' its date is absent.
                Return AcademicYear_AcademicYearLK?.OpenIndividualInvoicing
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted() As String
        Get
            Dim Result = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", Result) Then
                ' The same dd-MMM-yy UI-culture format, applied only when a date is present; user
                ' code can replace the text under "AcademicYear_OpenIndividualInvoicing".
                If AcademicYear_OpenIndividualInvoicing.HasValue Then Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
            End If
            Return Result
        End Get
    End Property


    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", Result) Then
                Result = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A missing individual-invoicing date hides this value in Browse mode;
                        ' edit modes keep it visible.
                        If AcademicYear_OpenIndividualInvoicing Is Nothing Then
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
    ''' Gets OpenOrganisationApplicationInvoicing
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As System.Nullable(Of Date)
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The value comes from the academic-year lookup row, which is also the source of
                ' the other AcademicYear_ members.
                Return AcademicYear_AcademicYearLK?.OpenOrganisationApplicationInvoicing
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted() As String
        Get
            Dim Result = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", Result) Then
                ' An empty result means either user code returned "" with True or there is no date
                ' to format.
                If AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
            End If
            Return Result
        End Get
    End Property


    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", Result) Then
                Result = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Browse hides the field when this nullable date has no value.
                        If AcademicYear_OpenOrganisationApplicationInvoicing Is Nothing Then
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
    ''' Gets OpenIndividualApplicationInvoicing
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As System.Nullable(Of Date)
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The last of the four nullable invoicing dates, handled exactly like the others.
                Return AcademicYear_AcademicYearLK?.OpenIndividualApplicationInvoicing
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted() As String
        Get
            Dim Result = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", Result) Then
                ' The format string matches the other dates, so all dates on this view model
                ' render consistently for the active UI culture.
                If AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
            End If
            Return Result
        End Get
    End Property


    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", Result) Then
                Result = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' No date while browsing means hidden; any date means shown.
                        If AcademicYear_OpenIndividualApplicationInvoicing Is Nothing Then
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
    ''' Is archive
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label() As String
        Get
            ' The caption uses the shared "Archive" language key; only the override key is
            ' field-specific, so user code can relabel AcademicYear_Archive alone.
            Dim Result = ""
            If Not UserGetLabelDsc("AcademicYear_Archive", Result) Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Both view-mode branches return True, so only user code can hide the
                        ' archive caption.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Private LK members from tblActivity"
    ''' <summary>
    ''' Gets ActivityDsc
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property Allowance_ActivityDsc As String
        Get
            If IsDesignMode Then
                Return "(ActivityDsc Value)"
            Else
                ' Allowance stores an Activity key, so these Allowance_ members read from
                ' Allowance_ActivityLK; ?. gives Nothing when that row is missing.
                Return Allowance_ActivityLK?.ActivityDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Allowance_ActivityDsc_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("Allowance_ActivityDsc", Result) Then
                ' The language key "ActivityDsc" falls back to "Activity", a shorter caption than
                ' the column name.
                Result = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Allowance_ActivityDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Allowance_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A missing activity row or an empty description both hide this value
                        ' while browsing, because Nothing equals "" in VB string comparison.
                        If Allowance_ActivityDsc = "" Then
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
    ''' Gets ActivityGroup
    ''' </summary>
    <VSEditor("tblActivity", "ActivityGroup")>
    Public ReadOnly Property Allowance_ActivityGroup As System.Guid
        Get
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Guid from the activity row. Design mode returns a fixed parsed Guid and performs
                ' no lookup.
                Return Allowance_ActivityLK?.ActivityGroup
            End If
        End Get
    End Property

    Public ReadOnly Property Allowance_ActivityGroup_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("Allowance_ActivityGroup", Result) Then
                Result = XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Allowance_ActivityGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Allowance_ActivityGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Shown in all modes unless user code hides it; the Guid value itself is
                        ' never tested.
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
    ''' Gets ResourceGroup
    ''' </summary>
    <VSEditor("tblActivity", "ResourceGroup")>
    Public ReadOnly Property Allowance_ResourceGroup As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nullable Guid: Nothing when there is no activity row or the row has no resource
                ' group.
                Return Allowance_ActivityLK?.ResourceGroup
            End If
        End Get
    End Property

    Public ReadOnly Property Allowance_ResourceGroup_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("Allowance_ResourceGroup", Result) Then
                Result = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Allowance_ResourceGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Allowance_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' An absent resource group hides the value in Browse mode only.
                        If Allowance_ResourceGroup Is Nothing Then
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
    ''' Gets RequiresSubjects
    ''' </summary>
    <VSEditor("tblActivity", "RequiresSubjects")>
    Public ReadOnly Property Allowance_RequiresSubjects As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                ' Boolean flag from the activity row; design mode shows False.
                Return Allowance_ActivityLK?.RequiresSubjects
            End If
        End Get
    End Property

    Public ReadOnly Property Allowance_RequiresSubjects_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("Allowance_RequiresSubjects", Result) Then
                Result = XperiosLanguage.GetLanguageString("RequiresSubjects", "Requires Subjects")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Allowance_RequiresSubjects_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Allowance_RequiresSubjects")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Visible in every mode unless user code hides it, whichever way the flag
                        ' is set.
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
    ''' Gets ReportDiscipline
    ''' </summary>
    <VSEditor("tblActivity", "ReportDiscipline")>
    Public ReadOnly Property Allowance_ReportDiscipline As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nullable Guid read from the activity row; Nothing when the row or the value is
                ' missing.
                Return Allowance_ActivityLK?.ReportDiscipline
            End If
        End Get
    End Property

    Public ReadOnly Property Allowance_ReportDiscipline_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("Allowance_ReportDiscipline", Result) Then
                Result = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Allowance_ReportDiscipline_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Allowance_ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Browse mode hides the field when no report discipline is set.
                        If Allowance_ReportDiscipline Is Nothing Then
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
    ''' Is archive
    ''' </summary>
    Public ReadOnly Property Allowance_Archive_Label() As String
        Get
            Dim Result = ""
            ' Shares the "Archive" language key with the other archive captions, but has its own
            ' override key, "Allowance_Archive".
            If Not UserGetLabelDsc("Allowance_Archive", Result) Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Allowance_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Allowance_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Private LK members from tblActivityGroup"
    ''' <summary>
    ''' Gets ActivityGroupDsc
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public ReadOnly Property Allowance_ActivityGroupDsc As String
        Get
            If IsDesignMode Then
                Return "(ActivityGroupDsc Value)"
            Else
                ' Although grouped under another table, this description is read from the same
                ' Allowance_ActivityLK object as the activity columns.
                Return Allowance_ActivityLK?.ActivityGroupDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Allowance_ActivityGroupDsc_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("Allowance_ActivityGroupDsc", Result) Then
                Result = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Allowance_ActivityGroupDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Allowance_ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Empty or missing group descriptions are hidden while browsing.
                        If Allowance_ActivityGroupDsc = "" Then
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
#End Region

#Region "Private LK members from tblTeacherActivityType"
    ''' <summary>
    ''' Gets TeacherActivityTypeDsc
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityTypeDsc", MaxLength:=100)>
    Public ReadOnly Property Allowance_TeacherActivityTypeDsc As String
        Get
            If IsDesignMode Then
                Return "(TeacherActivityTypeDsc Value)"
            Else
                ' Also read from Allowance_ActivityLK; design mode shows a fixed sample string.
                Return Allowance_ActivityLK?.TeacherActivityTypeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Allowance_TeacherActivityTypeDsc_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("Allowance_TeacherActivityTypeDsc", Result) Then
                Result = XperiosLanguage.GetLanguageString("TeacherActivityTypeDsc", "Teacher Activity Type")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Allowance_TeacherActivityTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Allowance_TeacherActivityTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Hidden in Browse mode when the activity row is missing or has no type
                        ' description.
                        If Allowance_TeacherActivityTypeDsc = "" Then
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
    ''' Gets TeacherActivityCategory
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityCategory")>
    Public ReadOnly Property Allowance_TeacherActivityCategory As Integer
        Get
            If IsDesignMode Then
                Return 1
            Else
                ' Integer read through the activity row; design mode shows 1.
                Return Allowance_ActivityLK?.TeacherActivityCategory
            End If
        End Get
    End Property

    Public ReadOnly Property Allowance_TeacherActivityCategory_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("Allowance_TeacherActivityCategory", Result) Then
                Result = XperiosLanguage.GetLanguageString("TeacherActivityCategory", "Teacher Activity Category")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Allowance_TeacherActivityCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Allowance_TeacherActivityCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Nothing compares as 0 for an Integer, so category 0 hides the value
                        ' while browsing and category 2 shows it.
                        If Allowance_TeacherActivityCategory = Nothing Then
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
#End Region

#Region "Private LK members from tblTeachingContract"
    ''' <summary>
    ''' Gets TeacherContractDsc
    ''' </summary>
    <VSEditor("tblTeachingContract", "TeacherContractDsc", MaxLength:=50)>
    Public ReadOnly Property TeachingContract_TeacherContractDsc As String
        Get
            If IsDesignMode Then
                Return "(TeacherContractDsc Value)"
            Else
                ' Read from TeachingContract_TeachingContractLK; Nothing when no contract row is
                ' available.
                Return TeachingContract_TeachingContractLK?.TeacherContractDsc
            End If
        End Get
    End Property

    Public ReadOnly Property TeachingContract_TeacherContractDsc_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("TeachingContract_TeacherContractDsc", Result) Then
                Result = XperiosLanguage.GetLanguageString("TeacherContractDsc", "Teacher Contract")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TeachingContract_TeacherContractDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_TeacherContractDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' An empty or missing contract description hides this value while
                        ' browsing.
                        If TeachingContract_TeacherContractDsc = "" Then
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
    ''' Gets ContractBasis
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractBasis")>
    Public ReadOnly Property TeachingContract_ContractBasis As System.Byte
        Get
            If IsDesignMode Then
                Return 0
            Else
                ' Byte code from the contract row; design mode returns 0, which the Formatted
                ' property shows as "Claims".
                Return TeachingContract_TeachingContractLK?.ContractBasis
            End If
        End Get
    End Property
    Public ReadOnly Property TeachingContract_ContractBasis_Formatted() As String
        Get
            Dim Result = ""
            If Not UserGetFormattedValue("TeachingContract_ContractBasis", Result) Then
                ' Mapping: 0 gives "Claims", 1 "Salaried", 2 "Sub Contract", and any other byte
                ' "". These texts are literals and are not passed through XperiosLanguage, so they
                ' do not follow the UI language.
                Select Case TeachingContract_ContractBasis
                    Case 0
                        Result = "Claims"
                    Case 1
                        Result = "Salaried"
                    Case 2
                        Result = "Sub Contract"
                    Case Else
                        Result = ""
                End Select
            End If
            Return Result
        End Get
    End Property


    Public ReadOnly Property TeachingContract_ContractBasis_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("TeachingContract_ContractBasis", Result) Then
                Result = XperiosLanguage.GetLanguageString("ContractBasis", "Contract Basis")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ContractBasis_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' The basis field is visible in every mode unless user code hides it; a
                        ' code of 0 is not treated as empty.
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
    ''' Visibility of a single option of the ContractBasis choice. Unlike the field-level rules it
    ''' ignores ViewMode, so Notspecified always shows the option.
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractBasis_Claims_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractBasis_Claims")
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

    Public ReadOnly Property TeachingContract_ContractBasis_Salaried_Visible() As Boolean
        Get
            ' Same rule for the "Salaried" option: user code alone decides, and it is shown by
            ' default.
            Select Case UserCodeCheckVisibility("TeachingContract_ContractBasis_Salaried")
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

    Public ReadOnly Property TeachingContract_ContractBasis_SubContract_Visible() As Boolean
        Get
            ' Same rule for the "Sub Contract" option, asked under
            ' "TeachingContract_ContractBasis_SubContract".
            Select Case UserCodeCheckVisibility("TeachingContract_ContractBasis_SubContract")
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
    ''' Gets ContractRequiresSigning
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractRequiresSigning")>
    Public ReadOnly Property TeachingContract_ContractRequiresSigning As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                ' Boolean flag from the contract row; design mode shows False.
                Return TeachingContract_TeachingContractLK?.ContractRequiresSigning
            End If
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ContractRequiresSigning_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("TeachingContract_ContractRequiresSigning", Result) Then
                Result = XperiosLanguage.GetLanguageString("ContractRequiresSigning", "Contract Requires Signing")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ContractRequiresSigning_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractRequiresSigning")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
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
    ''' Gets ContractSigningFrequency
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractSigningFrequency", MaxLength:=1)>
    Public ReadOnly Property TeachingContract_ContractSigningFrequency As String
        Get
            If IsDesignMode Then
                Return "F"
            Else
                ' One-letter code from the contract row; design mode shows "F".
                Return TeachingContract_TeachingContractLK?.ContractSigningFrequency
            End If
        End Get
    End Property
    Public ReadOnly Property TeachingContract_ContractSigningFrequency_Formatted() As String
        Get
            Dim Result = ""
            If Not UserGetFormattedValue("TeachingContract_ContractSigningFrequency", Result) Then
                ' Nothing is handled before the Select Case, so a missing contract row yields "".
                ' Otherwise "F" becomes "FTEChange", "T" "Termly", "Y" "Yearly", and any other
                ' letter "".
                If TeachingContract_ContractSigningFrequency Is Nothing Then
                    Result = ""
                Else
                    Select Case TeachingContract_ContractSigningFrequency
                        Case "F"
                            Result = "FTEChange"
                        Case "T"
                            Result = "Termly"
                        Case "Y"
                            Result = "Yearly"
                        Case Else
                            Result = ""
                    End Select
                End If
            End If
            Return Result
        End Get
    End Property


    Public ReadOnly Property TeachingContract_ContractSigningFrequency_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("TeachingContract_ContractSigningFrequency", Result) Then
                Result = XperiosLanguage.GetLanguageString("ContractSigningFrequency", "Contract Signing Frequency")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ContractSigningFrequency_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractSigningFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' The raw code is tested, not its formatted text, so an unmapped letter
                        ' still counts as a value and is shown while browsing.
                        If TeachingContract_ContractSigningFrequency = "" Then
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

    Public ReadOnly Property TeachingContract_ContractSigningFrequency_FTEChange_Visible() As Boolean
        Get
            ' Option-level visibility for the "F" choice; it ignores ViewMode, so only user code
            ' can hide it.
            Select Case UserCodeCheckVisibility("TeachingContract_ContractSigningFrequency_FTEChange")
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

    Public ReadOnly Property TeachingContract_ContractSigningFrequency_Termly_Visible() As Boolean
        Get
            ' The same option rule for the "T" choice.
            Select Case UserCodeCheckVisibility("TeachingContract_ContractSigningFrequency_Termly")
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

    Public ReadOnly Property TeachingContract_ContractSigningFrequency_Yearly_Visible() As Boolean
        Get
            ' The same option rule for the "Y" choice.
            Select Case UserCodeCheckVisibility("TeachingContract_ContractSigningFrequency_Yearly")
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
    ''' Gets ContractDocumentName
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractDocumentName", MaxLength:=200)>
    Public ReadOnly Property TeachingContract_ContractDocumentName As String
        Get
            If IsDesignMode Then
                Return "(ContractDocumentName Value)"
            Else
                ' Document name from the contract row; Nothing when the row is missing.
                Return TeachingContract_TeachingContractLK?.ContractDocumentName
            End If
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ContractDocumentName_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("TeachingContract_ContractDocumentName", Result) Then
                Result = XperiosLanguage.GetLanguageString("ContractDocumentName", "Contract Document Name")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ContractDocumentName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractDocumentName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' No document name while browsing hides the field.
                        If TeachingContract_ContractDocumentName = "" Then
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
    ''' Gets ContractDocumentMediaType
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractDocumentMediaType", MaxLength:=255)>
    Public ReadOnly Property TeachingContract_ContractDocumentMediaType As String
        Get
            If IsDesignMode Then
                Return "(ContractDocumentMediaType Value)"
            Else
                ' Media type string from the contract row; design mode shows a fixed sample
                ' string.
                Return TeachingContract_TeachingContractLK?.ContractDocumentMediaType
            End If
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ContractDocumentMediaType_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("TeachingContract_ContractDocumentMediaType", Result) Then
                Result = XperiosLanguage.GetLanguageString("ContractDocumentMediaType", "Contract Document Media Type")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ContractDocumentMediaType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractDocumentMediaType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Hidden while browsing when the media type is empty or Nothing.
                        If TeachingContract_ContractDocumentMediaType = "" Then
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
    ''' Gets ContractDocumentUploaded
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractDocumentUploaded")>
    Public ReadOnly Property TeachingContract_ContractDocumentUploaded As System.Nullable(Of Date)
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nullable date; Nothing when no contract row exists or no upload date is
                ' recorded.
                Return TeachingContract_TeachingContractLK?.ContractDocumentUploaded
            End If
        End Get
    End Property
    Public ReadOnly Property TeachingContract_ContractDocumentUploaded_Formatted() As String
        Get
            Dim Result = ""
            If Not UserGetFormattedValue("TeachingContract_ContractDocumentUploaded", Result) Then
                ' The same dd-MMM-yy UI-culture format as the academic-year dates, applied only
                ' when a date is present.
                If TeachingContract_ContractDocumentUploaded.HasValue Then Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeachingContract_ContractDocumentUploaded)
            End If
            Return Result
        End Get
    End Property


    Public ReadOnly Property TeachingContract_ContractDocumentUploaded_Label() As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("TeachingContract_ContractDocumentUploaded", Result) Then
                Result = XperiosLanguage.GetLanguageString("ContractDocumentUploaded", "Contract Document Uploaded")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ContractDocumentUploaded_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractDocumentUploaded")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A missing upload date hides the value in Browse mode.
                        If TeachingContract_ContractDocumentUploaded Is Nothing Then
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
    ''' Is archive
    ''' </summary>
    Public ReadOnly Property TeachingContract_Archive_Label() As String
        Get
            Dim Result = ""
            ' The fourth use of the shared "Archive" key; the override key
            ' "TeachingContract_Archive" keeps it separately configurable.
            If Not UserGetLabelDsc("TeachingContract_Archive", Result) Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TeachingContract_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Only user code or an unhandled CheckVisibilityEnum value hides this
                        ' caption.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "TeachingContractYearAllowance loading from DB"
    ''' <summary>
    ''' Fetches only when no model is held yet. When a model is already present it returns a new,
    ''' default ServerReplyContext and makes no server call.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        If ItemModel Is Nothing Then Return Await GetItemAsync()
        Return New Tortenix.Xperios.Core.ServerReplyContext()
    End Function

    ''' <summary>
    ''' Reloads using the item's own TeachingContractYearAllowance key, passing the dependants mask
    ''' through.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Return Await GetItemAsync(TeachingContractYearAllowance, IncludeDependantsMask)
    End Function

    Public Overloads Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' The mask is stored before anything else, so later steps and hooks can read it even when
        ' the update check ends the load early.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync says no reload is needed, a default reply is returned and the
        ' current model and lookups stay untouched.
        If Not Await UpdateRequiredAsync() Then Return New Tortenix.Xperios.Core.ServerReplyContext

        ' An item in a collection uses the collection's lookup lists, so lookups are loaded here
        ' only for a detached item.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        ' A fresh proxy is created for each call; UseMaster and False are passed to its
        ' constructor.
        Dim reply = Await (New Tortenix.Xperios.DataProxy.TeachingContractYearAllowanceProxy(UseMaster, False)).GetTeachingContractYearAllowanceModelAsync(ID)
        If reply.Success Then
            ' A successful reply can still carry no model. That case is turned into a failure
            ' below, so callers never receive success without data.
            If Not reply.Model Is Nothing Then
                ' Assigning ItemModel replaces ItemModelBase, so every field and lookup member
                ' reads the new row from here on.
                ItemModel = reply.Model
                ' Linked tables load after the model is set, and AfterGetItemAsync runs after
                ' them, so the hook sees a complete item.
                Await LoadLinkedTablesAsync()
                Await AfterGetItemAsync()
                ' Modified is cleared last, so changes made while loading or inside the hooks do
                ' not leave a freshly read item marked as modified.
                Modified = False
            Else
                ' ResultInformation is cleared and Success set to False before the error context
                ' is attached, so the reply reports only the not-found error.
                reply.ResultInformation = ""
                reply.Success = False
                ' The message includes the requested ID; the two empty arguments are passed as
                ' they stand.
                reply.ErrorContext = New Tortenix.Xperios.Core.ErrorContext($"TeachingContractYearAllowance with ID {ID} not found", "", "")
                Return reply.ToServerReplyContext
            End If
        End If

        ' A failed proxy reply is returned unchanged, and the previous ItemModel stays in place.
        Return reply.ToServerReplyContext
    End Function

    ''' <summary>
    ''' No linked tables exist for this item, so a new default reply is returned at once through
    ''' Task.FromResult.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Return Await Task.FromResult(New Tortenix.Xperios.Core.ServerReplyContext)
    End Function
    ''' <summary>
    ''' Called by GetItemAsync after the model is assigned. It does no work and returns a new
    ''' default reply, so the load path always continues.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Return Await Task.FromResult(New Tortenix.Xperios.Core.ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim result As Tortenix.Xperios.Core.ServerReplyContext
        ' The user-code hook runs first; its failure stops the save before anything is sent to the
        ' proxy.
        result = Await BeforeUpdateUserCodeAsync()
        If Not result.Success Then Return result
        ' The whole ItemModel is sent to the proxy's update call; a failed reply is returned as it
        ' is, and the after-hook does not run.
        result = Await (New Tortenix.Xperios.DataProxy.TeachingContractYearAllowanceProxy(UseMaster, False)).UpdateTeachingContractYearAllowanceModelAsync(ItemModel)
        If Not result.Success Then Return result
        ' The after-hook runs only after a successful update, and its reply becomes the method's
        ' result.
        result = Await AfterUpdateUserCodeAsync()
        ' Modified is cleared only when all three steps succeed; ParentCollection.Modified is not
        ' touched here.
        If result.Success Then Modified = False
        Return result
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' LookupsLoaded is set to True before the first await, so a second call made while this
        ' one is still waiting skips the reload.
        If Not LookupsLoaded Then
            LookupsLoaded = True
            ' ConfigureAwait(False) lets the code after each await continue off the captured
            ' context, so the list assignments and change notices that follow may run on a
            ' thread-pool thread.
            Dim reply = Await (New Tortenix.Xperios.DataProxy.AcademicYearProxy(UseMaster, False)).AcademicYearLookupAsync("").ConfigureAwait(False)

            Dim LKVMList As New List(Of Tortenix.Xperios.ViewModels.LKAcademicYearViewModel)
            If reply.Success Then
                ' Each lookup model is wrapped in its own LKAcademicYearViewModel, so the list
                ' holds view models, not raw models.
                For Each item As Tortenix.Xperios.Models.LKAcademicYearModel In reply.ModelList
                    LKVMList.Add(New Tortenix.Xperios.ViewModels.LKAcademicYearViewModel With {.LKAcademicYearModel = item})
                Next
                ' This assignment goes through the setter, which writes m_AcademicYearLK. With a
                ' ParentCollection present the getter ignores that field, so this matters only for
                ' a detached item.
                AcademicYearLK = LKVMList
            Else
                ' On failure an empty list is assigned instead of Nothing. AvailableAcademicYearLK
                ' then filters an empty list and does not return Nothing.
                AcademicYearLK = New List(Of Tortenix.Xperios.ViewModels.LKAcademicYearViewModel)
            End If
            ' Change notices for the Available list and the display name follow each load, so
            ' bound selectors read the new options.
            RaisePropertyChanged("AvailableAcademicYearLK")

            RaisePropertyChanged("AcademicYear_DisplayName")
            ' The three lookups are fetched one after another, not in parallel; each starts only
            ' after the previous list is assigned.
            Dim reply1 = Await (New Tortenix.Xperios.DataProxy.ActivityProxy(UseMaster, False)).ActivityLookupAsync("").ConfigureAwait(False)

            Dim LKVMList1 As New List(Of Tortenix.Xperios.ViewModels.LKActivityViewModel)
            If reply1.Success Then
                For Each item As Tortenix.Xperios.Models.LKActivityModel In reply1.ModelList
                    LKVMList1.Add(New Tortenix.Xperios.ViewModels.LKActivityViewModel With {.LKActivityModel = item})
                Next
                ' Same rule as the academic-year list: the local field receives the result, or an
                ' empty list when the reply fails.
                ActivityLK = LKVMList1
            Else
                ActivityLK = New List(Of Tortenix.Xperios.ViewModels.LKActivityViewModel)
            End If
            RaisePropertyChanged("AvailableActivityLK")

            ' Raised after the Activity list is in place, so the Allowance display reads the new
            ' list.
            RaisePropertyChanged("Allowance_DisplayName")
            ' The last lookup fetch; its empty search argument is passed the same way as in the
            ' other two calls.
            Dim reply2 = Await (New Tortenix.Xperios.DataProxy.TeachingContractProxy(UseMaster, False)).TeachingContractLookupAsync("").ConfigureAwait(False)

            Dim LKVMList2 As New List(Of Tortenix.Xperios.ViewModels.LKTeachingContractViewModel)
            If reply2.Success Then
                For Each item As Tortenix.Xperios.Models.LKTeachingContractModel In reply2.ModelList
                    LKVMList2.Add(New Tortenix.Xperios.ViewModels.LKTeachingContractViewModel With {.LKTeachingContractModel = item})
                Next
                TeachingContractLK = LKVMList2
            Else
                ' A failed contract lookup still leaves a usable empty list.
                TeachingContractLK = New List(Of Tortenix.Xperios.ViewModels.LKTeachingContractViewModel)
            End If
            RaisePropertyChanged("AvailableTeachingContractLK")

            RaisePropertyChanged("TeachingContract_DisplayName")
        End If
        ' LoadLookupsCompletedAsync runs on every call, including the ones that skipped loading
        ' because LookupsLoaded was already True.
        Await LoadLookupsCompletedAsync()
        ' Always reports True, so GetItemAsync marks lookups as loaded even when one or more
        ' fetches failed and left empty lists.
        Return True
    End Function

#End Region


End Class
