' Exposes fields of the contact reached through ContactID_ContactLK as read-only values a view can
' bind to, each paired with a label and a visibility flag, and some with formatted text. Each
' value getter returns a fixed sample in design mode and otherwise reads the lookup through a
' null-conditional access. Label and formatted-text getters first ask an overridable hook
' (UserGetLabelDsc, UserGetFormattedValue) and use a language-string lookup or plain formatting
' only when the hook returns False. Visibility getters let UserCodeCheckVisibility decide; when it
' returns Notspecified, several of them also hide the field in Read view mode if its value is
' empty, Nothing or zero.
Partial Public Class ContactAssociationViewModel   'AUTO
    Inherits ListModifyItemBaseViewModel
#Region "Visibility"

    ''' <summary>
    ''' Category flags have no value behind them in these members, so only UserCodeCheckVisibility
    ''' decides. Hide gives False, and both Show and Notspecified give True. Any other enum value
    ''' falls to Case Else and gives False, so leaving the rule unspecified shows the field.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            ' The key is the property name without its _Visible suffix, so a hook that matches on
            ' these keys must use exactly this spelling.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_ParentGuardian")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is treated like Show, so the field is visible by default unless the
                ' hook hides it or returns a value this Select does not list.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the same three-way mapping as the parent/guardian flag, keyed
    ''' "ContactID_ContactCategory_Teacher". It has no view-mode branch, so the result is the same
    ''' in read and edit views.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Teacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Teacher")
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
    ''' Uses the same mapping with key "ContactID_ContactCategory_XperiosCustomer". A hook must
    ''' return Show or Notspecified for the flag to be True.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosCustomer")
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
    ''' Uses the same mapping with key "ContactID_ContactCategory_Creditor". No contact data is
    ''' consulted.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Creditor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Creditor")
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
    ''' Uses the same mapping with key "ContactID_ContactCategory_Pupil". Hide and any unlisted enum
    ''' value both give False.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Pupil_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Pupil")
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
    ''' Uses the same mapping with key "ContactID_ContactCategory_Booker".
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
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the same mapping with key "ContactID_ContactCategory_School".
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
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the same mapping with key "ContactID_ContactCategory_XperiosUser". This is the last
    ''' category flag; the members below pair a data value with its label and visibility.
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
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records the table "tblContact", the column "Notes" and a 10000-character limit
    ''' as editor metadata. The getter returns Nothing when ContactID_ContactLK is Nothing, because
    ''' ?. stops before Notes is read.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ContactID_Notes() As String
        Get
            ' The design-mode test comes first, so a design surface gets fixed sample text without
            ' ContactID_ContactLK being read at all.
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            Return Me.ContactID_ContactLK?.Notes
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc receives the key and _RV. When it returns True, whatever is left in _RV is
    ''' returned. Otherwise the language lookup is asked for resource key "Notes", with "Notes" as
    ''' the default text.
    ''' </summary>
    Public ReadOnly Property ContactID_Notes_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_Notes", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return _RV
        End Get
    End Property

    ''' <summary>
    ''' Unlike the category flags, a Notspecified rule here also depends on ViewMode. In Read mode
    ''' an empty note hides the field, and in any other mode the field shows.
    ''' </summary>
    Public ReadOnly Property ContactID_Notes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read
                            ' VB string equality treats Nothing as equal to "", so this hides the
                            ' field both when the lookup is missing and when Notes is empty.
                            ' Example: Notspecified, Read mode, Notes = Nothing gives False; the
                            ' same data in a non-Read mode gives True.
                            If ContactID_Notes = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns a nullable GUID, which is Nothing when ContactID_ContactLK is Nothing; the
    ''' visibility getter below relies on that through HasValue.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID() As Guid?
        Get
            ' Design mode parses a fixed GUID string, so HasValue is True and the read-mode check
            ' would not hide the field.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ContactID_ContactLK?.ZendevioContactID
        End Get
    End Property

    ''' <summary>
    ''' Uses the label lookup with resource key "ZendevioContactID" and default text "Zendevio
    ''' Contact ID", unless UserGetLabelDsc supplies a label.
    ''' </summary>
    Public ReadOnly Property ContactID_ZendevioContactID_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_ZendevioContactID", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return _RV
        End Get
    End Property

    ''' <summary>
    ''' Uses the same structure as the Notes visibility, but tests presence through HasValue instead
    ''' of comparing text.
    ''' </summary>
    Public ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read
                            ' Only HasValue is tested, so any stored GUID keeps the field visible
                            ' in Read mode; only an absent value hides it.
                            If ContactID_ZendevioContactID.HasValue = False Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Exposes the raw GUID stored in the BusinessType column rather than any description of it;
    ''' Nothing without a lookup.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ContactID_ContactLK?.BusinessType
        End Get
    End Property

    Public ReadOnly Property ContactID_BusinessType_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_BusinessType", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return _RV
        End Get
    End Property

    ''' <summary>
    ''' In Read mode, a Notspecified rule hides the field when no business type is set; other modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property ContactID_BusinessType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read
                            If ContactID_BusinessType.HasValue = False Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is Single precision, so it carries about seven significant digits. Design mode
    ''' returns 1, which is nonzero, so the read-mode zero check would not hide it.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ContactID_Longitude() As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ContactID_ContactLK?.Longitude
        End Get
    End Property

    ''' <summary>
    ''' If UserGetFormattedValue returns False, "{0}" formats the number with the current culture.
    ''' Example: -0.1278 gives "-0.1278" under an English culture and "-0,1278" under a culture with
    ''' a comma decimal separator.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Formatted() As String
        Get
            Dim _RV As String = ""
            ' A True result from the hook skips the fallback formatting completely, so the hook's
            ' text is shown unchanged.
            If Not UserGetFormattedValue("ContactID_Longitude", _RV) Then
                _RV = String.Format("{0}", ContactID_Longitude)
            End If
            Return _RV
        End Get
    End Property

    ''' <summary>
    ''' Uses the label fallback with resource key "Longitude", used only when UserGetLabelDsc
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_Longitude", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return _RV
        End Get
    End Property

    ''' <summary>
    ''' In Read mode, a Notspecified rule treats zero as no value and hides the field.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read
                            ' The test is an exact comparison with 0, so a stored 0 hides the
                            ' field whether or not it was entered; 0.5 or -3.2 keeps it shown.
                            If ContactID_Longitude = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors Longitude: a Single read through the lookup, with 1 returned in design mode.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ContactID_Latitude() As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ContactID_ContactLK?.Latitude
        End Get
    End Property

    ''' <summary>
    ''' Uses the same fallback as the longitude text. The hook receives key "ContactID_Latitude",
    ''' and plain culture formatting runs only when the hook returns False.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Formatted() As String
        Get
            Dim _RV As String = ""
            If Not UserGetFormattedValue("ContactID_Latitude", _RV) Then
                _RV = String.Format("{0}", ContactID_Latitude)
            End If
            Return _RV
        End Get
    End Property

    ''' <summary>
    ''' Uses the label fallback with resource key "Latitude".
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_Latitude", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return _RV
        End Get
    End Property

    ''' <summary>
    ''' Applies the same read-mode zero rule as Longitude, under its own key "ContactID_Latitude".
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read
                            ' This is an exact comparison: a Single such as 0.0001 is nonzero and
                            ' stays visible.
                            If ContactID_Latitude = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag taken from the lookup; design mode returns False.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ContactID_ContactLK?.BlockAllCommunication
        End Get
    End Property

    ''' <summary>
    ''' Uses the label fallback with resource key "BlockAllCommunication" and default text "Block
    ''' All Communication".
    ''' </summary>
    Public ReadOnly Property ContactID_BlockAllCommunication_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_BlockAllCommunication", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return _RV
        End Get
    End Property

    ''' <summary>
    ''' The Select on ViewMode has no cases, so a Notspecified rule always yields True in every
    ''' mode. A False flag is therefore still shown in read views, unlike the empty-value checks on
    ''' the text fields.
    ''' </summary>
    Public ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The editor metadata carries a 4000-character limit. The getter returns Nothing when there is
    ''' no lookup.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ContactID_Tags() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            Return Me.ContactID_ContactLK?.Tags
        End Get
    End Property
    ''' <summary>
    ''' Uses the label fallback with resource key "Tags".
    ''' </summary>
    Public ReadOnly Property ContactID_Tags_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_Tags", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return _RV
        End Get
    End Property
    ''' <summary>
    ''' Applies the same read-mode rule as Notes, under key "ContactID_Tags".
    ''' </summary>
    Public ReadOnly Property ContactID_Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read
                            ' As with Notes, both Nothing and "" match here, so a contact without
                            ' tags has the row hidden in Read mode.
                            If ContactID_Tags = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gives the label for key "ContactID_Archive", falling back to resource key "Archive".
    ''' </summary>
    Public ReadOnly Property ContactID_Archive_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_Archive", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return _RV
        End Get
    End Property
    ''' <summary>
    ''' The Read case is present but empty, so Read mode gets the same True as every other mode
    ''' whenever the rule is Notspecified.
    ''' </summary>
    Public ReadOnly Property ContactID_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns Date?, taken from the lookup. In design mode CDate parses the literal text by the
    ''' current culture's date rules.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Return Me.ContactID_ContactLK?.AnonymisedDate
        End Get
    End Property

    ''' <summary>
    ''' Fallback formatting runs only when the hook returns False and a date is present; otherwise
    ''' _RV keeps its initial value.
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Formatted() As String
        Get
            Dim _RV As String = ""
            If Not UserGetFormattedValue("ContactID_AnonymisedDate", _RV) Then
                If ContactID_AnonymisedDate.HasValue Then
                    ' The pattern uses CurrentUICulture, so the UI language sets the month
                    ' abbreviation. Example: 1 January 2000 gives "01-Jan-00" under an English UI
                    ' culture.
                    _RV = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_AnonymisedDate)
                End If
            End If
            Return _RV
        End Get
    End Property

    ''' <summary>
    ''' Uses the label fallback with resource key "AnonymisedDate" and default text "Anonymised
    ''' Date".
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_AnonymisedDate", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return _RV
        End Get
    End Property

    ''' <summary>
    ''' In Read mode, a Notspecified rule hides the row for contacts with no anonymised date.
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read
                            If ContactID_AnonymisedDate.HasValue = False Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The table argument of VSEditor is empty here, unlike the tblContact fields above, so this
    ''' metadata names only the column. Like every getter here, it reads the lookup on each get with
    ''' nothing cached, so a binding refresh sees the lookup's current value.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "UserArchive")>
    Public ReadOnly Property ContactID_UserArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return Me.ContactID_ContactLK?.UserArchive
        End Get
    End Property
    ''' <summary>
    ''' Uses the label fallback with resource key "UserArchive" and default text "User Archive".
    ''' </summary>
    Public ReadOnly Property ContactID_UserArchive_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_UserArchive", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return _RV
        End Get
    End Property
    ''' <summary>
    ''' Like every archive flag here, the Read case is empty, so a Notspecified rule shows the flag
    ''' in all modes, including when it is False.
    ''' </summary>
    Public ReadOnly Property ContactID_UserArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the same pattern as UserArchive, reading the DebtorArchive flag; design mode returns
    ''' False.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ContactID_DebtorArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return Me.ContactID_ContactLK?.DebtorArchive
        End Get
    End Property
    ''' <summary>
    ''' Uses the label fallback with resource key "DebtorArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_DebtorArchive_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_DebtorArchive", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return _RV
        End Get
    End Property
    ''' <summary>
    ''' Visibility depends only on the hook's answer; the flag's own value never hides it.
    ''' </summary>
    Public ReadOnly Property ContactID_DebtorArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the SchoolArchive flag from the lookup; design mode returns False.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ContactID_SchoolArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return Me.ContactID_ContactLK?.SchoolArchive
        End Get
    End Property
    ''' <summary>
    ''' Uses the label fallback with resource key "SchoolArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArchive_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_SchoolArchive", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return _RV
        End Get
    End Property
    ''' <summary>
    ''' Same rule: Hide gives False, Show and Notspecified give True, and any unlisted value gives
    ''' False.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the CentreArchive flag; design mode returns False.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "CentreArchive")>
    Public ReadOnly Property ContactID_CentreArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return Me.ContactID_ContactLK?.CentreArchive
        End Get
    End Property
    ''' <summary>
    ''' Uses the label fallback with resource key "CentreArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArchive_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_CentreArchive", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return _RV
        End Get
    End Property
    ''' <summary>
    ''' Its visibility is independent of the flag's value, as with the other archive flags.
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the TeacherArchive flag; design mode returns False.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ContactID_TeacherArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return Me.ContactID_ContactLK?.TeacherArchive
        End Get
    End Property
    ''' <summary>
    ''' Uses the label fallback with resource key "TeacherArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_TeacherArchive_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_TeacherArchive", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return _RV
        End Get
    End Property
    ''' <summary>
    ''' Hook-driven visibility; the empty Read case adds no condition.
    ''' </summary>
    Public ReadOnly Property ContactID_TeacherArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the BookerArchive flag; design mode returns False.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "BookerArchive")>
    Public ReadOnly Property ContactID_BookerArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return Me.ContactID_ContactLK?.BookerArchive
        End Get
    End Property
    ''' <summary>
    ''' Uses the label fallback with resource key "BookerArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_BookerArchive_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_BookerArchive", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return _RV
        End Get
    End Property
    ''' <summary>
    ''' Hook-driven visibility, with no data-based hiding in any view mode.
    ''' </summary>
    Public ReadOnly Property ContactID_BookerArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads the PupilArchive flag; design mode returns False.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "PupilArchive")>
    Public ReadOnly Property ContactID_PupilArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return Me.ContactID_ContactLK?.PupilArchive
        End Get
    End Property
    ''' <summary>
    ''' Uses the label fallback with resource key "PupilArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_PupilArchive_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_PupilArchive", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return _RV
        End Get
    End Property
    ''' <summary>
    ''' Hook-driven visibility; Notspecified yields True whatever the ViewMode.
    ''' </summary>
    Public ReadOnly Property ContactID_PupilArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the RepairerArchive flag; design mode returns False.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ContactID_RepairerArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return Me.ContactID_ContactLK?.RepairerArchive
        End Get
    End Property
    ''' <summary>
    ''' Uses the label fallback with resource key "RepairerArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_RepairerArchive_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_RepairerArchive", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return _RV
        End Get
    End Property
    ''' <summary>
    ''' Hook-driven visibility under key "ContactID_RepairerArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_RepairerArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads the CustomerArchive flag; design mode returns False.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ContactID_CustomerArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return Me.ContactID_ContactLK?.CustomerArchive
        End Get
    End Property
    ''' <summary>
    ''' Uses the label fallback with resource key "CustomerArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerArchive_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_CustomerArchive", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return _RV
        End Get
    End Property
    ''' <summary>
    ''' Hook-driven visibility under key "ContactID_CustomerArchive"; the empty Read case adds
    ''' nothing.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The editor metadata carries a 30-character limit and an empty table argument. The getter
    ''' returns Nothing when there is no lookup, and sample text in design mode.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property ContactID_AccountNo() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            Return Me.ContactID_ContactLK?.AccountNo
        End Get
    End Property
    ''' <summary>
    ''' Uses the label fallback with resource key "AccountNo" and default text "Account No".
    ''' </summary>
    Public ReadOnly Property ContactID_AccountNo_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_AccountNo", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return _RV
        End Get
    End Property
    ''' <summary>
    ''' Here, unlike on the archive flags, an empty value affects visibility in Read mode.
    ''' </summary>
    Public ReadOnly Property ContactID_AccountNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModeType.Read
                            ' Nothing and "" both count as empty here, so a contact with no
                            ' account number has the row hidden in Read mode; other modes still
                            ' show it.
                            If ContactID_AccountNo = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns an Integer read from the lookup; design mode returns 1.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "CustomerNo")>
    Public ReadOnly Property ContactID_CustomerNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ContactID_ContactLK?.CustomerNo
        End Get
    End Property
    ''' <summary>
    ''' Uses the label fallback with resource key "CustomerNo" and default text "Customer No",
    ''' unless UserGetLabelDsc returns True.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerNo_Label As String
        Get
            Dim _RV As String = ""
            If Not UserGetLabelDsc("ContactID_CustomerNo", _RV) Then
                _RV = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return _RV
        End Get
    End Property
#End Region


End Class   'AUTO: ContactAssociationViewModel
