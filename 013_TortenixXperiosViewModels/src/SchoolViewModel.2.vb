' Exposes the columns of a school record (tblSchool) to a data-bound view, giving each column a
' group of properties: the value, a label, a tooltip and a visibility flag. Nullable columns also
' get an IsChecked toggle, and one date column gets a formatted text. Each value getter reads the
' loaded ItemModel first, then falls back to the LKSchoolViewModel row by column name, and
' otherwise returns Nothing; design mode returns fixed literals instead. Setters write only into
' ItemModel through ChangePropertyValue, raise notifications for the value and for the properties
' derived from it, then report the old value to PropertyModified. Labels, tooltips, visibility and
' formatting each ask a user hook first and fall back to XperiosLanguage strings or ViewMode
' rules.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SchoolViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

    '------------------------------------------------------------------------------------
    '--- Last Confirm Diary Notification
    '--- Last Confirm Diary Notification
    '------------------------------------------------------------------------------------
    <VSEditor("tblSchool", "LastConfirmDiaryNotification")>
    Public Property LastConfirmDiaryNotification As Date?
        Get
            ' In design mode the getter returns a fixed literal without touching ItemModel or
            ' LKSchoolViewModel, so the view can render when neither is loaded. Visual Basic
            ' converts the string implicitly to the Date? result.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                ' ItemModel takes priority. The LKSchoolViewModel row is read by column name only
                ' when ItemModel is Nothing. With neither present the result is an empty Date?.
                If Not ItemModel Is Nothing Then
                    ' An empty column explicitly returns Nothing, which gives the same empty Date?
                    ' as returning the model's value.
                    If ItemModel.LastConfirmDiaryNotification.HasValue Then
                        Return ItemModel.LastConfirmDiaryNotification
                    Else
                        Return Nothing
                    End If
                ElseIf Not LKSchoolViewModel Is Nothing Then
                    Return LKSchoolViewModel.GetValue(Of Date?)("LastConfirmDiaryNotification")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Date?)
            ' Writes go only to ItemModel. When only LKSchoolViewModel is present, the assignment
            ' is dropped with no notification and no PropertyModified call.
            If Not ItemModel Is Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the value that was replaced rather than the new one.
                Dim tmpPreviousValue = ItemModel.LastConfirmDiaryNotification
                ' Notifications fire only when ChangePropertyValue returns True. _Visible is
                ' included because in Search mode the visibility depends on whether a date exists.
                If ChangePropertyValue(ItemModel.LastConfirmDiaryNotification, Value, "LastConfirmDiaryNotification") Then
                    RaisePropertyChanged("LastConfirmDiaryNotification")
                    RaisePropertyChanged("LastConfirmDiaryNotification_Formatted")
                    RaisePropertyChanged("LastConfirmDiaryNotification_Visible")
                End If
                ' This runs even when ChangePropertyValue returned False, so assigning the same
                ' date twice still reports, with the unchanged value as the previous one.
                PropertyModified(Of Date?)("LastConfirmDiaryNotification", tmpPreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LastConfirmDiaryNotification_Label As String
        Get
            Dim tmpOut As String = ""
            ' UserGetLabelDsc fills tmpOut by reference and returns True when a user-defined label
            ' exists. Otherwise the language lookup supplies the text, with the English wording as
            ' its default.
            If Not UserGetLabelDsc("LastConfirmDiaryNotification", tmpOut) Then
                tmpOut = XperiosLanguage.GetLanguageString("LastConfirmDiaryNotification", "Last Confirm Diary Notification")
            End If
            Return tmpOut
        End Get
    End Property
    Public Property LastConfirmDiaryNotification_IsChecked As Boolean
        Get
            ' A checkbox bound here is ticked exactly when the date has a value, from whichever
            ' source the getter used.
            Return (LastConfirmDiaryNotification.HasValue)
        End Get
        Set(ByVal Value As Boolean)
            ' The previous state is read through the public property, so it can come from the
            ' LKSchoolViewModel row as well as from ItemModel.
            Dim tmpPreviousValue = LastConfirmDiaryNotification.HasValue
            If (Value) Then
                ' Ticking stores today's date with the time dropped, and overwrites an earlier
                ' date if one was already set. Unticking clears the date. Both paths go through
                ' the property setter, so they change nothing when ItemModel is Nothing.
                LastConfirmDiaryNotification = Date.Now.Date
            Else
                LastConfirmDiaryNotification = Nothing
            End If
            ' These notifications and the PropertyModified call run unconditionally, even if the
            ' underlying setter stored nothing.
            RaisePropertyChanged("LastConfirmDiaryNotification_IsChecked")
            RaisePropertyChanged("LastConfirmDiaryNotification_Visible")
            PropertyModified(Of Boolean)("LastConfirmDiaryNotification_IsChecked", tmpPreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property LastConfirmDiaryNotification_Visible As Boolean
        Get
            ' User code decides first, and its Hide or Show answer is final. On Notspecified the
            ' field shows, except in Search mode, where an empty value hides it. For example,
            ' Search mode with no date gives False, and Search mode with a date gives True.
            Select Case UserCodeCheckVisibility("LastConfirmDiaryNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If Not Me.LastConfirmDiaryNotification.HasValue Then Return False
                    End If
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value that none of the three
            ' Case arms handles.
            Return False
        End Get
    End Property
    Public ReadOnly Property LastConfirmDiaryNotification_ToolTip As String
        Get
            Dim tmpOut As String = UserDefinedToolTip("LastConfirmDiaryNotification")
            ' Visual Basic's string = treats Nothing as equal to "", so a Nothing from
            ' UserDefinedToolTip also falls back to the language string keyed by the property name
            ' plus _ToolTip.
            If tmpOut = "" Then
                tmpOut = XperiosLanguage.GetLanguageString("LastConfirmDiaryNotification_ToolTip", "Enter Last Confirm Diary Notification")
            End If
            Return tmpOut
        End Get
    End Property

    '------------------------------------------------------------------------------------
    '--- Last SLA Notification
    '--- Last SLA Notification
    '------------------------------------------------------------------------------------
    <VSEditor("tblSchool", "LastSLANotification")>
    Public Property LastSLANotification As Date?
        Get
            ' The source order matches the other date column: design-mode literal, then ItemModel,
            ' then the LKSchoolViewModel column, then an empty Date?.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                If Not ItemModel Is Nothing Then
                    If ItemModel.LastSLANotification.HasValue Then
                        Return ItemModel.LastSLANotification
                    Else
                        Return Nothing
                    End If
                ElseIf Not LKSchoolViewModel Is Nothing Then
                    Return LKSchoolViewModel.GetValue(Of Date?)("LastSLANotification")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Date?)
            If Not ItemModel Is Nothing Then
                Dim tmpPreviousValue = ItemModel.LastSLANotification
                ' _Formatted is raised because LastSLANotification_Formatted recomputes its text
                ' from this value on every read.
                If ChangePropertyValue(ItemModel.LastSLANotification, Value, "LastSLANotification") Then
                    RaisePropertyChanged("LastSLANotification")
                    RaisePropertyChanged("LastSLANotification_Formatted")
                    RaisePropertyChanged("LastSLANotification_Visible")
                End If
                ' Called whether or not a change occurred, with the pre-assignment value from
                ' ItemModel.
                PropertyModified(Of Date?)("LastSLANotification", tmpPreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LastSLANotification_Formatted As String
        Get
            Dim tmpOut As String = ""
            ' UserGetFormattedValue can supply the whole text and return True, in which case the
            ' built-in format is skipped.
            If Not UserGetFormattedValue("LastSLANotification", tmpOut) Then
                ' The built-in pattern gives a two-digit day, an abbreviated month name and a
                ' two-digit year, joined by hyphens. The month name comes from the UI culture, not
                ' the formatting culture, so it follows the user's display language. An empty date
                ' leaves tmpOut as "".
                If Me.LastSLANotification.HasValue Then tmpOut = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LastSLANotification)
            End If
            Return tmpOut
        End Get
    End Property
    Public ReadOnly Property LastSLANotification_Label As String
        Get
            Dim tmpOut As String = ""
            If Not UserGetLabelDsc("LastSLANotification", tmpOut) Then
                ' The fallback text is only the default passed to the language lookup; a
                ' translated string for the key replaces it.
                tmpOut = XperiosLanguage.GetLanguageString("LastSLANotification", "Last SLANotification")
            End If
            Return tmpOut
        End Get
    End Property
    Public Property LastSLANotification_IsChecked As Boolean
        Get
            ' Mirrors HasValue, so the checkbox follows the date however the date was set.
            Return (LastSLANotification.HasValue)
        End Get
        Set(ByVal Value As Boolean)
            Dim tmpPreviousValue = LastSLANotification.HasValue
            If (Value) Then
                ' Ticking always stores today at midnight, even if a date was already present;
                ' unticking clears the column through the setter above.
                LastSLANotification = Date.Now.Date
            Else
                LastSLANotification = Nothing
            End If
            RaisePropertyChanged("LastSLANotification_IsChecked")
            ' _Visible is refreshed because, in Search mode, ticking or unticking moves the field
            ' between shown and hidden.
            RaisePropertyChanged("LastSLANotification_Visible")
            PropertyModified(Of Boolean)("LastSLANotification_IsChecked", tmpPreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property LastSLANotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastSLANotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' In Search mode an unset date hides the field, so only columns with a
                        ' value are offered as criteria.
                        If Not Me.LastSLANotification.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property LastSLANotification_ToolTip As String
        Get
            Dim tmpOut As String = UserDefinedToolTip("LastSLANotification")
            ' Both an empty and a Nothing tooltip from user code take the language fallback.
            If tmpOut = "" Then
                tmpOut = XperiosLanguage.GetLanguageString("LastSLANotification_ToolTip", "Enter Last SLANotification")
            End If
            Return tmpOut
        End Get
    End Property

    '------------------------------------------------------------------------------------
    '--- Local Authority
    '--- Local Authority
    '------------------------------------------------------------------------------------
    <VSEditor("tblSchool", "LocalAuthority")>
    Public Property LocalAuthority As Guid?
        Get
            ' For this Guid? column, design mode returns a GUID parsed from a constant literal,
            ' again bypassing both data sources.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    If ItemModel.LocalAuthority.HasValue Then
                        Return ItemModel.LocalAuthority
                    Else
                        Return Nothing
                    End If
                ElseIf Not LKSchoolViewModel Is Nothing Then
                    ' The lookup row is queried with the column name and typed as Guid?, so a
                    ' missing value stays empty.
                    Return LKSchoolViewModel.GetValue(Of Guid?)("LocalAuthority")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim tmpPreviousValue = ItemModel.LocalAuthority
                ' Besides the key itself, bindings to LocalAuthority_LocalAuthorityLK are told to
                ' refresh, along with visibility.
                If ChangePropertyValue(ItemModel.LocalAuthority, Value, "LocalAuthority") Then
                    RaisePropertyChanged("LocalAuthority")
                    RaisePropertyChanged("LocalAuthority_Visible")
                    RaisePropertyChanged("LocalAuthority_LocalAuthorityLK")
                End If
                ' Reports with the key that ItemModel held before ChangePropertyValue ran.
                PropertyModified(Of Guid?)("LocalAuthority", tmpPreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LocalAuthority_Label As String
        Get
            Dim tmpOut As String = ""
            ' A user-defined label from UserGetLabelDsc overrides the language string. The same
            ' label is also reused in the selection message of the IsChecked setter.
            If Not UserGetLabelDsc("LocalAuthority", tmpOut) Then
                tmpOut = XperiosLanguage.GetLanguageString("LocalAuthority", "Local Authority")
            End If
            Return tmpOut
        End Get
    End Property
    Public Property LocalAuthority_IsChecked As Boolean
        Get
            Return (LocalAuthority.HasValue)
        End Get
        Set(ByVal Value As Boolean)
            ' Read through the public getter, so it reflects the lookup row when ItemModel is
            ' absent.
            Dim tmpPreviousValue = LocalAuthority.HasValue
            ' Unticking clears the key directly through the LocalAuthority setter.
            If (Value = False) Then
                LocalAuthority = Nothing
            Else
                ' Ticking with an empty AvailableLocalAuthorityLK shows a message and assigns
                ' nothing, so the key keeps its old value.
                If AvailableLocalAuthorityLK.Count = 0 Then
                    DisplayMessage("Select " & LocalAuthority_Label, "No 'Local Authoritys' found. Please close this form and define at least one 'Local Authority' in order to select this option")
                Else
                    ' Otherwise the first available entry is assigned through
                    ' LocalAuthority_LocalAuthorityLK, not through LocalAuthority. Re-ticking
                    ' after a clear therefore picks index 0 again, not the earlier choice, and
                    ' ticking while a value exists also replaces it with index 0.
                    LocalAuthority_LocalAuthorityLK = AvailableLocalAuthorityLK(0)
                    RaisePropertyChanged("LocalAuthority_LocalAuthorityLK")
                End If
            End If
            ' Raised on every path, including the empty-list path, so a bound control re-reads
            ' IsChecked, which then still reflects the unchanged key.
            RaisePropertyChanged("LocalAuthority_IsChecked")
            RaisePropertyChanged("LocalAuthority_Visible")
            PropertyModified(Of Boolean)("LocalAuthority_IsChecked", tmpPreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property LocalAuthority_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' An unset authority is hidden in Search mode; every other mode shows it
                        ' when user code leaves visibility unspecified.
                        If Not Me.LocalAuthority.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property LocalAuthority_ToolTip As String
        Get
            ' A user-defined tooltip wins; otherwise the language string supplies it.
            Dim tmpOut As String = UserDefinedToolTip("LocalAuthority")
            If tmpOut = "" Then
                tmpOut = XperiosLanguage.GetLanguageString("LocalAuthority_ToolTip", "Enter Local Authority")
            End If
            Return tmpOut
        End Get
    End Property

    '------------------------------------------------------------------------------------
    '--- Manager
    '--- Manager
    '------------------------------------------------------------------------------------
    <VSEditor("tblSchool", "Manager")>
    Public Property Manager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    If ItemModel.Manager.HasValue Then
                        Return ItemModel.Manager
                    Else
                        Return Nothing
                    End If
                ElseIf Not LKSchoolViewModel Is Nothing Then
                    ' Falls back to the lookup row's Manager column when no ItemModel is loaded.
                    Return LKSchoolViewModel.GetValue(Of Guid?)("Manager")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim tmpPreviousValue = ItemModel.Manager
                ' The lookup notification here is Manager_TeacherLK, so this key is presented
                ' through the teacher selection rather than a list named after the column.
                If ChangePropertyValue(ItemModel.Manager, Value, "Manager") Then
                    RaisePropertyChanged("Manager")
                    RaisePropertyChanged("Manager_Visible")
                    RaisePropertyChanged("Manager_TeacherLK")
                End If
                ' Reports the previous Manager key even when the value did not change.
                PropertyModified(Of Guid?)("Manager", tmpPreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Manager_Label As String
        Get
            Dim tmpOut As String = ""
            If Not UserGetLabelDsc("Manager", tmpOut) Then
                tmpOut = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return tmpOut
        End Get
    End Property
    Public Property Manager_IsChecked As Boolean
        Get
            Return (Manager.HasValue)
        End Get
        Set(ByVal Value As Boolean)
            Dim tmpPreviousValue = Manager.HasValue
            If (Value = False) Then
                Manager = Nothing
            Else
                ' The empty-list check uses AvailableTeacherLK. The message title is built from
                ' Manager_Label, so a user-defined label appears there too.
                If AvailableTeacherLK.Count = 0 Then
                    DisplayMessage("Select " & Manager_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
                Else
                    ' The first teacher in AvailableTeacherLK becomes the selection. Its order
                    ' therefore decides which manager a fresh tick selects.
                    Manager_TeacherLK = AvailableTeacherLK(0)
                    RaisePropertyChanged("Manager_TeacherLK")
                End If
            End If
            RaisePropertyChanged("Manager_IsChecked")
            RaisePropertyChanged("Manager_Visible")
            ' Reports the checkbox's previous state, taken before either branch ran.
            PropertyModified(Of Boolean)("Manager_IsChecked", tmpPreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' In Search mode a school with no manager set hides this field.
                        If Not Me.Manager.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Manager_ToolTip As String
        Get
            Dim tmpOut As String = UserDefinedToolTip("Manager")
            If tmpOut = "" Then
                tmpOut = XperiosLanguage.GetLanguageString("Manager_ToolTip", "Enter Manager")
            End If
            Return tmpOut
        End Get
    End Property

    '------------------------------------------------------------------------------------
    '--- Prospectus
    '--- Prospectus
    '------------------------------------------------------------------------------------
    <VSEditor("tblSchool", "Prospectus")>
    Public Property Prospectus As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns the constant GUID, like the other Guid? columns.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    If ItemModel.Prospectus.HasValue Then
                        Return ItemModel.Prospectus
                    Else
                        Return Nothing
                    End If
                ElseIf Not LKSchoolViewModel Is Nothing Then
                    ' With no ItemModel, the Prospectus column of the lookup row is returned as
                    ' Guid?.
                    Return LKSchoolViewModel.GetValue(Of Guid?)("Prospectus")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim tmpPreviousValue = ItemModel.Prospectus
                ' When the key changes, Prospectus_ProspectusLK is refreshed alongside the raw key
                ' and its visibility.
                If ChangePropertyValue(ItemModel.Prospectus, Value, "Prospectus") Then
                    RaisePropertyChanged("Prospectus")
                    RaisePropertyChanged("Prospectus_Visible")
                    RaisePropertyChanged("Prospectus_ProspectusLK")
                End If
                PropertyModified(Of Guid?)("Prospectus", tmpPreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Prospectus_Label As String
        Get
            Dim tmpOut As String = ""
            If Not UserGetLabelDsc("Prospectus", tmpOut) Then
                tmpOut = XperiosLanguage.GetLanguageString("Prospectus", "Prospectus")
            End If
            Return tmpOut
        End Get
    End Property
    Public Property Prospectus_IsChecked As Boolean
        Get
            Return (Prospectus.HasValue)
        End Get
        Set(ByVal Value As Boolean)
            Dim tmpPreviousValue = Prospectus.HasValue
            If (Value = False) Then
                Prospectus = Nothing
            Else
                ' An empty AvailableProspectusLK stops the tick with a message and leaves
                ' Prospectus untouched.
                If AvailableProspectusLK.Count = 0 Then
                    DisplayMessage("Select " & Prospectus_Label, "No 'Prospectuss' found. Please close this form and define at least one 'Prospectus' in order to select this option")
                Else
                    ' Otherwise index 0 of AvailableProspectusLK is selected through
                    ' Prospectus_ProspectusLK.
                    Prospectus_ProspectusLK = AvailableProspectusLK(0)
                    RaisePropertyChanged("Prospectus_ProspectusLK")
                End If
            End If
            RaisePropertyChanged("Prospectus_IsChecked")
            RaisePropertyChanged("Prospectus_Visible")
            PropertyModified(Of Boolean)("Prospectus_IsChecked", tmpPreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property Prospectus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Prospectus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' Search mode hides an unset prospectus; all other modes show it.
                        If Not Me.Prospectus.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Prospectus_ToolTip As String
        Get
            Dim tmpOut As String = UserDefinedToolTip("Prospectus")
            If tmpOut = "" Then
                tmpOut = XperiosLanguage.GetLanguageString("Prospectus_ToolTip", "Enter Prospectus")
            End If
            Return tmpOut
        End Get
    End Property

    '------------------------------------------------------------------------------------
    '--- School Category
    '--- School Category
    '------------------------------------------------------------------------------------
    <VSEditor("tblSchool", "SchoolCategory")>
    Public Property SchoolCategory As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode again returns the constant GUID.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    If ItemModel.SchoolCategory.HasValue Then
                        Return ItemModel.SchoolCategory
                    Else
                        Return Nothing
                    End If
                ElseIf Not LKSchoolViewModel Is Nothing Then
                    Return LKSchoolViewModel.GetValue(Of Guid?)("SchoolCategory")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim tmpPreviousValue = ItemModel.SchoolCategory
                ' A real change also refreshes SchoolCategory_SchoolCategoryLK and the visibility
                ' flag; an unchanged value raises nothing but is still reported below.
                If ChangePropertyValue(ItemModel.SchoolCategory, Value, "SchoolCategory") Then
                    RaisePropertyChanged("SchoolCategory")
                    RaisePropertyChanged("SchoolCategory_Visible")
                    RaisePropertyChanged("SchoolCategory_SchoolCategoryLK")
                End If
                PropertyModified(Of Guid?)("SchoolCategory", tmpPreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SchoolCategory_Label As String
        Get
            Dim tmpOut As String = ""
            If Not UserGetLabelDsc("SchoolCategory", tmpOut) Then
                tmpOut = XperiosLanguage.GetLanguageString("SchoolCategory", "School Category")
            End If
            Return tmpOut
        End Get
    End Property
    Public Property SchoolCategory_IsChecked As Boolean
        Get
            Return (SchoolCategory.HasValue)
        End Get
        Set(ByVal Value As Boolean)
            Dim tmpPreviousValue = SchoolCategory.HasValue
            If (Value = False) Then
                SchoolCategory = Nothing
            Else
                ' With no categories available, the message is shown and the current category is
                ' kept.
                If AvailableSchoolCategoryLK.Count = 0 Then
                    DisplayMessage("Select " & SchoolCategory_Label, "No 'School Categorys' found. Please close this form and define at least one 'School Category' in order to select this option")
                Else
                    ' The first category in AvailableSchoolCategoryLK is selected through the
                    ' lookup property.
                    SchoolCategory_SchoolCategoryLK = AvailableSchoolCategoryLK(0)
                    RaisePropertyChanged("SchoolCategory_SchoolCategoryLK")
                End If
            End If
            RaisePropertyChanged("SchoolCategory_IsChecked")
            RaisePropertyChanged("SchoolCategory_Visible")
            PropertyModified(Of Boolean)("SchoolCategory_IsChecked", tmpPreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property SchoolCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' In Search mode an unset category hides the field.
                        If Not Me.SchoolCategory.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SchoolCategory_ToolTip As String
        Get
            Dim tmpOut As String = UserDefinedToolTip("SchoolCategory")
            If tmpOut = "" Then
                tmpOut = XperiosLanguage.GetLanguageString("SchoolCategory_ToolTip", "Enter School Category")
            End If
            Return tmpOut
        End Get
    End Property

    '------------------------------------------------------------------------------------
    '--- School ID
    '--- School ID
    '------------------------------------------------------------------------------------
    <VSEditor("tblSchool", "SchoolID")>
    Public Property SchoolID As Guid
        Get
            ' SchoolID is a non-nullable Guid, so there is no HasValue handling and no IsChecked
            ' toggle for it.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    ' The model's key is returned directly, because it cannot be empty in the
                    ' Nullable sense.
                    Return ItemModel.SchoolID
                ElseIf Not LKSchoolViewModel Is Nothing Then
                    ' The lookup fallback reads the column named "ID", not "SchoolID", so the
                    ' lookup row exposes the school's key under that name.
                    Return LKSchoolViewModel.GetValue(Of Guid)("ID")
                Else
                    ' Return Nothing in a Guid-typed property yields the default Guid, not a null.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid)
            If Not ItemModel Is Nothing Then
                Dim tmpPreviousValue = ItemModel.SchoolID
                ' No _Visible notification is raised, because SchoolID_Visible does not read the
                ' value.
                If ChangePropertyValue(ItemModel.SchoolID, Value, "SchoolID") Then
                    RaisePropertyChanged("SchoolID")
                    RaisePropertyChanged("SchoolID_SchoolIDLK")
                End If
                ' Receives the Guid that ItemModel held before the assignment.
                PropertyModified(Of Guid)("SchoolID", tmpPreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim tmpOut As String = ""
            ' A user label replaces the language lookup, whose default is "School ID".
            If Not UserGetLabelDsc("SchoolID", tmpOut) Then
                tmpOut = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return tmpOut
        End Get
    End Property
    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            ' Hide gives False. Show and Notspecified give True in every view mode, including
            ' Search, even for a default key. Any other result reaches the final Return False.
            Select Case UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SchoolID_ToolTip As String
        Get
            ' The tooltip follows the same user-first, language-second order as the other columns.
            Dim tmpOut As String = UserDefinedToolTip("SchoolID")
            If tmpOut = "" Then
                tmpOut = XperiosLanguage.GetLanguageString("SchoolID_ToolTip", "Enter School ID")
            End If
            Return tmpOut
        End Get
    End Property

    '------------------------------------------------------------------------------------
    '--- School Type
    '--- School Type
    '------------------------------------------------------------------------------------
    <VSEditor("tblSchool", "SchoolType")>
    Public Property SchoolType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    ' Like SchoolID, this non-nullable Guid is returned from ItemModel as is.
                    Return ItemModel.SchoolType
                ElseIf Not LKSchoolViewModel Is Nothing Then
                    ' Unlike SchoolID, the lookup row is read by the column's own name,
                    ' "SchoolType".
                    Return LKSchoolViewModel.GetValue(Of Guid)("SchoolType")
                Else
                    ' With no data source, the result is the default Guid for this type.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid)
            If Not ItemModel Is Nothing Then
                Dim tmpPreviousValue = ItemModel.SchoolType
                ' A real change refreshes SchoolType_SchoolTypeLK; visibility is not notified
                ' because it does not depend on the value.
                If ChangePropertyValue(ItemModel.SchoolType, Value, "SchoolType") Then
                    RaisePropertyChanged("SchoolType")
                    RaisePropertyChanged("SchoolType_SchoolTypeLK")
                End If
                PropertyModified(Of Guid)("SchoolType", tmpPreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SchoolType_Label As String
        Get
            Dim tmpOut As String = ""
            If Not UserGetLabelDsc("SchoolType", tmpOut) Then
                tmpOut = XperiosLanguage.GetLanguageString("SchoolType", "School Type")
            End If
            Return tmpOut
        End Get
    End Property
    Public ReadOnly Property SchoolType_Visible As Boolean
        Get
            ' Visibility depends only on user code: Notspecified shows the field in every view
            ' mode, and Hide is the only listed answer that hides it.
            Select Case UserCodeCheckVisibility("SchoolType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SchoolType_ToolTip As String
        Get
            Dim tmpOut As String = UserDefinedToolTip("SchoolType")
            If tmpOut = "" Then
                tmpOut = XperiosLanguage.GetLanguageString("SchoolType_ToolTip", "Enter School Type")
            End If
            Return tmpOut
        End Get
    End Property

    '------------------------------------------------------------------------------------
    '--- Ward
    '--- Ward
    '------------------------------------------------------------------------------------
    <VSEditor("tblSchool", "Ward")>
    Public Property Ward As Guid?
        Get
            ' Design mode returns the constant GUID, like the other nullable keys.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    If ItemModel.Ward.HasValue Then
                        Return ItemModel.Ward
                    Else
                        Return Nothing
                    End If
                ElseIf Not LKSchoolViewModel Is Nothing Then
                    ' Without ItemModel, the Ward column of the lookup row is returned, or an
                    ' empty Guid? when the row has none.
                    Return LKSchoolViewModel.GetValue(Of Guid?)("Ward")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim tmpPreviousValue = ItemModel.Ward
                ' A real change refreshes Ward, its visibility and Ward_WardLK.
                If ChangePropertyValue(ItemModel.Ward, Value, "Ward") Then
                    RaisePropertyChanged("Ward")
                    RaisePropertyChanged("Ward_Visible")
                    RaisePropertyChanged("Ward_WardLK")
                End If
                ' PropertyModified always receives the previous ward key, whether or not a change
                ' occurred.
                PropertyModified(Of Guid?)("Ward", tmpPreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Ward_Label As String
        Get
            Dim tmpOut As String = ""
            If Not UserGetLabelDsc("Ward", tmpOut) Then
                tmpOut = XperiosLanguage.GetLanguageString("Ward", "Ward")
            End If
            Return tmpOut
        End Get
    End Property
    Public Property Ward_IsChecked As Boolean
        Get
            Return (Ward.HasValue)
        End Get
        Set(ByVal Value As Boolean)
            Dim tmpPreviousValue = Ward.HasValue
            If (Value = False) Then
                Ward = Nothing
            Else
                ' Ticking with an empty AvailableWardLK shows the message and assigns no ward.
                If AvailableWardLK.Count = 0 Then
                    DisplayMessage("Select " & Ward_Label, "No 'Wards' found. Please close this form and define at least one 'Ward' in order to select this option")
                Else
                    ' Otherwise the first ward is chosen through Ward_WardLK, replacing any ward
                    ' already set.
                    Ward_WardLK = AvailableWardLK(0)
                    RaisePropertyChanged("Ward_WardLK")
                End If
            End If
            RaisePropertyChanged("Ward_IsChecked")
            RaisePropertyChanged("Ward_Visible")
            PropertyModified(Of Boolean)("Ward_IsChecked", tmpPreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property Ward_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Ward")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' In Search mode an empty ward hides the field; with a ward set, it shows.
                        If Not Me.Ward.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Ward_ToolTip As String
        Get
            Dim tmpOut As String = UserDefinedToolTip("Ward")
            ' The language fallback applies when user code returns either "" or Nothing.
            If tmpOut = "" Then
                tmpOut = XperiosLanguage.GetLanguageString("Ward_ToolTip", "Enter Ward")
            End If
            Return tmpOut
        End Get
    End Property

End Class
