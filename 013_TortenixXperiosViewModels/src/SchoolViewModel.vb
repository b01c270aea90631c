' Exposes a school record to a bound form one field at a time, on top of the record-card base for
' SchoolModel. Each field getter reads ItemModel when a record is loaded, otherwise asks
' LKSchoolViewModel for the value by property name, and checks design mode before either. Setters
' write into ItemModel through ChangePropertyValue, raise PropertyChanged for the field and for
' companions whose result depends on it, then pass the old value to PropertyModified. Companion
' _Label, _ToolTip, _Formatted and _Visible properties first ask the user-customisation hooks and
' only fall back to language strings or built-in rules when no override exists.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Partial Public Class SchoolViewModel
Inherits RecordCardBaseViewModel(Of SchoolModel)
Implements IContactTypeViewModel, IActivityClientViewModel

    Private _ContactViewModel As ContactViewModel
    Private _ContactAssociationViewModelCollection As ContactAssociationViewModelCollection
    Private _SubsidyViewModelCollection As SubsidyViewModelCollection
    Private _VenueRoomViewModelCollection As VenueRoomViewModelCollection
    Private _IncludeContact As Boolean
    Private _ParentExtractViewModel As SchoolViewModel
    ''' <summary>
    ''' One List per lookup type, each typed to its own LK view model, so the choices for one kind
    ''' of lookup cannot hold entries of another kind.
    ''' </summary>
    Private _AreaLK As List(Of LKAreaViewModel)
    Private _FundingLK As List(Of LKFundingViewModel)
    Private _JobRoleLK As List(Of LKJobRoleViewModel)
    Private _LocalAuthorityLK As List(Of LKLocalAuthorityViewModel)
    Private _PersonaLK As List(Of LKPersonaViewModel)
    Private _ProspectusLK As List(Of LKProspectusViewModel)
    Private _SchoolCategoryLK As List(Of LKSchoolCategoryViewModel)
    Private _SchoolTypeLK As List(Of LKSchoolTypeViewModel)
    Private _TeacherLK As List(Of LKTeacherViewModel)
    Private _WardLK As List(Of LKWardViewModel)
    Private _AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private _ActivityLK As List(Of LKActivityViewModel)
    Private _ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Private _SubjectLK As List(Of LKSubjectViewModel)
    Private _LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Private _ActivityCancelReasonLK As List(Of LKActivityCancelReasonViewModel)
    Private _GroupLK As List(Of LKGroupViewModel)
    Private _ActivitySectionLK As List(Of LKActivitySectionViewModel)
    Private _ActivityLevelLK As List(Of LKActivityLevelViewModel)
    Private _UserLK As List(Of LKUserViewModel)
    Private _VenueRoomLK As List(Of LKVenueRoomViewModel)
    Private _LearningDurationLK As List(Of LKLearningDurationViewModel)
    Private _GenreLK As List(Of LKGenreViewModel)
    Private _ExamBoardLK As List(Of LKExamBoardViewModel)
    Private _LeaveReasonLK As List(Of LKLeaveReasonViewModel)

    ''' <summary>
    ''' Each m_&lt;Field&gt;_&lt;Lookup&gt; field holds a single entry typed like the list of the
    ''' same kind above, e.g. m_Manager_TeacherLK is an LKTeacherViewModel, matching _TeacherLK.
    ''' </summary>
    Private m_Area_AreaLK As LKAreaViewModel
    Private m_Funding_FundingLK As LKFundingViewModel
    Private m_LocalAuthority_LocalAuthorityLK As LKLocalAuthorityViewModel
    Private m_Prospectus_ProspectusLK As LKProspectusViewModel
    Private m_SchoolCategory_SchoolCategoryLK As LKSchoolCategoryViewModel
    Private m_SchoolType_SchoolTypeLK As LKSchoolTypeViewModel
    Private m_Manager_TeacherLK As LKTeacherViewModel
    Private m_Ward_WardLK As LKWardViewModel


    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Private m_ShowContactInfomation As Boolean
    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection

    Private m_ProspectusItemViewModelCollection As ProspectusItemViewModelCollection


    ''' <summary>
    ''' Pairs each AlternativeTermBreakEnum member with its display text from
    ''' CoreFunctions.GetEnumList and sorts by that text, not by numeric value. OrderBy is deferred,
    ''' so the sort runs again each time the result is enumerated.
    ''' </summary>
    Public ReadOnly Property AlternativeTermBreakEnums As IEnumerable(Of KeyValuePair(Of SchoolModel.AlternativeTermBreakEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of SchoolModel.AlternativeTermBreakEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Matches the stored byte, cast to the enum, against the keys. Both an unset value and a byte
    ''' with no matching member give the default KeyValuePair, whose Value is Nothing, so callers
    ''' cannot tell those two cases apart.
    ''' </summary>
    Public ReadOnly Property SelectedAlternativeTermBreak As KeyValuePair(Of SchoolModel.AlternativeTermBreakEnum, String)
        Get
            If (Not AlternativeTermBreak.HasValue) Then Return Nothing
            Return AlternativeTermBreakEnums.Where(Function(x) x.Key = CType(AlternativeTermBreak, SchoolModel.AlternativeTermBreakEnum)).FirstOrDefault
        End Get
    End Property

    ''' <summary>
    ''' A user override from UserGetFormattedValue wins. Otherwise the byte maps to fixed English
    ''' text, e.g. 2 gives "Alternative 2". A null value or any byte above 2 falls to Case Else and
    ''' gives an empty string, and this text is not passed through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property AlternativeTermBreak_Formatted As String
        Get
            Dim strValue As String = ""
            If (Not UserGetFormattedValue(NameOf(AlternativeTermBreak), strValue)) Then
                Select Case AlternativeTermBreak
                    Case Nothing
                        strValue = ""
                    Case 0
                        strValue = "Standard Breaks"
                    Case 1
                        strValue = "Alternative 1"
                    Case 2
                        strValue = "Alternative 2"
                    Case Else
                        strValue = ""
                End Select
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' A nullable byte whose codes known to _Formatted are 0, 1 and 2; the VSEditor attribute ties
    ''' the property to tblSchool under the AlternativeTermBreak name.
    ''' </summary>
    <VSEditor("tblSchool", NameOf(AlternativeTermBreak))>
    Public Property AlternativeTermBreak As Byte?
        Get
            ' Design mode is tested first, so no model or lookup access happens there; with
            ' neither ItemModel nor LKSchoolViewModel the result is Nothing.
            If (Bootstrapper.IsDesignMode = True) Then
                Return 0
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.AlternativeTermBreak
            ElseIf (LKSchoolViewModel IsNot Nothing)
                Return LKSchoolViewModel.GetValue(Of Byte?)(NameOf(AlternativeTermBreak))
            Else
                Return Nothing
            End If
        End Get
        Set
            ' A null Value is ignored, so this setter can change the code but never clear it, and
            ' nothing is written while no ItemModel is loaded.
            If (Value.HasValue AndAlso ItemModel IsNot Nothing) Then
                Dim oldValue As Byte? = ItemModel.AlternativeTermBreak
                ' Value.Value is passed as a plain Byte. When ChangePropertyValue returns True,
                ' _Formatted is re-announced along with the field, because its text is derived
                ' from the code.
                If ChangePropertyValue(Of Byte)(ItemModel.AlternativeTermBreak, Value.Value, NameOf(AlternativeTermBreak)) Then
                    RaisePropertyChanged(NameOf(AlternativeTermBreak))
                    RaisePropertyChanged(NameOf(AlternativeTermBreak_Formatted))
                End If
                ' PropertyModified receives the value read before the write, and runs even when
                ' ChangePropertyValue returned False.
                PropertyModified(NameOf(AlternativeTermBreak), oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user label from UserGetLabelDsc wins; otherwise the language string keyed by the property
    ''' name is used, with "Alternative Term Break" as its default text.
    ''' </summary>
    Public ReadOnly Property AlternativeTermBreak_Label As String
        Get
            Dim strValue As String = ""
            If (Not UserGetLabelDsc(NameOf(AlternativeTermBreak), strValue)) Then
                strValue = XperiosLanguage.GetLanguageString(NameOf(AlternativeTermBreak), "Alternative Term Break")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from UserCodeCheckVisibility are final. Notspecified shows this field in every
    ''' view mode, unlike Area, BillingMethod and the text fields, which hide when empty in View
    ''' mode. Any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property AlternativeTermBreak_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AlternativeTermBreak))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim FormMode As FormModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AlternativeTermBreak_Standard_Visible As Boolean
        Get
            ' Each option's visibility is looked up under a composite key, here
            ' AlternativeTermBreak_Standard, so one choice can be hidden while the others stay;
            ' with no rule it shows.
            Select Case UserCodeCheckVisibility("AlternativeTermBreak_Standard")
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

    Public ReadOnly Property AlternativeTermBreak_Alternative1_Visible As Boolean
        Get
            ' Same rule for the "Alternative 1" choice, keyed AlternativeTermBreak_Alternative1.
            Select Case UserCodeCheckVisibility("AlternativeTermBreak_Alternative1")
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

    Public ReadOnly Property AlternativeTermBreak_Alternative2_Visible As Boolean
        Get
            ' Same rule for the "Alternative 2" choice, keyed AlternativeTermBreak_Alternative2.
            Select Case UserCodeCheckVisibility("AlternativeTermBreak_Alternative2")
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

    Public ReadOnly Property AlternativeTermBreak_ToolTip As String
        Get
            ' An empty string from UserDefinedToolTip means no override; the fallback language key
            ' is the property name plus "_ToolTip", i.e. "AlternativeTermBreak_ToolTip".
            Dim strValue As String = UserDefinedToolTip(NameOf(AlternativeTermBreak))
            If (strValue = "") Then
                strValue = XperiosLanguage.GetLanguageString(NameOf(AlternativeTermBreak) & "_ToolTip", "Enter Alternative Term Break")
            End If
            Return strValue
        End Get
    End Property

    <VSEditor("tblSchool", NameOf(Area))>
    Public Property Area As Guid?
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                ' HasValue is tested so an unset Area on the model always comes back as Nothing.
                If (ItemModel.Area.HasValue) Then
                    Return ItemModel.Area
                Else
                    Return Nothing
                End If
            ElseIf (LKSchoolViewModel IsNot Nothing)
                Return LKSchoolViewModel.GetValue(Of Guid?)(NameOf(Area))
            Else
                Return Nothing
            End If
        End Get
        Set
            'Datatype = Guid
            If (ItemModel IsNot Nothing) Then
                Dim oldValue As Guid? = ItemModel.Area
                ' A real change also re-announces Area_Visible, whose View-mode result depends on
                ' Area being set, and Area_AreaLK, so a bound selector re-reads its selection.
                If ChangePropertyValue(Of Guid?)(ItemModel.Area, Value, NameOf(Area)) Then
                    RaisePropertyChanged(NameOf(Area))
                    RaisePropertyChanged(NameOf(Area_Visible))
                    RaisePropertyChanged(NameOf(Area_AreaLK))
                End If
                PropertyModified(NameOf(Area), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Area_Label As String
        Get
            Dim strValue As String = ""
            If (Not UserGetLabelDsc(NameOf(Area), strValue)) Then
                strValue = XperiosLanguage.GetLanguageString(NameOf(Area), "Area")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Treats the nullable Area as an on/off switch: checked means Area has a value.
    ''' </summary>
    Public Property Area_IsChecked As Boolean
        Get
            Return Area.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Area.HasValue
            'IsChecked
            If (value = False) Then
                Area = Nothing
            Else
                ' Checking with an empty AvailableAreaLK only shows a message; Area stays Nothing,
                ' so the Area_IsChecked notification below makes a bound checkbox read False again
                ' and spring back unchecked.
                If (AvailableAreaLK.Count = 0) Then
                    SchoolViewModel.DisplayMessage("Select " & Area_Label, "No 'Areas' found. Please close this form and define at least one 'Area' in order to select this option")
                Else
                    ' Otherwise the first available entry is chosen through Area_AreaLK, e.g. with
                    ' three areas listed, the one at index 0 becomes the selection.
                    Area_AreaLK = AvailableAreaLK(0)
                    RaisePropertyChanged(NameOf(Area_AreaLK))
                End If
            End If
            ' These notifications run on every path, the empty-list path included;
            ' PropertyModified receives the checked state from before the change.
            RaisePropertyChanged(NameOf(Area_IsChecked))
            RaisePropertyChanged(NameOf(Area_Visible))
            PropertyModified(NameOf(Area_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Area))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an unset Area hides the row; in any other mode it shows so a
                    ' value can still be picked.
                    Select Case ViewMode
                        Case FormModeEnum.View
                            If (Area Is Nothing = True) Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Area_ToolTip As String
        Get
            ' Fallback key is "Area_ToolTip" with default text "Enter Area".
            Dim strValue As String = UserDefinedToolTip(NameOf(Area))
            If (strValue = "") Then
                strValue = XperiosLanguage.GetLanguageString(NameOf(Area) & "_ToolTip", "Enter Area")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property BillingMethod_Formatted As String
        Get
            Dim strValue As String = ""
            If (Not UserGetFormattedValue(NameOf(BillingMethod), strValue)) Then
                ' Maps the one-character code: "E" gives "Invoiced", "I" gives "Internal". VB
                ' string comparison treats Nothing as "", so Case Nothing matches both a null and
                ' an empty code; any other code gives an empty string.
                Select Case BillingMethod
                    Case Nothing
                        strValue = ""
                    Case "E"
                        strValue = "Invoiced"
                    Case "I"
                        strValue = "Internal"
                    Case Else
                        strValue = ""
                End Select
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 fits the single-character codes E and I; design mode returns "E".
    ''' </summary>
    <VSEditor("tblSchool", NameOf(BillingMethod), MaxLength:=1)>
    Public Property BillingMethod As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "E"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.BillingMethod
            ElseIf (LKSchoolViewModel IsNot Nothing)
                Return LKSchoolViewModel.GetValue(Of String)(NameOf(BillingMethod))
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Nothing is ignored, so the code cannot be cleared here, while an empty string is
            ' still written.
            If (Value IsNot Nothing AndAlso ItemModel IsNot Nothing) Then
                Dim oldValue As String = ItemModel.BillingMethod
                ' A real change re-announces _Formatted, which is derived from the code.
                If ChangePropertyValue(Of String)(ItemModel.BillingMethod, Value, NameOf(BillingMethod)) Then
                    RaisePropertyChanged(NameOf(BillingMethod))
                    RaisePropertyChanged(NameOf(BillingMethod_Formatted))
                End If
                PropertyModified(NameOf(BillingMethod), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property BillingMethod_Label As String
        Get
            Dim strValue As String = ""
            If (Not UserGetLabelDsc(NameOf(BillingMethod), strValue)) Then
                strValue = XperiosLanguage.GetLanguageString(NameOf(BillingMethod), "Billing Method")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property BillingMethod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(BillingMethod))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty code hides the field; = "" is also true for Nothing in
                    ' VB, so an unset code hides it too.
                    Select Case ViewMode
                        Case FormModeEnum.View
                            If (BillingMethod = "") Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BillingMethod_Invoiced_Visible As Boolean
        Get
            ' Visibility of the "Invoiced" choice alone, keyed BillingMethod_Invoiced; shown when
            ' no rule is set.
            Select Case UserCodeCheckVisibility("BillingMethod_Invoiced")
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

    Public ReadOnly Property BillingMethod_Internal_Visible As Boolean
        Get
            ' Visibility of the "Internal" choice alone, keyed BillingMethod_Internal; shown when
            ' no rule is set.
            Select Case UserCodeCheckVisibility("BillingMethod_Internal")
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

    Public ReadOnly Property BillingMethod_ToolTip As String
        Get
            ' Fallback key is "BillingMethod_ToolTip" with default text "Enter Billing Method".
            Dim strValue As String = UserDefinedToolTip(NameOf(BillingMethod))
            If (strValue = "") Then
                strValue = XperiosLanguage.GetLanguageString(NameOf(BillingMethod) & "_ToolTip", "Enter Billing Method")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Text of at most 20 characters per the VSEditor attribute; design mode returns the literal
    ''' "(DFENumber Value)".
    ''' </summary>
    <VSEditor("tblSchool", NameOf(DFENumber), MaxLength:=20)>
    Public Property DFENumber As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(DFENumber Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.DFENumber
            ElseIf (LKSchoolViewModel IsNot Nothing)
                Return LKSchoolViewModel.GetValue(Of String)(NameOf(DFENumber))
            Else
                Return Nothing
            End If
        End Get
        Set
            ' A Nothing value is dropped, as with BillingMethod; on a real change only DFENumber
            ' itself is re-announced here.
            If (Value IsNot Nothing AndAlso ItemModel IsNot Nothing) Then
                Dim oldValue As String = ItemModel.DFENumber
                If ChangePropertyValue(Of String)(ItemModel.DFENumber, Value, NameOf(DFENumber)) Then
                    RaisePropertyChanged(NameOf(DFENumber))
                End If
                PropertyModified(NameOf(DFENumber), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DFENumber_Label As String
        Get
            Dim strValue As String = ""
            If (Not UserGetLabelDsc(NameOf(DFENumber), strValue)) Then
                ' The default label text is the property name itself, "DFENumber".
                strValue = XperiosLanguage.GetLanguageString(NameOf(DFENumber), "DFENumber")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property DFENumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DFENumber))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode hides the field when the number is empty or Nothing, since VB
                    ' compares Nothing equal to "".
                    Select Case ViewMode
                        Case FormModeEnum.View
                            If (DFENumber = "") Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DFENumber_ToolTip As String
        Get
            Dim strValue As String = UserDefinedToolTip(NameOf(DFENumber))
            If (strValue = "") Then
                strValue = XperiosLanguage.GetLanguageString(NameOf(DFENumber) & "_ToolTip", "Enter DFENumber")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Text of at most 50 characters per the VSEditor attribute; design mode returns the literal
    ''' "(FinancialCode Value)".
    ''' </summary>
    <VSEditor("tblSchool", NameOf(FinancialCode), MaxLength:=50)>
    Public Property FinancialCode As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(FinancialCode Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.FinancialCode
            ElseIf (LKSchoolViewModel IsNot Nothing)
                Return LKSchoolViewModel.GetValue(Of String)(NameOf(FinancialCode))
            Else
                Return Nothing
            End If
        End Get
        Set
            ' A Nothing value is dropped and no model write happens without ItemModel;
            ' PropertyModified still runs when the text is unchanged.
            If (Value IsNot Nothing AndAlso ItemModel IsNot Nothing) Then
                Dim oldValue As String = ItemModel.FinancialCode
                If ChangePropertyValue(Of String)(ItemModel.FinancialCode, Value, NameOf(FinancialCode)) Then
                    RaisePropertyChanged(NameOf(FinancialCode))
                End If
                PropertyModified(NameOf(FinancialCode), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FinancialCode_Label As String
        Get
            Dim strValue As String = ""
            If (Not UserGetLabelDsc(NameOf(FinancialCode), strValue)) Then
                strValue = XperiosLanguage.GetLanguageString(NameOf(FinancialCode), "Financial Code")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property FinancialCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FinancialCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode hides an empty or Nothing code; other modes always show it for
                    ' editing.
                    Select Case ViewMode
                        Case FormModeEnum.View
                            If (FinancialCode = "") Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FinancialCode_ToolTip As String
        Get
            Dim strValue As String = UserDefinedToolTip(NameOf(FinancialCode))
            If (strValue = "") Then
                strValue = XperiosLanguage.GetLanguageString(NameOf(FinancialCode) & "_ToolTip", "Enter Financial Code")
            End If
            Return strValue
        End Get
    End Property

    <VSEditor("tblSchool", NameOf(Funding))>
    Public Property Funding As Guid?
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                ' HasValue is tested so an unset Funding on the model always comes back as
                ' Nothing.
                If (ItemModel.Funding.HasValue) Then
                    Return ItemModel.Funding
                Else
                    Return Nothing
                End If
            ElseIf (LKSchoolViewModel IsNot Nothing)
                Return LKSchoolViewModel.GetValue(Of Guid?)(NameOf(Funding))
            Else
                Return Nothing
            End If
        End Get
        Set
            'Datatype = Guid
            If (ItemModel IsNot Nothing) Then
                Dim oldValue As Guid? = ItemModel.Funding
                If ChangePropertyValue(Of Guid?)(ItemModel.Funding, Value, NameOf(Funding)) Then
                    RaisePropertyChanged(NameOf(Funding))
                    RaisePropertyChanged(NameOf(Funding_Visible))
                    RaisePropertyChanged(NameOf(Funding_FundingLK))
                End If
                PropertyModified(NameOf(Funding), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Funding_Label As String
        Get
            Dim strValue As String = ""
            If (Not UserGetLabelDsc(NameOf(Funding), strValue)) Then
                strValue = XperiosLanguage.GetLanguageString(NameOf(Funding), "Funding")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' On/off view of Funding for a checkbox: checked means Funding has a value.
    ''' </summary>
    Public Property Funding_IsChecked As Boolean
        Get
            Return Funding.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Funding.HasValue
            'IsChecked
            If (value = False) Then
                Funding = Nothing
            Else
                ' With no AvailableFundingLK entries only a message is shown and Funding stays
                ' Nothing; otherwise the entry at index 0 is selected through Funding_FundingLK.
                If (AvailableFundingLK.Count = 0) Then
                    SchoolViewModel.DisplayMessage("Select " & Funding_Label, "No 'Fundings' found. Please close this form and define at least one 'Funding' in order to select this option")
                Else
                    Funding_FundingLK = AvailableFundingLK(0)
                    RaisePropertyChanged(NameOf(Funding_FundingLK))
                End If
            End If
            ' Raised on every path so a bound checkbox re-reads Funding.HasValue, which stays
            ' False after the empty-list message.
            RaisePropertyChanged(NameOf(Funding_IsChecked))
            RaisePropertyChanged(NameOf(Funding_Visible))
            PropertyModified(NameOf(Funding_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Funding_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Funding))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an unset Funding hides the row; in other modes it shows so a
                    ' value can be picked.
                    Select Case ViewMode
                        Case FormModeEnum.View
                            If (Funding Is Nothing = True) Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Funding_ToolTip As String
        Get
            ' Fallback key is "Funding_ToolTip" with default text "Enter Funding".
            Dim strValue As String = UserDefinedToolTip(NameOf(Funding))
            If (strValue = "") Then
                strValue = XperiosLanguage.GetLanguageString(NameOf(Funding) & "_ToolTip", "Enter Funding")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property LastConfirmDiaryNotification_Formatted As String
        Get
            Dim strValue As String = ""
            ' Without a user override a set value is rendered with the dd-MMM-yy pattern under the
            ' current thread's UI culture, so the abbreviated month name follows that culture; an
            ' unset value leaves the empty string.
            If (Not UserGetFormattedValue(NameOf(LastConfirmDiaryNotification), strValue)) Then
                If (LastConfirmDiaryNotification.HasValue = True) Then
                    strValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastConfirmDiaryNotification)
                End If
            End If
            Return strValue
        End Get
    End Property


End Class
