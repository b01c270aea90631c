' Presents one group record to the user interface, together with its child group subjects, the
' lookup lists offered for selection, and bound field properties that each have label, visibility
' and tooltip companions. Each lookup has a raw list assigned from outside and an Available view
' that passes that list through FilterLookup under a name key every time it is read. Field getters
' return a designer placeholder in design mode, otherwise read ItemModel when a record is loaded
' and fall back to LKGroupViewModel's stored value. Setters act only while ItemModel is set, and
' they report through ChangePropertyValue, RaisePropertyChanged and PropertyModified. Labels,
' tooltips and visibility first ask the base class for a user override, and only then fall back to
' language strings or view-mode rules. The constructor assigns root and parent before
' initialising, and AddGroupSubject grows the model and then refreshes the child collection.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupViewModel

    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region " --------- Public & Private Properties -------------------------------------------------------------------------------------------------------------"

    ''' <summary>
    ''' Backing index for the selected activity tab. It starts at 0, the first tab.
    ''' </summary>
    Private m_ActivitySelectedTabIndex As Integer = 0

    '------------------------------------------------------------------------------------------------------------------------------------------------------------' 
    'DEPENDENT VIEW MODELS'
    Public Property GroupSubjectViewModelCollection As GroupSubjectViewModelCollection
        Get
            ' Holds the child collection that DefineDependantViewModels creates. It stays Nothing
            ' until then, yet CurrentGroupSubjectViewModel, AddGroupSubject and
            ' ClearDependencyLists all dereference it without checking.
            Return _GroupSubjectViewModelCollection
        End Get
        Set(value As GroupSubjectViewModelCollection)
            ' The setter raises no PropertyChanged, so replacing the collection after views have
            ' bound to it does not refresh them by itself.
            _GroupSubjectViewModelCollection = value
        End Set
    End Property
    ''' <summary>
    ''' The current group subject is stored in the collection and not on this class, so reads and
    ''' writes both go through CurrentListViewModel. A Nothing collection therefore throws
    ''' NullReferenceException here.
    ''' </summary>
    Public Property CurrentGroupSubjectViewModel As GroupSubjectViewModel
        Get
            Return Me.GroupSubjectViewModelCollection.CurrentListViewModel
        End Get
        Set(value As GroupSubjectViewModel)
            ' An empty name is passed to ChangePropertyValue, and the notification is raised here
            ' under this property's own name. It is raised only when ChangePropertyValue returns
            ' True, so assigning the already-current item raises nothing.
            If Me.ChangePropertyValue(Me.GroupSubjectViewModelCollection.CurrentListViewModel, value, "") Then
                Me.RaisePropertyChanged(NameOf(CurrentGroupSubjectViewModel))
            End If
        End Set
    End Property
    ''' <summary>
    ''' Exposes LKViewModel under the group lookup type. The field getters below read from it only
    ''' when no ItemModel is loaded.
    ''' </summary>
    Public ReadOnly Property LKGroupViewModel As LKGroupViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property
    ''' <summary>
    ''' This property is private and is assigned only through SetParentExtractViewModel, after the
    ''' argument has been cast to GroupViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As GroupViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As GroupViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property
    '------------------------------------------------------------------------------------------------------------------------------------------------------------' 
    'LOOKUP VIEW MODELS'

    Public Property ActivityLevelLK As List(Of LKActivityLevelViewModel)
        Get
            Return _ActivityLevelLK
        End Get
        Set(value As List(Of LKActivityLevelViewModel))
            ' None of the raw lookup setters raise PropertyChanged, neither for themselves nor for
            ' their Available counterparts. A view bound to an Available list therefore keeps
            ' showing the old contents after the raw list is replaced, until something raises the
            ' Available name.
            _ActivityLevelLK = value
        End Set
    End Property
    ''' <summary>
    ''' Every Available lookup follows this pattern. It returns Nothing, not an empty list, while
    ''' the raw list is unset, and otherwise calls FilterLookup with a key equal to the property
    ''' name without its LK suffix. Nothing is cached, so each read filters again, and callers and
    ''' bindings must handle both Nothing and a list.
    ''' </summary>
    Public ReadOnly Property AvailableActivityLevelLK As List(Of LKActivityLevelViewModel)
        Get
            If Me.ActivityLevelLK IsNot Nothing Then
                Return Me.FilterLookup("ActivityLevel", Me.ActivityLevelLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            Return _ActivityRateLK
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            _ActivityRateLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If Me.ActivityRateLK IsNot Nothing Then
                ' The key here is "ActivityRate". Changing the key string without changing what
                ' FilterLookup expects alters which rates are offered.
                Return Me.FilterLookup("ActivityRate", Me.ActivityRateLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property ActivitySectionLK As List(Of LKActivitySectionViewModel)
        Get
            Return _ActivitySectionLK
        End Get
        Set(value As List(Of LKActivitySectionViewModel))
            _ActivitySectionLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableActivitySectionLK As List(Of LKActivitySectionViewModel)
        Get
            If Me.ActivitySectionLK IsNot Nothing Then
                ' Filtering is decided entirely by FilterLookup and the "ActivitySection" key.
                ' This class adds no extra condition on top.
                Return Me.FilterLookup("ActivitySection", Me.ActivitySectionLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property CentreLK As List(Of LKCentreViewModel)
        Get
            Return _CentreLK
        End Get
        Set(value As List(Of LKCentreViewModel))
            _CentreLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableCentreLK As List(Of LKCentreViewModel)
        Get
            If Me.CentreLK IsNot Nothing Then
                ' The result is Nothing when CentreLK has not been assigned, and a filtered list
                ' otherwise.
                Return Me.FilterLookup("Centre", Me.CentreLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property DepartmentLK As List(Of LKDepartmentViewModel)
        Get
            Return _DepartmentLK
        End Get
        Set(value As List(Of LKDepartmentViewModel))
            _DepartmentLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableDepartmentLK As List(Of LKDepartmentViewModel)
        Get
            If Me.DepartmentLK IsNot Nothing Then
                Return Me.FilterLookup("Department", Me.DepartmentLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property GenreLK As List(Of LKGenreViewModel)
        Get
            Return _GenreLK
        End Get
        Set(value As List(Of LKGenreViewModel))
            _GenreLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
        Get
            If Me.GenreLK IsNot Nothing Then
                ' Genres are filtered on their own under the "Genre" key, with no reference to the
                ' department or subject chosen.
                Return Me.FilterLookup("Genre", Me.GenreLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            Return _LedgerCodeLK
        End Get
        Set(value As List(Of LKLedgerCodeViewModel))
            _LedgerCodeLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If Me.LedgerCodeLK IsNot Nothing Then
                Return Me.FilterLookup("LedgerCode", Me.LedgerCodeLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            Return _TortenixFormLK
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            _TortenixFormLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If Me.TortenixFormLK IsNot Nothing Then
                ' The same guard applies: no raw TortenixFormLK means no available list at all.
                Return Me.FilterLookup("TortenixForm", Me.TortenixFormLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property ReportDisciplineLK As List(Of LKReportDisciplineViewModel)
        Get
            Return _ReportDisciplineLK
        End Get
        Set(value As List(Of LKReportDisciplineViewModel))
            _ReportDisciplineLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableReportDisciplineLK As List(Of LKReportDisciplineViewModel)
        Get
            If Me.ReportDisciplineLK IsNot Nothing Then
                Return Me.FilterLookup("ReportDiscipline", Me.ReportDisciplineLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Return _ServiceTypeLK
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            _ServiceTypeLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If Me.ServiceTypeLK IsNot Nothing Then
                Return Me.FilterLookup("ServiceType", Me.ServiceTypeLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            Return _SubjectLK
        End Get
        Set(value As List(Of LKSubjectViewModel))
            _SubjectLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            If Me.SubjectLK IsNot Nothing Then
                Return Me.FilterLookup("Subject", Me.SubjectLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            Return _TeacherLK
        End Get
        Set(value As List(Of LKTeacherViewModel))
            _TeacherLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If Me.TeacherLK IsNot Nothing Then
                ' The TeacherID_Visible property further down depends only on whether TeacherID
                ' has a value, not on whether this filtered list has entries.
                Return Me.FilterLookup("Teacher", Me.TeacherLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            Return _VATCodeLK
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            _VATCodeLK = value
        End Set
    End Property
    ''' <summary>
    ''' VATCode_IsChecked uses this filtered list, not the raw VATCodeLK, when it picks a default.
    ''' An entry that FilterLookup removes can never be chosen automatically.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If Me.VATCodeLK IsNot Nothing Then
                Return Me.FilterLookup("VATCode", Me.VATCodeLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            Return _LeaveReasonLK
        End Get
        Set(value As List(Of LKLeaveReasonViewModel))
            _LeaveReasonLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If Me.LeaveReasonLK IsNot Nothing Then
                Return Me.FilterLookup("LeaveReason", Me.LeaveReasonLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property RemissionLK As List(Of LKRemissionViewModel)
        Get
            Return _RemissionLK
        End Get
        Set(value As List(Of LKRemissionViewModel))
            _RemissionLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel)
        Get
            If Me.RemissionLK IsNot Nothing Then
                ' Remissions are filtered under the "Remission" key only. The bursary list is
                ' filtered independently of it.
                Return Me.FilterLookup("Remission", Me.RemissionLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            Return _BursaryLK
        End Get
        Set(value As List(Of LKBursaryViewModel))
            _BursaryLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            If Me.BursaryLK IsNot Nothing Then
                Return Me.FilterLookup("Bursary", Me.BursaryLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            Return _AcademicYearLK
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            _AcademicYearLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If Me.AcademicYearLK IsNot Nothing Then
                Return Me.FilterLookup("AcademicYear", Me.AcademicYearLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            Return _AcademicYearTermLK
        End Get
        Set(value As List(Of LKAcademicYearTermViewModel))
            _AcademicYearTermLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If Me.AcademicYearTermLK IsNot Nothing Then
                ' Terms are filtered independently of AcademicYearLK. Nothing here restricts the
                ' offered terms to a selected academic year.
                Return Me.FilterLookup("AcademicYearTerm", Me.AcademicYearTermLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property UserLK As List(Of LKUserViewModel)
        Get
            Return _UserLK
        End Get
        Set(value As List(Of LKUserViewModel))
            _UserLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            If Me.UserLK IsNot Nothing Then
                ' The user list goes through the same filter path as every other lookup, under the
                ' "User" key.
                Return Me.FilterLookup("User", Me.UserLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property EthnicGroupLK As List(Of LKEthnicGroupViewModel)
        Get
            Return _EthnicGroupLK
        End Get
        Set(value As List(Of LKEthnicGroupViewModel))
            _EthnicGroupLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableEthnicGroupLK As List(Of LKEthnicGroupViewModel)
        Get
            If Me.EthnicGroupLK IsNot Nothing Then
                ' This is the last lookup. It follows the same null guard and FilterLookup call as
                ' the rest.
                Return Me.FilterLookup("EthnicGroup", Me.EthnicGroupLK)
            End If
            Return Nothing
        End Get
    End Property


#End Region

#Region " --------- Constructors & Initiators ---------------------------------------------------------------------------------------------------------------"

    ' Constructor
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Requires both a root and a parent view model. ComplexViewModel defaults to True when the
    ''' caller omits it.
    ''' </summary>
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        ' Root, parent and the complex flag are assigned before InitialiseViewModel is called, so
        ' initialisation already sees them set.
        MyBase.SetRootViewModel(RootViewModel)
        MyBase.ParentViewModel = ParentViewModel
        MyBase.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Creates the group-subject collection with the shared root and this instance as its parent.
    ''' Anything that touches GroupSubjectViewModelCollection needs this to have run first.
    ''' </summary>
    Public Overrides Sub DefineDependantViewModels()
        Me.GroupSubjectViewModelCollection = New GroupSubjectViewModelCollection(Me.RootViewModel, Me, True)
    End Sub
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' CType throws InvalidCastException when the argument is not a GroupViewModel. A Nothing
        ' argument passes through and clears the parent.
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, GroupViewModel)
    End Sub
    Protected Overrides Sub ClearDependencyLists()
        ' Clears the child collection, passing True to ClearCollection. This throws
        ' NullReferenceException if DefineDependantViewModels never ran.
        Me.GroupSubjectViewModelCollection.ClearCollection(True)
    End Sub

#End Region

#Region " --------- Public & Private Methods ----------------------------------------------------------------------------------------------------------------"

    ''' <summary>
    ''' Adds a child in two layers: ItemModel creates the data model, then a view model wraps it
    ''' inside the existing collection.
    ''' </summary>
    Public Function AddGroupSubject() As GroupSubjectViewModel
        Dim NewModel As GroupSubjectModel = Me.ItemModel.AddGroupSubject
        Dim NewViewModel = New GroupSubjectViewModel(Me.GroupSubjectViewModelCollection, True, NewModel, Nothing, False)
        ' Marks the group as modified even though only a child was added, so the parent records
        ' that it has unsaved changes.
        Me.Modified = True
        ' After the refresh the current record is the first entry in the list, not necessarily the
        ' one just added. Callers that need the new item must use the returned instance.
        Me.GroupSubjectViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetToFirst)
        Return NewViewModel
    End Function

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Stores the given ID as this record's GroupID without any checking.
        GroupID = ID
    End Sub

#End Region

#Region " --------- Database Entity Properties (Save Avoidance Wrapped) -------------------------------------------------------------------------------------"

    <VSEditor("tblActivityLevel", "ActivityLevelDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityLevel_ActivityLevelDsc As String
        Get
            ' In the designer this returns fixed placeholder text, so bound controls show
            ' something without any data loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityLevelDsc Value)"
            End If
            ' The null-conditional returns Nothing when no activity level lookup is selected,
            ' instead of throwing.
            Return Me.ActivityLevel_ActivityLevelLK?.ActivityLevelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Label As String
        Get
            Dim Result As String = ""
            ' UserGetLabelDsc fills Result when a user label exists. The localised default
            ' "Activity Level" is used only when it reports none.
            If Not MyBase.UserGetLabelDsc(NameOf(ActivityLevel_ActivityLevelDsc), Result) Then
                Result = XperiosLanguage.GetLanguageString("ActivityLevelDsc", "Activity Level")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Visible As Boolean
        Get
            ' Visibility is decided in order. A user override of Hide or Show wins; Notspecified
            ' falls back to view-mode rules; any other value hides the field. For example,
            ' Notspecified in Edit mode with an empty description returns False.
            Select Case MyBase.UserCodeCheckVisibility(NameOf(ActivityLevel_ActivityLevelDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Visual Basic, Nothing compares equal to "", so in Edit mode both
                            ' a missing lookup and an empty description hide the field.
                            Return Me.ActivityLevel_ActivityLevelDsc <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_Archive_Label As String
        Get
            Dim Result As String = ""
            ' The archive flag uses the literal key "ActivityLevel_Archive" for its user label.
            ' The visibility check below uses the same literal key, so the two must be kept in
            ' step.
            If Not MyBase.UserGetLabelDsc("ActivityLevel_Archive", Result) Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ActivityLevel_Archive_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityLevel_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so with no user override the archive
                    ' field is visible in every view mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            ' Keyed on the name TeacherID, so a user override set for TeacherID controls this
            ' field.
            Select Case MyBase.UserCodeCheckVisibility(NameOf(TeacherID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode the field appears only once TeacherID has a value. In
                            ' other view modes it is always shown.
                            Return Me.TeacherID.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim Result As String = MyBase.UserDefinedToolTip(NameOf(TeacherID))
            ' In a Visual Basic string comparison, Nothing equals "", so a Nothing result from
            ' UserDefinedToolTip also falls back to the language string.
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblGroup", "UseMemberNo")>
    Public Property UseMemberNo As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Returning Nothing from a Boolean property yields False, so the designer always
                ' shows this flag as unticked.
                Return Nothing
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.UseMemberNo
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                ' The stored value is fetched by the property's own name, so renaming the property
                ' changes the key that GetValue looks up.
                Return Me.LKGroupViewModel.GetValue(Of Boolean)(NameOf(UseMemberNo))
            Else
                ' Without a model or a lookup the result is False, because Nothing becomes False
                ' for a Boolean.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' With no ItemModel the setter does nothing, so an instance backed only by its lookup
            ' cannot be changed through this property.
            If Me.ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the value from before the assignment.
                Dim CurrentValue As Boolean = Me.ItemModel.UseMemberNo
                If MyBase.ChangePropertyValue(Me.ItemModel.UseMemberNo, value, NameOf(UseMemberNo)) Then
                    MyBase.RaisePropertyChanged(NameOf(UseMemberNo))
                End If
                ' PropertyModified is called even when ChangePropertyValue returns False, so it
                ' runs on every assignment, including ones that do not change the value.
                MyBase.PropertyModified(NameOf(UseMemberNo), CurrentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseMemberNo_Label As String
        Get
            Dim Result As String = ""
            If Not MyBase.UserGetLabelDsc(NameOf(UseMemberNo), Result) Then
                ' The fallback text comes from XperiosLanguage under the key "UseMemberNo", with
                ' "Use Member No" as the default.
                Result = XperiosLanguage.GetLanguageString("UseMemberNo", "Use Member No")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property UseMemberNo_Visible As Boolean
        Get
            ' No view-mode rule applies here. Unlike TeacherID, a False flag stays visible in Edit
            ' mode.
            Select Case MyBase.UserCodeCheckVisibility(NameOf(UseMemberNo))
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
    Public ReadOnly Property UseMemberNo_ToolTip As String
        Get
            Dim Result As String = MyBase.UserDefinedToolTip(NameOf(UseMemberNo))
            If Result = "" Then
                ' The tooltip key is the property name plus _ToolTip, and it is used only when the
                ' user has defined no tooltip.
                Result = XperiosLanguage.GetLanguageString("UseMemberNo_ToolTip", "Enter Use Member No")
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblGroup", "UsePart")>
    Public Property UsePart As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode this returns False, because Nothing converts to False for a
                ' Boolean.
                Return Nothing
            ElseIf Me.ItemModel IsNot Nothing Then
                ' Same precedence as UseMemberNo: the model value first, then the lookup value by
                ' name.
                Return Me.ItemModel.UsePart
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                Return Me.LKGroupViewModel.GetValue(Of Boolean)(NameOf(UsePart))
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Changes are ignored while no record model is loaded.
            If Me.ItemModel IsNot Nothing Then
                Dim CurrentValue As Boolean = Me.ItemModel.UsePart
                If MyBase.ChangePropertyValue(Me.ItemModel.UsePart, value, NameOf(UsePart)) Then
                    MyBase.RaisePropertyChanged(NameOf(UsePart))
                End If
                ' The previous UsePart value is always reported, whether or not the value actually
                ' changed.
                MyBase.PropertyModified(NameOf(UsePart), CurrentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UsePart_Label As String
        Get
            Dim Result As String = ""
            If Not MyBase.UserGetLabelDsc(NameOf(UsePart), Result) Then
                Result = XperiosLanguage.GetLanguageString("UsePart", "Use Part")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' For example, with no user override, a UsePart of False in Edit mode is still visible,
    ''' because only Case Else exists below.
    ''' </summary>
    Public ReadOnly Property UsePart_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility(NameOf(UsePart))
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
    Public ReadOnly Property UsePart_ToolTip As String
        Get
            Dim Result As String = MyBase.UserDefinedToolTip(NameOf(UsePart))
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("UsePart_ToolTip", "Enter Use Part")
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblGroup", "UsePartLevel")>
    Public Property UsePartLevel As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode this yields False.
                Return Nothing
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.UsePartLevel
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                ' Read from the lookup by the name "UsePartLevel" when there is no item model.
                Return Me.LKGroupViewModel.GetValue(Of Boolean)(NameOf(UsePartLevel))
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                ' Captured first so that PropertyModified sees the value from before the change.
                Dim CurrentValue As Boolean = Me.ItemModel.UsePartLevel
                If MyBase.ChangePropertyValue(Me.ItemModel.UsePartLevel, value, NameOf(UsePartLevel)) Then
                    MyBase.RaisePropertyChanged(NameOf(UsePartLevel))
                End If
                ' As with the other flags, this is called on every set and not only when the value
                ' changes.
                MyBase.PropertyModified(NameOf(UsePartLevel), CurrentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UsePartLevel_Label As String
        Get
            Dim Result As String = ""
            If Not MyBase.UserGetLabelDsc(NameOf(UsePartLevel), Result) Then
                Result = XperiosLanguage.GetLanguageString("UsePartLevel", "Use Part Level")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Part level is shown independently of UsePart. Nothing here hides it when UsePart is False.
    ''' </summary>
    Public ReadOnly Property UsePartLevel_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility(NameOf(UsePartLevel))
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
    Public ReadOnly Property UsePartLevel_ToolTip As String
        Get
            Dim Result As String = MyBase.UserDefinedToolTip(NameOf(UsePartLevel))
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("UsePartLevel_ToolTip", "Enter Use Part Level")
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblGroup", "VATCode")>
    Public Property VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' Both branches return an empty Guid? when the model has no VAT code, so callers
                ' see HasValue False in either case.
                If ItemModel.VATCode.HasValue Then
                    Return Me.ItemModel.VATCode
                Else
                    Return New Nullable(Of Guid)
                End If
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                ' A lookup-only instance reads VATCode as a nullable Guid stored under the
                ' "VATCode" name.
                Return Me.LKGroupViewModel.GetValue(Of Guid?)(NameOf(VATCode))
            Else
                ' Nothing here is an empty Guid?, so VATCode_IsChecked reads False when neither a
                ' model nor a lookup is present.
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim CurrentValue As Guid? = Me.ItemModel.VATCode
                If MyBase.ChangePropertyValue(Me.ItemModel.VATCode, value, NameOf(VATCode)) Then
                    ' Three notifications are raised because VATCode_Visible and VATCode_VATCodeLK
                    ' are both derived from VATCode and must be re-read after it changes.
                    MyBase.RaisePropertyChanged(NameOf(VATCode))
                    MyBase.RaisePropertyChanged(NameOf(VATCode_Visible))
                    MyBase.RaisePropertyChanged(NameOf(VATCode_VATCodeLK))
                End If
                ' PropertyModified receives the old nullable value, which may be an empty Guid?.
                MyBase.PropertyModified(NameOf(VATCode), CurrentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VATCode_Label As String
        Get
            Dim Result As String = ""
            If Not MyBase.UserGetLabelDsc(NameOf(VATCode), Result) Then
                Result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' This property has no storage of its own. It is True exactly when VATCode has a value, so it
    ''' reflects whatever set VATCode.
    ''' </summary>
    Public Property VATCode_IsChecked As Boolean
        Get
            Return Me.VATCode.HasValue
        End Get
        Set(value As Boolean)
            ' Captures the old checked state before any change, for PropertyModified at the end.
            Dim CurrentValue As Boolean = Me.VATCode.HasValue
            If value = False Then
                ' Unchecking clears VATCode through its own setter, which also raises VATCode's
                ' notifications.
                Me.VATCode = Nothing
            Else
                ' Worked case: checking with zero available VAT codes shows a message and leaves
                ' VATCode unset. The notifications below then make a bound checkbox re-read False
                ' and untick itself.
                If AvailableVATCodeLK.Count = 0 Then
                    MyBase.DisplayMessage("Select " & VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
                Else
                    ' Checking with at least one entry selects the first available VAT code
                    ' through VATCode_VATCodeLK, so VATCode gains a value and the getter returns
                    ' True.
                    Me.VATCode_VATCodeLK = AvailableVATCodeLK(0)
                    RaisePropertyChanged(NameOf(VATCode_VATCodeLK))
                End If
            End If
            ' These notifications are raised in every branch, including the no-entries case, so
            ' bound controls always re-read the actual state.
            Me.RaisePropertyChanged(NameOf(VATCode_IsChecked))
            Me.RaisePropertyChanged(NameOf(VATCode_Visible))
            ' PropertyModified records the earlier checked state, not the new one.
            Me.PropertyModified(NameOf(VATCode_IsChecked), CurrentValue, True)
        End Set
    End Property
    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility(NameOf(VATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode the VAT code field is shown only once a code is chosen,
                            ' which is what VATCode_IsChecked toggles.
                            Return Me.VATCode.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim Result As String = MyBase.UserDefinedToolTip(NameOf(VATCode))
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            Else
                ' The abbreviation is tried in order: GetAbbrv first, then the lookup's AbbrvDsc,
                ' and only without a lookup is it computed from DisplayName.
                Dim Result As String = GetAbbrv()
                If Result = "" Then
                    If Me.LKViewModel Is Nothing Then
                        ' With no lookup loaded, the abbreviation is derived from DisplayName,
                        ' which can itself be the "Adding New Record" text.
                        Result = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        Result = Me.LKViewModel.AbbrvDsc
                    End If
                End If
                Return Result
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The name is tried in order: GetDisplayName first, then either the lookup's name or
            ' the group description.
            Dim Result As String = GetDisplayName()
            If Result = "" Then
                If Me.LKViewModel Is Nothing Then
                    ' A Nothing GroupDsc is turned into "" so the empty-check that follows works.
                    Result = If(Me.GroupDsc Is Nothing, "", Me.GroupDsc)
                    ' For example, a record just added, with no description and no lookup, shows
                    ' "Adding New Record" until GroupDsc is filled in.
                    If (Result = "") AndAlso (Me.ItemModel IsNot Nothing) AndAlso (Me.ItemModel.IsAdded) Then
                        Result = "Adding New Record"
                    End If
                Else
                    ' When a lookup is present its name is used and GroupDsc is not consulted at
                    ' all.
                    Result = Me.LKViewModel.DisplayName
                End If
            End If
            Return Result
        End Get
    End Property

#End Region

End Class
