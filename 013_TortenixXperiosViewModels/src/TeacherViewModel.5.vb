' TeacherViewModel presents one teacher record to the UI. Each column property reads from
' ItemModel when one is loaded, otherwise from the LKTeacherViewModel lookup, and writes only to
' ItemModel. Most columns come with _Label, _Visible and _ToolTip companions that try a user
' override first and fall back to a language string or a default rule. The class also owns two
' child collections, for contracts and for activities, plus lookup lists and read-only fields
' taken from related lookup records. The full constructor must run first so that RootViewModel is
' set before the child collections are built from it.
Option Explicit On
Option Strict On


Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class TeacherViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

#Region " Fields "

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Creates nothing. The contract and activity collections stay Nothing until
    ''' DefineDependantViewModels runs, so members that use them, such as SetLookupValues or
    ''' CurrentTeacherContractViewModel, need that call first.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds a fully wired view model. The order of steps matters: the root view model is set
    ''' before anything that reads RootViewModel, and the child collections exist before
    ''' InitialiseViewModel runs.
    ''' </summary>
    Public Sub New(ByVal IncludeContact As Boolean, ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        MyBase.New()
        ' Must come first, because both the ContactViewModel below and DefineDependantViewModels
        ' pass RootViewModel on to their children.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.IncludeContact = IncludeContact
        ' ContactViewModel is created only on this path. With IncludeContact False it stays
        ' Nothing unless it is assigned later.
        If IncludeContact Then
            ContactViewModel = New ContactViewModel(RootViewModel, ParentViewModel, ComplexViewModel)
        End If
        ' Creates the contract and activity collections. InitialiseViewModel is called after this,
        ' so any initialisation that touches those collections finds them already built.
        DefineDependantViewModels()
        Call InitialiseViewModel()
    End Sub

#End Region

#Region " Standard Properties "

#Region " Extract Columns "

    ''' <summary>
    ''' Editable text column. The attribute records table tblTeacher, column TravelBase and
    ''' MaxLength 30. In design mode the property returns placeholder text instead of data.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public Property TravelBase As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TravelBase Value)"
            Else
                ' Reads from the loaded ItemModel first. If none is loaded, it asks the lookup
                ' view model for the value by column name. If neither exists, the result is
                ' Nothing.
                If ItemModel IsNot Nothing Then Return ItemModel.TravelBase
                If LKTeacherViewModel IsNot Nothing Then Return LKTeacherViewModel.GetValue(Of String)("TravelBase")
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored, so this setter cannot clear the field to Nothing. An
            ' empty string is still accepted and stored.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The value is captured before ChangePropertyValue overwrites it, so
                    ' PropertyModified receives the value as it was before the edit.
                    Dim mOriginalValue As String = ItemModel.TravelBase
                    If ChangePropertyValue(Of String)(ItemModel.TravelBase, value, "TravelBase") Then
                        RaisePropertyChanged("TravelBase")
                    End If
                    ' Runs whether or not ChangePropertyValue reported a change, so assigning the
                    ' same value still reports a modification. PropertyModified is also given the
                    ' original value.
                    PropertyModified(Of String)("TravelBase", mOriginalValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Uses the user-defined label when UserGetLabelDsc returns True and fills lLabelDsc. Otherwise
    ''' it uses the language string under key "TravelBase", with "Travel Base" as the default text.
    ''' </summary>
    Public ReadOnly Property TravelBase_Label As String
        Get
            Dim lLabelDsc As String = ""
            If Not UserGetLabelDsc("TravelBase", lLabelDsc) Then
                Return XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
            End If
            Return lLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A user Hide or Show result wins outright. With Notspecified, the field is hidden only in
    ''' View mode when it has no value, so an empty travel base is not shown on a read-only card. In
    ''' any edit mode it stays visible.
    ''' </summary>
    Public ReadOnly Property TravelBase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string compares equal to "", so both a missing value and
                        ' an empty value hide the field here.
                        If TravelBase = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value outside the three cases
            ' above. That result hides the field.
            Return False
        End Get
    End Property
    Public ReadOnly Property TravelBase_ToolTip As String
        Get
            ' A user tooltip that is empty or Nothing counts as absent, so the language string
            ' "TravelBase_ToolTip" is used instead, with a default text.
            Dim lToolTip As String = UserDefinedToolTip("TravelBase")
            If lToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("TravelBase_ToolTip", "Enter Travel Base")
            Else
                Return lToolTip
            End If
        End Get
    End Property


    ''' <summary>
    ''' Boolean column read with the same source order as TravelBase. If there is no model and no
    ''' lookup, it returns False, so an unloaded record shows the flag as off.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public Property VisionAdministrator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.VisionAdministrator
                If LKTeacherViewModel IsNot Nothing Then Return LKTeacherViewModel.GetValue(Of Boolean)("VisionAdministrator")
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Unlike the string setter, there is no Nothing check here. Any assignment goes
            ' through whenever ItemModel is loaded, and it is always reported to PropertyModified.
            If ItemModel IsNot Nothing Then
                Dim mOriginalValue As Boolean = ItemModel.VisionAdministrator
                If ChangePropertyValue(Of Boolean)(ItemModel.VisionAdministrator, value, "VisionAdministrator") Then
                    RaisePropertyChanged("VisionAdministrator")
                End If
                PropertyModified(Of Boolean)("VisionAdministrator", mOriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VisionAdministrator_Label As String
        Get
            Dim lLabelDsc As String = ""
            If Not UserGetLabelDsc("VisionAdministrator", lLabelDsc) Then
                Return XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            End If
            Return lLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' For Boolean columns, Notspecified always means visible. There is no "empty" state to hide in
    ''' View mode, so both branches of the inner Select fall through to Return True.
    ''' </summary>
    Public ReadOnly Property VisionAdministrator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches of this Select are empty. View mode and other modes give the
                    ' same result.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VisionAdministrator_ToolTip As String
        Get
            Dim lToolTip As String = UserDefinedToolTip("VisionAdministrator")
            If lToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("VisionAdministrator_ToolTip", "Enter Vision Administrator")
            Else
                Return lToolTip
            End If
        End Get
    End Property


    <VSEditor("tblTeacher", "VisionModerator")>
    Public Property VisionModerator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.VisionModerator
                If LKTeacherViewModel IsNot Nothing Then Return LKTeacherViewModel.GetValue(Of Boolean)("VisionModerator")
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim mOriginalValue As Boolean = ItemModel.VisionModerator
                If ChangePropertyValue(Of Boolean)(ItemModel.VisionModerator, value, "VisionModerator") Then
                    RaisePropertyChanged("VisionModerator")
                End If
                PropertyModified(Of Boolean)("VisionModerator", mOriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VisionModerator_Label As String
        Get
            Dim lLabelDsc As String = ""
            If Not UserGetLabelDsc("VisionModerator", lLabelDsc) Then
                Return XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            End If
            Return lLabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionModerator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VisionModerator_ToolTip As String
        Get
            Dim lToolTip As String = UserDefinedToolTip("VisionModerator")
            If lToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("VisionModerator_ToolTip", "Enter Vision Moderator")
            Else
                Return lToolTip
            End If
        End Get
    End Property


    ''' <summary>
    ''' A plain holder for the contact child. DisplayName reads through it when there is no lookup
    ''' view model.
    ''' </summary>
    Public Property ContactViewModel As ContactViewModel
        Get
            Return _ContactViewModel
        End Get
        Set(ByVal value As ContactViewModel)
            _ContactViewModel = value
        End Set
    End Property

    ''' <summary>
    ''' Tries GetAbbrv first. If that gives an empty result, it takes the abbreviation from the
    ''' lookup view model when one exists. Otherwise CoreFunctions.GetAbbreviation derives one from
    ''' DisplayName, so the abbreviation follows the contact name.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            Else
                Dim mAbbrv As String = GetAbbrv()
                If mAbbrv = "" Then
                    If LKViewModel Is Nothing Then
                        mAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        mAbbrv = LKViewModel.AbbrvDsc
                    End If
                End If
                Return mAbbrv
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolves in this order: the result of GetDisplayName, then the lookup view model's
    ''' DisplayName, then the contact's name. For example, with an empty GetDisplayName, no lookup,
    ''' a Nothing ContactName and an ItemModel whose IsAdded is True, the result is "Adding New
    ''' Record".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim mDisplayName As String = GetDisplayName()
            If mDisplayName = "" Then
                If LKViewModel Is Nothing Then
                    ' This branch reads ContactViewModel without a null check. It therefore relies
                    ' on ContactViewModel being set, which the constructor does only when
                    ' IncludeContact is True. A Nothing ContactName is turned into "".
                    mDisplayName = If(ContactViewModel.ContactName Is Nothing, "", ContactViewModel.ContactName)
                    ' The placeholder is used only for a record whose model is still flagged as
                    ' added. An existing record with no name keeps "".
                    If mDisplayName = "" AndAlso Not ItemModel Is Nothing AndAlso ItemModel.IsAdded Then mDisplayName = "Adding New Record"
                Else
                    mDisplayName = LKViewModel.DisplayName
                End If
            End If
            Return mDisplayName
        End Get
    End Property

    Public Property TeacherActivityViewModelCollection As TeacherActivityViewModelCollection
        Get
            Return _TeacherActivityViewModelCollection
        End Get
        Set(ByVal value As TeacherActivityViewModelCollection)
            _TeacherActivityViewModelCollection = value
        End Set
    End Property

    ''' <summary>
    ''' Holds no state of its own. It reads and writes the collection's CurrentListViewModel, so
    ''' selecting a row here and selecting it through the collection change the same value.
    ''' </summary>
    Public Property CurrentTeacherActivityViewModel As TeacherActivityViewModel
        Get
            Return TeacherActivityViewModelCollection.CurrentListViewModel
        End Get
        Set(ByVal value As TeacherActivityViewModel)
            ' The empty name passed to ChangePropertyValue means the change is reported on this
            ' view model as "CurrentTeacherActivityViewModel", not under a name given by the
            ' helper call.
            If ChangePropertyValue(Of TeacherActivityViewModel)(TeacherActivityViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentTeacherActivityViewModel")
            End If
        End Set
    End Property

    Public Property TeacherContractViewModelCollection As TeacherContractViewModelCollection
        Get
            Return _TeacherContractViewModelCollection
        End Get
        Set(ByVal value As TeacherContractViewModelCollection)
            _TeacherContractViewModelCollection = value
        End Set
    End Property

    Public Property CurrentTeacherContractViewModel As TeacherContractViewModel
        Get
            Return TeacherContractViewModelCollection.CurrentListViewModel
        End Get
        Set(ByVal value As TeacherContractViewModel)
            If ChangePropertyValue(Of TeacherContractViewModel)(TeacherContractViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentTeacherContractViewModel")
            End If
        End Set
    End Property

    Public Property IncludeContact As Boolean
        Get
            Return _IncludeContact
        End Get
        Set(ByVal value As Boolean)
            _IncludeContact = value
        End Set
    End Property

    ''' <summary>
    ''' Gives typed access to the shared LKViewModel. If LKViewModel is Nothing, the result is
    ''' Nothing. If it holds a different lookup type, the CType throws InvalidCastException.
    ''' </summary>
    Public ReadOnly Property LKTeacherViewModel As LKTeacherViewModel
        Get
            Return CType(CObj(LKViewModel), LKTeacherViewModel)
        End Get
    End Property

#End Region

#Region " Security Columns "

#End Region

#End Region

#Region " Standard Methods "

    ''' <summary>
    ''' Both collections receive the current RootViewModel and this instance as their parent. That
    ''' is why RootViewModel has to be set before this runs.
    ''' </summary>
    Public Overrides Sub DefineDependantViewModels()
        TeacherContractViewModelCollection = New TeacherContractViewModelCollection(RootViewModel, Me, True)
        TeacherActivityViewModelCollection = New TeacherActivityViewModelCollection(RootViewModel, Me, True)
    End Sub

    ''' <summary>
    ''' Empties both child collections. Clearing cannot fail here, so the result is always True.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim mRC As Boolean

        mRC = True

        Call TeacherContractViewModelCollection.ClearCollection(True)
        Call TeacherActivityViewModelCollection.ClearCollection(True)

        Return mRC
    End Function

    ''' <summary>
    ''' The argument must actually be a TeacherViewModel, otherwise the CType throws
    ''' InvalidCastException. The reference is stored in the private ParentExtractViewModel
    ''' property.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, TeacherViewModel)
    End Sub

    ''' <summary>
    ''' Same clearing as SetLookupValues: both child lists are emptied. It requires
    ''' DefineDependantViewModels to have run first.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
        Call TeacherContractViewModelCollection.ClearCollection(True)
        Call TeacherActivityViewModelCollection.ClearCollection(True)
    End Sub

    ''' <summary>
    ''' Asks the loaded ItemModel to create the contract model, so ItemModel must not be Nothing.
    ''' The new model is wrapped in a view model bound to the contract collection.
    ''' </summary>
    Public Function AddTeacherContract() As TeacherContractViewModel
        Dim mTeacherContractModel As TeacherContractModel = ItemModel.AddTeacherContract()
        Dim mViewModel As New TeacherContractViewModel(TeacherContractViewModelCollection, True, mTeacherContractModel, Nothing, False)
        ' Marks this teacher as changed, because adding a child counts as an edit of the parent
        ' record.
        Modified = True
        ' Rebuilds the collection list and moves the current record to the newly added last row.
        ' As a result, CurrentTeacherContractViewModel follows the new entry.
        TeacherContractViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.GotoNewLastRecord)
        Return mViewModel
    End Function
    ''' <summary>
    ''' Same steps as AddTeacherContract, applied to activities: the model is created on ItemModel,
    ''' then wrapped, the record is marked modified, and the current row moves to the new last
    ''' record.
    ''' </summary>
    Public Function AddTeacherActivity() As TeacherActivityViewModel
        Dim mTeacherActivityModel As TeacherActivityModel = ItemModel.AddTeacherActivity()
        Dim mViewModel As New TeacherActivityViewModel(TeacherActivityViewModelCollection, True, mTeacherActivityModel, Nothing, False)
        Modified = True
        TeacherActivityViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.GotoNewLastRecord)
        Return mViewModel
    End Function

#End Region

#Region " Complex Properties And Methods "

#Region " Standard Extract Fields "

    ''' <summary>
    ''' Maps the generic record ID onto this record's key property, TeacherID.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        TeacherID = ID
    End Sub

#End Region

#Region " Standard Lookup Collections "

    ''' <summary>
    ''' Raw lookup list, set from outside. The matching Available property below reads it but never
    ''' changes it.
    ''' </summary>
    Public Property ActivityLK As List(Of LKActivityViewModel)
        Get
            Return _ActivityLK
        End Get
        Set(ByVal value As List(Of LKActivityViewModel))
            _ActivityLK = value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing while no list has been assigned. Otherwise FilterLookup filters the list
    ''' under the key "Activity". The other Available lookups below follow the same pattern, each
    ''' with its own key.
    ''' </summary>
    Public ReadOnly Property AvailableActivityLK As List(Of LKActivityViewModel)
        Get
            If ActivityLK IsNot Nothing Then
                Return FilterLookup(Of LKActivityViewModel)("Activity", ActivityLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property AreaLK As List(Of LKAreaViewModel)
        Get
            Return _AreaLK
        End Get
        Set(ByVal value As List(Of LKAreaViewModel))
            _AreaLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableAreaLK As List(Of LKAreaViewModel)
        Get
            If AreaLK IsNot Nothing Then
                Return FilterLookup(Of LKAreaViewModel)("Area", AreaLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property AssessmentLK As List(Of LKAssessmentViewModel)
        Get
            Return _AssessmentLK
        End Get
        Set(ByVal value As List(Of LKAssessmentViewModel))
            _AssessmentLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableAssessmentLK As List(Of LKAssessmentViewModel)
        Get
            If AssessmentLK IsNot Nothing Then
                Return FilterLookup(Of LKAssessmentViewModel)("Assessment", AssessmentLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property FacultyLK As List(Of LKFacultyViewModel)
        Get
            Return _FacultyLK
        End Get
        Set(ByVal value As List(Of LKFacultyViewModel))
            _FacultyLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableFacultyLK As List(Of LKFacultyViewModel)
        Get
            If FacultyLK IsNot Nothing Then
                Return FilterLookup(Of LKFacultyViewModel)("Faculty", FacultyLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property JobRoleLK As List(Of LKJobRoleViewModel)
        Get
            Return _JobRoleLK
        End Get
        Set(ByVal value As List(Of LKJobRoleViewModel))
            _JobRoleLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableJobRoleLK As List(Of LKJobRoleViewModel)
        Get
            If JobRoleLK IsNot Nothing Then
                Return FilterLookup(Of LKJobRoleViewModel)("JobRole", JobRoleLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            Return _TeacherLK
        End Get
        Set(ByVal value As List(Of LKTeacherViewModel))
            _TeacherLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filters the teacher list under key "Teacher". The lookup for line manager fields further
    ''' down reads from LineManager_TeacherLK, not from this list.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If TeacherLK IsNot Nothing Then
                Return FilterLookup(Of LKTeacherViewModel)("Teacher", TeacherLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property TeachingContractLK As List(Of LKTeachingContractViewModel)
        Get
            Return _TeachingContractLK
        End Get
        Set(ByVal value As List(Of LKTeachingContractViewModel))
            _TeachingContractLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableTeachingContractLK As List(Of LKTeachingContractViewModel)
        Get
            If TeachingContractLK IsNot Nothing Then
                Return FilterLookup(Of LKTeachingContractViewModel)("TeachingContract", TeachingContractLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property PayScaleLK As List(Of LKPayScaleViewModel)
        Get
            Return _PayScaleLK
        End Get
        Set(ByVal value As List(Of LKPayScaleViewModel))
            _PayScaleLK = value
        End Set
    End Property
    Public ReadOnly Property AvailablePayScaleLK As List(Of LKPayScaleViewModel)
        Get
            If PayScaleLK IsNot Nothing Then
                Return FilterLookup(Of LKPayScaleViewModel)("PayScale", PayScaleLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            Return _AcademicYearLK
        End Get
        Set(ByVal value As List(Of LKAcademicYearViewModel))
            _AcademicYearLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If AcademicYearLK IsNot Nothing Then
                Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            Return _AcademicYearTermLK
        End Get
        Set(ByVal value As List(Of LKAcademicYearTermViewModel))
            _AcademicYearTermLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If AcademicYearTermLK IsNot Nothing Then
                Return FilterLookup(Of LKAcademicYearTermViewModel)("AcademicYearTerm", AcademicYearTermLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Private holder for the parent extract view model. It is assigned only through
    ''' SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As TeacherViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As TeacherViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only field taken from the related area lookup record. It has no setter, so it follows
    ''' whatever Area_AreaLK currently resolves to.
    ''' </summary>
    <VSEditor("tblArea", "AreaDsc", MaxLength:=30)>
    Public ReadOnly Property Area_AreaDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AreaDsc Value)"
            Else
                ' The null-conditional returns Nothing when no area lookup is resolved, instead of
                ' throwing.
                Return Area_AreaLK?.AreaDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Area_AreaDsc_Label As String
        Get
            Dim lLabelDsc As String = ""
            If Not UserGetLabelDsc("Area_AreaDsc", lLabelDsc) Then
                Return XperiosLanguage.GetLanguageString("AreaDsc", "Area")
            End If
            Return lLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Follows the TravelBase rule. In View mode the field is hidden when the area description is
    ''' Nothing or "", because VB compares Nothing as equal to "".
    ''' </summary>
    Public ReadOnly Property Area_AreaDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area_AreaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Area_AreaDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Only label and visibility are provided for Area_Archive. The label falls back to the shared
    ''' "Archive" language key, the same one the faculty and job role archive labels use.
    ''' </summary>
    Public ReadOnly Property Area_Archive_Label As String
        Get
            Dim lLabelDsc As String = ""
            If Not UserGetLabelDsc("Area_Archive", lLabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' With Notspecified, the field is always visible, whatever the view mode, because the inner
    ''' Select has empty branches.
    ''' </summary>
    Public ReadOnly Property Area_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblFaculty", "FacultyDsc", MaxLength:=50)>
    Public ReadOnly Property Faculty_FacultyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FacultyDsc Value)"
            Else
                Return Faculty_FacultyLK?.FacultyDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Faculty_FacultyDsc_Label As String
        Get
            Dim lLabelDsc As String = ""
            If Not UserGetLabelDsc("Faculty_FacultyDsc", lLabelDsc) Then
                Return XperiosLanguage.GetLanguageString("FacultyDsc", "Faculty")
            End If
            Return lLabelDsc
        End Get
    End Property
    Public ReadOnly Property Faculty_FacultyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Faculty_FacultyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Faculty_FacultyDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable GUID taken from the faculty lookup record. It is Nothing when no faculty lookup is
    ''' resolved. In design mode it returns a parsed constant instead.
    ''' </summary>
    <VSEditor("tblFaculty", "Manager")>
    Public ReadOnly Property Faculty_Manager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Faculty_FacultyLK?.Manager
            End If
        End Get
    End Property
    Public ReadOnly Property Faculty_Manager_Label As String
        Get
            Dim lLabelDsc As String = ""
            If Not UserGetLabelDsc("Faculty_Manager", lLabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return lLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A Guid? cannot be compared to "", so in View mode this check treats only Nothing as empty
    ''' and hides the field for it.
    ''' </summary>
    Public ReadOnly Property Faculty_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Faculty_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Faculty_Manager Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Faculty_Archive_Label As String
        Get
            Dim lLabelDsc As String = ""
            If Not UserGetLabelDsc("Faculty_Archive", lLabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lLabelDsc
        End Get
    End Property
    Public ReadOnly Property Faculty_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Faculty_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read-only job role description taken from the job role lookup record. It is Nothing when
    ''' JobRole_JobRoleLK is not resolved. Its visibility below uses the same empty-string rule as
    ''' TravelBase.
    ''' </summary>
    <VSEditor("tblJobRole", "JobRoleDsc", MaxLength:=100)>
    Public ReadOnly Property JobRole_JobRoleDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(JobRoleDsc Value)"
            Else
                Return JobRole_JobRoleLK?.JobRoleDsc
            End If
        End Get
    End Property
    Public ReadOnly Property JobRole_JobRoleDsc_Label As String
        Get
            Dim lLabelDsc As String = ""
            If Not UserGetLabelDsc("JobRole_JobRoleDsc", lLabelDsc) Then
                Return XperiosLanguage.GetLanguageString("JobRoleDsc", "Job Role")
            End If
            Return lLabelDsc
        End Get
    End Property
    Public ReadOnly Property JobRole_JobRoleDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobRole_JobRoleDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If JobRole_JobRoleDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property JobRole_Archive_Label As String
        Get
            Dim lLabelDsc As String = ""
            If Not UserGetLabelDsc("JobRole_Archive", lLabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lLabelDsc
        End Get
    End Property
    Public ReadOnly Property JobRole_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobRole_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read-only date taken from the line manager's teacher lookup record. It is Nothing when
    ''' LineManager_TeacherLK is not resolved. In design mode it returns a fixed sample date.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property LineManager_DateStarted As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return LineManager_TeacherLK?.DateStarted
            End If
        End Get
    End Property
    ''' <summary>
    ''' A user formatter wins when UserGetFormattedValue returns True, and the text it filled into
    ''' lFormattedValue is returned. Without a formatter and without a date, the result is "".
    ''' </summary>
    Public ReadOnly Property LineManager_DateStarted_Formatted As String
        Get
            Dim lFormattedValue As String = ""
            If Not UserGetFormattedValue("LineManager_DateStarted", lFormattedValue) Then
                If LineManager_DateStarted IsNot Nothing Then
                    ' Formats the date with the current UI culture as a two-digit day, the
                    ' culture's abbreviated month name and a two-digit year, separated by hyphens.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", LineManager_DateStarted)
                End If
            End If
            Return lFormattedValue
        End Get
    End Property
    Public ReadOnly Property LineManager_DateStarted_Label As String
        Get
            Dim lLabelDsc As String = ""
            If Not UserGetLabelDsc("LineManager_DateStarted", lLabelDsc) Then
                Return XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            End If
            Return lLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Because the value is a nullable Date, View mode hides the field only when the date is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property LineManager_DateStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If LineManager_DateStarted Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same source as LineManager_DateStarted: a nullable date read from LineManager_TeacherLK. It
    ''' is Nothing when that lookup is not resolved, and a fixed sample date in design mode.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property LineManager_DateFinished As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return LineManager_TeacherLK?.DateFinished
            End If
        End Get
    End Property
#End Region

#End Region

End Class
