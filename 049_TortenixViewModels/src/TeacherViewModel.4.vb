' Exposes a teacher record's columns to a bound form. Each column reads from ItemModel when one is
' loaded, falls back to the LKTeacherViewModel lookup row otherwise, and writes back through
' ChangePropertyValue followed by PropertyModified. Companion _Label, _Visible, _ToolTip,
' _IsChecked and _Formatted properties ask a user hook first and use built-in defaults when it
' declines. The FTE and qualification collections are created in DefineDependantViewModels and
' must exist before SetLookupValues, ClearDependencyLists or the Add methods run, since those use
' them without a null check. Lookup lists drop archived entries, and Area_AreaLK caches the entry
' whose ID matches Area.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class TeacherViewModel
  Inherits RecordCardBaseViewModel(Of TeacherModel)
  Implements IContactTypeViewModel

#Region " Public Persistent Column Properties "

  <VSEditor("tblTeacher", "JobRole")>
  Public Property JobRole As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      'Must load this property from parent object
      If ItemModel IsNot Nothing Then
        ' ItemModel takes precedence over the lookup row, and this inner test only passes the
        ' model's value through, so both branches return ItemModel.JobRole.
        If ItemModel.JobRole IsNot Nothing Then
          Return ItemModel.JobRole
        Else
          Return Nothing
        End If
      ElseIf LKTeacherViewModel IsNot Nothing Then
        ' The lookup fallback reads the column by the literal "JobRole" rather than NameOf, so
        ' renaming the column means updating this string as well.
        Return LKTeacherViewModel.GetValue(Of Guid?)("JobRole")
      End If

      Return Nothing
    End Get
    Set(value As Nullable(Of Guid))
      ' Unlike the getter, the setter uses ItemModel directly, so it needs a loaded model; the
      ' lookup-row fallback is read-only.
      Dim OldValue As Nullable(Of Guid) = ItemModel.JobRole

      ' The change notification fires only when ChangePropertyValue reports a change, but
      ' PropertyModified below runs on every assignment, using the value captured before the
      ' change.
      If ChangePropertyValue(ItemModel.JobRole, value, NameOf(JobRole)) Then
        RaisePropertyChanged(NameOf(JobRole))
      End If

      PropertyModified(Of Nullable(Of Guid))(NameOf(JobRole), OldValue, True)
    End Set
  End Property

  Public ReadOnly Property JobRole_Label As String
    Get
      Dim sLabel As String = ""

      ' UserGetLabelDsc can supply the label through its ByRef argument; when it returns False the
      ' text store is asked, with the literal as the default text.
      If Not UserGetLabelDsc(NameOf(JobRole), sLabel) Then
        sLabel = EnsembleViewModel.GetTextString(NameOf(JobRole), "Job Role")
      End If

      Return sLabel
    End Get
  End Property

  Public Property JobRole_IsChecked As Boolean
    Get
      ' The checkbox state is derived from JobRole: checking it picks a default role, and
      ' unchecking it clears JobRole.
      Return JobRole.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = JobRole.HasValue

      If value = False Then
        JobRole = Nothing
      Else
        ' AvailableJobRoleLK returns Nothing while JobRoleLK is unset, so JobRoleLK must be loaded
        ' before the box is checked.
        If AvailableJobRoleLK.Count = 0 Then
          'No Items to choose from
          BaseViewModel.DisplayMessage("Select " & JobRole_Label, "No 'Job Roles' found. Please close this form and define at least one 'Job Role' in order to select this option")
        Else
          ' The first non-archived role becomes the default; for example, with roles A (archived),
          ' B and C, the available list is B, C and B is chosen.
          JobRole_JobRoleLK = AvailableJobRoleLK(0)
          'Trigger a manual refresh of the JobRole_JobRoleLK
          RaisePropertyChanged(NameOf(JobRole_JobRoleLK))
        End If
      End If

      ' Both notifications are raised even when no role could be chosen, so the checkbox rebinds
      ' to the real HasValue and visibility is re-evaluated.
      RaisePropertyChanged(NameOf(JobRole_IsChecked))
      RaisePropertyChanged(NameOf(JobRole_Visible))

      PropertyModified(Of Boolean)(NameOf(JobRole_IsChecked), OldValue, True)
    End Set
  End Property

  Public ReadOnly Property JobRole_Visible As Boolean
    Get
      ' The user hook decides first: Hide and Show are absolute, UseDefault hides an empty JobRole
      ' only in View mode, and any other result hides the field.
      Select Case UserCodeCheckVisibility(NameOf(JobRole))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If JobRole Is Nothing Then Return False
            Return True
          Else
            'Adding or editing
            Return True
          End If
        Case Else : Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property JobRole_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip(NameOf(JobRole))
      ' An empty user tooltip falls back to a generic prompt built from the column name.
      If sToolTip = "" Then sToolTip = "Enter JobRole"
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Same read/write pattern as JobRole, but non-nullable, so the getter returns False both in
  ''' design mode and when neither source is available.
  ''' </summary>
  <VSEditor("tblTeacher", "VisionLicenceAllocated")>
  Public Property VisionLicenceAllocated As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      'Must load this property from parent object
      If ItemModel IsNot Nothing Then
        Return ItemModel.VisionLicenceAllocated
      ElseIf LKTeacherViewModel IsNot Nothing Then
        Return LKTeacherViewModel.GetValue(Of Boolean)("VisionLicenceAllocated")
      End If

      Return False
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = ItemModel.VisionLicenceAllocated

      If ChangePropertyValue(ItemModel.VisionLicenceAllocated, value, NameOf(VisionLicenceAllocated)) Then
        RaisePropertyChanged(NameOf(VisionLicenceAllocated))
      End If

      PropertyModified(Of Boolean)(NameOf(VisionLicenceAllocated), OldValue, True)
    End Set
  End Property

  Public ReadOnly Property VisionLicenceAllocated_Label As String
    Get
      Dim sLabel As String = ""

      If Not UserGetLabelDsc(NameOf(VisionLicenceAllocated), sLabel) Then
        sLabel = EnsembleViewModel.GetTextString(NameOf(VisionLicenceAllocated), "Vision Licence Allocated")
      End If

      Return sLabel
    End Get
  End Property

  Public ReadOnly Property VisionLicenceAllocated_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(VisionLicenceAllocated))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' Under UseDefault the licence flags show in every mode, because a Boolean always has a
          ' value to display.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            'Adding or editing
            Return True
          End If
        Case Else : Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property VisionLicenceAllocated_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip(NameOf(VisionLicenceAllocated))
      If sToolTip = "" Then sToolTip = "Enter VisionLicenceAllocated"
      Return sToolTip
    End Get
  End Property

  <VSEditor("tblTeacher", "AppraiseLicenceAllocated")>
  Public Property AppraiseLicenceAllocated As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      'Must load this property from parent object
      If ItemModel IsNot Nothing Then
        Return ItemModel.AppraiseLicenceAllocated
      ElseIf LKTeacherViewModel IsNot Nothing Then
        Return LKTeacherViewModel.GetValue(Of Boolean)("AppraiseLicenceAllocated")
      End If

      Return False
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = ItemModel.AppraiseLicenceAllocated

      If ChangePropertyValue(ItemModel.AppraiseLicenceAllocated, value, NameOf(AppraiseLicenceAllocated)) Then
        RaisePropertyChanged(NameOf(AppraiseLicenceAllocated))
      End If

      PropertyModified(Of Boolean)(NameOf(AppraiseLicenceAllocated), OldValue, True)
    End Set
  End Property

  Public ReadOnly Property AppraiseLicenceAllocated_Label As String
    Get
      Dim sLabel As String = ""

      If Not UserGetLabelDsc(NameOf(AppraiseLicenceAllocated), sLabel) Then
        sLabel = EnsembleViewModel.GetTextString(NameOf(AppraiseLicenceAllocated), "Appraise Licence Allocated")
      End If

      Return sLabel
    End Get
  End Property

  Public ReadOnly Property AppraiseLicenceAllocated_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(AppraiseLicenceAllocated))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            'Adding or editing
            Return True
          End If
        Case Else : Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property AppraiseLicenceAllocated_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip(NameOf(AppraiseLicenceAllocated))
      If sToolTip = "" Then sToolTip = "Enter AppraiseLicenceAllocated"
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' The user hook may supply the text; otherwise the date is shown as a two-digit day, the current
  ''' UI culture's abbreviated month name and a two-digit year, joined by hyphens. With no date the
  ''' result is an empty string.
  ''' </summary>
  Public ReadOnly Property ArchivedDate_Formatted As String
    Get
      Dim sValue As String = ""

      If Not UserGetFormattedValue(NameOf(ArchivedDate), sValue) Then
        If ArchivedDate IsNot Nothing Then sValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ArchivedDate)
      End If

      Return sValue
    End Get
  End Property

  <VSEditor("tblTeacher", "ArchivedDate")>
  Public Property ArchivedDate As Nullable(Of Date)
    Get
      If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

      'Must load this property from parent object
      If ItemModel IsNot Nothing Then
        ' Again a pass-through: both branches yield the model's value.
        If ItemModel.ArchivedDate IsNot Nothing Then Return ItemModel.ArchivedDate Else Return Nothing
      ElseIf LKTeacherViewModel IsNot Nothing Then
        Return LKTeacherViewModel.GetValue(Of Date?)("ArchivedDate")
      End If

      Return Nothing
    End Get
    Set(value As Nullable(Of Date))
      Dim OldValue As Nullable(Of Date) = ItemModel.ArchivedDate

      ' ArchivedDate_Formatted is derived from this value, so it is notified alongside it.
      If ChangePropertyValue(ItemModel.ArchivedDate, value, NameOf(ArchivedDate)) Then
        RaisePropertyChanged(NameOf(ArchivedDate))
        RaisePropertyChanged(NameOf(ArchivedDate_Formatted))
      End If

      PropertyModified(Of Nullable(Of Date))(NameOf(ArchivedDate), OldValue, True)
    End Set
  End Property

  Public ReadOnly Property ArchivedDate_Label As String
    Get
      Dim sLabel As String = ""

      If Not UserGetLabelDsc(NameOf(ArchivedDate), sLabel) Then
        sLabel = EnsembleViewModel.GetTextString(NameOf(ArchivedDate), "Archived Date")
      End If

      Return sLabel
    End Get
  End Property

  Public Property ArchivedDate_IsChecked As Boolean
    Get
      Return ArchivedDate.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = ArchivedDate.HasValue

      If value = False Then
        ArchivedDate = Nothing
      Else
        ' Checking stamps today's date with the time stripped; re-checking replaces any earlier
        ' archive date with today.
        ArchivedDate = Now.Date
      End If

      RaisePropertyChanged(NameOf(ArchivedDate_IsChecked))
      RaisePropertyChanged(NameOf(ArchivedDate_Visible))

      PropertyModified(Of Boolean)(NameOf(ArchivedDate_IsChecked), OldValue, True)
    End Set
  End Property

  Public ReadOnly Property ArchivedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ArchivedDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode an unset archive date is hidden; when adding or editing it stays
            ' visible so it can be set.
            If ArchivedDate Is Nothing Then Return False
            Return True
          Else
            'Adding or editing
            Return True
          End If
        Case Else : Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property ArchivedDate_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip(NameOf(ArchivedDate))
      If sToolTip = "" Then sToolTip = "Enter ArchivedDate"
      Return sToolTip
    End Get
  End Property

#End Region

#Region " Public Calculated & Lookup Text Properties "

#Region " LK 'STYLE' PROPERTIES "

  Public Property ContactViewModel As ContactViewModel

  ''' <summary>
  ''' GetAbbrv is tried first; when it is empty, the abbreviation is derived from DisplayName if
  ''' there is no lookup row, or copied from the lookup row's AbbrvDsc if there is.
  ''' </summary>
  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "AB"

      'Get the Abbreviation from the LKViewModel, if it has been assigned.
      Dim Abbrv As String = GetAbbrv()
      If Abbrv = "" Then
        'Try and set the Abbrv manually.
        If LKViewModel Is Nothing Then
          'Extract from the DisplayName
          Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
        Else
          Abbrv = LKViewModel.AbbrvDsc
        End If
      End If
      Return Abbrv
    End Get
  End Property

  Public ReadOnly Property DisplayName As String
    Get
      Dim DN As String = GetDisplayName()
      If DN = "" Then
        If LKViewModel Is Nothing Then
          ' Without a lookup row the contact's name is used, which needs ContactViewModel; the
          ' parameterised constructor only builds it when IncludeContact is True. A newly added
          ' record with no name reads "Adding New Record".
          DN = CoreFunctions.IIf(Me.ContactViewModel.ContactName Is Nothing, "", Me.ContactViewModel.ContactName)
          If DN = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then DN = "Adding New Record"
        Else
          DN = LKViewModel.DisplayName
        End If
      End If
      Return DN
    End Get
  End Property

#End Region

#Region " Linked Tables : Candidate View Models "
  Public Property TeacherFTEViewModelCollection As TeacherFTEViewModelCollection

  Public Property CurrentTeacherFTEViewModel As TeacherFTEViewModel
    Get
      Return m_CurrentTeacherFTEViewModel
    End Get
    Set(value As TeacherFTEViewModel)
      ' An empty property name is passed to ChangePropertyValue, and the notification for the
      ' selection is raised here only when the value actually changed.
      If ChangePropertyValue(m_CurrentTeacherFTEViewModel, value, "") Then RaisePropertyChanged(NameOf(CurrentTeacherFTEViewModel))
    End Set
  End Property

  Public Property TeacherQualificationViewModelCollection As TeacherQualificationViewModelCollection

  Public Property CurrentTeacherQualificationViewModel As TeacherQualificationViewModel
    Get
      Return m_CurrentTeacherQualificationViewModel
    End Get
    Set(value As TeacherQualificationViewModel)
      If ChangePropertyValue(m_CurrentTeacherQualificationViewModel, value, "") Then RaisePropertyChanged(NameOf(CurrentTeacherQualificationViewModel))
    End Set
  End Property

#End Region

  Public Property IncludeContact As Boolean

  ''' <summary>
  ''' The recommended form width when displaying this form
  ''' </summary>
  Public ReadOnly Property FormWidth() As Integer
    Get
      ' A positive value from the user hook wins; zero or negative falls back to 800, and
      ' FormHeight falls back to 1190 the same way.
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property

  ''' <summary>
  ''' The recommended form height when displaying this form
  ''' </summary>
  Public ReadOnly Property FormHeight() As Integer
    Get
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 1190
    End Get
  End Property

  Private Property vmLK As ObservableCollection(Of ILKTeacherViewModel)

  Public ReadOnly Property LKTeacherViewModel As LKTeacherViewModel
    Get
      ' CType passes Nothing through as Nothing but throws InvalidCastException if LKViewModel
      ' holds a different type.
      Return CType(LKViewModel, LKTeacherViewModel)
    End Get
  End Property

#End Region

  Public Sub New()
  End Sub

  ''' <summary>
  ''' ParentViewModel defaults to the parent record card when no ViewModel is given. The contact
  ''' view model receives the original ViewModel argument, which may be Nothing, not the resolved
  ''' ParentViewModel.
  ''' </summary>
  Public Sub New(ByVal IncludeContact As Boolean, ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel

    If ViewModel Is Nothing Then
      'Use the base RecordCardBase viewmodel
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If

    Me.IncludeContact = IncludeContact

    'Build Dependant Object
    If IncludeContact Then Me.ContactViewModel = New ContactViewModel(ParentRecordCardViewModel, ParentContainerViewModel, ViewModel)
  End Sub

#Region " RAD Errors "

  ''' <summary>
  ''' Both collections take Me as their parent record card and view model, and changes to their
  ''' vmList are routed to LinkedTable_CollectionChanged.
  ''' </summary>
  Public Overrides Sub DefineDependantViewModels()
    Me.TeacherFTEViewModelCollection = New TeacherFTEViewModelCollection(Me, Me.ParentContainerViewModel, Me, True)
    AddHandler Me.TeacherFTEViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
    Me.TeacherQualificationViewModelCollection = New TeacherQualificationViewModelCollection(Me, Me.ParentContainerViewModel, Me, True)
    AddHandler Me.TeacherQualificationViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
  End Sub

  ''' <summary>
  ''' Refreshing lookups here only empties the two linked collections, and the result is always
  ''' True.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean
    Dim bOK As Boolean = True


    Me.TeacherFTEViewModelCollection.ClearCollection()
    Me.TeacherQualificationViewModelCollection.ClearCollection()
    Return bOK
  End Function

  ''' <summary>
  ''' Clear the values of the dependancy lists ready for the next time the data is shown
  ''' </summary>
  Protected Overrides Sub ClearDependencyLists()
    Me.TeacherFTEViewModelCollection.ClearCollection()
    Me.TeacherQualificationViewModelCollection.ClearCollection()

  End Sub

  ''' <summary>
  ''' Load the values of that are dependent on the mode of operation
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
    ' These null checks let LoadLinkedTables run before DefineDependantViewModels, but ItemModel
    ' must be loaded, since its child model lists are read directly.
    If Me.TeacherFTEViewModelCollection IsNot Nothing Then Me.TeacherFTEViewModelCollection.LoadDependantList(Me.ItemModel.TeacherFTEModels)
    If Me.TeacherQualificationViewModelCollection IsNot Nothing Then Me.TeacherQualificationViewModelCollection.LoadDependantList(Me.ItemModel.TeacherQualificationModels)

  End Sub

  Public Function AddTeacherFTE() As TeacherFTEViewModel
    ' The child is created on the model first and then wrapped by the collection. Setting Modified
    ' marks the new, empty child as an unsaved change of this record.
    Dim M = Me.ItemModel.AddTeacherFTE
    Dim vm = Me.TeacherFTEViewModelCollection.Add(M)

    Me.Modified = True
    Return vm
  End Function

  Public Function AddTeacherQualification() As TeacherQualificationViewModel
    ' Same order as AddTeacherFTE: create the model child, wrap it, then flag the record as
    ' modified.
    Dim M = Me.ItemModel.AddTeacherQualification
    Dim vm = Me.TeacherQualificationViewModelCollection.Add(M)

    Me.Modified = True
    Return vm
  End Function

  Public Overrides Sub SetRecordID(ID As Guid)
    ' The base class's generic record ID is stored as this record's TeacherID.
    Me.TeacherID = ID
  End Sub

#End Region

#Region " Lookup Lists for Selection "

  Public Property AreaLK As List(Of LKAreaViewModel)
  Public ReadOnly Property AvailableAreaLK As List(Of LKAreaViewModel)
    Get
      ' Each read builds a new list without archived entries, so five entries with two archived
      ' yield three. The result is Nothing while the full list is unset.
      If AreaLK IsNot Nothing Then Return AreaLK.Where(Function(x) x.Archive = False).ToList
      Return Nothing
    End Get
  End Property

  Public Property FacultyLK As List(Of LKFacultyViewModel)
  Public ReadOnly Property AvailableFacultyLK As List(Of LKFacultyViewModel)
    Get
      If FacultyLK IsNot Nothing Then Return FacultyLK.Where(Function(x) x.Archive = False).ToList
      Return Nothing
    End Get
  End Property

  Public Property TeacherContractLK As List(Of LKTeacherContractViewModel)
  Public ReadOnly Property AvailableTeacherContractLK As List(Of LKTeacherContractViewModel)
    Get
      If TeacherContractLK IsNot Nothing Then Return TeacherContractLK.Where(Function(x) x.Archive = False).ToList
      Return Nothing
    End Get
  End Property

  Public Property TeacherLK As List(Of LKTeacherViewModel)
  Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
    Get
      If TeacherLK IsNot Nothing Then Return TeacherLK.Where(Function(x) x.Archive = False).ToList
      Return Nothing
    End Get
  End Property

  Public Property LocalAuthorityLK As List(Of LKLocalAuthorityViewModel)
  Public ReadOnly Property AvailableLocalAuthorityLK As List(Of LKLocalAuthorityViewModel)
    Get
      If LocalAuthorityLK IsNot Nothing Then Return LocalAuthorityLK.Where(Function(x) x.Archive = False).ToList
      Return Nothing
    End Get
  End Property

  Public Property JobRoleLK As List(Of LKJobRoleViewModel)
  Public ReadOnly Property AvailableJobRoleLK As List(Of LKJobRoleViewModel)
    Get
      If JobRoleLK IsNot Nothing Then Return JobRoleLK.Where(Function(x) x.Archive = False).ToList
      Return Nothing
    End Get
  End Property

#End Region

#Region " Temp Properties "

  Public Property Area_AreaLK As LKAreaViewModel
    Get
      If Area Is Nothing Then Return Nothing
      If AreaLK Is Nothing Then Return Nothing
      ' The cached entry is reused while its ID still equals Area; otherwise the list is searched
      ' linearly, and the result is Nothing when no entry matches.
      If m_Area_AreaLK Is Nothing OrElse m_Area_AreaLK.ID <> Area Then
        m_Area_AreaLK = Nothing

        For Each itm As LKAreaViewModel In AreaLK
          If itm.ID = Area Then
            m_Area_AreaLK = itm
            Exit For
          End If
        Next

      End If

      Return m_Area_AreaLK
    End Get
    Set(value As LKAreaViewModel)
      m_Area_AreaLK = value

      ' In VB a comparison with an empty nullable yields Nothing, which counts as False, so the
      ' HasValue test is what lets a first assignment reach Area. Assigning Nothing clears the
      ' cache but leaves Area unchanged.
      If m_Area_AreaLK IsNot Nothing AndAlso (Area <> m_Area_AreaLK.ID OrElse Not Area.HasValue) Then
        Area = m_Area_AreaLK.ID
        Modified = True
      End If

    End Set
  End Property

  Public ReadOnly Property Area_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim vm = Me.Area_AreaLK
      ' No matching lookup entry gives Nothing rather than an empty name.
      If vm Is Nothing Then Return Nothing
      Return vm.DisplayName
    End Get
  End Property

  <VSEditor("tblArea", "AreaDsc", MaxLength:=30)>
  Public ReadOnly Property Area_AreaDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(AreaDsc Value)"
      Dim vm = Me.Area_AreaLK
      If vm Is Nothing Then Return Nothing
      Return vm.AreaDsc
    End Get
  End Property

  Public ReadOnly Property Area_AreaDsc_Label As String
    Get
      Dim sLabel As String = ""

      If Not UserGetLabelDsc(NameOf(Area_AreaDsc), sLabel) Then
        ' The user hook is keyed by the property name, but the text store is keyed by the column
        ' name "AreaDsc".
        sLabel = EnsembleViewModel.GetTextString("AreaDsc", "Area")
      End If

      Return sLabel
    End Get
  End Property

  Public ReadOnly Property Area_AreaDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Area_AreaDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Comparing Nothing with "" is True in VB, so in View mode the field is also hidden
            ' when no area entry matches.
            If Area_AreaDsc = "" Then Return False
            Return True
          Else
            'Adding or editing
            Return True
          End If
        Case Else : Return False
      End Select

    End Get
  End Property

  <VSEditor("tblArea", "Archive")>
  Public ReadOnly Property Area_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Dim vm = Me.Area_AreaLK
      ' A missing or unmatched area entry reads as not archived.
      If vm Is Nothing Then Return False
      Return vm.Archive
    End Get
  End Property

#End Region

End Class
