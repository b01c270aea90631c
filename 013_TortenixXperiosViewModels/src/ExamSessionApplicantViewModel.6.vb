Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModel

#Region "LK Contact"
    ''' <summary>
    ''' The contact-category flags have no empty-value test: only an explicit Hide, or a
    ''' CheckVisibilityEnum value outside the three handled cases, makes them False; Show and
    ''' Notspecified both give True whatever the ViewMode.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Creditor_Visible As Boolean
        Get
            ' The key passed is the property name without the _Visible suffix; the hook sees only
            ' this literal, so renaming the property without changing the string leaves the hook
            ' answering for the old key.
            Select Case UserCodeCheckVisibility("Booker_ContactCategory_Creditor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any enum value not listed above falls here and hides the field, so a new
                ' CheckVisibilityEnum member hides every field until a case is added for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule as the creditor flag, keyed by "Booker_ContactCategory_Pupil".
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Pupil_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ContactCategory_Pupil")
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
    ''' Same rule again, keyed by "Booker_ContactCategory_Booker".
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ContactCategory_Booker")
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
    ''' Same rule, keyed by "Booker_ContactCategory_School".
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_School_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ContactCategory_School")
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
    ''' Same rule, keyed by "Booker_ContactCategory_XperiosUser".
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_XperiosUser_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ContactCategory_XperiosUser")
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
    ''' Tagged with table tblContact and column ZendevioContactID; because ?. short-circuits, the
    ''' Guid? result is Nothing whenever Booker_ContactLK is Nothing, which the matching _Visible
    ''' property treats as empty.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Booker_ZendevioContactID As Guid?
        Get
            ' The design-mode return comes before any read of Booker_ContactLK, and since it
            ' always has a value, Booker_ZendevioContactID_Visible shows the field in View mode at
            ' design time.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Booker_ContactLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Booker_ZendevioContactID_Label As String
        Get
            Dim a As String = ""
            ' When the hook returns True, whatever a holds after the call is returned unchanged;
            ' only a False result triggers the language lookup below.
            If Not UserGetLabelDsc("Booker_ZendevioContactID", a) Then
                ' The first argument is the language key and the second the text used when the key
                ' has no entry, so both must be kept in step if the field is renamed.
                a = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, View mode shows the field only when it holds a value;
                    ' every other ViewMode shows it even when empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This re-reads the value property, so a missing contact (Nothing) hides
                        ' the field in View mode, while design mode always shows it.
                        If Not Booker_ZendevioContactID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape as Booker_ZendevioContactID: a Guid? read from the tblContact BusinessType
    ''' column, Nothing when there is no linked contact.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property Booker_BusinessType As Guid?
        Get
            ' Returned before Booker_ContactLK is read, so the design-time value always has a
            ' value and the field is shown.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Booker_ContactLK?.BusinessType
        End Get
    End Property

    Public ReadOnly Property Booker_BusinessType_Label As String
        Get
            Dim a As String = ""
            ' Hook first, then the "BusinessType" language key with "Business Type" as its
            ' fallback text.
            If Not UserGetLabelDsc("Booker_BusinessType", a) Then
                a = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode hides an unset business type; other modes always show it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Booker_BusinessType.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Guid fields this returns a non-nullable Single, so the visibility rule below can
    ''' only test for zero, not for absence.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property Booker_Longitude As Single
        Get
            ' Design mode returns 1, which is non-zero, so Booker_Longitude_Visible shows the
            ' field in View mode at design time.
            If Bootstrapper.IsDesignMode = True Then Return 1

            Return Booker_ContactLK?.Longitude
        End Get
    End Property

    Public ReadOnly Property Booker_Longitude_Formatted As String
        Get
            Dim a As String = ""
            ' The hook may supply its own text; only when it returns False is the raw number
            ' formatted.
            If Not UserGetFormattedValue("Booker_Longitude", a) Then
                ' String.Format without a provider uses the current culture, so 12.5 reads "12.5"
                ' under en-GB and "12,5" under de-DE.
                a = String.Format("{0}", Booker_Longitude)
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_Longitude_Label As String
        Get
            Dim a As String = ""
            If Not UserGetLabelDsc("Booker_Longitude", a) Then
                ' Key and fallback text are both "Longitude".
                a = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, View mode hides a zero longitude and other modes always
                    ' show it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A stored coordinate of exactly 0 is treated the same as an unset one, so
                        ' it is hidden in View mode as well.
                        If Booker_Longitude = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors Booker_Longitude for the tblContact Latitude column, also as a non-nullable Single.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property Booker_Latitude As Single
        Get
            ' Design mode returns 1, so the View-mode zero test below passes and the field shows.
            If Bootstrapper.IsDesignMode = True Then Return 1

            Return Booker_ContactLK?.Latitude
        End Get
    End Property

    Public ReadOnly Property Booker_Latitude_Formatted As String
        Get
            Dim a As String = ""
            ' Hook first; the fallback formats with the current culture exactly as the longitude
            ' does.
            If Not UserGetFormattedValue("Booker_Latitude", a) Then
                a = String.Format("{0}", Booker_Latitude)
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_Latitude_Label As String
        Get
            Dim a As String = ""
            If Not UserGetLabelDsc("Booker_Latitude", a) Then
                ' Key and fallback text are both "Latitude".
                a = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as the longitude: in View mode a latitude of 0 is hidden, in any
                    ' other mode it is shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_Latitude = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tagged with tblContact, column Notes and a MaxLength of 10000; this getter itself does not
    ''' check or cut the length.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property Booker_Notes As String
        Get
            ' The design-time text is non-empty, so Booker_Notes_Visible shows the notes in View
            ' mode at design time.
            If Bootstrapper.IsDesignMode = True Then Return "(Notes Value)"

            ' A missing contact makes this Nothing rather than an exception, because ?.
            ' short-circuits on a reference-type member.
            Return Booker_ContactLK?.Notes
        End Get
    End Property

    Public ReadOnly Property Booker_Notes_Label As String
        Get
            Dim a As String = ""
            ' Hook first, then the "Notes" key with "Notes" as fallback.
            If Not UserGetLabelDsc("Booker_Notes", a) Then
                a = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode hides empty notes; every other mode shows the field so it is
                    ' present regardless of content.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = on strings treats Nothing as equal to "", so notes that are
                        ' Nothing, including when no contact is linked, are hidden here as well as
                        ' blank ones.
                        If Booker_Notes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so the visibility rule for this field has no value test.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Booker_BlockAllCommunication As Boolean
        Get
            ' Design mode returns False without reading Booker_ContactLK.
            If Bootstrapper.IsDesignMode = True Then Return False

            Return Booker_ContactLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Booker_BlockAllCommunication_Label As String
        Get
            Dim a As String = ""
            ' Hook first, then the "BlockAllCommunication" key with "Block All Communication" as
            ' fallback text.
            If Not UserGetLabelDsc("Booker_BlockAllCommunication", a) Then
                a = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so under Notspecified the flag is shown in every
                    ' ViewMode, whether it is True or False.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tagged with tblContact, column Tags and a MaxLength of 4000, which the getter itself does
    ''' not enforce.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Booker_Tags As String
        Get
            ' Non-empty design-time text, so the View-mode test in Booker_Tags_Visible shows the
            ' field at design time.
            If Bootstrapper.IsDesignMode = True Then Return "(Tags Value)"

            Return Booker_ContactLK?.Tags
        End Get
    End Property

    Public ReadOnly Property Booker_Tags_Label As String
        Get
            Dim a As String = ""
            If Not UserGetLabelDsc("Booker_Tags", a) Then
                ' Hook first, then the "Tags" key with "Tags" as fallback.
                a = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Like the notes, tags that are Nothing or "" count as empty under VB
                        ' string comparison and are hidden in View mode.
                        If Booker_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Booker_Archive has a label and a visibility rule but no value getter in this class part; the
    ''' label follows the usual hook-then-language pattern.
    ''' </summary>
    Public ReadOnly Property Booker_Archive_Label As String
        Get
            Dim a As String = ""
            If Not UserGetLabelDsc("Booker_Archive", a) Then
                a = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches give True, so under Notspecified the archive control is shown
                    ' in every ViewMode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Date read from the tblContact AnonymisedDate column; Nothing means no date is
    ''' stored or no contact is linked.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property Booker_AnonymisedDate As Date?
        Get
            ' A fixed date is returned in design mode, so the formatted text and the View-mode
            ' visibility both see a value at design time.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")

            Return Booker_ContactLK?.AnonymisedDate
        End Get
    End Property

    Public ReadOnly Property Booker_AnonymisedDate_Formatted As String
        Get
            Dim a As String = ""
            ' When the hook returns False and there is no date, a keeps its initial "" and that is
            ' what is returned.
            If Not UserGetFormattedValue("Booker_AnonymisedDate", a) Then
                If Booker_AnonymisedDate.HasValue Then
                    ' Formats with CurrentUICulture, not CurrentCulture, as a two-digit day,
                    ' abbreviated month name and two-digit year, so the month name follows the UI
                    ' language.
                    a = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_AnonymisedDate)
                End If
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_AnonymisedDate_Label As String
        Get
            Dim a As String = ""
            If Not UserGetLabelDsc("Booker_AnonymisedDate", a) Then
                ' Hook first, then the "AnonymisedDate" key with "Anonymised Date" as fallback.
                a = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode hides the field until a date is stored; other modes always show
                    ' it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Booker_AnonymisedDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the tblContact fields above, the first VSEditor argument is empty here, as it is for
    ''' the other archive flags and the account and customer numbers.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property Booker_UserArchive As Boolean
        Get
            ' Design mode returns False without reading Booker_ContactLK.
            If Bootstrapper.IsDesignMode = True Then Return False

            Return Booker_ContactLK?.UserArchive
        End Get
    End Property

    Public ReadOnly Property Booker_UserArchive_Label As String
        Get
            Dim a As String = ""
            ' Hook first, then the "UserArchive" key with "User Archive" as fallback.
            If Not UserGetLabelDsc("Booker_UserArchive", a) Then
                a = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_UserArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the other Boolean flags, both branches return True, so Notspecified
                    ' shows the flag in every ViewMode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape as Booker_UserArchive, reading DebtorArchive from the linked contact.
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property Booker_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False

            Return Booker_ContactLK?.DebtorArchive
        End Get
    End Property

    Public ReadOnly Property Booker_DebtorArchive_Label As String
        Get
            Dim a As String = ""
            ' Hook first, then the "DebtorArchive" key with "Debtor Archive" as fallback.
            If Not UserGetLabelDsc("Booker_DebtorArchive", a) Then
                a = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_DebtorArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every ViewMode under Notspecified; only the hook can hide it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape again, reading SchoolArchive from the linked contact.
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property Booker_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False

            Return Booker_ContactLK?.SchoolArchive
        End Get
    End Property

    Public ReadOnly Property Booker_SchoolArchive_Label As String
        Get
            Dim a As String = ""
            ' Hook first, then the "SchoolArchive" key with "School Archive" as fallback.
            If Not UserGetLabelDsc("Booker_SchoolArchive", a) Then
                a = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_SchoolArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every ViewMode under Notspecified.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads CentreArchive from the linked contact, with False in design mode.
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property Booker_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False

            Return Booker_ContactLK?.CentreArchive
        End Get
    End Property

    Public ReadOnly Property Booker_CentreArchive_Label As String
        Get
            Dim a As String = ""
            ' Hook first, then the "CentreArchive" key with "Centre Archive" as fallback.
            If Not UserGetLabelDsc("Booker_CentreArchive", a) Then
                a = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_CentreArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every ViewMode under Notspecified.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads TeacherArchive from the linked contact, with False in design mode.
    ''' </summary>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property Booker_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False

            Return Booker_ContactLK?.TeacherArchive
        End Get
    End Property

    Public ReadOnly Property Booker_TeacherArchive_Label As String
        Get
            Dim a As String = ""
            ' Hook first, then the "TeacherArchive" key with "Teacher Archive" as fallback.
            If Not UserGetLabelDsc("Booker_TeacherArchive", a) Then
                a = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_TeacherArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every ViewMode under Notspecified.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads BookerArchive from the linked contact, with False in design mode.
    ''' </summary>
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property Booker_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False

            Return Booker_ContactLK?.BookerArchive
        End Get
    End Property

    Public ReadOnly Property Booker_BookerArchive_Label As String
        Get
            Dim a As String = ""
            ' Hook first, then the "BookerArchive" key with "Booker Archive" as fallback.
            If Not UserGetLabelDsc("Booker_BookerArchive", a) Then
                a = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every ViewMode under Notspecified.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads PupilArchive from the linked contact, with False in design mode.
    ''' </summary>
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property Booker_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False

            Return Booker_ContactLK?.PupilArchive
        End Get
    End Property

    Public ReadOnly Property Booker_PupilArchive_Label As String
        Get
            Dim a As String = ""
            ' Hook first, then the "PupilArchive" key with "Pupil Archive" as fallback.
            If Not UserGetLabelDsc("Booker_PupilArchive", a) Then
                a = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_PupilArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every ViewMode under Notspecified.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads RepairerArchive from the linked contact, with False in design mode.
    ''' </summary>
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property Booker_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False

            Return Booker_ContactLK?.RepairerArchive
        End Get
    End Property

    Public ReadOnly Property Booker_RepairerArchive_Label As String
        Get
            Dim a As String = ""
            ' Hook first, then the "RepairerArchive" key with "Repairer Archive" as fallback.
            If Not UserGetLabelDsc("Booker_RepairerArchive", a) Then
                a = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_RepairerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every ViewMode under Notspecified.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads CustomerArchive from the linked contact, with False in design mode.
    ''' </summary>
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property Booker_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False

            Return Booker_ContactLK?.CustomerArchive
        End Get
    End Property

    Public ReadOnly Property Booker_CustomerArchive_Label As String
        Get
            Dim a As String = ""
            ' Hook first, then the "CustomerArchive" key with "Customer Archive" as fallback.
            If Not UserGetLabelDsc("Booker_CustomerArchive", a) Then
                a = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_CustomerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every ViewMode under Notspecified.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tagged with an empty table name, column AccountNo and a MaxLength of 30, which this getter
    ''' does not enforce.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Booker_AccountNo As String
        Get
            ' Non-empty design-time text, so the View-mode test in Booker_AccountNo_Visible shows
            ' the field at design time.
            If Bootstrapper.IsDesignMode = True Then Return "(AccountNo Value)"

            Return Booker_ContactLK?.AccountNo
        End Get
    End Property

    Public ReadOnly Property Booker_AccountNo_Label As String
        Get
            Dim a As String = ""
            ' Hook first, then the "AccountNo" key with "Account No" as fallback.
            If Not UserGetLabelDsc("Booker_AccountNo", a) Then
                a = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An account number that is Nothing or "" is hidden in View mode; other
                        ' modes always show the field.
                        If Booker_AccountNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Integer, so as with the coordinates the visibility rule can only test for
    ''' zero.
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property Booker_CustomerNo As Integer
        Get
            ' Design mode returns 1, so the field is shown in View mode at design time.
            If Bootstrapper.IsDesignMode = True Then Return 1

            Return Booker_ContactLK?.CustomerNo
        End Get
    End Property

    Public ReadOnly Property Booker_CustomerNo_Label As String
        Get
            Dim a As String = ""
            ' Hook first, then the "CustomerNo" key with "Customer No" as fallback.
            If Not UserGetLabelDsc("Booker_CustomerNo", a) Then
                a = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A customer number of 0 is hidden in View mode; any non-zero number, such
                        ' as 1, is shown.
                        If Booker_CustomerNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike every other field here, the VSEditor table argument is tblSchool, although the value
    ''' is still read from Booker_ContactLK.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property Booker_SchoolArea As Guid?
        Get
            ' Returned before Booker_ContactLK is read; the design-time value has a value, so the
            ' field shows in View mode.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Booker_ContactLK?.SchoolArea
        End Get
    End Property

    Public ReadOnly Property Booker_SchoolArea_Label As String
        Get
            Dim a As String = ""
            ' Hook first, then the "SchoolArea" key with "School Area" as fallback.
            If Not UserGetLabelDsc("Booker_SchoolArea", a) Then
                a = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Booker_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' View mode hides the field when no school area is set or no contact is
                        ' linked; other modes always show it.
                        If Not Booker_SchoolArea.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
