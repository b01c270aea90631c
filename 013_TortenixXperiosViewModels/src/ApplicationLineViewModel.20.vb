' Exposes fields of the contact reached through Contact1ID_ContactLK as read-only properties of
' the application line view model. Each field comes as a group: a value getter, a label, a
' visibility flag and, for dates and coordinates, a formatted string. Value getters return a fixed
' placeholder in design mode and otherwise read the lookup with the null-conditional operator, so
' a missing contact yields Nothing. Label and formatted getters first ask the UserGetLabelDsc or
' UserGetFormattedValue hook for an override before falling back to a language string or a fixed
' format. Visibility getters ask UserCodeCheckVisibility for Off, On or Auto, and in Auto combine
' ViewMode with the group's own value getter.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ApplicationLineViewModel

    ''' <summary>
    ''' The attribute links the property to the PostCode column of tblContact with a 10-character
    ''' limit. There is no setter, so the value comes only from the lookup object.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Contact1ID_PostCode As String
        Get
            ' In design mode a bracketed placeholder is returned without touching the lookup, so
            ' the designer has visible text to lay out.
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            ' The null-conditional read gives Nothing when no contact is looked up, and the
            ' Browse-mode visibility check below treats that the same as an empty post code.
            Return Contact1ID_ContactLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Contact1ID_PostCode_Label As String
        Get
            Dim lc As String = ""
            ' lc starts empty and is returned only when the hook reports True. Otherwise the
            ' language string for key "PostCode" is used, with "Post Code" passed alongside it.
            If UserGetLabelDsc("Contact1ID_PostCode", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("PostCode", "Post Code")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_PostCode_Visible As Boolean
        Get
            ' Off and On decide the result outright. Only Auto looks at the view mode and the
            ' field's value.
            Select Case UserCodeCheckVisibility("Contact1ID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' VB string equality treats Nothing and "" as equal, so both a missing
                        ' contact and a blank post code hide the field while browsing.
                        If Contact1ID_PostCode = "" Then Return False
                        Return True
                    End If

                    ' Not in Browse Mode, so must be shown when editing
                    Return True

            End Select

            ' This is reached only when the hook returns a value other than Off, On or Auto, and
            ' the field is then hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The column is limited to 3 characters. Otherwise this group follows the same pattern as
    ''' PostCode.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property Contact1ID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
            ' This gives Nothing when the lookup is absent, just as for PostCode.
            Return Contact1ID_ContactLK?.CountryCode
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CountryCode_Label As String
        Get
            Dim lc As String = ""
            ' A True result from the label hook replaces the language string completely.
            If UserGetLabelDsc("Contact1ID_CountryCode", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Nothing and "" both count as empty here, so a country code hides in
                        ' Browse mode either when the contact is missing or when the code is
                        ' blank.
                        If Contact1ID_CountryCode = "" Then Return False
                        Return True
                    End If

                    ' Not in Browse Mode, so must be shown when editing
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' CreatedDate is exposed as a plain Date rather than a nullable one, unlike the other dates in
    ''' this file.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property Contact1ID_CreatedDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return Contact1ID_ContactLK?.CreatedDate
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CreatedDate_Formatted As String
        Get
            Dim lc As String = ""
            ' The formatting hook takes precedence. Otherwise the date is written as a two-digit
            ' day, the UI culture's abbreviated month name and a two-digit year, joined by
            ' hyphens.
            If UserGetFormattedValue("Contact1ID_CreatedDate", lc) Then Return lc
            ' The format uses CurrentUICulture, so the month abbreviation follows the interface
            ' language rather than the regional number settings.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_CreatedDate)
        End Get
    End Property
    Public ReadOnly Property Contact1ID_CreatedDate_Label As String
        Get
            Dim lc As String = ""
            If UserGetLabelDsc("Contact1ID_CreatedDate", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CreatedDate_Visible As Boolean
        Get
            ' This getter reads Contact1ID_CreatedDate, so its result follows whatever that value
            ' getter returns.
            Select Case UserCodeCheckVisibility("Contact1ID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' For a Date, Nothing means the default value Date.MinValue, so only that
                        ' exact value hides the field while browsing.
                        If Contact1ID_CreatedDate = Nothing Then Return False
                        Return True
                    End If

                    ' Not in Browse Mode, so must be shown when editing
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' This date is nullable, so "no date" can be told apart from every real date.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property Contact1ID_ActiveToDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return Contact1ID_ContactLK?.ActiveToDate
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ActiveToDate_Formatted As String
        Get
            Dim lc As String = ""
            If UserGetFormattedValue("Contact1ID_ActiveToDate", lc) Then Return lc
            ' A missing date yields an empty string instead of formatted text. As above, a True
            ' result from the formatting hook wins first.
            If Contact1ID_ActiveToDate Is Nothing Then Return "" Else Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_ActiveToDate)
        End Get
    End Property
    Public ReadOnly Property Contact1ID_ActiveToDate_Label As String
        Get
            Dim lc As String = ""
            If UserGetLabelDsc("Contact1ID_ActiveToDate", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ActiveToDate_Visible As Boolean
        Get
            ' The Auto branch here tests for a missing value rather than for a default date.
            Select Case UserCodeCheckVisibility("Contact1ID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Is Nothing covers both a missing contact and a contact without an
                        ' active-to date.
                        If Contact1ID_ActiveToDate Is Nothing Then Return False
                        Return True
                    End If

                    ' Not in Browse Mode, so must be shown when editing
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The category is an Integer, so a missing contact cannot be shown as a separate empty state.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Contact1ID_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup value is widened through the null-conditional result to the Integer
            ' return type.
            Return Contact1ID_ContactLK?.ContactCategory
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Label As String
        Get
            Dim lc As String = ""
            If UserGetLabelDsc("Contact1ID_ContactCategory", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Nothing as an Integer is 0. A category of 0 therefore hides the field in
                        ' Browse mode, while a category of 3 shows it.
                        If Contact1ID_ContactCategory = Nothing Then Return False
                        Return True
                    End If

                    ' Not in Browse Mode, so must be shown when editing
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Notes allow up to 10000 characters, the largest limit among the string fields here.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property Contact1ID_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            Return Contact1ID_ContactLK?.Notes
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Notes_Label As String
        Get
            Dim lc As String = ""
            If UserGetLabelDsc("Contact1ID_Notes", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("Notes", "Notes")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Notes_Visible As Boolean
        Get
            ' The visibility rule matches PostCode: Off and On are decided by the hook, and Auto
            ' checks the value.
            Select Case UserCodeCheckVisibility("Contact1ID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Blank notes and a missing contact both hide the field while browsing,
                        ' because Nothing equals "" in VB string comparison.
                        If Contact1ID_Notes = "" Then Return False
                        Return True
                    End If

                    ' Not in Browse Mode, so must be shown when editing
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' This value is a nullable Guid, so an unset identifier is Nothing rather than a parsed value.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Contact1ID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Contact1ID_ContactLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ZendevioContactID_Label As String
        Get
            Dim lc As String = ""
            If UserGetLabelDsc("Contact1ID_ZendevioContactID", lc) Then Return lc
            ' The key passed to the language lookup is the column name, and the spaced text is
            ' given as the second argument.
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' The field hides in Browse mode only when no identifier is present.
                        If Contact1ID_ZendevioContactID Is Nothing Then Return False
                        Return True
                    End If

                    ' Not in Browse Mode, so must be shown when editing
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' BusinessType is held as a nullable Guid, not as text or a number.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property Contact1ID_BusinessType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Contact1ID_ContactLK?.BusinessType
        End Get
    End Property

    Public ReadOnly Property Contact1ID_BusinessType_Label As String
        Get
            Dim lc As String = ""
            If UserGetLabelDsc("Contact1ID_BusinessType", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_BusinessType_Visible As Boolean
        Get
            ' The pattern is the same as for the other nullable fields: in Auto, presence decides
            ' visibility while browsing.
            Select Case UserCodeCheckVisibility("Contact1ID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Is Nothing is true both when the contact is missing and when the contact
                        ' has no business type.
                        If Contact1ID_BusinessType Is Nothing Then Return False
                        Return True
                    End If

                    ' Not in Browse Mode, so must be shown when editing
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The coordinate is a Single, so its precision is limited to about seven significant digits.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property Contact1ID_Longitude As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The nullable Single produced by the null-conditional read is converted to the Single
            ' return type.
            Return Contact1ID_ContactLK?.Longitude

        End Get
    End Property

    Public ReadOnly Property Contact1ID_Longitude_Formatted As String
        Get
            Dim lc As String = ""
            If UserGetFormattedValue("Contact1ID_Longitude", lc) Then Return lc
            ' String.Format without a provider uses the current culture, not the UI culture used
            ' for dates. For example, 1.5 renders as "1,5" under a culture with a comma decimal
            ' separator.
            Return String.Format("{0}", Contact1ID_Longitude)
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Longitude_Label As String
        Get
            Dim lc As String = ""
            If UserGetLabelDsc("Contact1ID_Longitude", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("Longitude", "Longitude")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Longitude_Visible As Boolean
        Get
            ' Auto decides from the numeric value, so a valid zero coordinate is treated as empty.
            Select Case UserCodeCheckVisibility("Contact1ID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Nothing as a Single is 0. A longitude of exactly 0 hides in Browse mode,
                        ' while 0.01 shows.
                        If Contact1ID_Longitude = Nothing Then Return False
                        Return True
                    End If

                    ' Not in Browse Mode, so must be shown when editing
                    Return True

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property Contact1ID_Latitude As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Latitude is read the same way as Longitude.
            Return Contact1ID_ContactLK?.Latitude

        End Get
    End Property

    Public ReadOnly Property Contact1ID_Latitude_Formatted As String
        Get
            Dim lc As String = ""
            If UserGetFormattedValue("Contact1ID_Latitude", lc) Then Return lc
            ' The same culture rule as for Longitude applies, so the decimal separator follows
            ' CurrentCulture.
            Return String.Format("{0}", Contact1ID_Latitude)
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Latitude_Label As String
        Get
            Dim lc As String = ""
            If UserGetLabelDsc("Contact1ID_Latitude", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("Latitude", "Latitude")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A latitude of exactly 0 counts as empty here and hides the field while
                        ' browsing.
                        If Contact1ID_Latitude = Nothing Then Return False
                        Return True
                    End If

                    ' Not in Browse Mode, so must be shown when editing
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag has no empty state, so its visibility rule below differs from the other
    ''' fields.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Contact1ID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The nullable Boolean from the lookup is converted to the Boolean return type.
            Return Contact1ID_ContactLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Contact1ID_BlockAllCommunication_Label As String
        Get
            Dim lc As String = ""
            If UserGetLabelDsc("Contact1ID_BlockAllCommunication", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Both branches return True, so in Auto a flag is shown in Browse and Edit
                    ' modes alike, and its value plays no part.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then Return True
                    Return True

            End Select

            ' This is reached only when the hook returns a value none of the three cases handle.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tags allow up to 4000 characters and follow the string pattern, where Nothing and "" are
    ''' treated alike.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Contact1ID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            Return Contact1ID_ContactLK?.Tags
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Tags_Label As String
        Get
            Dim lc As String = ""
            If UserGetLabelDsc("Contact1ID_Tags", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Empty or missing tags hide the field while browsing. Any non-blank text
                        ' shows it.
                        If Contact1ID_Tags = "" Then Return False
                        Return True
                    End If

                    ' Not in Browse Mode, so must be shown when editing
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' This Archive flag follows the same Boolean pattern as BlockAllCommunication.
    ''' </summary>
    <VSEditor("tblContact", "Archive")>
    Public ReadOnly Property Contact1ID_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact1ID_ContactLK?.Archive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Archive_Label As String
        Get
            Dim lc As String = ""
            If UserGetLabelDsc("Contact1ID_Archive", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' As with the other flags, Auto shows the field regardless of mode or value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then Return True
                    Return True

            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' The anonymised date is nullable, so a contact that has no such date reads as Nothing.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property Contact1ID_AnonymisedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return Contact1ID_ContactLK?.AnonymisedDate
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AnonymisedDate_Formatted As String
        Get
            Dim lc As String = ""
            If UserGetFormattedValue("Contact1ID_AnonymisedDate", lc) Then Return lc
            ' This returns an empty string when there is no date, and otherwise uses the same
            ' UI-culture format as the other dates.
            If Contact1ID_AnonymisedDate Is Nothing Then Return "" Else Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_AnonymisedDate)
        End Get
    End Property
    Public ReadOnly Property Contact1ID_AnonymisedDate_Label As String
        Get
            Dim lc As String = ""
            If UserGetLabelDsc("Contact1ID_AnonymisedDate", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AnonymisedDate_Visible As Boolean
        Get
            ' Auto relies on Contact1ID_AnonymisedDate, so its design-mode placeholder also
            ' decides visibility there.
            Select Case UserCodeCheckVisibility("Contact1ID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' The field hides while browsing only when the date is absent.
                        If Contact1ID_AnonymisedDate Is Nothing Then Return False
                        Return True
                    End If

                    ' Not in Browse Mode, so must be shown when editing
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the fields above, this attribute gives an empty table name together with the
    ''' UserArchive column.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property Contact1ID_UserArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact1ID_ContactLK?.UserArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_UserArchive_Label As String
        Get
            Dim lc As String = ""
            If UserGetLabelDsc("Contact1ID_UserArchive", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_UserArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Auto returns True in either mode, the same as the other Boolean flags.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then Return True
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' This attribute also gives an empty table name, with the DebtorArchive column.
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property Contact1ID_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The value is read from the same lookup object as every other field in this file.
            Return Contact1ID_ContactLK?.DebtorArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_DebtorArchive_Label As String
        Get
            Dim lc As String = ""
            If UserGetLabelDsc("Contact1ID_DebtorArchive", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_DebtorArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' In Auto, browsing and editing both show the flag.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then Return True
                    Return True

            End Select

            ' This hides the field only for a hook result outside Off, On and Auto.
            Return False
        End Get
    End Property

End Class
