' Presents a teacher record to the UI as bindable properties. Each column reads from the loaded
' ItemModel when there is one, otherwise from the LKTeacherViewModel lookup row by column name,
' and in design mode from a fixed literal. Columns come with companion properties: _Label and
' _ToolTip try user overrides before XperiosLanguage strings, _Visible consults
' UserCodeCheckVisibility and then ViewMode and emptiness, _Formatted renders dates, and
' _IsChecked toggles nullable values. Setters write through ChangePropertyValue into ItemModel,
' raise notifications for the property and what derives from it, then report the edit to
' PropertyModified. Without an ItemModel, writes are dropped, so a lookup-backed instance is
' effectively read-only.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations

Partial Public Class TeacherViewModel
    Inherits RecordCardBaseViewModel(Of TeacherModel)
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel


#Region "Class Variables"
    Private _ContactViewModel As ContactViewModel
    Private _TeacherActivityViewModelCollection As TeacherActivityViewModelCollection
    Private _TeacherContractViewModelCollection As TeacherContractViewModelCollection
    Private _IncludeContact As Boolean

    Private _ParentExtractViewModel As TeacherViewModel

    Private _ActivityLK As List(Of LKActivityViewModel)
    Private _AreaLK As List(Of LKAreaViewModel)
    Private _AssessmentLK As List(Of LKAssessmentViewModel)
    Private _FacultyLK As List(Of LKFacultyViewModel)
    Private _JobRoleLK As List(Of LKJobRoleViewModel)
    Private _TeacherLK As List(Of LKTeacherViewModel)
    Private _TeachingContractLK As List(Of LKTeachingContractViewModel)
    Private _PayScaleLK As List(Of LKPayScaleViewModel)
    Private _AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private _AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)

    Private m_Area_AreaLK As LKAreaViewModel
    Private m_Faculty_FacultyLK As LKFacultyViewModel
    Private m_JobRole_JobRoleLK As LKJobRoleViewModel
    Private m_LineManager_TeacherLK As LKTeacherViewModel
    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Private m_HTMLSave As Boolean
    Private m_TeacherPayClaimViewModelCollection As TeacherPayClaimViewModelCollection
    Private m_TeacherQualificationViewModelCollection As TeacherQualificationViewModelCollection
    Private m_TeacherQualificationLoaded As Boolean
    Private m_TabProfileIndex As Integer
    Private m_TabSummaryIndex As Integer
    Private _TeacherScheduleSummaryList As List(Of TeacherContractViewModel.TeacherScheduleSummaryViewModel)
    Private m_TabContractIndex As Integer
    Private m_TabDashboardIndex As Integer
#End Region

