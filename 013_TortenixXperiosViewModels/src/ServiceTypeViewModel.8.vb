' Adds to the partial ServiceTypeViewModel the members that bind a service type record to the
' screen. Editable fields read from the loaded ItemModel, fall back to the LKServiceTypeViewModel
' lookup row when no model is loaded, and write only to ItemModel. Read-only fields come from the
' matched Area, Department and LedgerCode lookup rows. Each field has _Label, _Visible and
' _ToolTip companions that ask the user-customisation hooks first and only then use
' XperiosLanguage text or ViewMode rules, while design mode short-circuits every value getter to a
' placeholder. The file also owns the dependent ReportPeriod collection: DefineDependantViewModels
' creates it, and ClearDependencyLists, CurrentReportPeriodViewModel and AddReportPeriod all work
' on that instance.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.DataProxy

Partial Public Class ServiceTypeViewModel

#Region "ViewModel Group Definitions"

    ''' <summary>
    ''' Heading and subheading text for each editor group, one pair per area; they are held as fixed
    ''' literals and are not passed through XperiosLanguage anywhere in this file, unlike the field
    ''' labels below.
    ''' </summary>
    Private _GeneralArea_Heading_Label As String = "General Area"
    Private _GeneralArea_SubHeading_Label As String = " Defines the general And common properties Of the Service Type"
    Private _FinanceArea_Heading_Label As String = "Finance Area"
    Private _FinanceArea_SubHeading_Label As String = "Defines the Financial Properties Of the Service Type"
    Private _TuitionArea_Heading_Label As String = "Tuition Area"
    Private _TuitionArea_SubHeading_Label As String = "Defines the Tuition Properties Of the Service Type"
    Private _ApplicationArea_Heading_Label As String = "Application Area"
    Private _ApplicationArea_SubHeading_Label As String = "Defines the Application Properties"
    Private _OfferArea_Heading_Label As String = "Offer Area"
    Private _OfferArea_SubHeading_Label As String = "Defines how Offers are made And managed"
    Private _InviteArea_Heading_Label As String = "Invite Area"
    Private _InviteArea_SubHeading_Label As String = "Defines how Invites are made And managed"
    Private _ProgressionArea_Heading_Label As String = "Progression Area"
    Private _ProgressionArea_SubHeading_Label As String = "Defines how Schedules, Pupils and Resource Hires progress into the New Academic Year"
    Private _EmailArea_Heading_Label As String = "Email Area"
    Private _EmailArea_SubHeading_Label As String = "Defines the emails sent"
    Private _ImageArea_Heading_Label As String = "Image Area"
    Private _ImageArea_SubHeading_Label As String = "Define an Image To represent the Service Type"

#End Region

    Private LoadedNonWorkingTime As New List(Of Guid)

    '    EDITOR : tblServiceType.UseOfferProcess
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public Property UseOfferProcess() As Boolean
        Get
            ' Resolution order is fixed: design mode gives a placeholder, then the loaded
            ' ItemModel, then the lookup row read by field name through GetValue, and finally
            ' Nothing. For a Boolean, Return Nothing yields False, so a view model with neither a
            ' model nor a lookup reports False, the same as design mode.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseOfferProcess
                Else
                    If LKServiceTypeViewModel IsNot Nothing Then
                        Return LKServiceTypeViewModel.GetValue(Of Boolean)("UseOfferProcess")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Boolean)
            ' Writes go only to ItemModel; when no model is loaded (for example when the getter is
            ' reading from the lookup row) the assignment is silently dropped and no notification
            ' is raised.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified is told the value
                ' as it was before this write.
                Dim OriginalValue As Boolean = ItemModel.UseOfferProcess
                ' PropertyChanged is raised only when ChangePropertyValue returns True; assigning
                ' True over True, for example, raises nothing.
                If ChangePropertyValue(Of Boolean)(ItemModel.UseOfferProcess, value, "UseOfferProcess") Then RaisePropertyChanged("UseOfferProcess")
                ' Runs on every write through a loaded model, whether or not the value actually
                ' changed, always passing the pre-write value and True.
                PropertyModified(Of Boolean)("UseOfferProcess", OriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseOfferProcess_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc is asked first; only when it returns False is the label looked up in
            ' XperiosLanguage under "UseOfferProcess" with "Use Offer Process" as the default
            ' text. When it returns True, whatever it left in LabelDsc is returned, even an empty
            ' string.
            If UserGetLabelDsc("UseOfferProcess", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property UseOfferProcess_Visible() As Boolean
        Get
            ' Visibility has three layers: Hide or Show from UserCodeCheckVisibility wins
            ' outright, Notspecified defers to ViewMode, and any other result falls through to the
            ' final Return False. This flag's ViewMode switch has only Case Else, so with no user
            ' rule it is shown in every mode.
            Select Case UserCodeCheckVisibility("UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseOfferProcess_ToolTip() As String
        Get
            Dim C As String
            ' A user-defined tooltip takes precedence; an empty result, and under VB string
            ' equality a Nothing result as well, falls back to the language string whose key
            ' carries the _ToolTip suffix.
            C = UserDefinedToolTip("UseOfferProcess")
            If C = "" Then
                C = XperiosLanguage.GetLanguageString("UseOfferProcess_ToolTip", "Enter Use Offer Process")
            End If
            Return C
        End Get
    End Property

    '    EDITOR : tblServiceType.WithdrawalEmailText MaxLength=4000
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public Property WithdrawalEmailText() As String
        Get
            ' Same resolution order as UseOfferProcess; the design-mode placeholder is the field
            ' name in brackets so a designer surface shows which field is bound.
            If Bootstrapper.IsDesignMode = True Then
                Return "(WithdrawalEmailText Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.WithdrawalEmailText
                Else
                    If LKServiceTypeViewModel IsNot Nothing Then
                        Return LKServiceTypeViewModel.GetValue(Of String)("WithdrawalEmailText")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored before ItemModel is even checked, so binding can never
            ' write Nothing into the model; assigning "" does pass through and blanks the text.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OriginalValue As String = ItemModel.WithdrawalEmailText
                    ' Notification follows the same rule as UseOfferProcess: raised only when
                    ' ChangePropertyValue reports a change, while PropertyModified below runs on
                    ' every accepted write.
                    If ChangePropertyValue(Of String)(ItemModel.WithdrawalEmailText, value, "WithdrawalEmailText") Then RaisePropertyChanged("WithdrawalEmailText")
                    PropertyModified(Of String)("WithdrawalEmailText", OriginalValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property WithdrawalEmailText_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("WithdrawalEmailText", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property WithdrawalEmailText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 an empty text hides the field; the VB = comparison treats
                    ' Nothing as "", so a view model with no model and no lookup also hides it.
                    ' Example: ViewMode 0 with WithdrawalEmailText Nothing gives False, while any
                    ' other ViewMode with the same value gives True.
                    Select Case ViewMode
                        Case 0
                            If WithdrawalEmailText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property WithdrawalEmailText_ToolTip() As String
        Get
            Dim C As String
            C = UserDefinedToolTip("WithdrawalEmailText")
            ' Falls back to the "WithdrawalEmailText_ToolTip" language key only when no user
            ' tooltip text is returned.
            If C = "" Then
                C = XperiosLanguage.GetLanguageString("WithdrawalEmailText_ToolTip", "Enter Withdrawal Email Text")
            End If
            Return C
        End Get
    End Property

    '    EDITOR : tblServiceType.WithdrawalRequestText MaxLength=4000
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public Property WithdrawalRequestText() As String
        Get
            ' Same order as the other editable fields: placeholder, ItemModel, lookup row, then
            ' Nothing.
            If Bootstrapper.IsDesignMode = True Then
                Return "(WithdrawalRequestText Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.WithdrawalRequestText
                Else
                    If LKServiceTypeViewModel IsNot Nothing Then
                        Return LKServiceTypeViewModel.GetValue(Of String)("WithdrawalRequestText")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' As with WithdrawalEmailText, a Nothing assignment is dropped, so clearing this text
            ' must be done with "".
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OriginalValue As String = ItemModel.WithdrawalRequestText
                    If ChangePropertyValue(Of String)(ItemModel.WithdrawalRequestText, value, "WithdrawalRequestText") Then RaisePropertyChanged("WithdrawalRequestText")
                    PropertyModified(Of String)("WithdrawalRequestText", OriginalValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property WithdrawalRequestText_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("WithdrawalRequestText", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property WithdrawalRequestText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode 0 hides this field when the text is empty or Nothing; every other
                    ' ViewMode shows it whatever its content.
                    Select Case ViewMode
                        Case 0
                            If WithdrawalRequestText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property WithdrawalRequestText_ToolTip() As String
        Get
            Dim C As String
            C = UserDefinedToolTip("WithdrawalRequestText")
            If C = "" Then
                C = XperiosLanguage.GetLanguageString("WithdrawalRequestText_ToolTip", "Enter Withdrawal Request Text")
            End If
            Return C
        End Get
    End Property


    Public ReadOnly Property AbbrvDsc() As String
        Get
            ' Design mode returns "AB" before GetAbbrv is called, so no customisation hook runs
            ' while designing.
            If Bootstrapper.IsDesignMode = True Then Return "AB"
            Dim Abbrv As String = GetAbbrv()
            ' When GetAbbrv gives nothing, the abbreviation comes from the attached lookup view
            ' model, or, without one, is derived from DisplayName by
            ' CoreFunctions.GetAbbreviation. With no lookup it therefore follows whatever
            ' DisplayName resolves to, including "Adding New Record".
            If Abbrv = "" Then
                If LKViewModel Is Nothing Then
                    Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    Abbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return Abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' A non-empty GetDisplayName result wins; the fallbacks below run only when it is
            ' empty.
            Dim C As String = GetDisplayName()
            If C = "" Then
                If LKViewModel Is Nothing Then
                    ' ServiceTypeDsc is normalised from Nothing to "" so the empty test on the
                    ' next line covers both cases.
                    C = If(ServiceTypeDsc Is Nothing, "", ServiceTypeDsc)
                    ' Example: a freshly added record whose ServiceTypeDsc is still Nothing
                    ' resolves to "", and because ItemModel.IsAdded is True the caption becomes
                    ' "Adding New Record"; an existing record with a blank description stays "".
                    If C = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded = True Then C = "Adding New Record"
                Else
                    ' When a lookup view model is attached its display name is used as is, and
                    ' ServiceTypeDsc is not consulted.
                    C = LKViewModel.DisplayName
                End If
            End If
            Return C
        End Get
    End Property
#Region "Property : Dependant ReportPeriod"
    ''' <summary>
    ''' The collection is created by DefineDependantViewModels; until then it is Nothing, and
    ''' CurrentReportPeriodViewModel, ClearDependencyLists and AddReportPeriod all dereference it.
    ''' </summary>
    Public Property ReportPeriodViewModelCollection() As ReportPeriodViewModelCollection
        Get
            Return _ReportPeriodViewModelCollection
        End Get
        Set(value As ReportPeriodViewModelCollection)
            _ReportPeriodViewModelCollection = value
        End Set
    End Property
    Public Property CurrentReportPeriodViewModel() As ReportPeriodViewModel
        Get
            ' The current report period is not stored here but on the collection as
            ' CurrentListViewModel, so a selection made through the collection and one made
            ' through this property are the same value.
            Return ReportPeriodViewModelCollection.CurrentListViewModel
        End Get
        Set(value As ReportPeriodViewModel)
            ' ChangePropertyValue receives an empty property name here, and the notification for
            ' CurrentReportPeriodViewModel is raised by this setter only when it reports a change.
            If ChangePropertyValue(Of ReportPeriodViewModel)(ReportPeriodViewModelCollection.CurrentListViewModel, value, "") Then RaisePropertyChanged("CurrentReportPeriodViewModel")
        End Set
    End Property
#End Region

    Public ReadOnly Property LKServiceTypeViewModel() As LKServiceTypeViewModel
        Get
            ' Exposes LKViewModel under the service-type lookup type so the getters above can call
            ' GetValue(Of T) by field name; it is Nothing whenever LKViewModel is.
            Return LKViewModel
        End Get
    End Property

    Private Property ParentExtractViewModel() As ServiceTypeViewModel
        Get
            ' Private, and set only through SetParentExtractViewModel.
            Return _ParentExtractViewModel
        End Get
        Set(value As ServiceTypeViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

    ''' <summary>
    ''' Leaves root and parent unset and does not call InitialiseViewModel, unlike the constructor
    ''' below.
    ''' </summary>
    Sub New()
    End Sub

    Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        ' Root, parent and the complex flag are all assigned before InitialiseViewModel is called,
        ' so initialisation runs with all three in place; calling it earlier would run it before
        ' they are set.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Call InitialiseViewModel()
    End Sub

    Public Overrides Sub DefineDependantViewModels()
        ' Me is passed as the parent, so the report periods belong to this service type; each call
        ' replaces the collection, discarding the previous one along with its current selection.
        ReportPeriodViewModelCollection = New ReportPeriodViewModelCollection(RootViewModel, Me, True)
    End Sub

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' The IRecordCardBaseViewModel argument is narrowed to ServiceTypeViewModel on assignment,
        ' so it must actually be a ServiceTypeViewModel; any other implementation fails the
        ' conversion at run time.
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()
        ' Empties the report-period collection through ClearCollection, passing True; the
        ' collection instance itself is kept.
        ReportPeriodViewModelCollection.ClearCollection(True)
    End Sub

    Public Function AddReportPeriod() As ReportPeriodViewModel
        ' Needs a loaded ItemModel: the model creates the new ReportPeriodModel first, and only
        ' then is it wrapped in a view model whose parent is the collection.
        Dim NewModel As ReportPeriodModel = ItemModel.AddReportPeriod()
        Dim NewViewModel As New ReportPeriodViewModel(ReportPeriodViewModelCollection, True, NewModel, Nothing, False)
        ' Adding a child marks this service type as modified even though none of its own fields
        ' changed.
        Modified = True
        ' The refresh runs after the new view model exists and Modified is set, with
        ' SetMatchingRecord passed as the current-record rule; the new view model is returned to
        ' the caller.
        ReportPeriodViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetMatchingRecord)
        Return NewViewModel
    End Function
    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        ' The record ID is written into the ServiceType property.
        ServiceType = ID
    End Sub

#Region "Lookup: Area"

    Public Property AreaLK() As List(Of LKAreaViewModel)
        Get
            ' Lookup lists are kept exactly as assigned; filtering happens only when an
            ' Available...LK property is read.
            Return _AreaLK
        End Get
        Set(value As List(Of LKAreaViewModel))
            _AreaLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableAreaLK() As List(Of LKAreaViewModel)
        Get
            ' VB evaluates this as (AreaLK Is Nothing) = False, meaning a list has been assigned;
            ' only then is it passed through FilterLookup under the key "Area", otherwise Nothing
            ' is returned rather than an empty list. Every read runs FilterLookup again.
            If AreaLK Is Nothing = False Then Return FilterLookup(Of LKAreaViewModel)("Area", AreaLK)
            Return Nothing
        End Get
    End Property

#End Region

#Region "Lookup: Department"

    Public Property DepartmentLK() As List(Of LKDepartmentViewModel)
        Get
            Return _DepartmentLK
        End Get
        Set(value As List(Of LKDepartmentViewModel))
            _DepartmentLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableDepartmentLK() As List(Of LKDepartmentViewModel)
        Get
            ' Same guard as AvailableAreaLK: an unassigned list gives Nothing, an assigned one is
            ' filtered under the key "Department".
            If DepartmentLK Is Nothing = False Then Return FilterLookup(Of LKDepartmentViewModel)("Department", DepartmentLK)
            Return Nothing
        End Get
    End Property

#End Region

#Region "Lookup: LedgerCode"

    Public Property LedgerCodeLK() As List(Of LKLedgerCodeViewModel)
        Get
            Return _LedgerCodeLK
        End Get
        Set(value As List(Of LKLedgerCodeViewModel))
            _LedgerCodeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableLedgerCodeLK() As List(Of LKLedgerCodeViewModel)
        Get
            ' Filtered under the key "LedgerCode"; an unassigned list gives Nothing.
            If LedgerCodeLK Is Nothing = False Then Return FilterLookup(Of LKLedgerCodeViewModel)("LedgerCode", LedgerCodeLK)
            Return Nothing
        End Get
    End Property

#End Region

#Region "Lookup: NoteOfInterestArea"

    Public Property NoteOfInterestAreaLK() As List(Of LKNoteOfInterestAreaViewModel)
        Get
            Return _NoteOfInterestAreaLK
        End Get
        Set(value As List(Of LKNoteOfInterestAreaViewModel))
            _NoteOfInterestAreaLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableNoteOfInterestAreaLK() As List(Of LKNoteOfInterestAreaViewModel)
        Get
            ' Filtered under the key "NoteOfInterestArea"; an unassigned list gives Nothing.
            If NoteOfInterestAreaLK Is Nothing = False Then Return FilterLookup(Of LKNoteOfInterestAreaViewModel)("NoteOfInterestArea", NoteOfInterestAreaLK)
            Return Nothing
        End Get
    End Property

#End Region

#Region "Lookup: ServiceType"

    Public Property ServiceTypeLK() As List(Of LKServiceTypeViewModel)
        Get
            Return _ServiceTypeLK
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            _ServiceTypeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableServiceTypeLK() As List(Of LKServiceTypeViewModel)
        Get
            ' Filtered under the key "ServiceType"; an unassigned list gives Nothing.
            If ServiceTypeLK Is Nothing = False Then Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
            Return Nothing
        End Get
    End Property

#End Region

#Region "Lookup: TeacherActivityType"

    Public Property TeacherActivityTypeLK() As List(Of LKTeacherActivityTypeViewModel)
        Get
            Return _TeacherActivityTypeLK
        End Get
        Set(value As List(Of LKTeacherActivityTypeViewModel))
            _TeacherActivityTypeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableTeacherActivityTypeLK() As List(Of LKTeacherActivityTypeViewModel)
        Get
            ' Filtered under the key "TeacherActivityType"; an unassigned list gives Nothing.
            If TeacherActivityTypeLK Is Nothing = False Then Return FilterLookup(Of LKTeacherActivityTypeViewModel)("TeacherActivityType", TeacherActivityTypeLK)
            Return Nothing
        End Get
    End Property

#End Region

#Region "Lookup: User"

    Public Property UserLK() As List(Of LKUserViewModel)
        Get
            Return _UserLK
        End Get
        Set(value As List(Of LKUserViewModel))
            _UserLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableUserLK() As List(Of LKUserViewModel)
        Get
            ' Filtered under the key "User"; an unassigned list gives Nothing.
            If UserLK Is Nothing = False Then Return FilterLookup(Of LKUserViewModel)("User", UserLK)
            Return Nothing
        End Get
    End Property

#End Region

#Region "Group : Area - Area"

    '    EDITOR : tblArea.AreaDsc MaxLength=30
    <VSEditor("tblArea", "AreaDsc", MaxLength:=30)>
    Public ReadOnly Property Area_AreaDsc() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AreaDsc Value)"
            Else
                ' Read-only value from the matched Area_AreaLK row; the ?. operator returns
                ' Nothing instead of throwing when no area is matched.
                Return Area_AreaLK?.AreaDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Area_AreaDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' The user-label key is group-prefixed ("Area_AreaDsc") while the language lookup uses
            ' the plain field key "AreaDsc" with default text "Area".
            If UserGetLabelDsc("Area_AreaDsc", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("AreaDsc", "Area")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Area_AreaDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area_AreaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' With no matched area Area_AreaDsc is Nothing, which VB compares
                            ' equal to "", so the field is hidden in ViewMode 0.
                            If Area_AreaDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Area_Archive_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' The archive label uses the shared "Archive" language key, the same one the
            ' Department and LedgerCode groups use; only the user-label key is group-specific.
            If UserGetLabelDsc("Area_Archive", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Area_Archive_Visible() As Boolean
        Get
            ' Archive visibility has no ViewMode rule: unless the hook answers Hide or returns an
            ' unlisted value, it is shown.
            Select Case UserCodeCheckVisibility("Area_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Group : Department - Department"

    '    EDITOR : tblDepartment.DepartmentDsc MaxLength=30
    <VSEditor("tblDepartment", "DepartmentDsc", MaxLength:=30)>
    Public ReadOnly Property Department_DepartmentDsc() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DepartmentDsc Value)"
            Else
                ' Read-only value from the matched Department_DepartmentLK row; Nothing when no
                ' department is matched.
                Return Department_DepartmentLK?.DepartmentDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Department_DepartmentDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Department_DepartmentDsc", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("DepartmentDsc", "Department")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Department_DepartmentDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Department_DepartmentDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' Nothing (no matched department) compares equal to "" here, so the
                            ' field is hidden in ViewMode 0 and shown in every other mode.
                            If Department_DepartmentDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Department_Archive_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Shares the "Archive" language key; only the user-label key "Department_Archive"
            ' differs.
            If UserGetLabelDsc("Department_Archive", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Department_Archive_Visible() As Boolean
        Get
            ' No ViewMode rule applies; only the user hook can hide this label.
            Select Case UserCodeCheckVisibility("Department_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Group : Ledger Code - LedgerCode"

    '    EDITOR : tblLedgerCode.LedgerCodeDsc MaxLength=50
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LedgerCodeDsc Value)"
            Else
                ' Read-only value from the matched ledger code row; Nothing when no ledger code is
                ' matched.
                Return LedgerCode_LedgerCodeLK?.LedgerCodeDsc
            End If
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeDsc", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' Hidden in ViewMode 0 when no ledger code is matched or its
                            ' description is empty.
                            If LedgerCode_LedgerCodeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    '    EDITOR : tblLedgerCode.LedgerCodeRef MaxLength=50
    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeRef() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LedgerCodeRef Value)"
            Else
                ' Read-only reference from the matched ledger code row; Nothing when none is
                ' matched.
                Return LedgerCode_LedgerCodeLK?.LedgerCodeRef
            End If
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeRef", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' Same ViewMode 0 rule as the description: an empty or missing
                            ' reference hides the field.
                            If LedgerCode_LedgerCodeRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    '    EDITOR : tblLedgerCode.LedgerCodeType
    <VSEditor("tblLedgerCode", "LedgerCodeType")>
    Public ReadOnly Property LedgerCode_LedgerCodeType() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-mode value 10 is one that LedgerCode_LedgerCodeType_Formatted maps to
                ' "Asset", so the designer shows formatted text rather than an empty string.
                Return 10
            Else
                ' If(…, 0) turns the Nothing produced by ?. into 0 when no ledger code is matched,
                ' so the Integer result is never Nothing.
                Return If(LedgerCode_LedgerCodeLK?.LedgerCodeType, 0)
            End If
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeType_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            ' A user-supplied formatted value wins; otherwise only 10 and 60 have text. Example:
            ' 60 gives "Income", while 0 (no matched ledger code) or any other number gives "".
            If UserGetFormattedValue("LedgerCode_LedgerCodeType", FormattedValue) = False Then
                Select Case LedgerCode_LedgerCodeType
                    Case 10
                        FormattedValue = "Asset"
                        Exit Select
                    Case 60
                        FormattedValue = "Income"
                        Exit Select
                    Case Else
                        FormattedValue = ""
                End Select
            End If
            Return FormattedValue
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeType_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeType", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' The empty test here is numeric: type 0, which is also what a missing
                            ' ledger code yields, hides the field in ViewMode 0.
                            If LedgerCode_LedgerCodeType = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeType_Asset_Visible() As Boolean
        Get
            ' The Asset option's visibility ignores ViewMode and the current type; with no user
            ' rule it is always shown.
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Asset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeType_Income_Visible() As Boolean
        Get
            ' Same as the Asset option: only a Hide answer, or an unlisted value, from the user
            ' hook hides Income.
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Income")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Archive_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Shares the "Archive" language key with the other groups; the user-label key is
            ' "LedgerCode_Archive".
            If UserGetLabelDsc("LedgerCode_Archive", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Archive_Visible() As Boolean
        Get
            ' As with the other archive fields, there is no ViewMode rule; with no user rule it is
            ' shown.
            Select Case UserCodeCheckVisibility("LedgerCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

End Class
