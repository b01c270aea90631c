' Adds read-only display properties to SLARequestChangeViewModel that surface fields of two
' related objects, ContactID_ContactLK and SchoolID_SchoolLK, each as a value plus, where present,
' a formatted text, a caption and a visibility flag. Value getters return fixed sample values when
' Bootstrapper.IsDesignMode is set, fall back to Nothing or False when the related object is
' missing, and otherwise read the related object's member straight through. Caption, formatted and
' visibility getters first let the class's hooks (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) decide, keyed by the property's own name, and apply built-in defaults
' only when the hook declines. With no hook decision, a field is always shown outside View mode,
' and in View mode several fields hide when their value is empty, zero or absent.
Imports Tortenix.Xperios.Core
Partial Public Class SLARequestChangeViewModel

#Region "Properties"
#Region "Field: SLARequestID.Latitude"
    ''' <summary>
    ''' Text form of the latitude; an override from UserGetFormattedValue wins, otherwise the value
    ''' is passed through String.Format with no format specifier, so it uses the current thread
    ''' culture's default rendering and no fixed number of decimals.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Formatted As String
        Get
            Dim x As String = ""
            ' The hook gets the key "ContactID_Latitude" and the local x; when it returns True, x
            ' is returned as the call left it and the default below is skipped.
            If UserGetFormattedValue("ContactID_Latitude", x) = False Then
                x = String.Format("{0}", Me.ContactID_Latitude)
            End If
            Return x
        End Get
    End Property
    ''' <summary>
    ''' Caption for the latitude field: UserGetLabelDsc may supply it under the key
    ''' ContactID_Latitude, otherwise the language table is asked for the entry "Latitude", with the
    ''' English text as the fallback when no translation exists.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Label As String
        Get
            Dim x As String = ""
            If UserGetLabelDsc("ContactID_Latitude", x) = False Then
                x = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_Latitude_Visible As Boolean
        Get
            ' Visibility is decided in two layers: an explicit Show or Hide from
            ' UserCodeCheckVisibility is final, any enum value not listed here hides the field,
            ' and only Notspecified falls through to the built-in rule.
            Select Case UserCodeCheckVisibility("ContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In every mode other than View, Search included, the field is offered so it
                    ' can be entered or used as a criterion, whatever its current value.
                    If Me.ViewMode <> ViewModeEnum.View Then Return True
                    ' In View mode a latitude of exactly zero counts as no value and hides the
                    ' field; any non-zero value, positive or negative, keeps it shown.
                    If Me.ContactID_Latitude = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.BlockAllCommunication"
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication As Boolean
        Get
            ' Design mode short-circuits before the lookup object is touched, so a designer
            ' surface never depends on loaded contact data.
            If Bootstrapper.IsDesignMode = True Then Return False
            ' A missing contact reports False, the same as a contact that is not blocked, so
            ' callers cannot tell the two apart from this value.
            If Me.ContactID_ContactLK Is Nothing Then Return False
            Return Me.ContactID_ContactLK.BlockAllCommunication
        End Get
    End Property


    Public ReadOnly Property ContactID_BlockAllCommunication_Label As String
        Get
            Dim x As String = ""
            ' Caption comes from the hook under the key ContactID_BlockAllCommunication, else from
            ' the language entry "BlockAllCommunication" with the spaced English text as fallback.
            If UserGetLabelDsc("ContactID_BlockAllCommunication", x) = False Then
                x = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both remaining branches return True, so under Notspecified this flag is
                    ' shown in every view mode, unlike the text fields that hide in View mode when
                    ' empty.
                    If Me.ViewMode = ViewModeEnum.Search Then Return True
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.Tags"
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ContactID_Tags As String
        Get
            ' Design mode shows a bracketed placeholder so the field has visible sample text in a
            ' designer.
            If Bootstrapper.IsDesignMode = True Then Return "(Tags Value)"
            ' With no contact the tags are Nothing, not an empty string; callers that concatenate
            ' or measure length must allow for that.
            If Me.ContactID_ContactLK Is Nothing Then Return Nothing
            Return Me.ContactID_ContactLK.Tags
        End Get
    End Property


    Public ReadOnly Property ContactID_Tags_Label As String
        Get
            Dim x As String = ""
            ' Caption hook key is ContactID_Tags; the language entry "Tags" is the default.
            If UserGetLabelDsc("ContactID_Tags", x) = False Then
                x = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> ViewModeEnum.View Then Return True
                    ' Visual Basic string equality treats Nothing as equal to "", so in View mode
                    ' both a missing contact and a contact with empty tags hide the field.
                    If Me.ContactID_Tags = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.Archive"
    ''' <summary>
    ''' Only a caption and a visibility rule exist for Archive in this part of the class; the
    ''' caption comes from the hook or the language entry "Archive".
    ''' </summary>
    Public ReadOnly Property ContactID_Archive_Label As String
        Get
            Dim x As String = ""
            If UserGetLabelDsc("ContactID_Archive", x) = False Then
                x = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the other archive flags, Notspecified leads to True in Search and in
                    ' every other mode.
                    If Me.ViewMode = ViewModeEnum.Search Then Return True
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.AnonymisedDate"
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate As Nullable(Of Date)
        Get
            ' The string literal is turned into a Date by Visual Basic's implicit conversion,
            ' giving the designer a non-empty sample date.
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            ' Returning Nothing from a Nullable(Of Date) property yields a value with HasValue
            ' False, which the formatted and visibility getters below test for.
            If Me.ContactID_ContactLK Is Nothing Then Return Nothing
            Return Me.ContactID_ContactLK.AnonymisedDate
        End Get
    End Property


    Public ReadOnly Property ContactID_AnonymisedDate_Formatted As String
        Get
            Dim x As String = ""
            ' The hook key is ContactID_AnonymisedDate; when it declines, the built-in date format
            ' below is used.
            If UserGetFormattedValue("ContactID_AnonymisedDate", x) = False Then
                ' Only a date that is present is formatted; an absent date leaves the text empty
                ' rather than showing a default date.
                If (Me.ContactID_AnonymisedDate.HasValue = True) Then
                    ' The pattern gives a two-digit day, the month name abbreviated in the current
                    ' UI culture and a two-digit year, joined by hyphens; passing CurrentUICulture
                    ' means the month name follows the interface language, whereas the latitude
                    ' text above uses the thread's formatting culture.
                    x = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_AnonymisedDate)
                End If
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_AnonymisedDate_Label As String
        Get
            Dim x As String = ""
            ' Caption hook key is ContactID_AnonymisedDate; the language entry "AnonymisedDate" is
            ' the default.
            If UserGetLabelDsc("ContactID_AnonymisedDate", x) = False Then
                x = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Outside View mode the date field is always offered, even when empty.
                    If Me.ViewMode <> ViewModeEnum.View Then Return True
                    ' In View mode an absent date, whether because the contact has none or because
                    ' there is no contact, hides the field.
                    If (Me.ContactID_AnonymisedDate.HasValue = False) Then Return False
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.UserArchive"
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property ContactID_UserArchive As Boolean
        Get
            ' Design mode and a missing contact both give False, so in a designer the archive flag
            ' always appears cleared.
            If Bootstrapper.IsDesignMode = True Then Return False
            If Me.ContactID_ContactLK Is Nothing Then Return False
            ' Read straight from the contact object on each call, with no caching here, so the
            ' value tracks whatever the lookup object currently holds.
            Return Me.ContactID_ContactLK.UserArchive
        End Get
    End Property


    Public ReadOnly Property ContactID_UserArchive_Label As String
        Get
            Dim x As String = ""
            ' Caption hook key is ContactID_UserArchive; the language entry "UserArchive" is the
            ' default.
            If UserGetLabelDsc("ContactID_UserArchive", x) = False Then
                x = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_UserArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the flag is shown in every mode, so only a hook can hide
                    ' it.
                    If Me.ViewMode = ViewModeEnum.Search Then Return True
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.DebtorArchive"
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ContactID_DebtorArchive As Boolean
        Get
            ' False is returned both in design mode and when no contact is loaded.
            If Bootstrapper.IsDesignMode = True Then Return False
            If Me.ContactID_ContactLK Is Nothing Then Return False
            Return Me.ContactID_ContactLK.DebtorArchive
        End Get
    End Property


    Public ReadOnly Property ContactID_DebtorArchive_Label As String
        Get
            Dim x As String = ""
            ' Caption hook key is ContactID_DebtorArchive; the language entry "DebtorArchive" is
            ' the default.
            If UserGetLabelDsc("ContactID_DebtorArchive", x) = False Then
                x = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_DebtorArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so view mode has no effect on this flag's default
                    ' visibility.
                    If Me.ViewMode = ViewModeEnum.Search Then Return True
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.SchoolArchive"
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ContactID_SchoolArchive As Boolean
        Get
            ' False is returned both in design mode and when no contact is loaded.
            If Bootstrapper.IsDesignMode = True Then Return False
            If Me.ContactID_ContactLK Is Nothing Then Return False
            Return Me.ContactID_ContactLK.SchoolArchive
        End Get
    End Property


    Public ReadOnly Property ContactID_SchoolArchive_Label As String
        Get
            Dim x As String = ""
            ' Caption hook key is ContactID_SchoolArchive; the language entry "SchoolArchive" is
            ' the default.
            If UserGetLabelDsc("ContactID_SchoolArchive", x) = False Then
                x = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every mode under Notspecified; an explicit Hide from the hook is
                    ' the only way to remove it.
                    If Me.ViewMode = ViewModeEnum.Search Then Return True
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.CentreArchive"
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property ContactID_CentreArchive As Boolean
        Get
            ' False is returned both in design mode and when no contact is loaded.
            If Bootstrapper.IsDesignMode = True Then Return False
            If Me.ContactID_ContactLK Is Nothing Then Return False
            Return Me.ContactID_ContactLK.CentreArchive
        End Get
    End Property


    Public ReadOnly Property ContactID_CentreArchive_Label As String
        Get
            Dim x As String = ""
            ' Caption hook key is ContactID_CentreArchive; the language entry "CentreArchive" is
            ' the default.
            If UserGetLabelDsc("ContactID_CentreArchive", x) = False Then
                x = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_CentreArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every mode under Notspecified, including View mode with a False
                    ' value.
                    If Me.ViewMode = ViewModeEnum.Search Then Return True
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.TeacherArchive"
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ContactID_TeacherArchive As Boolean
        Get
            ' False is returned both in design mode and when no contact is loaded.
            If Bootstrapper.IsDesignMode = True Then Return False
            If Me.ContactID_ContactLK Is Nothing Then Return False
            Return Me.ContactID_ContactLK.TeacherArchive
        End Get
    End Property


    Public ReadOnly Property ContactID_TeacherArchive_Label As String
        Get
            Dim x As String = ""
            ' Caption hook key is ContactID_TeacherArchive; the language entry "TeacherArchive" is
            ' the default.
            If UserGetLabelDsc("ContactID_TeacherArchive", x) = False Then
                x = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_TeacherArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every mode under Notspecified.
                    If Me.ViewMode = ViewModeEnum.Search Then Return True
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.BookerArchive"
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property ContactID_BookerArchive As Boolean
        Get
            ' False is returned both in design mode and when no contact is loaded.
            If Bootstrapper.IsDesignMode = True Then Return False
            If Me.ContactID_ContactLK Is Nothing Then Return False
            Return Me.ContactID_ContactLK.BookerArchive
        End Get
    End Property


    Public ReadOnly Property ContactID_BookerArchive_Label As String
        Get
            Dim x As String = ""
            ' Caption hook key is ContactID_BookerArchive; the language entry "BookerArchive" is
            ' the default.
            If UserGetLabelDsc("ContactID_BookerArchive", x) = False Then
                x = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every mode under Notspecified.
                    If Me.ViewMode = ViewModeEnum.Search Then Return True
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.PupilArchive"
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property ContactID_PupilArchive As Boolean
        Get
            ' False is returned both in design mode and when no contact is loaded.
            If Bootstrapper.IsDesignMode = True Then Return False
            If Me.ContactID_ContactLK Is Nothing Then Return False
            Return Me.ContactID_ContactLK.PupilArchive
        End Get
    End Property


    Public ReadOnly Property ContactID_PupilArchive_Label As String
        Get
            Dim x As String = ""
            ' Caption hook key is ContactID_PupilArchive; the language entry "PupilArchive" is the
            ' default.
            If UserGetLabelDsc("ContactID_PupilArchive", x) = False Then
                x = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_PupilArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every mode under Notspecified.
                    If Me.ViewMode = ViewModeEnum.Search Then Return True
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.RepairerArchive"
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ContactID_RepairerArchive As Boolean
        Get
            ' False is returned both in design mode and when no contact is loaded.
            If Bootstrapper.IsDesignMode = True Then Return False
            If Me.ContactID_ContactLK Is Nothing Then Return False
            Return Me.ContactID_ContactLK.RepairerArchive
        End Get
    End Property


    Public ReadOnly Property ContactID_RepairerArchive_Label As String
        Get
            Dim x As String = ""
            ' Caption hook key is ContactID_RepairerArchive; the language entry "RepairerArchive"
            ' is the default.
            If UserGetLabelDsc("ContactID_RepairerArchive", x) = False Then
                x = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_RepairerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every mode under Notspecified.
                    If Me.ViewMode = ViewModeEnum.Search Then Return True
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.CustomerArchive"
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ContactID_CustomerArchive As Boolean
        Get
            ' False is returned both in design mode and when no contact is loaded.
            If Bootstrapper.IsDesignMode = True Then Return False
            If Me.ContactID_ContactLK Is Nothing Then Return False
            Return Me.ContactID_ContactLK.CustomerArchive
        End Get
    End Property


    Public ReadOnly Property ContactID_CustomerArchive_Label As String
        Get
            Dim x As String = ""
            ' Caption hook key is ContactID_CustomerArchive; the language entry "CustomerArchive"
            ' is the default.
            If UserGetLabelDsc("ContactID_CustomerArchive", x) = False Then
                x = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_CustomerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every mode under Notspecified.
                    If Me.ViewMode = ViewModeEnum.Search Then Return True
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.AccountNo"
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property ContactID_AccountNo As String
        Get
            ' Design mode shows a bracketed placeholder instead of a real account number.
            If Bootstrapper.IsDesignMode = True Then Return "(AccountNo Value)"
            ' With no contact the account number is Nothing rather than an empty string.
            If Me.ContactID_ContactLK Is Nothing Then Return Nothing
            Return Me.ContactID_ContactLK.AccountNo
        End Get
    End Property


    Public ReadOnly Property ContactID_AccountNo_Label As String
        Get
            Dim x As String = ""
            If UserGetLabelDsc("ContactID_AccountNo", x) = False Then
                ' Caption hook key is ContactID_AccountNo; the language entry "AccountNo" is the
                ' default, with "Account No" as the English text.
                x = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> ViewModeEnum.View Then Return True
                    ' Nothing compares equal to "" here, so in View mode a missing contact and a
                    ' blank account number both hide the field.
                    If Me.ContactID_AccountNo = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.CustomerNo"
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property ContactID_CustomerNo As Integer
        Get
            ' Design mode returns 1 so a sample number shows, and so the View-mode zero test below
            ' does not hide it.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' Nothing assigned to an Integer result becomes 0, so a missing contact reads as
            ' customer number 0.
            If Me.ContactID_ContactLK Is Nothing Then Return Nothing
            Return Me.ContactID_ContactLK.CustomerNo
        End Get
    End Property


    Public ReadOnly Property ContactID_CustomerNo_Label As String
        Get
            Dim x As String = ""
            If UserGetLabelDsc("ContactID_CustomerNo", x) = False Then
                ' Caption hook key is ContactID_CustomerNo; the language entry "CustomerNo" is the
                ' default.
                x = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> ViewModeEnum.View Then Return True
                    ' Comparing an Integer with Nothing compares it with 0, so in View mode a
                    ' customer number of 0 and a missing contact both hide the field, while 1 or
                    ' any other non-zero number shows it.
                    If Me.ContactID_CustomerNo = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.SchoolArea"
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ContactID_SchoolArea As Nullable(Of Guid)
        Get
            ' Design mode returns a parsed non-null Guid, so HasValue is True and the field stays
            ' visible in View-mode previews.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no contact the result has no value, which the visibility rule below treats as
            ' empty.
            If Me.ContactID_ContactLK Is Nothing Then Return Nothing
            Return Me.ContactID_ContactLK.SchoolArea
        End Get
    End Property


    Public ReadOnly Property ContactID_SchoolArea_Label As String
        Get
            Dim x As String = ""
            If UserGetLabelDsc("ContactID_SchoolArea", x) = False Then
                ' Caption hook key is ContactID_SchoolArea; the language entry "SchoolArea" is the
                ' default.
                x = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> ViewModeEnum.View Then Return True
                    ' In View mode an area with no value hides the field; any Guid that is present
                    ' keeps it shown.
                    If Me.ContactID_SchoolArea.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.CentreArea"
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ContactID_CentreArea As Nullable(Of Guid)
        Get
            ' Design mode returns a parsed non-null Guid so the field has a value to show.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no contact the result has no value.
            If Me.ContactID_ContactLK Is Nothing Then Return Nothing
            Return Me.ContactID_ContactLK.CentreArea
        End Get
    End Property


    Public ReadOnly Property ContactID_CentreArea_Label As String
        Get
            Dim x As String = ""
            If UserGetLabelDsc("ContactID_CentreArea", x) = False Then
                ' Caption hook key is ContactID_CentreArea; the language entry "CentreArea" is the
                ' default.
                x = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_CentreArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> ViewModeEnum.View Then Return True
                    ' In View mode a missing centre area hides the field.
                    If Me.ContactID_CentreArea.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.TeacherArea"
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ContactID_TeacherArea As Nullable(Of Guid)
        Get
            ' Design mode returns a parsed non-null Guid so the field has a value to show.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no contact the result has no value.
            If Me.ContactID_ContactLK Is Nothing Then Return Nothing
            Return Me.ContactID_ContactLK.TeacherArea
        End Get
    End Property


    Public ReadOnly Property ContactID_TeacherArea_Label As String
        Get
            Dim x As String = ""
            If UserGetLabelDsc("ContactID_TeacherArea", x) = False Then
                ' Caption hook key is ContactID_TeacherArea; the language entry "TeacherArea" is
                ' the default.
                x = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> ViewModeEnum.View Then Return True
                    ' In View mode a missing teacher area hides the field.
                    If Me.ContactID_TeacherArea.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Field: SLARequestID.SchoolName"
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property ContactID_SchoolName As String
        Get
            ' Design mode shows a bracketed placeholder for the school name.
            If Bootstrapper.IsDesignMode = True Then Return "(SchoolName Value)"
            ' The school name is read from the contact object, not from SchoolID_SchoolLK; with no
            ' contact it is Nothing.
            If Me.ContactID_ContactLK Is Nothing Then Return Nothing
            Return Me.ContactID_ContactLK.SchoolName
        End Get
    End Property


    Public ReadOnly Property ContactID_SchoolName_Label As String
        Get
            Dim x As String = ""
            If UserGetLabelDsc("ContactID_SchoolName", x) = False Then
                ' Caption hook key is ContactID_SchoolName; the language entry "SchoolName" is the
                ' default.
                x = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> ViewModeEnum.View Then Return True
                    ' Nothing equals "" in this comparison, so in View mode an empty name and a
                    ' missing contact both hide the field.
                    If Me.ContactID_SchoolName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Related Field: SLARequestID.ContactName"
    ''' <summary>
    ''' Gets The Related Field ContactName from SchoolID:SchoolLK
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>This Property returns ContactName</remarks>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property SchoolID_ContactName() As String
        Get
            ' Design mode shows a bracketed placeholder for the contact name.
            If Bootstrapper.IsDesignMode = True Then Return "(ContactName Value)"
            ' This value depends on SchoolID_SchoolLK rather than ContactID_ContactLK, so it can
            ' be present while the contact-based fields above are empty, and the reverse.
            If Me.SchoolID_SchoolLK Is Nothing Then Return Nothing
            Return Me.SchoolID_SchoolLK.ContactName
        End Get
    End Property

    Public ReadOnly Property SchoolID_ContactName_Label As String
        Get
            Dim x As String = ""
            ' Caption hook key is SchoolID_ContactName, which keeps it distinct from any
            ' contact-side key; the language entry "ContactName" is the default.
            If UserGetLabelDsc("SchoolID_ContactName", x) = False Then
                x = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property SchoolID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> ViewModeEnum.View Then Return True
                    ' In View mode a blank contact name or a missing school object hides the
                    ' field.
                    If Me.SchoolID_ContactName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Related Field: SLARequestID.DFENumber"
    ''' <summary>
    ''' Gets The Related Field DFENumber from SchoolID:SchoolLK
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>This Property returns DFENumber</remarks>
    <VSEditor("tblSchool", "DFENumber", MaxLength:=20)>
    Public ReadOnly Property SchoolID_DFENumber() As String
        Get
            ' Design mode shows a bracketed placeholder for the number.
            If Bootstrapper.IsDesignMode = True Then Return "(DFENumber Value)"
            ' With no school object the number is Nothing.
            If Me.SchoolID_SchoolLK Is Nothing Then Return Nothing
            Return Me.SchoolID_SchoolLK.DFENumber
        End Get
    End Property

    Public ReadOnly Property SchoolID_DFENumber_Label As String
        Get
            Dim x As String = ""
            ' Caption hook key is SchoolID_DFENumber; the default language entry and its fallback
            ' text are both "DFENumber".
            If UserGetLabelDsc("SchoolID_DFENumber", x) = False Then
                x = XperiosLanguage.GetLanguageString("DFENumber", "DFENumber")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property SchoolID_DFENumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_DFENumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> ViewModeEnum.View Then Return True
                    ' In View mode a blank number or a missing school object hides the field.
                    If Me.SchoolID_DFENumber = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "Related Field: SLARequestID.BillingMethod"
    ''' <summary>
    ''' Gets The Related Field BillingMethod from SchoolID:SchoolLK
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>This Property returns BillingMethod</remarks>
    <VSEditor("tblSchool", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property SchoolID_BillingMethod() As String
        Get
            ' Design mode returns "E", which the formatted property below shows as "Invoiced".
            If Bootstrapper.IsDesignMode = True Then Return "E"
            ' With no school object the billing method is Nothing, which the formatted property
            ' turns into empty text.
            If Me.SchoolID_SchoolLK Is Nothing Then Return Nothing
            Return Me.SchoolID_SchoolLK.BillingMethod
        End Get
    End Property

    Public ReadOnly Property SchoolID_BillingMethod_Formatted As String
        Get
            Dim x As String = ""
            ' The hook key is SchoolID_BillingMethod; when it declines, the stored single-letter
            ' code is translated below.
            If UserGetFormattedValue("SchoolID_BillingMethod", x) = False Then
                ' A missing code yields empty text before any comparison is made.
                If Me.SchoolID_BillingMethod Is Nothing Then
                    x = ""
                Else
                    ' The stored code is mapped to display text: "E" becomes "Invoiced" and "I"
                    ' becomes "Internal"; these English words are returned directly, not looked up
                    ' in the language table like the captions.
                    Select Case Me.SchoolID_BillingMethod
                        Case "E"
                            x = "Invoiced"
                        Case "I"
                            x = "Internal"
                        ' Any other code yields empty text rather than the raw letter, so an
                        ' unmapped code shows as blank.
                        Case Else
                            x = ""
                    End Select
                End If
            End If
            Return x
        End Get
    End Property
#End Region
#End Region
#Region "Methods"

#End Region

End Class
