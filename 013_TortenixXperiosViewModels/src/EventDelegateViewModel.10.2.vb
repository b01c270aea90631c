Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel


    ''' <summary>
    ''' Every _Visible property follows one rule: the user visibility code decides,
    ''' VisibleIfNotDefaultValue shows the field in search mode or when it holds a non-default
    ''' value, and any other code hides it.
    ''' </summary>
    Public ReadOnly Property Booker_CreatedDate_Visible As Boolean
        Get
            ' NameOf passes the property name as the lookup key, so renaming this property changes
            ' which user visibility setting applies to it.
            Select Case UserCodeCheckVisibility(NameOf(Booker_CreatedDate))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    ' Search mode is checked before the value, so an empty field still appears
                    ' there.
                    If ViewMode = ViewModeEnum.Search Then Return True
                    If Booker_CreatedDate = Nothing Then Return False Else Return True
                ' Any code other than the three handled above hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads through Booker_ContactLK with ?. so a missing contact gives Nothing instead of
    ''' throwing. Design mode returns a fixed placeholder without touching the contact.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property Booker_ActiveToDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Booker_ContactLK?.ActiveToDate
        End Get
    End Property
    Public ReadOnly Property Booker_ActiveToDate_Formatted As String
        Get
            Dim strText As String = ""
            ' A user-supplied format wins outright; the default formatting below runs only when
            ' the override returns False.
            If UserGetFormattedValue(NameOf(Booker_ActiveToDate), strText) Then Return strText
            ' dd-MMM-yy gives a two-digit day, a month abbreviation in the current UI language and
            ' a two-digit year, so this text is for display, not for parsing back into a date.
            If Booker_ActiveToDate Is Nothing Then Return "" Else Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_ActiveToDate)
        End Get
    End Property
    Public ReadOnly Property Booker_ActiveToDate_Label As String
        Get
            Dim strText As String = ""
            ' A user label wins; otherwise the translated string is looked up under the same key
            ' as the column named in the VSEditor attribute.
            If UserGetLabelDsc(NameOf(Booker_ActiveToDate), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
        End Get
    End Property
    Public ReadOnly Property Booker_ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_ActiveToDate))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' Nullable date: only a missing value counts as default, so any stored date,
                    ' however early, is shown.
                    If Booker_ActiveToDate Is Nothing Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Booker_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, a non-zero category, so the field shows in the designer.
                Return 1
            End If
            ' A missing contact and a stored category of 0 both come out as 0, and nothing after
            ' this line can tell them apart.
            Return If(Booker_ContactLK?.ContactCategory, 0)
        End Get
    End Property
    Public ReadOnly Property Booker_ContactCategory_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_ContactCategory), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
        End Get
    End Property
    Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_ContactCategory))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' For an Integer, Nothing compares as 0, so a booker whose category is 0 is
                    ' hidden here, exactly as if there were no contact at all.
                    If Booker_ContactCategory = Nothing Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength lives only on the attribute; this getter returns the stored text without cutting
    ''' it.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property Booker_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode text is non-empty, so the notes field shows in the designer.
                Return "(Notes Value)"
            End If
            Return Booker_ContactLK?.Notes
        End Get
    End Property
    Public ReadOnly Property Booker_Notes_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_Notes), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("Notes", "Notes")
        End Get
    End Property
    Public ReadOnly Property Booker_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_Notes))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' VB string comparison treats Nothing and "" as equal, so notes that are empty
                    ' are hidden just like notes that are missing.
                    If Booker_Notes = Nothing Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Booker_ZendevioContactID As Guid?
        Get
            ' The design-mode value is a non-null Guid, so under VisibleIfNotDefaultValue this
            ' field is shown in the designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Booker_ContactLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property Booker_ZendevioContactID_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_ZendevioContactID), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
        End Get
    End Property
    Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_ZendevioContactID))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' Only a missing Guid counts as default here; any parsed value, including the
                    ' design-mode one, is shown.
                    If Booker_ZendevioContactID Is Nothing Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property Booker_BusinessType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Booker_ContactLK?.BusinessType
        End Get
    End Property
    Public ReadOnly Property Booker_BusinessType_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_BusinessType), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
        End Get
    End Property
    Public ReadOnly Property Booker_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_BusinessType))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' Same nullable rule as the contact ID: hidden only when there is no value.
                    If Booker_BusinessType Is Nothing Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property Booker_Longitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, which is non-zero, so the coordinate is visible in the
                ' designer.
                Return 1
            End If
            ' A missing contact yields 0 rather than Nothing, so the visibility and formatted text
            ' cannot distinguish it from a stored 0.
            Return If(Booker_ContactLK?.Longitude, 0)
        End Get
    End Property
    Public ReadOnly Property Booker_Longitude_Formatted As String
        Get
            Dim strText As String = ""
            If UserGetFormattedValue(NameOf(Booker_Longitude), strText) Then Return strText
            ' There is no format specifier, so the decimal separator follows the UI culture: 1.5
            ' shows as "1,5" under a culture that uses commas. A missing contact shows "0", never
            ' an empty string.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0}", Booker_Longitude)
        End Get
    End Property
    Public ReadOnly Property Booker_Longitude_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_Longitude), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("Longitude", "Longitude")
        End Get
    End Property
    Public ReadOnly Property Booker_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_Longitude))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' For a Single, Nothing compares as 0, so a longitude of exactly 0 is hidden
                    ' even when it is a real stored coordinate.
                    If Booker_Longitude = Nothing Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property Booker_Latitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return If(Booker_ContactLK?.Latitude, 0)
        End Get
    End Property
    Public ReadOnly Property Booker_Latitude_Formatted As String
        Get
            Dim strText As String = ""
            If UserGetFormattedValue(NameOf(Booker_Latitude), strText) Then Return strText
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0}", Booker_Latitude)
        End Get
    End Property
    Public ReadOnly Property Booker_Latitude_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_Latitude), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("Latitude", "Latitude")
        End Get
    End Property
    Public ReadOnly Property Booker_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_Latitude))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' Same rule as longitude: a latitude of exactly 0 is treated as no value and
                    ' hidden.
                    If Booker_Latitude = Nothing Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Booker_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A missing contact reads as False, which is also the value shown in design mode.
            Return If(Booker_ContactLK?.BlockAllCommunication, False)
        End Get
    End Property
    Public ReadOnly Property Booker_BlockAllCommunication_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_BlockAllCommunication), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property
    Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_BlockAllCommunication))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' A Boolean has no empty state worth hiding, so under this code the flag is
                    ' always shown, whether True or False.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Booker_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If
            Return Booker_ContactLK?.Tags
        End Get
    End Property
    Public ReadOnly Property Booker_Tags_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_Tags), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property
    Public ReadOnly Property Booker_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_Tags))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' As with notes, an empty tag string and a missing one both count as the
                    ' default value and hide the field.
                    If Booker_Tags = Nothing Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Archive flags fall back to False when there is no contact, so an absent booker looks
    ''' unarchived.
    ''' </summary>
    <VSEditor("tblContact", "Archive")>
    Public ReadOnly Property Booker_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(Booker_ContactLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property Booker_Archive_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_Archive), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    Public ReadOnly Property Booker_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_Archive))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' False is a valid archive state, so the flag stays visible under this code.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "ArchivedDate")>
    Public ReadOnly Property Booker_ArchivedDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Booker_ContactLK?.ArchivedDate
        End Get
    End Property
    Public ReadOnly Property Booker_ArchivedDate_Formatted As String
        Get
            Dim strText As String = ""
            If UserGetFormattedValue(NameOf(Booker_ArchivedDate), strText) Then Return strText
            ' Same display-only dd-MMM-yy format as the other dates, with an empty string when no
            ' date is stored.
            If Booker_ArchivedDate Is Nothing Then Return "" Else Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_ArchivedDate)
        End Get
    End Property
    Public ReadOnly Property Booker_ArchivedDate_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_ArchivedDate), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("ArchivedDate", "Archived Date")
        End Get
    End Property
    Public ReadOnly Property Booker_ArchivedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_ArchivedDate))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' Hidden only when there is no archived date; the Archive flag itself is not
                    ' consulted.
                    If Booker_ArchivedDate Is Nothing Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property Booker_AnonymisedDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Booker_ContactLK?.AnonymisedDate
        End Get
    End Property
    Public ReadOnly Property Booker_AnonymisedDate_Formatted As String
        Get
            Dim strText As String = ""
            If UserGetFormattedValue(NameOf(Booker_AnonymisedDate), strText) Then Return strText
            ' An anonymised date that is missing formats as an empty string rather than a
            ' placeholder.
            If Booker_AnonymisedDate Is Nothing Then Return "" Else Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_AnonymisedDate)
        End Get
    End Property
    Public ReadOnly Property Booker_AnonymisedDate_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_AnonymisedDate), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
        End Get
    End Property
    Public ReadOnly Property Booker_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_AnonymisedDate))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    If Booker_AnonymisedDate Is Nothing Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike the tblContact properties above, this attribute names no table, yet the value is
    ''' still read from Booker_ContactLK.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property Booker_UserArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(Booker_ContactLK?.UserArchive, False)
        End Get
    End Property
    Public ReadOnly Property Booker_UserArchive_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_UserArchive), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
        End Get
    End Property
    Public ReadOnly Property Booker_UserArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_UserArchive))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' Always visible under this code, because False is a meaningful value for the
                    ' flag.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property Booker_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(Booker_ContactLK?.DebtorArchive, False)
        End Get
    End Property
    Public ReadOnly Property Booker_DebtorArchive_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_DebtorArchive), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
        End Get
    End Property
    Public ReadOnly Property Booker_DebtorArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_DebtorArchive))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' Always visible under this code; a False debtor flag is still shown.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property Booker_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(Booker_ContactLK?.SchoolArchive, False)
        End Get
    End Property
    Public ReadOnly Property Booker_SchoolArchive_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_SchoolArchive), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
        End Get
    End Property
    Public ReadOnly Property Booker_SchoolArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_SchoolArchive))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' Always visible under this code; a False school flag is still shown.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property Booker_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(Booker_ContactLK?.CentreArchive, False)
        End Get
    End Property
    Public ReadOnly Property Booker_CentreArchive_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_CentreArchive), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
        End Get
    End Property
    Public ReadOnly Property Booker_CentreArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_CentreArchive))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' Always visible under this code; a False centre flag is still shown.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property Booker_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(Booker_ContactLK?.TeacherArchive, False)
        End Get
    End Property
    Public ReadOnly Property Booker_TeacherArchive_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_TeacherArchive), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
        End Get
    End Property
    Public ReadOnly Property Booker_TeacherArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_TeacherArchive))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' Always visible under this code; a False teacher flag is still shown.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property Booker_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(Booker_ContactLK?.BookerArchive, False)
        End Get
    End Property
    Public ReadOnly Property Booker_BookerArchive_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_BookerArchive), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
        End Get
    End Property
    Public ReadOnly Property Booker_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_BookerArchive))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' Always visible under this code; a False booker flag is still shown.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
End Class
