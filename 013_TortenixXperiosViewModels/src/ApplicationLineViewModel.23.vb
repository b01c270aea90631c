' Exposes fields of the contact reached through Contact2ID_ContactLK as read-only properties of
' this view model, so a view can bind to them directly. Each field follows the same pattern: a
' value property that returns a fixed placeholder in design mode and otherwise reads the lookup
' with a null-conditional access; a Label property; a Visible property; and, for numbers and
' dates, a Formatted property. Label, Formatted and Visible first ask a user-code hook, keyed by
' the value property's name, and fall back to built-in behaviour only when the hook does not
' decide. Visibility then depends on ViewMode, so empty values can be hidden in display views.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy


Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class ApplicationLineViewModel

#Region "Copied Properties from Other ViewModels"

    ''' <summary>
    ''' Visibility for BusinessType, decided in layers: the user-code hook wins when it returns
    ''' Disabled or Enabled. Only when it returns NotSet does the current ViewMode apply.
    ''' </summary>
    Public ReadOnly Property Contact2ID_BusinessType_Visible() As Boolean
        Get
            ' NameOf keeps the hook key equal to the property name, so renaming the property also
            ' renames the key and any user rules stay attached.
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_BusinessType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' In DisplayView a field with nothing in it is hidden. Every other view mode,
                    ' such as editing or searching, always shows it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayView
                            ' Hidden when the nullable BusinessType has no value, so a read-only
                            ' screen shows no blank row for it.
                            If Not Contact2ID_BusinessType.HasValue Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value other than the three handled above, which
            ' hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'Longitude'
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property Contact2ID_Longitude As Single
        Get
            ' In design mode a fixed 1 is returned instead of touching the lookup, so the designer
            ' has a value to render. Because the value is non-zero, Contact2ID_Longitude_Visible
            ' also reports True in DisplayView.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Read through the null-conditional operator, so the lookup record is only touched
            ' when Contact2ID_ContactLK is not Nothing.
            Return Contact2ID_ContactLK?.Longitude
        End Get
    End Property

    ''' <summary>
    ''' Display text for Longitude. A user-code formatter can override the text; otherwise the plain
    ''' number is used.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Longitude_Formatted As String
        Get
            ' Starts empty and is returned only when UserGetFormattedValue reports True, so an
            ' override can supply any text, including an empty one.
            Dim strReturn As String = ""
            If UserGetFormattedValue(NameOf(Contact2ID_Longitude), strReturn) Then Return strReturn
            ' A composite format with no format specifier and no provider, so the Single is
            ' rendered with the current culture's default. For example, 12.5 becomes "12.5" or
            ' "12,5" depending on that culture.
            Return String.Format("{0}", Contact2ID_Longitude)
        End Get
    End Property

    ''' <summary>
    ''' Caption for Longitude. A user-code label takes priority over the language lookup.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Longitude_Label() As String
        Get
            Dim strReturn As String = ""
            ' When UserGetLabelDsc returns True, the text left in strReturn is used as it stands.
            ' It is not translated.
            If UserGetLabelDsc(NameOf(Contact2ID_Longitude), strReturn) Then Return strReturn
            ' Falls back to the language table. The first argument is the field name and the
            ' second is its display form, which the language layer receives alongside the key.
            Return XperiosLanguage.GetLanguageString("Longitude", "Longitude")
        End Get
    End Property

    ''' <summary>
    ''' Same layered rule as the other Visible properties, with zero treated as "no value" in
    ''' DisplayView.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Longitude_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_Longitude))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayView
                            ' Zero counts as empty. A stored longitude of exactly 0 is therefore
                            ' hidden in DisplayView, while 0.1 is shown. Any other view mode shows
                            ' the field whatever its value.
                            If Contact2ID_Longitude = 0 Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            ' Only reachable for an unhandled hook result. In that case the field is hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'Latitude'
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property Contact2ID_Latitude As Single
        Get
            ' Design-mode placeholder of 1, mirroring Longitude, so designer previews show the
            ' field as visible.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Contact2ID_ContactLK?.Latitude
        End Get
    End Property

    ''' <summary>
    ''' Text for Latitude. The user-code formatter overrides it; otherwise the value is formatted
    ''' with the current culture and no fixed number of decimals.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Latitude_Formatted As String
        Get
            Dim strReturn As String = ""
            If UserGetFormattedValue(NameOf(Contact2ID_Latitude), strReturn) Then Return strReturn
            ' Same composite format as Longitude, so the two coordinates always render in the same
            ' style.
            Return String.Format("{0}", Contact2ID_Latitude)
        End Get
    End Property

    ''' <summary>
    ''' Caption for Latitude. A user-code override is used first, then the language lookup keyed
    ''' "Latitude".
    ''' </summary>
    Public ReadOnly Property Contact2ID_Latitude_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_Latitude), strReturn) Then Return strReturn
            Return XperiosLanguage.GetLanguageString("Latitude", "Latitude")
        End Get
    End Property

    ''' <summary>
    ''' Layered visibility for Latitude. In DisplayView a value of 0 hides it; in every other view
    ''' mode it is shown.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Latitude_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_Latitude))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayView
                            ' Exactly 0 is treated as unset, so a latitude of 0 is not displayed
                            ' on read-only screens.
                            If Contact2ID_Latitude = 0 Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'BlockAllCommunication'
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Contact2ID_BlockAllCommunication() As Boolean
        Get
            ' The design-mode placeholder is False, giving the designer an unchecked box for this
            ' flag.
            If Bootstrapper.IsDesignMode Then Return False
            ' Read from the same lookup record as every other field here, so all values reflect
            ' the contact currently held in Contact2ID_ContactLK.
            Return Contact2ID_ContactLK?.BlockAllCommunication
        End Get
    End Property

    ' Label for BlockAllCommunication when needed
    Public ReadOnly Property Contact2ID_BlockAllCommunication_Label() As String
        Get
            ' There is no Formatted property for this flag; only the caption can be overridden,
            ' through UserGetLabelDsc.
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_BlockAllCommunication), strReturn) Then Return strReturn
            Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for a Boolean field, where there is no "empty" state to hide.
    ''' </summary>
    Public ReadOnly Property Contact2ID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                ' Under NotSet, both the SearchView branch and Case Else return True. The flag is
                ' therefore shown in every view mode unless the hook returns Disabled or an
                ' unhandled value.
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SearchView
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            ' Only an unhandled hook result reaches this line. It hides the flag.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'Tags'
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Contact2ID_Tags() As String
        Get
            ' In design mode a readable placeholder is returned so the designer shows sample text
            ' instead of an empty box.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            ' A missing lookup yields Nothing here. The Visible check treats that the same as an
            ' empty string.
            Return Contact2ID_ContactLK?.Tags
        End Get
    End Property

    ''' <summary>
    ''' Caption for Tags, using the same override-then-language pattern as the other labels.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Tags_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_Tags), strReturn) Then Return strReturn
            Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property

    ''' <summary>
    ''' Layered visibility for Tags. In DisplayView the field is hidden when it has no text.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_Tags))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayView
                            ' In Visual Basic, comparing a string with "" by = is True for both
                            ' Nothing and an empty string. Tags are therefore hidden both when the
                            ' contact has none and when there is no contact.
                            If Contact2ID_Tags = "" Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'Archive'
    ''' </summary>
    <VSEditor("tblContact", "Archive")>
    Public ReadOnly Property Contact2ID_Archive() As Boolean
        Get
            ' Design-mode placeholder of False for the Archive flag.
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact2ID_ContactLK?.Archive
        End Get
    End Property

    ' Label for Archive when needed
    Public ReadOnly Property Contact2ID_Archive_Label() As String
        Get
            ' Caption for Archive. The user-code label comes first, then the language lookup with
            ' the spaced fallback.
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_Archive), strReturn) Then Return strReturn
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Boolean field: under NotSet every view mode returns True, so only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SearchView
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Gets the Contact's 'AnonymisedDate'
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property Contact2ID_AnonymisedDate() As Date?
        Get
            ' The design-mode placeholder is parsed from text with CDate, so how "01-Jan-2000" is
            ' read depends on the culture in effect in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The result is nullable. When there is no contact, or no anonymised date is recorded,
            ' it is Nothing, and both the Formatted and the Visible properties handle that case.
            Return Contact2ID_ContactLK?.AnonymisedDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for AnonymisedDate. The user-code formatter comes first, then an empty string
    ''' for no date, then a short day-month-year form.
    ''' </summary>
    Public ReadOnly Property Contact2ID_AnonymisedDate_Formatted As String
        Get
            Dim strReturn As String = ""
            ' The override runs before the null check, so user code can supply text even when the
            ' date is empty.
            If UserGetFormattedValue(NameOf(Contact2ID_AnonymisedDate), strReturn) Then Return strReturn
            ' Returns "" when there is no date, which keeps the format call below from receiving
            ' an empty nullable.
            If Not Contact2ID_AnonymisedDate.HasValue Then Return ""
            ' Uses the UI culture for the month abbreviation. For example, 1 January 2000 under an
            ' English UI culture becomes "01-Jan-00"; another culture changes the month text but
            ' keeps the two-digit year.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_AnonymisedDate)
        End Get
    End Property

    ''' <summary>
    ''' Caption for AnonymisedDate. The user-code label is used first, then the language lookup with
    ''' the fallback "Anonymised Date".
    ''' </summary>
    Public ReadOnly Property Contact2ID_AnonymisedDate_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_AnonymisedDate), strReturn) Then Return strReturn
            Return XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
        End Get
    End Property

    ''' <summary>
    ''' Layered visibility for AnonymisedDate. In DisplayView it is shown only when a date exists.
    ''' </summary>
    Public ReadOnly Property Contact2ID_AnonymisedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_AnonymisedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayView
                            ' A missing date, whether from the record or from a missing contact,
                            ' hides the field on read-only screens.
                            If Not Contact2ID_AnonymisedDate.HasValue Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'UserArchive'
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property Contact2ID_UserArchive() As Boolean
        Get
            ' Design-mode placeholder of False. Unlike the Archive and BlockAllCommunication
            ' fields, this field's VSEditor attribute names no table.
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact2ID_ContactLK?.UserArchive
        End Get
    End Property

    ' Label for UserArchive when needed
    Public ReadOnly Property Contact2ID_UserArchive_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_UserArchive), strReturn) Then Return strReturn
            ' Caption for UserArchive, with the fallback text "User Archive".
            Return XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
        End Get
    End Property

    ''' <summary>
    ''' Boolean field: under NotSet every view mode returns True, so it is hidden only by the hook.
    ''' </summary>
    Public ReadOnly Property Contact2ID_UserArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_UserArchive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SearchView
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'DebtorArchive'
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property Contact2ID_DebtorArchive() As Boolean
        Get
            ' Design-mode placeholder of False for DebtorArchive.
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact2ID_ContactLK?.DebtorArchive
        End Get
    End Property

    ' Label for DebtorArchive when needed
    Public ReadOnly Property Contact2ID_DebtorArchive_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_DebtorArchive), strReturn) Then Return strReturn
            ' Caption for DebtorArchive. The user-code label is used first, then the language key
            ' "DebtorArchive".
            Return XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean visibility rule: shown unless the hook returns Disabled or an unhandled value.
    ''' </summary>
    Public ReadOnly Property Contact2ID_DebtorArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_DebtorArchive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SearchView
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'SchoolArchive'
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property Contact2ID_SchoolArchive() As Boolean
        Get
            ' Design-mode placeholder of False for SchoolArchive.
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact2ID_ContactLK?.SchoolArchive
        End Get
    End Property

    ' Label for SchoolArchive when needed
    Public ReadOnly Property Contact2ID_SchoolArchive_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_SchoolArchive), strReturn) Then Return strReturn
            Return XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean visibility rule: under NotSet both branches return True.
    ''' </summary>
    Public ReadOnly Property Contact2ID_SchoolArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_SchoolArchive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SearchView
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'CentreArchive'
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property Contact2ID_CentreArchive() As Boolean
        Get
            ' Design-mode placeholder of False for CentreArchive.
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact2ID_ContactLK?.CentreArchive
        End Get
    End Property

    ' Label for CentreArchive when needed
    Public ReadOnly Property Contact2ID_CentreArchive_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_CentreArchive), strReturn) Then Return strReturn
            Return XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean visibility rule as the other archive flags. Only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property Contact2ID_CentreArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_CentreArchive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SearchView
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'TeacherArchive'
    ''' </summary>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property Contact2ID_TeacherArchive() As Boolean
        Get
            ' Design-mode placeholder of False for TeacherArchive.
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact2ID_ContactLK?.TeacherArchive
        End Get
    End Property

    ' Label for TeacherArchive when needed
    Public ReadOnly Property Contact2ID_TeacherArchive_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_TeacherArchive), strReturn) Then Return strReturn
            Return XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean visibility rule: every view mode shows the flag unless the hook decides
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property Contact2ID_TeacherArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_TeacherArchive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SearchView
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'BookerArchive'
    ''' </summary>
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property Contact2ID_BookerArchive() As Boolean
        Get
            ' Design-mode placeholder of False for BookerArchive.
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact2ID_ContactLK?.BookerArchive
        End Get
    End Property

    ' Label for BookerArchive when needed
    Public ReadOnly Property Contact2ID_BookerArchive_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_BookerArchive), strReturn) Then Return strReturn
            Return XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean visibility rule as the other archive flags.
    ''' </summary>
    Public ReadOnly Property Contact2ID_BookerArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_BookerArchive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SearchView
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'PupilArchive'
    ''' </summary>
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property Contact2ID_PupilArchive() As Boolean
        Get
            ' Design-mode placeholder of False for PupilArchive.
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact2ID_ContactLK?.PupilArchive
        End Get
    End Property

    ' Label for PupilArchive when needed
    Public ReadOnly Property Contact2ID_PupilArchive_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_PupilArchive), strReturn) Then Return strReturn
            Return XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean visibility rule. Changing ViewMode never hides this flag.
    ''' </summary>
    Public ReadOnly Property Contact2ID_PupilArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_PupilArchive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SearchView
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'RepairerArchive'
    ''' </summary>
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property Contact2ID_RepairerArchive() As Boolean
        Get
            ' Design-mode placeholder of False for RepairerArchive.
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact2ID_ContactLK?.RepairerArchive
        End Get
    End Property

    ' Label for RepairerArchive when needed
    Public ReadOnly Property Contact2ID_RepairerArchive_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_RepairerArchive), strReturn) Then Return strReturn
            Return XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean visibility rule as the other archive flags.
    ''' </summary>
    Public ReadOnly Property Contact2ID_RepairerArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_RepairerArchive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SearchView
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'CustomerArchive'
    ''' </summary>
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property Contact2ID_CustomerArchive() As Boolean
        Get
            ' Design-mode placeholder of False for CustomerArchive.
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact2ID_ContactLK?.CustomerArchive
        End Get
    End Property

    ' Label for CustomerArchive when needed
    Public ReadOnly Property Contact2ID_CustomerArchive_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_CustomerArchive), strReturn) Then Return strReturn
            Return XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean visibility rule. Disabled from the hook is the normal way to hide it.
    ''' </summary>
    Public ReadOnly Property Contact2ID_CustomerArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_CustomerArchive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SearchView
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'AccountNo'
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_AccountNo() As String
        Get
            ' In design mode a readable placeholder is returned. The attribute gives this field a
            ' MaxLength of 30, against 4000 for Tags.
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            ' Yields Nothing when there is no contact, which the Visible check below treats as
            ' empty.
            Return Contact2ID_ContactLK?.AccountNo
        End Get
    End Property

    ''' <summary>
    ''' Caption for AccountNo, with the fallback text "Account No".
    ''' </summary>
    Public ReadOnly Property Contact2ID_AccountNo_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_AccountNo), strReturn) Then Return strReturn
            Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
        End Get
    End Property

    ''' <summary>
    ''' Layered visibility for AccountNo. In DisplayView it is hidden when there is no text.
    ''' </summary>
    Public ReadOnly Property Contact2ID_AccountNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_AccountNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayView
                            ' Both Nothing and "" compare equal to "" here, so an account number
                            ' that is missing or blank is hidden on read-only screens.
                            If Contact2ID_AccountNo = "" Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Contact's 'CustomerNo'
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property Contact2ID_CustomerNo() As Integer
        Get
            ' Design-mode placeholder of 1, which is non-zero, so the designer shows the field as
            ' visible in DisplayView.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Contact2ID_ContactLK?.CustomerNo
        End Get
    End Property

    ''' <summary>
    ''' Caption for CustomerNo. The user-code label is used first, then the language key
    ''' "CustomerNo".
    ''' </summary>
    Public ReadOnly Property Contact2ID_CustomerNo_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_CustomerNo), strReturn) Then Return strReturn
            Return XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
        End Get
    End Property

    ''' <summary>
    ''' Layered visibility for CustomerNo. In DisplayView a zero value hides it; other view modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property Contact2ID_CustomerNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_CustomerNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayView
                            ' Zero counts as "no customer number". For example, 0 hides the field
                            ' and 1 shows it.
                            If Contact2ID_CustomerNo = 0 Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

End Class
