' Exposes the contact linked to a signup request as read-only values that a form can bind to. Each
' contact field has a value getter that reads ContactID_ContactLK and returns a fixed placeholder
' in design mode. Most also have a Label getter that tries a user hook before the XperiosLanguage
' table, and a Visible getter that asks UserCodeCheckVisibility first and only falls back to
' built-in rules when the answer is Notspecified. Longitude, Latitude and AnonymisedDate also have
' a Formatted getter. The Visible and Formatted getters call the value getters, so every answer
' depends on whatever ContactID_ContactLK holds at the moment it is read. No property here has a
' setter.
#Region "Imports"

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports System.Resources

#End Region

Partial Public Class SignupRequestViewModel


#Region "Fields Visibility"

    ''' <summary>
    ''' The contact-category flags only have visibility getters. Unlike the field getters further
    ''' down, they never look at ViewMode or at a stored value, so only the hook result decides.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Debtor_Visible As Boolean
        Get
            ' The key is the property name without "_Visible". Renaming the property without
            ' changing this key makes the hook answer for a different field.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Debtor")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                ' A hook with no opinion leaves the category visible in every view mode.
                Case CheckVisibilityEnum.Notspecified
                    Return True

                ' Any other result from the hook hides the category.
                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same mapping as the Debtor flag: Hide gives False, Show and Notspecified give True, and
    ''' anything else gives False.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_ParentGuardian")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Follows the same hook-only rule, keyed on "ContactID_ContactCategory_Teacher".
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Teacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Teacher")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Follows the same hook-only rule. The key has to match the name the hook expects exactly.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosCustomer")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Follows the same hook-only rule for the Creditor category.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Creditor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Creditor")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Follows the same hook-only rule for the Pupil category.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Pupil_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Pupil")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Follows the same hook-only rule for the Booker category.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Booker")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Follows the same hook-only rule for the School category.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_School_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_School")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Follows the same hook-only rule for the XperiosUser category.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosUser")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "Fields - Contact"

    ' Contact 
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ContactID_Notes As String
        Get
            ' In design mode a fixed text is returned before ContactID_ContactLK is touched, so a
            ' designer can show the field with no record loaded.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Notes Value)"
            End If
            ' The null-conditional access returns Nothing when there is no linked contact, so
            ' callers must handle a Nothing string.
            Return ContactID_ContactLK?.Notes
        End Get
    End Property

    Public ReadOnly Property ContactID_Notes_Label As String
        Get
            Dim strLabel As String = ""

            ' When the hook returns True, strLabel is returned as the hook left it. Otherwise the
            ' language table is consulted under the bare field name "Notes".
            If UserGetLabelDsc("ContactID_Notes", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Notes")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified

                    ' Notes are only hidden for lack of content in View_mode. In every other mode
                    ' the field stays visible so it can still be filled in.
                    If ViewMode = Xperios_ViewModeEnum.View_mode Then
                        ' VB string equality treats Nothing as equal to "", so this branch hides
                        ' the field both when there is no linked contact and when the notes are
                        ' empty.
                        If ContactID_Notes = "" Then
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

    '----------------

    ' Contact 
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID As Guid?
        Get
            ' Design mode returns a fixed parsed Guid instead of reading the lookup.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' This is Nothing either when ContactID_ContactLK is Nothing or when the contact holds
            ' no value, and the Visible getter below relies on that.
            Return ContactID_ContactLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property ContactID_ZendevioContactID_Label As String
        Get
            Dim strLabel As String = ""

            ' The key "ContactID_ZendevioContactID" is the lookup for a user label. Without
            ' one, the text comes from the language table under "ZendevioContactID".
            If UserGetLabelDsc("ContactID_ZendevioContactID", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Uses the same pattern as Notes, except that "empty" here means a Guid? with no value rather
    ''' than an empty string.
    ''' </summary>
    Public ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ZendevioContactID")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified

                    If ViewMode = Xperios_ViewModeEnum.View_mode Then
                        ' Only a missing value hides the field in View_mode. Any Guid that is
                        ' present, whatever its value, keeps it shown.
                        If ContactID_ZendevioContactID Is Nothing Then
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

    '----------------

    ' Contact 
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType As Guid?
        Get
            ' Design mode uses the same fixed placeholder Guid as ZendevioContactID.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' BusinessType is read as a nullable Guid. A missing contact and an unset type both
            ' come back as Nothing.
            Return ContactID_ContactLK?.BusinessType
        End Get
    End Property

    ''' <summary>
    ''' If the hook supplies no label, the language table is looked up under "BusinessType".
    ''' </summary>
    Public ReadOnly Property ContactID_BusinessType_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ContactID_BusinessType", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from the hook always win. Only Notspecified brings in the view-mode rule.
    ''' </summary>
    Public ReadOnly Property ContactID_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BusinessType")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified

                    If ViewMode = Xperios_ViewModeEnum.View_mode Then
                        ' In View_mode an unset business type hides the row. In other modes it is
                        ' shown so a type can be picked.
                        If ContactID_BusinessType Is Nothing Then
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

    '----------------

    ' Contact 
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ContactID_Longitude As Single
        Get
            ' The design-mode value is returned before the lookup is read.
            If Bootstrapper.IsDesignMode = True Then
                Return 1.0
            End If
            ' If(x, 0.0F) turns a missing contact or an unset longitude into 0.0F, so this
            ' property never returns Nothing.
            Return If(ContactID_ContactLK?.Longitude, 0.0F)
        End Get
    End Property


    Public ReadOnly Property ContactID_Longitude_Formatted As String
        Get
            Dim strFormatted As String = ""

            ' A True result from UserGetFormattedValue keeps the hook's text. Otherwise the plain
            ' number is used.
            If UserGetFormattedValue("ContactID_Longitude", strFormatted) = False Then
                ' Interpolation formats with the current culture, so 1.5 prints as "1,5" under a
                ' culture that uses a comma as the decimal separator.
                strFormatted = $"{ContactID_Longitude}"
            End If

            Return strFormatted
        End Get
    End Property


    ''' <summary>
    ''' If the hook supplies no label, the language table is looked up under "Longitude".
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ContactID_Longitude", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Hook results Hide and Show are final. Notspecified falls through to the zero test below.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Longitude")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified

                    If ViewMode = Xperios_ViewModeEnum.View_mode Then
                        ' Exactly zero hides the field in View_mode. This covers the 0.0F fallback
                        ' for a missing contact, and also a stored longitude of 0. Any non-zero
                        ' value, such as 0.0001, keeps it visible.
                        If ContactID_Longitude = 0.0 Then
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

    '----------------

    ' Contact 
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ContactID_Latitude As Single
        Get
            ' Latitude mirrors Longitude. Design mode returns the same placeholder value.
            If Bootstrapper.IsDesignMode = True Then
                Return 1.0
            End If
            ' A missing contact or an unset latitude becomes 0.0F through the If fallback.
            Return If(ContactID_ContactLK?.Latitude, 0.0F)
        End Get
    End Property


    Public ReadOnly Property ContactID_Latitude_Formatted As String
        Get
            Dim strFormatted As String = ""

            ' The same hook-first formatting as Longitude, keyed on "ContactID_Latitude".
            If UserGetFormattedValue("ContactID_Latitude", strFormatted) = False Then
                ' Without a hook result, the number is formatted with the current culture.
                strFormatted = $"{ContactID_Latitude}"
            End If

            Return strFormatted
        End Get
    End Property


    Public ReadOnly Property ContactID_Latitude_Label As String
        Get
            Dim strLabel As String = ""

            ' If the hook supplies no label, the language table is looked up under "Latitude".
            If UserGetLabelDsc("ContactID_Latitude", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Uses the same visibility rules as Longitude, keyed on "ContactID_Latitude".
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Latitude")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified

                    If ViewMode = Xperios_ViewModeEnum.View_mode Then
                        ' In View_mode a latitude of exactly zero, whether stored or from the
                        ' fallback, hides the field.
                        If ContactID_Latitude = 0.0 Then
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

    '----------------

    ' Contact 
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication As Boolean
        Get
            ' Design mode returns False instead of reading the contact.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            ' A missing contact or an unset flag reads as False, so the result is always a plain
            ' Boolean.
            Return If(ContactID_ContactLK?.BlockAllCommunication, False)
        End Get
    End Property


    Public ReadOnly Property ContactID_BlockAllCommunication_Label As String
        Get
            Dim strLabel As String = ""

            ' If the hook supplies no label, the language table is looked up under
            ' "BlockAllCommunication".
            If UserGetLabelDsc("ContactID_BlockAllCommunication", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so this getter has no value test.
    ''' </summary>
    Public ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BlockAllCommunication")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so a Notspecified answer gives True in
                    ' every view mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property

    '----------------

    ' Contact Tags
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ContactID_Tags As String
        Get
            ' Design mode returns a fixed text so the designer has something to show.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Tags Value)"
            End If
            ' This is Nothing when there is no linked contact.
            Return ContactID_ContactLK?.Tags
        End Get
    End Property

    Public ReadOnly Property ContactID_Tags_Label As String
        Get
            Dim strLabel As String = ""

            ' If the hook supplies no label, the language table is looked up under "Tags".
            If UserGetLabelDsc("ContactID_Tags", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Uses the same rules as Notes: the hook decides first, then empty tags are hidden only in
    ''' View_mode.
    ''' </summary>
    Public ReadOnly Property ContactID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Tags")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified

                    If ViewMode = Xperios_ViewModeEnum.View_mode Then
                        ' Because VB compares Nothing as equal to "", a missing contact hides Tags
                        ' in View_mode just as empty tags do.
                        If ContactID_Tags = "" Then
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

    '----------------


    ' Contact Archive
    Public ReadOnly Property ContactID_Archive_Label As String
        Get
            ' Archive has only a label and a visibility getter here. No value getter reads an
            ' Archive field from the lookup.
            Dim strLabel As String = ""

            ' The override key is "ContactID_Archive", and the fallback language key is "Archive".
            If UserGetLabelDsc("ContactID_Archive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Archive")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    ' Only Case Else is listed, so Notspecified gives True in every view mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property


    ' Contact AnonymisedDate
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate As Date?
        Get
            ' CDate parses this text, so the design-mode date comes from a string literal rather
            ' than from the lookup.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            ' This is Nothing when the contact is missing or has never been anonymised.
            Return ContactID_ContactLK?.AnonymisedDate
        End Get
    End Property

    Public ReadOnly Property ContactID_AnonymisedDate_Formatted As String
        Get
            Dim strFormatted As String = ""

            ' Formatting is skipped when the hook handles it. The hook's text is then returned
            ' unchanged.
            If UserGetFormattedValue("ContactID_AnonymisedDate", strFormatted) = False Then
                ' Without a date, strFormatted keeps its initial value. Formatting is only
                ' attempted when a date exists.
                If ContactID_AnonymisedDate.HasValue = True Then
                    ' Uses the current UI culture for the month abbreviation. For example, 1
                    ' January 2000 under an English culture gives "01-Jan-00", with a two-digit
                    ' year.
                    strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_AnonymisedDate)
                End If
            End If

            Return strFormatted
        End Get
    End Property

    Public ReadOnly Property ContactID_AnonymisedDate_Label As String
        Get
            Dim strLabel As String = ""

            ' If the hook supplies no label, the language table is looked up under
            ' "AnonymisedDate".
            If UserGetLabelDsc("ContactID_AnonymisedDate", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Hook results Hide and Show are final. Notspecified triggers the empty-date check in
    ''' View_mode only.
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AnonymisedDate")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified

                    If ViewMode = Xperios_ViewModeEnum.View_mode Then
                        ' A Date? with no value hides the field in View_mode. In other modes it
                        ' stays visible.
                        If ContactID_AnonymisedDate Is Nothing Then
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


    ' Contact
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property ContactID_UserArchive As Boolean
        Get
            ' Returning Nothing from a Boolean property yields False in VB, so design mode shows
            ' the flag as cleared.
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If
            ' A missing contact or an unset UserArchive reads as False.
            Return If(ContactID_ContactLK?.UserArchive, False)
        End Get
    End Property

    Public ReadOnly Property ContactID_UserArchive_Label As String
        Get
            Dim strLabel As String = ""

            ' If the hook supplies no label, the language table is looked up under "UserArchive".
            If UserGetLabelDsc("ContactID_UserArchive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' The archive flags are Booleans with no empty state. Notspecified therefore leaves them
    ''' visible in every view mode.
    ''' </summary>
    Public ReadOnly Property ContactID_UserArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_UserArchive")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    ' A Select with only Case Else returns True whatever ViewMode holds.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property


    ' Contact
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ContactID_DebtorArchive As Boolean
        Get
            ' Nothing converts to False here, the same as for UserArchive.
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If
            ' A missing contact gives False through the If fallback.
            Return If(ContactID_ContactLK?.DebtorArchive, False)
        End Get
    End Property

    Public ReadOnly Property ContactID_DebtorArchive_Label As String
        Get
            Dim strLabel As String = ""

            ' If the hook supplies no label, the language table is looked up under
            ' "DebtorArchive".
            If UserGetLabelDsc("ContactID_DebtorArchive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show come from the hook. Notspecified shows the flag in every mode.
    ''' </summary>
    Public ReadOnly Property ContactID_DebtorArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_DebtorArchive")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property


    ' Contact
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ContactID_SchoolArchive As Boolean
        Get
            ' Design mode yields False, because Nothing converts to False for a Boolean.
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If
            ' SchoolArchive falls back to False when there is no linked contact.
            Return If(ContactID_ContactLK?.SchoolArchive, False)
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArchive_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ContactID_SchoolArchive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Uses the same visibility rule as the other archive flags, keyed on
    ''' "ContactID_SchoolArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArchive")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property


    ' Contact
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property ContactID_CentreArchive As Boolean
        Get
            ' Design mode yields False.
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If
            ' A missing contact or an unset value reads as False.
            Return If(ContactID_ContactLK?.CentreArchive, False)
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArchive_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ContactID_CentreArchive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Notspecified shows CentreArchive in every view mode.
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArchive")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property


    ' Contact
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ContactID_TeacherArchive As Boolean
        Get
            ' Design mode yields False.
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If
            ' TeacherArchive falls back to False when ContactID_ContactLK is Nothing.
            Return If(ContactID_ContactLK?.TeacherArchive, False)
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArchive_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ContactID_TeacherArchive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' The hook decides first. Without an answer, the flag is shown in every mode.
    ''' </summary>
    Public ReadOnly Property ContactID_TeacherArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArchive")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property


    ' Contact
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property ContactID_BookerArchive As Boolean
        Get
            ' Design mode yields False.
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If
            ' BookerArchive falls back to False when there is no linked contact.
            Return If(ContactID_ContactLK?.BookerArchive, False)
        End Get
    End Property

    Public ReadOnly Property ContactID_BookerArchive_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ContactID_BookerArchive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Uses the same hook-then-always-visible rule, keyed on "ContactID_BookerArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BookerArchive")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property


    ' Contact
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property ContactID_PupilArchive As Boolean
        Get
            ' Design mode yields False.
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If
            ' PupilArchive falls back to False when there is no linked contact.
            Return If(ContactID_ContactLK?.PupilArchive, False)
        End Get
    End Property

    Public ReadOnly Property ContactID_PupilArchive_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ContactID_PupilArchive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Without a hook answer, PupilArchive is visible in every view mode.
    ''' </summary>
    Public ReadOnly Property ContactID_PupilArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_PupilArchive")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property


    ' Contact
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ContactID_RepairerArchive As Boolean
        Get
            ' Design mode yields False.
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If
            ' RepairerArchive falls back to False when there is no linked contact.
            Return If(ContactID_ContactLK?.RepairerArchive, False)
        End Get
    End Property

    Public ReadOnly Property ContactID_RepairerArchive_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ContactID_RepairerArchive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Uses the same hook-then-always-visible rule, keyed on "ContactID_RepairerArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_RepairerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_RepairerArchive")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property


    ' Contact
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ContactID_CustomerArchive As Boolean
        Get
            ' Design mode yields False.
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If
            ' CustomerArchive falls back to False when there is no linked contact.
            Return If(ContactID_ContactLK?.CustomerArchive, False)
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerArchive_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ContactID_CustomerArchive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Without a hook answer, CustomerArchive is visible in every view mode.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerArchive")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property


    ' Contact AccountNo
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property ContactID_AccountNo As String
        Get
            ' Unlike the tblContact fields, AccountNo's VSEditor names no table but does set a
            ' 30-character limit.
            If Bootstrapper.IsDesignMode = True Then
                Return "(AccountNo Value)"
            End If
            ' This is Nothing when there is no linked contact.
            Return ContactID_ContactLK?.AccountNo
        End Get
    End Property

    Public ReadOnly Property ContactID_AccountNo_Label As String
        Get
            Dim strLabel As String = ""

            ' If the hook supplies no label, the language table is looked up under "AccountNo".
            If UserGetLabelDsc("ContactID_AccountNo", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Uses the same rules as Notes and Tags: the hook decides first, then an empty account number
    ''' is hidden only in View_mode.
    ''' </summary>
    Public ReadOnly Property ContactID_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AccountNo")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified

                    If ViewMode = Xperios_ViewModeEnum.View_mode Then
                        ' A missing contact and an empty account number both compare equal to ""
                        ' here, so either one hides the field in View_mode.
                        If ContactID_AccountNo = "" Then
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


#Region "Fields - Determine Customer"

    ' CustomerNo
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property ContactID_CustomerNo As Integer
        Get
            ' Design mode returns 1 instead of reading the lookup.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            ' A missing contact or an unset customer number becomes 0. No label or visibility
            ' getter for it is defined in this file.
            Return If(ContactID_ContactLK?.CustomerNo, 0)
        End Get
    End Property


#End Region

#End Region

End Class