#Region "Record Properties"

    ''' <summary>
    ''' Rebuilt on every read. GetEnumList yields pairs of enum member and display text, and the
    ''' result is ordered by the text rather than the numeric value, so list position does not
    ''' follow enum order.
    ''' </summary>
    Public ReadOnly Property EWCRegistrationCategoryEnums As IEnumerable(Of KeyValuePair(Of TeacherModel.EWCRegistrationCategoryEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of TeacherModel.EWCRegistrationCategoryEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Bridges a selector's key/text pair to the integer EWCRegistrationCategory column. The getter
    ''' returns the pair whose key, cast to Integer, equals the stored value.
    ''' </summary>
    Public Property SelectedEWCRegistrationCategory As KeyValuePair(Of TeacherModel.EWCRegistrationCategoryEnum, String)
        Get
            ' When the stored integer matches no enum member, FirstOrDefault returns the default
            ' pair. Its Key is the zero value and its Value is Nothing, so a bound selector shows
            ' no text.
            Return EWCRegistrationCategoryEnums.Where(Function(x) CInt(x.Key) = EWCRegistrationCategory).FirstOrDefault()
        End Get
        Set(value As KeyValuePair(Of TeacherModel.EWCRegistrationCategoryEnum, String))
            ' Only the key is stored and the display text in the pair is discarded, so any pair
            ' carrying the same key selects the same category.
            EWCRegistrationCategory = CInt(value.Key)
        End Set
    End Property

#Region "Table : tblTeacher"

    <VSEditor("tblTeacher", "Area")>
    Public Property Area As Guid?
        Get
            Dim result As Guid?
            ' Source order is fixed: design mode first, then the loaded ItemModel, then the lookup
            ' row read by column name, else Nothing. Every column property below repeats this
            ' chain with its own column key.
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The HasValue test does not change the outcome, since both branches yield the
                ' model's value, including Nothing.
                If ItemModel.Area.HasValue Then
                    result = ItemModel.Area
                Else
                    result = Nothing
                End If
            ElseIf LKTeacherViewModel IsNot Nothing Then
                ' GetValue is keyed by the literal column name, so renaming the column means
                ' changing this string as well as the attribute above.
                result = LKTeacherViewModel.GetValue(Of Guid?)("Area")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' With no loaded ItemModel the assignment is ignored entirely: nothing is written,
            ' raised or reported to PropertyModified.
            If ItemModel IsNot Nothing Then
                ' oldValue must be read before ChangePropertyValue writes into ItemModel.Area,
                ' because after the call the model already holds the new value.
                Dim oldValue As Guid? = ItemModel.Area
                ' Notifications are raised only when ChangePropertyValue returns True.
                ' Area_Visible and Area_AreaLK are included because both are computed from Area,
                ' and bindings on them would otherwise show stale state.
                If ChangePropertyValue(Of Guid?)(ItemModel.Area, value, "Area") Then
                    RaisePropertyChanged("Area")
                    RaisePropertyChanged("Area_Visible")
                    RaisePropertyChanged("Area_AreaLK")
                End If
                ' PropertyModified runs whether or not the value changed. For example, assigning
                ' the same Guid again still reports it, with oldValue equal to the new value.
                PropertyModified(Of Guid?)("Area", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Area_Label As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc fills result through its ByRef argument and returns True when a
            ' user-defined label exists. Otherwise the language string keyed by the column name is
            ' used, with the literal as its default text.
            If Not UserGetLabelDsc("Area", result) Then
                result = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the nullable Area, where checked means a Guid is present. Checking it has
    ''' to pick a concrete area, because Area has no default value.
    ''' </summary>
    Public Property Area_IsChecked As Boolean
        Get
            Return Area.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Area.HasValue
            ' Unchecking clears Area through its setter, which raises the Area notifications and
            ' calls PropertyModified for Area before the checkbox-level calls below run.
            If Not value Then
                Area = Nothing
            ElseIf AvailableAreaLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & Area_Label, "No 'Areas' found. Please close this form and define at least one 'Area' in order to select this option")
            Else
                ' Checking assigns the first available area through Area_AreaLK. This branch also
                ' runs when Area already had a value, so re-checking replaces the current area
                ' with AvailableAreaLK(0).
                Area_AreaLK = AvailableAreaLK(0)
                RaisePropertyChanged("Area_AreaLK")
            End If
            RaisePropertyChanged("Area_IsChecked")
            RaisePropertyChanged("Area_Visible")
            ' The reported old value is the HasValue state captured before any branch ran. For
            ' example, checking an empty Area reports False as the old value.
            PropertyModified(Of Boolean)("Area_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Area_Visible As Boolean
        Get
            Dim result As Boolean
            ' A user-code rule wins outright: Hide gives False and Show gives True. With
            ' Notspecified, ViewMode 0 shows the field only when Area has a value, and any other
            ' ViewMode shows it regardless. Any other enum value hides it. For example, ViewMode 0
            ' with Area Nothing gives False, while the same record in ViewMode 1 gives True.
            Select Case UserCodeCheckVisibility("Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not Area.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Area_ToolTip As String
        Get
            ' An empty result from UserDefinedToolTip means no override. VB's = also treats
            ' Nothing as equal to "", so a Nothing result takes the same path to the language
            ' string keyed Area_ToolTip.
            Dim result As String = UserDefinedToolTip("Area")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Area_ToolTip", "Enter Area")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 10000 is declared on the attribute, and the setter itself does not check the
    ''' length.
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
    Public Property BioText As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(BioText Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' The model's string is returned as is, so the getter can yield Nothing as well as
                ' an empty string.
                result = ItemModel.BioText
            ElseIf LKTeacherViewModel IsNot Nothing Then
                result = LKTeacherViewModel.GetValue(Of String)("BioText")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' Nothing is rejected together with a missing ItemModel, so a binding cannot reset the
            ' text to Nothing. An empty string passes this test and is stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.BioText
                If ChangePropertyValue(Of String)(ItemModel.BioText, value, "BioText") Then
                    ' Only BioText is re-raised on change. BioText_Visible, which depends on it,
                    ' is recomputed only when something else asks for it.
                    RaisePropertyChanged("BioText")
                End If
                PropertyModified(Of String)("BioText", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property BioText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("BioText", result) Then
                result = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property BioText_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("BioText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' VB string = treats Nothing and "" as equal, so in ViewMode 0 both a
                        ' missing and an empty bio hide the field. Whitespace-only text counts as
                        ' content and keeps it visible.
                        If BioText = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property BioText_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("BioText")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("BioText_ToolTip", "Enter Bio Text")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DateFinished_Formatted As String
        Get
            Dim result As String = ""
            ' A user format override is tried first. Otherwise the date is rendered as dd-MMM-yy
            ' in the current UI culture, so 5 March 2024 becomes 05-Mar-24 under an English
            ' culture. A missing date gives an empty string, not Nothing.
            If Not UserGetFormattedValue("DateFinished", result) Then
                If DateFinished.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateFinished)
                End If
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblTeacher", "DateFinished")>
    Public Property DateFinished As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DateFinished.HasValue Then
                    result = ItemModel.DateFinished
                Else
                    result = Nothing
                End If
            ElseIf LKTeacherViewModel IsNot Nothing Then
                ' Reads the lookup row's DateFinished value as Date?, so a row without a date
                ' yields Nothing just as the model branch does.
                result = LKTeacherViewModel.GetValue(Of Date?)("DateFinished")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.DateFinished
                ' DateFinished_Formatted and DateFinished_Visible are both computed from this
                ' value, so they are re-raised with it when ChangePropertyValue reports a change.
                If ChangePropertyValue(Of Date?)(ItemModel.DateFinished, value, "DateFinished") Then
                    RaisePropertyChanged("DateFinished")
                    RaisePropertyChanged("DateFinished_Formatted")
                    RaisePropertyChanged("DateFinished_Visible")
                End If
                PropertyModified(Of Date?)("DateFinished", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateFinished_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DateFinished", result) Then
                result = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            End If
            Return result
        End Get
    End Property

    Public Property DateFinished_IsChecked As Boolean
        Get
            Return DateFinished.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = DateFinished.HasValue
            ' Checking stamps today's date, with the time cut to midnight, through the
            ' DateFinished setter. Checking when a date is already set overwrites it with today.
            ' Unchecking clears it.
            If value Then
                DateFinished = DateTime.Now.Date
            Else
                DateFinished = Nothing
            End If
            RaisePropertyChanged("DateFinished_IsChecked")
            RaisePropertyChanged("DateFinished_Visible")
            ' Each toggle reaches PropertyModified twice: once inside the DateFinished setter for
            ' the date, and once here for the checkbox state.
            PropertyModified(Of Boolean)("DateFinished_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DateFinished_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user-code rule, ViewMode 0 hides an unset date. For example,
                    ' unchecking DateFinished_IsChecked in ViewMode 0 clears the date, raises
                    ' DateFinished_Visible, and the field disappears.
                    If ViewMode = 0 Then
                        If Not DateFinished.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DateFinished_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DateFinished")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DateFinished_ToolTip", "Enter Date Finished")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DateStarted_Formatted As String
        Get
            Dim result As String = ""
            ' Because the user override is consulted before the HasValue test, it can supply text
            ' even when DateStarted is Nothing. Only the built-in dd-MMM-yy path returns an empty
            ' string for a missing date.
            If Not UserGetFormattedValue("DateStarted", result) Then
                If DateStarted.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateStarted)
                End If
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblTeacher", "DateStarted")>
    Public Property DateStarted As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DateStarted.HasValue Then
                    result = ItemModel.DateStarted
                Else
                    result = Nothing
                End If
            ElseIf LKTeacherViewModel IsNot Nothing Then
                result = LKTeacherViewModel.GetValue(Of Date?)("DateStarted")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.DateStarted
                ' The date and its two derived properties are re-raised together, so a bound label
                ' and visibility stay in step with the stored value.
                If ChangePropertyValue(Of Date?)(ItemModel.DateStarted, value, "DateStarted") Then
                    RaisePropertyChanged("DateStarted")
                    RaisePropertyChanged("DateStarted_Formatted")
                    RaisePropertyChanged("DateStarted_Visible")
                End If
                PropertyModified(Of Date?)("DateStarted", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateStarted_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DateStarted", result) Then
                result = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            End If
            Return result
        End Get
    End Property

    Public Property DateStarted_IsChecked As Boolean
        Get
            Return DateStarted.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = DateStarted.HasValue
            If value Then
                ' Uses the same toggle as DateFinished_IsChecked. Neither setter compares
                ' DateStarted with DateFinished, so any pair of dates is accepted here.
                DateStarted = DateTime.Now.Date
            Else
                DateStarted = Nothing
            End If
            RaisePropertyChanged("DateStarted_IsChecked")
            RaisePropertyChanged("DateStarted_Visible")
            PropertyModified(Of Boolean)("DateStarted_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DateStarted_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode 0 hides an unset start date. In any other ViewMode the field stays
                    ' visible, so an empty date can still be entered.
                    If ViewMode = 0 Then
                        If Not DateStarted.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DateStarted_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DateStarted")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DateStarted_ToolTip", "Enter Date Started")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DBSCheck_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("DBSCheck", result) Then
                ' A user override can replace the text, and otherwise an unset DBSCheck formats to
                ' an empty string.
                If DBSCheck.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DBSCheck)
                End If
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSCheck")>
    Public Property DBSCheck As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DBSCheck.HasValue Then
                    result = ItemModel.DBSCheck
                Else
                    result = Nothing
                End If
            ElseIf LKTeacherViewModel IsNot Nothing Then
                ' The lookup fallback is keyed by DBSCheck, the same string used in the VSEditor
                ' attribute and the change notifications.
                result = LKTeacherViewModel.GetValue(Of Date?)("DBSCheck")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.DBSCheck
                ' Follows the same write path as the other nullable dates: capture the old value,
                ' write through ChangePropertyValue, raise the value with its Formatted and
                ' Visible companions, then report.
                If ChangePropertyValue(Of Date?)(ItemModel.DBSCheck, value, "DBSCheck") Then
                    RaisePropertyChanged("DBSCheck")
                    RaisePropertyChanged("DBSCheck_Formatted")
                    RaisePropertyChanged("DBSCheck_Visible")
                End If
                PropertyModified(Of Date?)("DBSCheck", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DBSCheck_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DBSCheck", result) Then
                ' The default label text is the column name unchanged, because no spaced form is
                ' supplied for this key.
                result = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            End If
            Return result
        End Get
    End Property

    Public Property DBSCheck_IsChecked As Boolean
        Get
            Return DBSCheck.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = DBSCheck.HasValue
            ' True writes today's date through DBSCheck, replacing any earlier date. False clears
            ' it. Both cases also report the date change through the DBSCheck setter.
            If value Then
                DBSCheck = DateTime.Now.Date
            Else
                DBSCheck = Nothing
            End If
            RaisePropertyChanged("DBSCheck_IsChecked")
            RaisePropertyChanged("DBSCheck_Visible")
            PropertyModified(Of Boolean)("DBSCheck_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DBSCheck_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' An unset DBSCheck is hidden only in ViewMode 0 when no user-code rule
                        ' applies.
                        If Not DBSCheck.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DBSCheck_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DBSCheck")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DBSCheck_ToolTip", "Enter DBSCheck")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 255 is declared on the attribute, and the setter does not enforce it.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public Property DBSCheckNotes As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(DBSCheckNotes Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DBSCheckNotes
            ElseIf LKTeacherViewModel IsNot Nothing Then
                result = LKTeacherViewModel.GetValue(Of String)("DBSCheckNotes")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' A Nothing value is ignored rather than clearing the notes. Assign an empty string to
            ' blank them.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DBSCheckNotes
                If ChangePropertyValue(Of String)(ItemModel.DBSCheckNotes, value, "DBSCheckNotes") Then
                    RaisePropertyChanged("DBSCheckNotes")
                End If
                ' Reported even when ChangePropertyValue found no change, with oldValue captured
                ' before the write.
                PropertyModified(Of String)("DBSCheckNotes", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DBSCheckNotes_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DBSCheckNotes", result) Then
                result = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DBSCheckNotes_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing and "" compare equal here, so in ViewMode 0 notes that were
                        ' never set and notes that were blanked are both hidden.
                        If DBSCheckNotes = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DBSCheckNotes_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DBSCheckNotes")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DBSCheckNotes_ToolTip", "Enter DBSCheck Notes")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 30 is declared on the attribute, and the setter does not check it.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public Property DBSCheckRef As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(DBSCheckRef Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DBSCheckRef
            ElseIf LKTeacherViewModel IsNot Nothing Then
                result = LKTeacherViewModel.GetValue(Of String)("DBSCheckRef")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' As with the other string columns, Nothing is dropped silently and an empty string is
            ' stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DBSCheckRef
                If ChangePropertyValue(Of String)(ItemModel.DBSCheckRef, value, "DBSCheckRef") Then
                    RaisePropertyChanged("DBSCheckRef")
                End If
                PropertyModified(Of String)("DBSCheckRef", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DBSCheckRef_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DBSCheckRef", result) Then
                result = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DBSCheckRef_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Hidden in ViewMode 0 when empty or Nothing, unless a user-code rule says
                        ' Show.
                        If DBSCheckRef = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DBSCheckRef_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DBSCheckRef")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DBSCheckRef_ToolTip", "Enter DBSCheck Ref")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DBSCheckSubmit_Formatted As String
        Get
            Dim result As String = ""
            ' Same rendering as the other dates: a user override first, else dd-MMM-yy in the
            ' current UI culture, and an empty string when unset.
            If Not UserGetFormattedValue("DBSCheckSubmit", result) Then
                If DBSCheckSubmit.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DBSCheckSubmit)
                End If
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public Property DBSCheckSubmit As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DBSCheckSubmit.HasValue Then
                    result = ItemModel.DBSCheckSubmit
                Else
                    result = Nothing
                End If
            ElseIf LKTeacherViewModel IsNot Nothing Then
                ' The lookup row supplies DBSCheckSubmit when no ItemModel is loaded, but writes
                ' are still ignored in that state.
                result = LKTeacherViewModel.GetValue(Of Date?)("DBSCheckSubmit")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.DBSCheckSubmit
                ' Formatted and Visible are re-raised only when ChangePropertyValue reports a
                ' change. PropertyModified below runs regardless.
                If ChangePropertyValue(Of Date?)(ItemModel.DBSCheckSubmit, value, "DBSCheckSubmit") Then
                    RaisePropertyChanged("DBSCheckSubmit")
                    RaisePropertyChanged("DBSCheckSubmit_Formatted")
                    RaisePropertyChanged("DBSCheckSubmit_Visible")
                End If
                PropertyModified(Of Date?)("DBSCheckSubmit", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DBSCheckSubmit_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DBSCheckSubmit", result) Then
                result = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return result
        End Get
    End Property

    Public Property DBSCheckSubmit_IsChecked As Boolean
        Get
            Return DBSCheckSubmit.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = DBSCheckSubmit.HasValue
            ' Same toggle as the other date checkboxes: True stamps today's date, False clears it.
            ' PropertyModified is reached twice, once for the date through the DBSCheckSubmit
            ' setter and once for the flag.
            If value Then
                DBSCheckSubmit = DateTime.Now.Date
            Else
                DBSCheckSubmit = Nothing
            End If
            RaisePropertyChanged("DBSCheckSubmit_IsChecked")
            RaisePropertyChanged("DBSCheckSubmit_Visible")
            ' The old flag comes from HasValue before the toggle, so checking an unset date
            ' reports False, and re-checking a set one reports True even though the date itself
            ' moved to today.
            PropertyModified(Of Boolean)("DBSCheckSubmit_IsChecked", oldValue, True)
        End Set
    End Property
#End Region ' Table : tblTeacher'
#End Region ' Record Properties

End Class
