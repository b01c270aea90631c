' Presents fields of a teacher record to a bound view as properties. Outside design mode, the
' field getters read from ItemModel when it is set, otherwise from LKTeacherViewModel by property
' name, and otherwise yield Nothing. Setters write only into ItemModel through
' ChangePropertyValue, raise change notifications for the field and for the companions computed
' from it, then report the old value to PropertyModified. The companion _Label, _ToolTip,
' _Formatted and _Visible properties let a user-level override win first and otherwise fall back
' to language strings or built-in rules. The _IsChecked setters assign through the main field
' setters, so the same notification and modification path runs underneath them.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeacherViewModel
    Implements IContactTypeViewModel, IActivityClientViewModel

    ''' <summary>
    ''' The registration-category flags below map the UserCodeCheckVisibility result for a literal
    ''' key. Hide gives False, while Show and Notspecified give True. Unlike the field _Visible
    ''' properties further down, they never look at ViewMode or at a stored value. Because the key
    ''' is a string literal and not NameOf, renaming the property leaves the lookup key unchanged.
    ''' </summary>
    Public ReadOnly Property EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means no user rule applies, so the option defaults to shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any enum value outside the three named cases hides the option rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same mapping as above; only a Hide result or an unnamed enum value hides this option.
    ''' </summary>
    Public ReadOnly Property EWCRegistrationCategory_YouthWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EWCRegistrationCategory_YouthWorker")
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
    Public ReadOnly Property EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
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
    Public ReadOnly Property EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EWCRegistrationCategory_IndependantSchoolTeacher")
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
    Public ReadOnly Property EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EWCRegistrationCategory_FELearningSupportWorker")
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
    Public ReadOnly Property EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EWCRegistrationCategory_SchoolLearningSupportWorker")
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
    Public ReadOnly Property EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EWCRegistrationCategory_AdultLearningPractitioners")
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
    ''' The key must match the user rule exactly as written, because the lookup is by this literal
    ''' string.
    ''' </summary>
    Public ReadOnly Property EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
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
    Public ReadOnly Property EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EWCRegistrationCategory_YouthSupportWorker")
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
    Public ReadOnly Property EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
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
    Public ReadOnly Property EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EWCRegistrationCategory_WorkBasedLearningPractitioner")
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
    Public ReadOnly Property EWCRegistrationCategory_FETeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EWCRegistrationCategory_FETeacher")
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
    ''' The user tooltip is looked up by NameOf(EWCRegistrationCategory), but the fallback language
    ''' key is the separate literal "EWCRegistrationCategory_ToolTip".
    ''' </summary>
    Public ReadOnly Property EWCRegistrationCategory_ToolTip As String
        Get
            Dim v As String = UserDefinedToolTip(NameOf(EWCRegistrationCategory))
            ' In VB a Nothing string compares equal to "", so a missing user tooltip and an empty
            ' one both fall back to the language string with its built-in default text.
            If v = "" Then v = XperiosLanguage.GetLanguageString("EWCRegistrationCategory_ToolTip", "Education Workforce Council Wales Registration Categories")

            Return v
        End Get
    End Property
    Public ReadOnly Property EWCRegistrationExpires_Formatted As String
        Get
            Dim v As String = ""
            ' UserGetFormattedValue fills v and returns True when a user-level format applies.
            ' Only on False is the built-in format used, and a null date then leaves the empty
            ' string.
            If UserGetFormattedValue(NameOf(EWCRegistrationExpires), v) = False Then
                If Me.EWCRegistrationExpires.HasValue Then
                    ' Gives a two-digit day, the month abbreviation of the current UI culture and
                    ' a two-digit year, joined by hyphens. The month text therefore changes with
                    ' the user's UI language.
                    v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EWCRegistrationExpires)
                End If
            End If

            Return v
        End Get
    End Property
    ''' <summary>
    ''' Nullable expiry date. The VSEditor attribute ties it to the tblTeacher column of the same
    ''' name. Changing it also refreshes the _Formatted and _Visible companions.
    ''' </summary>
    <VSEditor("tblTeacher", NameOf(EWCRegistrationExpires))>
    Public Property EWCRegistrationExpires As Date?
        Get
            ' Design mode returns a fixed date before ItemModel or LKTeacherViewModel is touched.
            ' CDate parses the literal under the current culture.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If

            If Me.ItemModel IsNot Nothing Then
                ' Both branches give back the stored value. A Nullable without a value comes out
                ' as Nothing.
                If Me.ItemModel.EWCRegistrationExpires.HasValue = True Then

                    Return Me.ItemModel.EWCRegistrationExpires
                Else

                    Return Nothing
                End If
            Else
                ' Without an ItemModel the value is read from LKTeacherViewModel by property name.
                ' With neither source the result is Nothing, which _IsChecked and _Visible treat
                ' as "no value".
                If (LKTeacherViewModel IsNot Nothing) Then

                    Return LKTeacherViewModel.GetValue(Of Date?)(NameOf(EWCRegistrationExpires))
                End If

                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            ' With no ItemModel the assignment is dropped: no change event and no PropertyModified
            ' call. This holds even though the getter may still show a value taken from
            ' LKTeacherViewModel.
            If Me.ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives what was stored before the write.
                Dim currentValue As Date? = Me.ItemModel.EWCRegistrationExpires
                ' Notifications fire only when ChangePropertyValue returns True. _Formatted and
                ' _Visible are raised as well because both are computed from this value.
                If Me.ChangePropertyValue(Me.ItemModel.EWCRegistrationExpires, value, NameOf(EWCRegistrationExpires)) = True Then
                    RaisePropertyChanged(NameOf(EWCRegistrationExpires))
                    RaisePropertyChanged(NameOf(EWCRegistrationExpires_Formatted))
                    RaisePropertyChanged(NameOf(EWCRegistrationExpires_Visible))
                End If

                ' PropertyModified runs whether or not ChangePropertyValue reported a change, so
                ' it also sees assignments of an equal value.
                Me.PropertyModified(NameOf(EWCRegistrationExpires), currentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A label from UserGetLabelDsc wins. Otherwise the language string keyed by the property name
    ''' is used, with the given text as its default.
    ''' </summary>
    Public ReadOnly Property EWCRegistrationExpires_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc(NameOf(EWCRegistrationExpires), v) = False Then
                v = XperiosLanguage.GetLanguageString(NameOf(EWCRegistrationExpires), "EWCRegistration Expires")
            End If

            Return v
        End Get
    End Property
    ''' <summary>
    ''' Checked means a date is present. The getter reads through EWCRegistrationExpires, so it
    ''' follows the same ItemModel, then LKTeacherViewModel, fallback.
    ''' </summary>
    Public Property EWCRegistrationExpires_IsChecked As Boolean
        Get
            Return (Me.EWCRegistrationExpires IsNot Nothing)
        End Get
        Set(value As Boolean)
            ' The prior presence flag, not the date, is what PropertyModified receives for the
            ' _IsChecked name.
            Dim hasValue = (Me.EWCRegistrationExpires IsNot Nothing)
            ' Checking stores today's date at midnight and replaces any date already there;
            ' unchecking stores Nothing. The main setter then raises its own notifications and
            ' PropertyModified, so one tick produces two PropertyModified calls under different
            ' names.
            Me.EWCRegistrationExpires = If(value, Date.Now.Date, CType(Nothing, Date?))

            ' Raised even when the main setter reported no change, so bound checkboxes always
            ' re-read the getter.
            Me.RaisePropertyChanged(NameOf(EWCRegistrationExpires_IsChecked))
            Me.RaisePropertyChanged(NameOf(EWCRegistrationExpires_Visible))
            Me.PropertyModified(NameOf(EWCRegistrationExpires_IsChecked), hasValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Example: with no user rule and ViewMode NewOrUpdate, a null expiry gives False and a stored
    ''' date gives True. In any other view mode, Notspecified gives True even when the date is null.
    ''' </summary>
    Public ReadOnly Property EWCRegistrationExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EWCRegistrationExpires))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NewOrUpdate) Then
                        'only show if it has a value on an Existing record (e.g. do not include editors when creating a NEW record)
                        If Me.EWCRegistrationExpires Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The user tooltip wins when it is non-empty; otherwise the language string for the literal
    ''' _ToolTip key is used.
    ''' </summary>
    Public ReadOnly Property EWCRegistrationExpires_ToolTip As String
        Get
            Dim v As String = UserDefinedToolTip(NameOf(EWCRegistrationExpires))
            If v = "" Then v = XperiosLanguage.GetLanguageString("EWCRegistrationExpires_ToolTip", "Education Workforce Council Wales Registration Expires")

            Return v
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid whose setter also refreshes Faculty_FacultyLK, so a view bound to the lookup
    ''' item stays in step with the raw value.
    ''' </summary>
    <VSEditor("tblTeacher", NameOf(Faculty))>
    Public Property Faculty As Guid?
        Get
            ' Design mode returns a fixed parsed Guid before any model access.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.Faculty.HasValue = True Then

                    Return Me.ItemModel.Faculty
                Else

                    Return Nothing
                End If
            Else
                ' Falls back to LKTeacherViewModel only when no ItemModel is attached. The Guid
                ' comes back as Nothing when neither source exists.
                If (LKTeacherViewModel IsNot Nothing) Then

                    Return LKTeacherViewModel.GetValue(Of Guid?)(NameOf(Faculty))
                End If

                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Writes are ignored without an ItemModel, in the same way as the other field setters.
            If Me.ItemModel IsNot Nothing Then
                Dim currentValue As Guid? = Me.ItemModel.Faculty
                ' Faculty_Visible is refreshed because, in NewOrUpdate mode, it depends on whether
                ' a value is set.
                If Me.ChangePropertyValue(Me.ItemModel.Faculty, value, NameOf(Faculty)) = True Then
                    RaisePropertyChanged(NameOf(Faculty))
                    RaisePropertyChanged(NameOf(Faculty_Visible))
                    RaisePropertyChanged(NameOf(Faculty_FacultyLK))
                End If

                ' Called even when no change was reported; currentValue holds the Guid as it was
                ' before the write.
                Me.PropertyModified(NameOf(Faculty), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Faculty_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc(NameOf(Faculty), v) = False Then
                v = XperiosLanguage.GetLanguageString(NameOf(Faculty), "Faculty")
            End If

            Return v
        End Get
    End Property
    ''' <summary>
    ''' Checked simply means Faculty is not Nothing.
    ''' </summary>
    Public Property Faculty_IsChecked As Boolean
        Get
            Return (Me.Faculty IsNot Nothing)
        End Get
        Set(value As Boolean)
            Dim hasValue = (Me.Faculty IsNot Nothing)
            ' Unchecking clears Faculty through its setter, which raises the field notifications
            ' and calls PropertyModified.
            If (value = False) Then
                Me.Faculty = Nothing
            Else
                ' With an empty AvailableFacultyLK a message is shown and Faculty is left as it
                ' was. The getter therefore keeps reporting the old state even though the box was
                ' ticked, and the notifications below make bindings re-read it.
                If Me.AvailableFacultyLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Faculty_Label, "No 'Facultys' found. Please close this form and define at least one 'Faculty' in order to select this option")
                Else
                    ' Checking always picks the first entry of AvailableFacultyLK and assigns it
                    ' through Faculty_FacultyLK, not through Faculty directly. It replaces any
                    ' earlier selection.
                    Me.Faculty_FacultyLK = AvailableFacultyLK(0)
                    RaisePropertyChanged(NameOf(Faculty_FacultyLK))
                End If
            End If

            ' Raised on every path, including the empty-list path where nothing changed.
            Me.RaisePropertyChanged(NameOf(Faculty_IsChecked))
            Me.RaisePropertyChanged(NameOf(Faculty_Visible))
            ' Records the presence flag from before the change under the _IsChecked name.
            Me.PropertyModified(NameOf(Faculty_IsChecked), hasValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Same rule as the date fields: with no user rule, a null Faculty is hidden only while
    ''' ViewMode is NewOrUpdate. Show forces the editor visible regardless of the value.
    ''' </summary>
    Public ReadOnly Property Faculty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Faculty))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NewOrUpdate) Then
                        'only show if it has a value on an Existing record (e.g. do not include editors when creating a NEW record)
                        If Me.Faculty Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The fallback text comes from the literal "Faculty_ToolTip" language key.
    ''' </summary>
    Public ReadOnly Property Faculty_ToolTip As String
        Get
            Dim v As String = UserDefinedToolTip(NameOf(Faculty))
            If v = "" Then v = XperiosLanguage.GetLanguageString("Faculty_ToolTip", "Enter Faculty")

            Return v
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable Boolean, so "Return Nothing" in this getter yields False. Both design mode and
    ''' the case with neither ItemModel nor LKTeacherViewModel therefore read as False.
    ''' </summary>
    <VSEditor("tblTeacher", NameOf(FacultyManager))>
    Public Property FacultyManager As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If

            If Me.ItemModel IsNot Nothing Then

                Return Me.ItemModel.FacultyManager
            Else
                If (LKTeacherViewModel IsNot Nothing) Then

                    ' Read with GetValue(Of Boolean) to match the non-nullable type of this
                    ' property.
                    Return LKTeacherViewModel.GetValue(Of Boolean)(NameOf(FacultyManager))
                End If

                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim currentValue As Boolean = Me.ItemModel.FacultyManager
                ' Only FacultyManager itself is re-raised. FacultyManager_Visible does not read
                ' the value, so nothing else needs refreshing.
                If Me.ChangePropertyValue(Me.ItemModel.FacultyManager, value, NameOf(FacultyManager)) = True Then
                    RaisePropertyChanged(NameOf(FacultyManager))

                End If

                ' PropertyModified receives the Boolean as it was before the write, whether or not
                ' it changed.
                Me.PropertyModified(NameOf(FacultyManager), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property FacultyManager_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc(NameOf(FacultyManager), v) = False Then
                v = XperiosLanguage.GetLanguageString(NameOf(FacultyManager), "Faculty Manager")
            End If

            Return v
        End Get
    End Property
    ''' <summary>
    ''' Unlike the nullable fields, Notspecified returns True here whatever ViewMode is. A Boolean
    ''' has no null state for the NewOrUpdate rule to test.
    ''' </summary>
    Public ReadOnly Property FacultyManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FacultyManager))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim md = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FacultyManager_ToolTip As String
        Get
            Dim v As String = UserDefinedToolTip(NameOf(FacultyManager))
            If v = "" Then v = XperiosLanguage.GetLanguageString("FacultyManager_ToolTip", "Enter Faculty Manager")

            Return v
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid handled like Faculty. Its setter refreshes JobRole_Visible and the lookup-side
    ''' JobRole_JobRoleLK.
    ''' </summary>
    <VSEditor("tblTeacher", NameOf(JobRole))>
    Public Property JobRole As Guid?
        Get
            ' Design mode returns a fixed parsed Guid before any model access.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.JobRole.HasValue = True Then

                    Return Me.ItemModel.JobRole
                Else

                    Return Nothing
                End If
            Else
                If (LKTeacherViewModel IsNot Nothing) Then

                    Return LKTeacherViewModel.GetValue(Of Guid?)(NameOf(JobRole))
                End If

                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim currentValue As Guid? = Me.ItemModel.JobRole
                ' Notifications follow only a reported change, but PropertyModified below runs
                ' either way.
                If Me.ChangePropertyValue(Me.ItemModel.JobRole, value, NameOf(JobRole)) = True Then
                    RaisePropertyChanged(NameOf(JobRole))
                    RaisePropertyChanged(NameOf(JobRole_Visible))
                    RaisePropertyChanged(NameOf(JobRole_JobRoleLK))
                End If

                Me.PropertyModified(NameOf(JobRole), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property JobRole_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc(NameOf(JobRole), v) = False Then
                v = XperiosLanguage.GetLanguageString(NameOf(JobRole), "Job Role")
            End If

            Return v
        End Get
    End Property
    ''' <summary>
    ''' Checked means JobRole holds a value from ItemModel or, failing that, from
    ''' LKTeacherViewModel.
    ''' </summary>
    Public Property JobRole_IsChecked As Boolean
        Get
            Return (Me.JobRole IsNot Nothing)
        End Get
        Set(value As Boolean)
            Dim hasValue = (Me.JobRole IsNot Nothing)
            If (value = False) Then
                Me.JobRole = Nothing
            Else
                ' An empty AvailableJobRoleLK leaves JobRole unchanged and shows a message. The
                ' box therefore reads back as unchecked once bindings refresh.
                If Me.AvailableJobRoleLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & JobRole_Label, "No 'Job Roles' found. Please close this form and define at least one 'Job Role' in order to select this option")
                Else
                    ' Always selects the first available entry through JobRole_JobRoleLK,
                    ' overwriting any current job role.
                    Me.JobRole_JobRoleLK = AvailableJobRoleLK(0)
                    RaisePropertyChanged(NameOf(JobRole_JobRoleLK))
                End If
            End If

            ' Raised on every path so the checkbox and editor visibility re-evaluate even when
            ' nothing was assigned.
            Me.RaisePropertyChanged(NameOf(JobRole_IsChecked))
            Me.RaisePropertyChanged(NameOf(JobRole_Visible))
            Me.PropertyModified(NameOf(JobRole_IsChecked), hasValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Example: with no user rule and ViewMode NewOrUpdate, a null JobRole gives False. Once a role
    ''' is picked, the JobRole setter raises JobRole_Visible and it becomes True.
    ''' </summary>
    Public ReadOnly Property JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(JobRole))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NewOrUpdate) Then
                        'only show if it has a value on an Existing record (e.g. do not include editors when creating a NEW record)
                        If Me.JobRole Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The fallback text comes from the literal "JobRole_ToolTip" language key.
    ''' </summary>
    Public ReadOnly Property JobRole_ToolTip As String
        Get
            Dim v As String = UserDefinedToolTip(NameOf(JobRole))
            If v = "" Then v = XperiosLanguage.GetLanguageString("JobRole_ToolTip", "Enter Job Role")

            Return v
        End Get
    End Property
    ''' <summary>
    ''' Same formatting path as EWCRegistrationExpires_Formatted. A user format wins; otherwise a
    ''' present date is rendered in the current UI culture and a null date gives "".
    ''' </summary>
    Public ReadOnly Property LastObservation_Formatted As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue(NameOf(LastObservation), v) = False Then
                If Me.LastObservation.HasValue Then
                    v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastObservation)
                End If
            End If

            Return v
        End Get
    End Property
    ''' <summary>
    ''' Nullable date in the tblTeacher column of the same name. Its setter refreshes the _Formatted
    ''' and _Visible companions.
    ''' </summary>
    <VSEditor("tblTeacher", NameOf(LastObservation))>
    Public Property LastObservation As Date?
        Get
            ' Design mode returns a fixed date parsed with the current culture.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If

            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.LastObservation.HasValue = True Then

                    Return Me.ItemModel.LastObservation
                Else

                    Return Nothing
                End If
            Else
                If (LKTeacherViewModel IsNot Nothing) Then

                    Return LKTeacherViewModel.GetValue(Of Date?)(NameOf(LastObservation))
                End If

                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            ' Without an ItemModel the assignment has no effect and raises nothing.
            If Me.ItemModel IsNot Nothing Then
                Dim currentValue As Date? = Me.ItemModel.LastObservation
                If Me.ChangePropertyValue(Me.ItemModel.LastObservation, value, NameOf(LastObservation)) = True Then
                    RaisePropertyChanged(NameOf(LastObservation))
                    RaisePropertyChanged(NameOf(LastObservation_Formatted))
                    RaisePropertyChanged(NameOf(LastObservation_Visible))
                End If

                ' Runs after the notifications, with the value captured before
                ' ChangePropertyValue.
                Me.PropertyModified(NameOf(LastObservation), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LastObservation_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc(NameOf(LastObservation), v) = False Then
                v = XperiosLanguage.GetLanguageString(NameOf(LastObservation), "Last Observation")
            End If

            Return v
        End Get
    End Property
    ''' <summary>
    ''' The getter reflects presence only; the date itself is read through LastObservation.
    ''' </summary>
    Public Property LastObservation_IsChecked As Boolean
        Get
            Return (Me.LastObservation IsNot Nothing)
        End Get
        Set(value As Boolean)
            Dim hasValue = (Me.LastObservation IsNot Nothing)
            ' Checking overwrites any stored date with today at midnight; unchecking stores
            ' Nothing. Both go through the LastObservation setter.
            Me.LastObservation = If(value, Date.Now.Date, CType(Nothing, Date?))

            Me.RaisePropertyChanged(NameOf(LastObservation_IsChecked))
            Me.RaisePropertyChanged(NameOf(LastObservation_Visible))
            Me.PropertyModified(NameOf(LastObservation_IsChecked), hasValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Hidden by default only when ViewMode is NewOrUpdate and no date is stored; any other view
    ''' mode shows it unless a user rule says Hide.
    ''' </summary>
    Public ReadOnly Property LastObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LastObservation))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NewOrUpdate) Then
                        'only show if it has a value on an Existing record (e.g. do not include editors when creating a NEW record)
                        If Me.LastObservation Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The user tooltip wins when it is non-empty, with the literal _ToolTip language key as
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property LastObservation_ToolTip As String
        Get
            Dim v As String = UserDefinedToolTip(NameOf(LastObservation))
            If v = "" Then v = XperiosLanguage.GetLanguageString("LastObservation_ToolTip", "Enter Last Observation")

            Return v
        End Get
    End Property
    ''' <summary>
    ''' Separate field from LastObservation with its own user-format key. An empty result means no
    ''' user format and no stored date.
    ''' </summary>
    Public ReadOnly Property LastObservation1_Formatted As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue(NameOf(LastObservation1), v) = False Then
                If Me.LastObservation1.HasValue Then
                    v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastObservation1)
                End If
            End If

            Return v
        End Get
    End Property
    ''' <summary>
    ''' Independent nullable date column, handled exactly like LastObservation but keyed by its own
    ''' name everywhere.
    ''' </summary>
    <VSEditor("tblTeacher", NameOf(LastObservation1))>
    Public Property LastObservation1 As Date?
        Get
            ' Fixed design-mode date, parsed with the current culture.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If

            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.LastObservation1.HasValue = True Then

                    Return Me.ItemModel.LastObservation1
                Else

                    Return Nothing
                End If
            Else
                If (LKTeacherViewModel IsNot Nothing) Then

                    Return LKTeacherViewModel.GetValue(Of Date?)(NameOf(LastObservation1))
                End If

                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            ' Ignored without an ItemModel; otherwise notifications depend on the result of
            ' ChangePropertyValue.
            If Me.ItemModel IsNot Nothing Then
                Dim currentValue As Date? = Me.ItemModel.LastObservation1
                If Me.ChangePropertyValue(Me.ItemModel.LastObservation1, value, NameOf(LastObservation1)) = True Then
                    RaisePropertyChanged(NameOf(LastObservation1))
                    RaisePropertyChanged(NameOf(LastObservation1_Formatted))
                    RaisePropertyChanged(NameOf(LastObservation1_Visible))
                End If

                Me.PropertyModified(NameOf(LastObservation1), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LastObservation1_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc(NameOf(LastObservation1), v) = False Then
                v = XperiosLanguage.GetLanguageString(NameOf(LastObservation1), "Last Observation 1")
            End If

            Return v
        End Get
    End Property
    Public Property LastObservation1_IsChecked As Boolean
        Get
            Return (Me.LastObservation1 IsNot Nothing)
        End Get
        Set(value As Boolean)
            Dim hasValue = (Me.LastObservation1 IsNot Nothing)
            ' Checking stamps today's date at midnight, replacing any existing value; unchecking
            ' clears the value.
            Me.LastObservation1 = If(value, Date.Now.Date, CType(Nothing, Date?))

            Me.RaisePropertyChanged(NameOf(LastObservation1_IsChecked))
            Me.RaisePropertyChanged(NameOf(LastObservation1_Visible))
            Me.PropertyModified(NameOf(LastObservation1_IsChecked), hasValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Example: NewOrUpdate with a null LastObservation1 and no user rule gives False; a stored
    ''' date or any other view mode gives True.
    ''' </summary>
    Public ReadOnly Property LastObservation1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LastObservation1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NewOrUpdate) Then
                        'only show if it has a value on an Existing record (e.g. do not include editors when creating a NEW record)
                        If Me.LastObservation1 Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LastObservation1_ToolTip As String
        Get
            Dim v As String = UserDefinedToolTip(NameOf(LastObservation1))
            If v = "" Then v = XperiosLanguage.GetLanguageString("LastObservation1_ToolTip", "Enter Last Observation 1")

            Return v
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid whose setter also refreshes LineManager_TeacherLK alongside
    ''' LineManager_Visible.
    ''' </summary>
    <VSEditor("tblTeacher", NameOf(LineManager))>
    Public Property LineManager As Guid?
        Get
            ' Design mode returns a fixed parsed Guid before any model access.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.LineManager.HasValue = True Then

                    Return Me.ItemModel.LineManager
                Else

                    Return Nothing
                End If
            Else
                ' Read from LKTeacherViewModel when no ItemModel is attached; otherwise Nothing.
                If (LKTeacherViewModel IsNot Nothing) Then

                    Return LKTeacherViewModel.GetValue(Of Guid?)(NameOf(LineManager))
                End If

                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Without an ItemModel nothing is written and no notification is raised.
            If Me.ItemModel IsNot Nothing Then
                Dim currentValue As Guid? = Me.ItemModel.LineManager
                ' LineManager_TeacherLK is raised only when ChangePropertyValue reports a change,
                ' so the lookup-side view is not refreshed on equal assignments.
                If Me.ChangePropertyValue(Me.ItemModel.LineManager, value, NameOf(LineManager)) = True Then
                    RaisePropertyChanged(NameOf(LineManager))
                    RaisePropertyChanged(NameOf(LineManager_Visible))
                    RaisePropertyChanged(NameOf(LineManager_TeacherLK))
                End If

                Me.PropertyModified(NameOf(LineManager), currentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A label from UserGetLabelDsc takes precedence over the language string keyed by the property
    ''' name.
    ''' </summary>
    Public ReadOnly Property LineManager_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc(NameOf(LineManager), v) = False Then
                v = XperiosLanguage.GetLanguageString(NameOf(LineManager), "Line Manager")
            End If

            Return v
        End Get
    End Property
End Class
