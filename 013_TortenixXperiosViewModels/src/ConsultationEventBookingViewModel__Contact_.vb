' Exposes read-only display properties for the contact linked to a consultation event booking, so
' a view can bind to each contact column's value, caption, optional formatted text and visibility.
' Every value getter reads through ContactID_ContactLK with the null-conditional operator, so a
' booking with no loaded contact yields Nothing instead of throwing, and design mode returns fixed
' placeholders instead. Caption, formatting and visibility getters first ask the user-code hooks
' (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) using the key "ContactID_"
' plus the column name, and apply a built-in default only when the hook declines. Nothing is
' cached: each get re-reads ContactID_ContactLK, ViewMode and Bootstrapper.IsDesignMode, so
' results track the current contact and mode.
Imports Tortenix.Xperios.Core
Partial Public Class ConsultationEventBookingViewModel

#Region "LK Properties"


    ''' <summary>
    ''' Visibility of the booker category input, driven only by the user-code hook: Hide gives
    ''' False, Show and Notspecified give True. There is no value-based rule here because the file
    ''' exposes no value property for this key.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value outside the three handled
            ' enum members; such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same hook-driven rule as the booker category, under its own key, so user code can hide the
    ''' school category without affecting the other categories.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_School_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_School")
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

    ''' <summary>
    ''' Same hook-driven rule for the XperiosUser category. With no override the field is shown in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosUser")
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

    ''' <summary>
    ''' Notes text of the linked contact. The attribute carries the tblContact table, the Notes
    ''' column and MaxLength 10000. When ContactID_ContactLK is Nothing the ?. operator makes this
    ''' property return Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ContactID_Notes As String
        Get
            ' Design mode has no loaded contact, so a placeholder string lets the designer render
            ' the field with visible text.
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            Return ContactID_ContactLK?.Notes
        End Get
    End Property
    ''' <summary>
    ''' Caption resolution used by every _Label property here: UserGetLabelDsc is tried first with
    ''' the prefixed key, and when it returns False the text comes from
    ''' XperiosLanguage.GetLanguageString using the bare column name and a readable English form.
    ''' </summary>
    Public ReadOnly Property ContactID_Notes_Label As String
        Get
            ' Starts empty so the variable is initialised before being handed to UserGetLabelDsc.
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_Notes", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility rule shared by most value-backed fields: an explicit Hide or Show from user code
    ''' wins. For Notspecified, View mode hides the field when it holds no value and every other
    ''' mode shows it, so an edit form still offers an empty input. For example, a contact with no
    ''' notes is hidden in View mode but shown in other modes.
    ''' </summary>
    Public ReadOnly Property ContactID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' VB's = operator treats Nothing as equal to "", so both a missing contact
                        ' and blank notes count as empty here.
                        If ContactID_Notes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    ' Reached in any mode other than View, where the field stays visible whether
                    ' or not it has content.
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the linked contact, which is Nothing both when the column holds no value
    ''' and when no contact is loaded.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ContactID_ContactLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property ContactID_ZendevioContactID_Label As String
        Get
            Dim sLabel As String = ""
            ' The hook key keeps the ContactID_ prefix, while the language lookup uses only the
            ' column name, so this caption text can be shared with other screens showing the same
            ' column.
            If Not UserGetLabelDsc("ContactID_ZendevioContactID", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Applies the View-mode empty check through HasValue, since a Nullable Guid cannot be compared
    ''' with an empty string.
    ''' </summary>
    Public ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not ContactID_ZendevioContactID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Business type reference of the contact, held as a nullable Guid and read the same way as the
    ''' other Guid columns.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ContactID_ContactLK?.BusinessType
        End Get
    End Property
    Public ReadOnly Property ContactID_BusinessType_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_BusinessType", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode only when BusinessType has no value and user code gave no explicit
    ''' answer.
    ''' </summary>
    Public ReadOnly Property ContactID_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not ContactID_BusinessType.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Longitude of the contact as a Single. Design mode returns 1, which keeps the View-mode
    ''' visibility check below showing the field.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ContactID_Longitude As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ContactID_ContactLK?.Longitude
        End Get
    End Property
    ''' <summary>
    ''' Text form of the longitude: UserGetFormattedValue may supply it, otherwise String.Format
    ''' without a provider uses the current culture, so 12.5 renders as "12,5" under a comma-decimal
    ''' culture.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Formatted As String
        Get
            Dim sLabel As String = ""
            If Not UserGetFormattedValue("ContactID_Longitude", sLabel) Then
                sLabel = String.Format("{0}", ContactID_Longitude)
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Longitude_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_Longitude", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Numeric fields use 0 as the empty marker in View mode, so a contact whose longitude is
    ''' exactly 0 is hidden there unless user code returns Show.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_Longitude = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Latitude mirrors Longitude: Single value, design placeholder 1, and the same value,
    ''' formatted, label and visibility pattern.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ContactID_Latitude As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ContactID_ContactLK?.Latitude
        End Get
    End Property
    ''' <summary>
    ''' Same fallback as the longitude text, formatted with the current culture when the hook
    ''' declines.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Formatted As String
        Get
            Dim sLabel As String = ""
            If Not UserGetFormattedValue("ContactID_Latitude", sLabel) Then
                sLabel = String.Format("{0}", ContactID_Latitude)
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Latitude_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_Latitude", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Latitude exactly 0 counts as empty in View mode, independent of the longitude value.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_Latitude = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Communication block flag of the contact. Design mode shows False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property ContactID_BlockAllCommunication_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_BlockAllCommunication", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Boolean fields have no empty state, so under Notspecified this field stays visible in View
    ''' mode as well as in other modes; only an explicit Hide removes it.
    ''' </summary>
    Public ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free-text tags, with MaxLength 4000 in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ContactID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            Return ContactID_ContactLK?.Tags
        End Get
    End Property
    Public ReadOnly Property ContactID_Tags_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_Tags", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Tags follow the string rule: in View mode, with no user-code answer, blank or missing tags
    ''' hide the field.
    ''' </summary>
    Public ReadOnly Property ContactID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Only a caption and visibility exist for the Archive key in this file; no value property is
    ''' exposed for it here.
    ''' </summary>
    Public ReadOnly Property ContactID_Archive_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_Archive", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Without a value to test, Notspecified keeps Archive visible in every mode.
    ''' </summary>
    Public ReadOnly Property ContactID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Anonymisation date as a nullable Date. Design mode converts a fixed text to a Date so the
    ''' designer has a value to format.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", System.DateTime)
            Return ContactID_ContactLK?.AnonymisedDate
        End Get
    End Property
    ''' <summary>
    ''' Returns an empty string when the date has no value and user code supplies no text, so bound
    ''' views get "" rather than Nothing.
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Formatted As String
        Get
            Dim sLabel As String = ""
            If Not UserGetFormattedValue("ContactID_AnonymisedDate", sLabel) Then
                If ContactID_AnonymisedDate.HasValue Then
                    ' Uses the current UI culture rather than the current culture, so the
                    ' abbreviated month name follows the user's display language; the pattern
                    ' gives a two-digit day, short month name and two-digit year.
                    sLabel = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_AnonymisedDate)
                End If
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_AnonymisedDate_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_AnonymisedDate", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Dates use HasValue as their emptiness test in View mode, like the Guid fields.
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not ContactID_AnonymisedDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' User archive flag. Unlike the tblContact columns above, the attribute's first argument is
    ''' blank for this and the following archive and account fields.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property ContactID_UserArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.UserArchive
        End Get
    End Property
    Public ReadOnly Property ContactID_UserArchive_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_UserArchive", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' A Boolean with no empty state: Notspecified leaves it visible in all modes.
    ''' </summary>
    Public ReadOnly Property ContactID_UserArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Debtor archive flag, read from the linked contact with a design-mode placeholder of False.
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ContactID_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.DebtorArchive
        End Get
    End Property
    Public ReadOnly Property ContactID_DebtorArchive_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_DebtorArchive", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other archive flags: only an explicit Hide from user code removes it.
    ''' </summary>
    Public ReadOnly Property ContactID_DebtorArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' School archive flag, following the same Boolean pattern.
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ContactID_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.SchoolArchive
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolArchive_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_SchoolArchive", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Hook-driven only; Show and Notspecified both give True.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Centre archive flag, following the same Boolean pattern.
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property ContactID_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.CentreArchive
        End Get
    End Property
    Public ReadOnly Property ContactID_CentreArchive_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_CentreArchive", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Hook-driven only, visible in any view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Teacher archive flag, following the same Boolean pattern.
    ''' </summary>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ContactID_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.TeacherArchive
        End Get
    End Property
    Public ReadOnly Property ContactID_TeacherArchive_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_TeacherArchive", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Hook-driven only; there is no value test for a Boolean.
    ''' </summary>
    Public ReadOnly Property ContactID_TeacherArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Booker archive flag, following the same Boolean pattern.
    ''' </summary>
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property ContactID_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.BookerArchive
        End Get
    End Property
    Public ReadOnly Property ContactID_BookerArchive_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_BookerArchive", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Hook-driven only, like the other archive flags.
    ''' </summary>
    Public ReadOnly Property ContactID_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Pupil archive flag, following the same Boolean pattern.
    ''' </summary>
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property ContactID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.PupilArchive
        End Get
    End Property
    Public ReadOnly Property ContactID_PupilArchive_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_PupilArchive", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Hook-driven only; a False flag is still shown in View mode.
    ''' </summary>
    Public ReadOnly Property ContactID_PupilArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Repairer archive flag, following the same Boolean pattern.
    ''' </summary>
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ContactID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.RepairerArchive
        End Get
    End Property
    Public ReadOnly Property ContactID_RepairerArchive_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_RepairerArchive", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Hook-driven only, visible unless user code returns Hide.
    ''' </summary>
    Public ReadOnly Property ContactID_RepairerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Customer archive flag, the last of the archive flags in this group.
    ''' </summary>
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ContactID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ContactID_ContactLK?.CustomerArchive
        End Get
    End Property
    Public ReadOnly Property ContactID_CustomerArchive_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_CustomerArchive", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Hook-driven only; Notspecified keeps it visible in every mode.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Account number text, limited by the attribute to 30 characters.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property ContactID_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            Return ContactID_ContactLK?.AccountNo
        End Get
    End Property
    Public ReadOnly Property ContactID_AccountNo_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_AccountNo", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Uses the string empty rule, so a missing contact or blank account number hides the field in
    ''' View mode when user code gives no answer.
    ''' </summary>
    Public ReadOnly Property ContactID_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_AccountNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Customer number as an Integer. Design mode returns 1 so the field is not treated as empty.
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property ContactID_CustomerNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ContactID_ContactLK?.CustomerNo
        End Get
    End Property
    Public ReadOnly Property ContactID_CustomerNo_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_CustomerNo", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Numeric empty rule: in View mode a customer number of 0 hides the field unless user code
    ''' returns Show; other modes show it.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If ContactID_CustomerNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' School area reference as a nullable Guid. The attribute names tblSchool rather than
    ''' tblContact, although the value is still read from ContactID_ContactLK.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ContactID_SchoolArea As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ContactID_ContactLK?.SchoolArea
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolArea_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID_SchoolArea", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' In View mode, with no user-code answer, an unset school area hides the field.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not ContactID_SchoolArea.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Centre area reference, read like the school area. This file defines only the value property
    ''' for it, with no label or visibility counterpart.
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ContactID_CentreArea As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ContactID_ContactLK?.CentreArea
        End Get
    End Property

#End Region

End Class
