' Exposes fields of two related contacts as read-only properties for binding. The Recipient_
' values come from the contact view model returned by Recipient_ContactLK, and the ContactID_
' values come from ContactID_ContactLK. Most fields have three getters: a value getter that
' returns a fixed sample in design mode and a default when no contact is loaded, a _Label getter
' that prefers the caption from UserGetLabelDsc and otherwise uses a localized string with an
' English fallback, and a _Visible getter. The _Visible getter obeys UserCodeCheckVisibility
' first, and only on Notspecified does it decide from ViewMode and, for some fields, from whether
' the value is empty. Nothing is cached, so every read, including each one a _Visible getter
' makes, goes back to the contact view model.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.TortenixCoreEnums
Imports VelneNor

Partial Public Class ContactActivityItemViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Caption for the recipient latitude. When UserGetLabelDsc returns True, whatever RetVal holds
    ''' after the call is used. Otherwise XperiosLanguage supplies the "Latitude" string, and its
    ''' second argument is the text used when no translation exists.
    ''' </summary>
    Public ReadOnly Property Recipient_Latitude_Label As String
        Get
            ' Starts empty, so an empty caption comes back if UserGetLabelDsc succeeds without
            ' changing RetVal.
            Dim RetVal As String = ""
            ' Only a False result from the user lookup falls back to the localized default; a True
            ' result returns RetVal even when it is empty.
            If Not UserGetLabelDsc("Recipient_Latitude", RetVal) Then
                Return XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_Latitude_Visible As Boolean
        Get
            ' Order of precedence: an explicit Hide or Show from UserCodeCheckVisibility overrides
            ' ViewMode and the value itself.
            Select Case UserCodeCheckVisibility("Recipient_Latitude")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                ' Only when user code gives no answer do the mode-based defaults below apply.
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            ' In View mode the field is hidden when Recipient_Latitude compares
                            ' equal to Nothing and shown otherwise. Edit mode and any other mode
                            ' always show it, so an empty value can still be entered.
                            If Recipient_Latitude = Nothing Then Return False Else Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns something other than Hide, Show or
            ' Notspecified, because every Notspecified branch returns. Such a value hides the
            ' field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Recipient flag read through the recipient contact. The attribute records the table
    ''' tblContact and the column BlockAllCommunication for this property.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Recipient_BlockAllCommunication As Boolean
        Get
            ' In design mode a fixed sample is returned before the contact is touched, so the
            ' getter works with no data loaded.
            If Bootstrapper.IsDesignMode Then Return False

            ' The contact is read into a local once, so the null test and the field read use the
            ' same instance even if Recipient_ContactLK would return a different one on a second
            ' call.
            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            ' With no recipient contact the result is False, which cannot be told apart from a
            ' contact whose flag is off.
            If Contact Is Nothing Then Return False
            Return Contact.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Recipient_BlockAllCommunication_Label As String
        Get
            Dim RetVal As String = ""
            ' Same label pattern: the user caption wins when UserGetLabelDsc returns True,
            ' otherwise the localized "BlockAllCommunication" text with an English fallback is
            ' used.
            If Not UserGetLabelDsc("Recipient_BlockAllCommunication", RetVal) Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_BlockAllCommunication_Visible As Boolean
        Get
            ' Unlike the text and date fields, Notspecified shows this Boolean in every mode with
            ' no emptiness test; only a Hide from user code removes it.
            Select Case UserCodeCheckVisibility("Recipient_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free-text tags from the recipient contact. The attribute carries a MaxLength of 4000 for
    ''' this string column.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Recipient_Tags As String
        Get
            ' The design-mode sample is non-empty, so the View-mode check below keeps the field
            ' visible while designing.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            ' A missing recipient returns Nothing rather than an empty string; the visibility test
            ' below treats the two alike.
            If Contact Is Nothing Then Return Nothing
            Return Contact.Tags
        End Get
    End Property

    Public ReadOnly Property Recipient_Tags_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("Recipient_Tags", RetVal) Then
                Return XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_Tags_Visible As Boolean
        Get
            ' User code decides first; Notspecified falls through to the mode switch.
            Select Case UserCodeCheckVisibility("Recipient_Tags")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            ' VB's string = operator treats Nothing as equal to "". So in View
                            ' mode both a missing contact and blank tags hide the field, and any
                            ' non-empty tags show it.
                            If Recipient_Tags = "" Then Return False Else Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Caption for the recipient's archive flag, resolved the same way as the other labels: user
    ''' caption first, then the localized "Archive" text.
    ''' </summary>
    Public ReadOnly Property Recipient_Archive_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("Recipient_Archive", RetVal) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_Archive_Visible As Boolean
        Get
            ' Notspecified shows this field in every ViewMode; only an explicit Hide from
            ' UserCodeCheckVisibility hides it.
            Select Case UserCodeCheckVisibility("Recipient_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable date read from the recipient contact, mapped by the attribute to
    ''' tblContact.AnonymisedDate.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property Recipient_AnonymisedDate As Nullable(Of System.DateTime)
        Get
            ' Design mode returns a sample date that CDate converts from text, so HasValue is True
            ' and the formatted and visible getters have something to show.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            ' Returning Nothing here produces an empty Nullable(Of DateTime), so HasValue is False
            ' for every caller below.
            If Contact Is Nothing Then Return Nothing
            Return Contact.AnonymisedDate
        End Get
    End Property

    Public ReadOnly Property Recipient_AnonymisedDate_Formatted As String
        Get
            Dim RetVal As String = ""
            ' A True result from UserGetFormattedValue returns its text at once, so user
            ' formatting overrides the built-in pattern, and this happens even when the date is
            ' empty.
            If UserGetFormattedValue("Recipient_AnonymisedDate", RetVal) Then Return RetVal
            ' Only a present date gets the default format. Otherwise RetVal, as the user call left
            ' it, is returned, so a missing date normally displays as an empty string.
            If Me.Recipient_AnonymisedDate.HasValue Then
                ' The dd-MMM-yy pattern gives a two-digit day, the month abbreviation of the
                ' current UI culture and a two-digit year. The property getter runs twice on this
                ' path, and each run goes back to the contact.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Recipient_AnonymisedDate)
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_AnonymisedDate_Label As String
        Get
            Dim RetVal As String = ""
            ' Label fallback is the localized "AnonymisedDate" text with "Anonymised Date" as the
            ' default wording.
            If Not UserGetLabelDsc("Recipient_AnonymisedDate", RetVal) Then
                Return XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_AnonymisedDate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            ' In View mode a date that is not set hides the field. Edit mode and
                            ' other modes show it so it can still be filled in.
                            If Not Recipient_AnonymisedDate.HasValue Then Return False Else Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the tblContact fields, the attribute here gives an empty table name; the value still
    ''' comes from the recipient contact.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property Recipient_UserArchive As Boolean
        Get
            ' Design-mode sample is False; with no contact loaded, the result below is also False.
            If Bootstrapper.IsDesignMode Then Return False

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            ' A missing recipient contact reads as not archived.
            If Contact Is Nothing Then Return False
            Return Contact.UserArchive
        End Get
    End Property

    Public ReadOnly Property Recipient_UserArchive_Label As String
        Get
            Dim RetVal As String = ""
            ' The user caption wins; otherwise the localized "UserArchive" string with the English
            ' fallback "User Archive" is used.
            If Not UserGetLabelDsc("Recipient_UserArchive", RetVal) Then
                Return XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_UserArchive_Visible As Boolean
        Get
            ' Notspecified shows the flag in View, Edit and any other mode alike.
            Select Case UserCodeCheckVisibility("Recipient_UserArchive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Another per-role archive flag from the recipient contact, with an empty table name in the
    ''' attribute.
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property Recipient_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            ' As with the other flags, a missing recipient gives False rather than an error.
            If Contact Is Nothing Then Return False
            Return Contact.DebtorArchive
        End Get
    End Property

    Public ReadOnly Property Recipient_DebtorArchive_Label As String
        Get
            Dim RetVal As String = ""
            ' Label resolution identical to the other archive captions, keyed by
            ' "Recipient_DebtorArchive" for the user lookup.
            If Not UserGetLabelDsc("Recipient_DebtorArchive", RetVal) Then
                Return XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_DebtorArchive_Visible As Boolean
        Get
            ' Only an explicit Hide hides this flag; every Notspecified path returns True.
            Select Case UserCodeCheckVisibility("Recipient_DebtorArchive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property Recipient_SchoolArchive As Boolean
        Get
            ' Design mode short-circuits before Recipient_ContactLK is read.
            If Bootstrapper.IsDesignMode Then Return False

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            If Contact Is Nothing Then Return False
            ' The flag is read straight from the contact view model on each access; nothing is
            ' stored on this item.
            Return Contact.SchoolArchive
        End Get
    End Property

    Public ReadOnly Property Recipient_SchoolArchive_Label As String
        Get
            Dim RetVal As String = ""
            ' User caption first, then the localized "SchoolArchive" text.
            If Not UserGetLabelDsc("Recipient_SchoolArchive", RetVal) Then
                Return XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_SchoolArchive_Visible As Boolean
        Get
            ' The key passed to UserCodeCheckVisibility matches the property name minus _Visible,
            ' as it does in every visibility getter here.
            Select Case UserCodeCheckVisibility("Recipient_SchoolArchive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property Recipient_CentreArchive As Boolean
        Get
            ' Design-mode sample False; a runtime value comes only from a loaded recipient
            ' contact.
            If Bootstrapper.IsDesignMode Then Return False

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            ' No recipient means False.
            If Contact Is Nothing Then Return False
            Return Contact.CentreArchive
        End Get
    End Property

    Public ReadOnly Property Recipient_CentreArchive_Label As String
        Get
            Dim RetVal As String = ""
            ' Localized fallback key "CentreArchive"; the second argument is the text used when no
            ' translation exists.
            If Not UserGetLabelDsc("Recipient_CentreArchive", RetVal) Then
                Return XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_CentreArchive_Visible As Boolean
        Get
            ' Notspecified makes this flag visible in every mode.
            Select Case UserCodeCheckVisibility("Recipient_CentreArchive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property Recipient_TeacherArchive As Boolean
        Get
            ' Same flag pattern as the other archive fields, reading TeacherArchive from the
            ' recipient.
            If Bootstrapper.IsDesignMode Then Return False

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            If Contact Is Nothing Then Return False
            Return Contact.TeacherArchive
        End Get
    End Property

    Public ReadOnly Property Recipient_TeacherArchive_Label As String
        Get
            Dim RetVal As String = ""
            ' Label lookup key "Recipient_TeacherArchive"; fallback key "TeacherArchive".
            If Not UserGetLabelDsc("Recipient_TeacherArchive", RetVal) Then
                Return XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_TeacherArchive_Visible As Boolean
        Get
            ' Hide and Show from user code win; otherwise the field is always shown.
            Select Case UserCodeCheckVisibility("Recipient_TeacherArchive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property Recipient_BookerArchive As Boolean
        Get
            ' Design mode returns False without reading the contact.
            If Bootstrapper.IsDesignMode Then Return False

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            If Contact Is Nothing Then Return False
            ' The BookerArchive flag is taken from the recipient contact on every read.
            Return Contact.BookerArchive
        End Get
    End Property

    Public ReadOnly Property Recipient_BookerArchive_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("Recipient_BookerArchive", RetVal) Then
                Return XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_BookerArchive_Visible As Boolean
        Get
            ' Visible in every ViewMode unless user code returns Hide or an unrecognized value.
            Select Case UserCodeCheckVisibility("Recipient_BookerArchive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property Recipient_PupilArchive As Boolean
        Get
            ' Sample value for design mode; at run time the recipient contact supplies the flag.
            If Bootstrapper.IsDesignMode Then Return False

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            ' No recipient contact yields False.
            If Contact Is Nothing Then Return False
            Return Contact.PupilArchive
        End Get
    End Property

    Public ReadOnly Property Recipient_PupilArchive_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("Recipient_PupilArchive", RetVal) Then
                Return XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_PupilArchive_Visible As Boolean
        Get
            ' Same always-visible default as the other Boolean fields.
            Select Case UserCodeCheckVisibility("Recipient_PupilArchive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property Recipient_RepairerArchive As Boolean
        Get
            ' Design mode short-circuit, then the usual null check on the recipient.
            If Bootstrapper.IsDesignMode Then Return False

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            If Contact Is Nothing Then Return False
            ' Reads RepairerArchive from the contact, so changes to that contact appear on the
            ' next read.
            Return Contact.RepairerArchive
        End Get
    End Property

    Public ReadOnly Property Recipient_RepairerArchive_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("Recipient_RepairerArchive", RetVal) Then
                Return XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_RepairerArchive_Visible As Boolean
        Get
            ' Notspecified keeps this flag visible in all modes.
            Select Case UserCodeCheckVisibility("Recipient_RepairerArchive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property Recipient_CustomerArchive As Boolean
        Get
            ' Design-mode sample False for the customer archive flag.
            If Bootstrapper.IsDesignMode Then Return False

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            If Contact Is Nothing Then Return False
            ' With a contact present the value is the contact's own CustomerArchive.
            Return Contact.CustomerArchive
        End Get
    End Property

    Public ReadOnly Property Recipient_CustomerArchive_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("Recipient_CustomerArchive", RetVal) Then
                Return XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_CustomerArchive_Visible As Boolean
        Get
            ' As with every archive flag here, Notspecified shows the field regardless of mode.
            Select Case UserCodeCheckVisibility("Recipient_CustomerArchive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Account number text, capped by the attribute at a MaxLength of 30, with an empty table name.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Recipient_AccountNo As String
        Get
            ' Non-empty sample in design mode, so the View-mode test keeps it visible.
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            ' Nothing for a missing recipient; the visibility check treats this the same as a
            ' blank account number.
            If Contact Is Nothing Then Return Nothing
            Return Contact.AccountNo
        End Get
    End Property

    Public ReadOnly Property Recipient_AccountNo_Label As String
        Get
            Dim RetVal As String = ""
            ' Label fallback is the localized "AccountNo" text, defaulting to "Account No".
            If Not UserGetLabelDsc("Recipient_AccountNo", RetVal) Then
                Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_AccountNo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            ' Nothing and "" both compare equal here, so a blank or missing
                            ' account number hides the field in View mode only.
                            If Recipient_AccountNo = "" Then Return False Else Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Integer customer number from the recipient contact; it cannot express "no value" separately
    ''' from 0.
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property Recipient_CustomerNo As Integer
        Get
            ' The design-mode sample of 1 is non-zero, so the View-mode test below shows the
            ' field.
            If Bootstrapper.IsDesignMode Then Return 1

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            ' Nothing converted to Integer is 0, so a missing contact reads as customer number 0.
            If Contact Is Nothing Then Return Nothing
            Return Contact.CustomerNo
        End Get
    End Property

    Public ReadOnly Property Recipient_CustomerNo_Label As String
        Get
            Dim RetVal As String = ""
            ' User caption first, then the localized "CustomerNo" text.
            If Not UserGetLabelDsc("Recipient_CustomerNo", RetVal) Then
                Return XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_CustomerNo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            ' For an Integer, = Nothing compares against 0. So in View mode a
                            ' missing contact or a real customer number 0 hides the field, while
                            ' 42, for example, shows it.
                            If Recipient_CustomerNo = Nothing Then Return False Else Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid taken from the recipient contact; the attribute names tblSchool as its table.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property Recipient_SchoolArea As Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed fixed Guid, which has a value, so the View-mode check
            ' shows the field.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            ' No recipient gives an empty Nullable(Of Guid), so HasValue is False.
            If Contact Is Nothing Then Return Nothing
            Return Contact.SchoolArea
        End Get
    End Property

    Public ReadOnly Property Recipient_SchoolArea_Label As String
        Get
            Dim RetVal As String = ""
            ' The localized fallback uses the "SchoolArea" key with "School Area" as the default
            ' wording.
            If Not UserGetLabelDsc("Recipient_SchoolArea", RetVal) Then
                Return XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_SchoolArea")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            ' In View mode the field appears only when a Guid is present; Edit
                            ' mode and other modes always show it.
                            If Not Recipient_SchoolArea.HasValue Then Return False Else Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same shape as SchoolArea, reading CentreArea from the recipient contact.
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property Recipient_CentreArea As Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            ' Missing recipient yields no value, which hides the field in View mode.
            If Contact Is Nothing Then Return Nothing
            Return Contact.CentreArea
        End Get
    End Property

    Public ReadOnly Property Recipient_CentreArea_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("Recipient_CentreArea", RetVal) Then
                Return XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_CentreArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_CentreArea")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            ' HasValue decides View-mode visibility; the Guid's actual content is
                            ' not examined.
                            If Not Recipient_CentreArea.HasValue Then Return False Else Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid for the teacher area, also tagged with tblSchool.
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property Recipient_TeacherArea As Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            ' Returns an empty nullable when there is no recipient contact.
            If Contact Is Nothing Then Return Nothing
            Return Contact.TeacherArea
        End Get
    End Property

    Public ReadOnly Property Recipient_TeacherArea_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("Recipient_TeacherArea", RetVal) Then
                Return XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_TeacherArea")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            ' A Guid that is not set hides the field only in View mode.
                            If Not Recipient_TeacherArea.HasValue Then Return False Else Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' School name text with a MaxLength of 100 and an empty table name in the attribute.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property Recipient_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolName Value)"

            Dim Contact As LKContactViewModel = Me.Recipient_ContactLK
            ' Nothing when there is no recipient; the visibility check treats it as blank.
            If Contact Is Nothing Then Return Nothing
            Return Contact.SchoolName
        End Get
    End Property

    Public ReadOnly Property Recipient_SchoolName_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("Recipient_SchoolName", RetVal) Then
                Return XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property Recipient_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_SchoolName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            ' A blank or missing school name hides the field in View mode; any
                            ' text shows it.
                            If Recipient_SchoolName = "" Then Return False Else Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The fields from here on read from ContactID_ContactLK rather than the recipient, so they
    ''' describe the contact that source returns, which may differ from the recipient.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property ContactID_ContactName As String
        Get
            ' Design mode returns a non-empty sample name, so the View-mode check shows it.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"

            ' Taken from ContactID_ContactLK; this lookup is independent of Recipient_ContactLK.
            Dim Contact As LKContactViewModel = Me.ContactID_ContactLK
            ' With no contact the name is Nothing, which the visibility check treats as empty.
            If Contact Is Nothing Then Return Nothing
            Return Contact.ContactName
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactName_Label As String
        Get
            Dim RetVal As String = ""
            ' Label key "ContactID_ContactName"; the localized fallback key is "ContactName".
            If Not UserGetLabelDsc("ContactID_ContactName", RetVal) Then
                Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            ' Nothing and "" compare equal, so a missing or blank contact name
                            ' hides the field in View mode.
                            If ContactID_ContactName = "" Then Return False Else Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean read from the ContactID contact and mapped to tblContact.Individual.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property ContactID_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim Contact As LKContactViewModel = Me.ContactID_ContactLK
            ' No contact gives False, the same as a contact whose Individual flag is off.
            If Contact Is Nothing Then Return False
            Return Contact.Individual
        End Get
    End Property

    Public ReadOnly Property ContactID_Individual_Label As String
        Get
            Dim RetVal As String = ""
            ' User caption first, then the localized "Individual" text.
            If Not UserGetLabelDsc("ContactID_Individual", RetVal) Then
                Return XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property ContactID_Individual_Visible As Boolean
        Get
            ' Being a Boolean, this field has no empty state, so Notspecified shows it in every
            ' mode.
            Select Case UserCodeCheckVisibility("ContactID_Individual")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Title text limited to a MaxLength of 10 by the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ContactID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"

            Dim Contact As LKContactViewModel = Me.ContactID_ContactLK
            ' Nothing for a missing contact, which the visibility check treats as blank.
            If Contact Is Nothing Then Return Nothing
            Return Contact.Title
        End Get
    End Property

    Public ReadOnly Property ContactID_Title_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("ContactID_Title", RetVal) Then
                Return XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property ContactID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Title")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.View
                            ' In View mode an empty or missing title hides the field; Edit mode
                            ' always shows it.
                            If ContactID_Title = "" Then Return False Else Return True
                        Case ViewModeType.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' First name from the ContactID contact, limited by the attribute to a MaxLength of 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ContactID_FirstName As String
        Get
            ' Non-empty design-mode sample, like the other string fields.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"

            Dim Contact As LKContactViewModel = Me.ContactID_ContactLK
            ' Returns Nothing, not an empty string, when ContactID_ContactLK supplies no contact.
            If Contact Is Nothing Then Return Nothing
            ' Read straight from the contact on each access, with no copy kept on this item.
            Return Contact.FirstName
        End Get
    End Property

End Class
