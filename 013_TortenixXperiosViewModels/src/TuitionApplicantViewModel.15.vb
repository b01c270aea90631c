' Exposes read-only, display-ready fields drawn from two lookup objects, the venue contact
' (VenueContactID_ContactLK) and the debtor (Debtor_DebtorLK). Each field is a set of up to four
' properties: the value, an optional _Formatted string, a _Label and a _Visible flag. Value
' getters return placeholder data in design mode and the type's empty value when their lookup is
' Nothing. Labels, formatting and visibility first ask user-code hooks (UserGetLabelDsc,
' UserGetFormattedValue, UserCodeCheckVisibility) and apply the built-in rule only when the hook
' declines. No getter here stores anything; each read recomputes from the lookups.
Imports System.ComponentModel
Imports Tortenix.Xperios.ClientSDK
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel

#Region "VenueContactID_Contact"
    ''' <summary>
    ''' Visibility for the centre archive flag. UserCodeCheckVisibility decides first. Hide and Show
    ''' are final. Notspecified yields True in both branches of the inner If, so the flag shows in
    ''' every view mode, even when it is False. Unlike the text and number fields further down, its
    ''' value is never tested.
    ''' </summary>
    Public ReadOnly Property VenueContactID_CentreArchive_Visible As Boolean
        Get
            ' The key is the prefixed property name, so user code must test for
            ' "VenueContactID_CentreArchive" exactly; a different spelling falls through to the
            ' Notspecified default.
            Select Case Me.UserCodeCheckVisibility("VenueContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, True, True)
            End Select
            ' Reached only if the hook returns an enum value other than the three handled cases,
            ' and then the field is hidden.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The table argument of VSEditor is empty for the archive flags and numbers, while the area
    ''' fields below pass "tblSchool".
    ''' </summary>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property VenueContactID_TeacherArchive As Boolean
        Get
            ' In design mode this returns a constant without touching VenueContactID_ContactLK, so
            ' a designer can render the field with no contact loaded.
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing contact maps to False, so bindings cannot tell "no contact" from "flag not
            ' set".
            Return If(VenueContactID_ContactLK Is Nothing, False, VenueContactID_ContactLK.TeacherArchive)
        End Get
    End Property
    ''' <summary>
    ''' Label resolution. The hook gets the prefixed key and may fill r. If it returns False, the
    ''' text comes from the language table under the bare column key, with the English text as
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property VenueContactID_TeacherArchive_Label() As String
        Get
            Dim r As String = ""
            ' r is passed to the hook and returned as-is when the hook reports it handled the
            ' label.
            If Not UserGetLabelDsc("VenueContactID_TeacherArchive", r) Then
                ' The language key has no prefix, so every field using "TeacherArchive" shares one
                ' translation. Only the hook key tells them apart.
                r = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property VenueContactID_TeacherArchive_Visible As Boolean
        Get
            ' Same three-way rule as the other archive flags: only the hook can hide this field.
            Select Case Me.UserCodeCheckVisibility("VenueContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, True, True)
            End Select
            Return False
        End Get
    End Property
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property VenueContactID_BookerArchive As Boolean
        Get
            ' Design-mode guard, as for the other archive flags, so the lookup is only read at run
            ' time.
            If Bootstrapper.IsDesignMode Then Return False
            ' Passes through the contact's BookerArchive flag, or False with no contact.
            Return If(VenueContactID_ContactLK Is Nothing, False, VenueContactID_ContactLK.BookerArchive)
        End Get
    End Property
    Public ReadOnly Property VenueContactID_BookerArchive_Label() As String
        Get
            Dim r As String = ""
            ' A hook override for this label does not affect the translation of "BookerArchive"
            ' used elsewhere.
            If Not UserGetLabelDsc("VenueContactID_BookerArchive", r) Then
                r = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property VenueContactID_BookerArchive_Visible As Boolean
        Get
            ' Notspecified shows the booker flag in every view mode, whatever its value.
            Select Case Me.UserCodeCheckVisibility("VenueContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, True, True)
            End Select
            Return False
        End Get
    End Property
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property VenueContactID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' False when VenueContactID_ContactLK is Nothing, otherwise the contact's PupilArchive
            ' flag.
            Return If(VenueContactID_ContactLK Is Nothing, False, VenueContactID_ContactLK.PupilArchive)
        End Get
    End Property
    Public ReadOnly Property VenueContactID_PupilArchive_Label() As String
        Get
            Dim r As String = ""
            ' Hook first, then the "PupilArchive" language entry with "Pupil Archive" as fallback
            ' text.
            If Not UserGetLabelDsc("VenueContactID_PupilArchive", r) Then
                r = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property VenueContactID_PupilArchive_Visible As Boolean
        Get
            ' Hide and Show from user code win; otherwise the pupil flag is shown.
            Select Case Me.UserCodeCheckVisibility("VenueContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, True, True)
            End Select
            Return False
        End Get
    End Property
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property VenueContactID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Reads RepairerArchive live from the lookup on each access; nothing is cached here.
            Return If(VenueContactID_ContactLK Is Nothing, False, VenueContactID_ContactLK.RepairerArchive)
        End Get
    End Property
    Public ReadOnly Property VenueContactID_RepairerArchive_Label() As String
        Get
            Dim r As String = ""
            ' Key "VenueContactID_RepairerArchive" for the hook, "RepairerArchive" for the
            ' language table.
            If Not UserGetLabelDsc("VenueContactID_RepairerArchive", r) Then
                r = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property VenueContactID_RepairerArchive_Visible As Boolean
        Get
            ' Same visibility rule as the other archive flags; an unexpected enum value hides it.
            Select Case Me.UserCodeCheckVisibility("VenueContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, True, True)
            End Select
            Return False
        End Get
    End Property
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property VenueContactID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Nothing lookup gives False; otherwise the contact's CustomerArchive value.
            Return If(VenueContactID_ContactLK Is Nothing, False, VenueContactID_ContactLK.CustomerArchive)
        End Get
    End Property
    Public ReadOnly Property VenueContactID_CustomerArchive_Label() As String
        Get
            Dim r As String = ""
            ' Falls back to "Customer Archive" only when the hook declines and the language table
            ' lacks the key.
            If Not UserGetLabelDsc("VenueContactID_CustomerArchive", r) Then
                r = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property VenueContactID_CustomerArchive_Visible As Boolean
        Get
            ' Last archive flag; as with the others, it shows by default in any view mode.
            Select Case Me.UserCodeCheckVisibility("VenueContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, True, True)
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' MaxLength in VSEditor is 30 here. The design-mode placeholder names the column so it is
    ''' recognisable on a design surface.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property VenueContactID_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            ' With no contact the account number is Nothing, not an empty string.
            Return If(VenueContactID_ContactLK Is Nothing, Nothing, VenueContactID_ContactLK.AccountNo)
        End Get
    End Property
    Public ReadOnly Property VenueContactID_AccountNo_Label() As String
        Get
            Dim r As String = ""
            ' Shares the "AccountNo" language entry with Debtor_AccountNo but has its own hook
            ' key.
            If Not UserGetLabelDsc("VenueContactID_AccountNo", r) Then
                r = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property VenueContactID_AccountNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Example: in Normal mode with no contact, VenueContactID_AccountNo is Nothing. VB
                ' string equality treats Nothing as equal to "", so the test is True and the field
                ' is hidden. In any other view mode the field shows even when empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, If(Me.VenueContactID_AccountNo = "", False, True), True)
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Integer field. Design mode returns 1 so the non-zero visibility test passes on a design
    ''' surface.
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property VenueContactID_CustomerNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' 0 stands for "no contact", because an Integer cannot be Nothing.
            Return If(VenueContactID_ContactLK Is Nothing, 0, VenueContactID_ContactLK.CustomerNo)
        End Get
    End Property
    Public ReadOnly Property VenueContactID_CustomerNo_Label() As String
        Get
            Dim r As String = ""
            If Not UserGetLabelDsc("VenueContactID_CustomerNo", r) Then
                r = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property VenueContactID_CustomerNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' In Normal mode a value of 0 counts as empty and hides the field, whether it came
                ' from a missing contact or a stored 0.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, If(Me.VenueContactID_CustomerNo = 0, False, True), True)
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Area fields are Nullable(Of Guid) and carry "tblSchool" as the VSEditor table argument.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property VenueContactID_SchoolArea As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The If operator yields a Guid? with no value when the contact is missing, which the
            ' visibility check reads through HasValue.
            Return If(VenueContactID_ContactLK Is Nothing, Nothing, VenueContactID_ContactLK.SchoolArea)
        End Get
    End Property
    Public ReadOnly Property VenueContactID_SchoolArea_Label() As String
        Get
            Dim r As String = ""
            ' Hook key "VenueContactID_SchoolArea", language key "SchoolArea".
            If Not UserGetLabelDsc("VenueContactID_SchoolArea", r) Then
                r = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property VenueContactID_SchoolArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' In Normal mode the field shows only when the Guid? has a value. Other view modes
                ' show it regardless.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, If(Me.VenueContactID_SchoolArea.HasValue = False, False, True), True)
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property VenueContactID_CentreArea As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same shape as SchoolArea, reading CentreArea from the contact lookup.
            Return If(VenueContactID_ContactLK Is Nothing, Nothing, VenueContactID_ContactLK.CentreArea)
        End Get
    End Property
    Public ReadOnly Property VenueContactID_CentreArea_Label() As String
        Get
            Dim r As String = ""
            If Not UserGetLabelDsc("VenueContactID_CentreArea", r) Then
                r = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property VenueContactID_CentreArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Hidden in Normal mode when CentreArea has no value, for example when the contact
                ' lookup is Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, If(Me.VenueContactID_CentreArea.HasValue = False, False, True), True)
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property VenueContactID_TeacherArea As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns the contact's TeacherArea, or a Guid? without a value when there is no
            ' contact.
            Return If(VenueContactID_ContactLK Is Nothing, Nothing, VenueContactID_ContactLK.TeacherArea)
        End Get
    End Property
    Public ReadOnly Property VenueContactID_TeacherArea_Label() As String
        Get
            Dim r As String = ""
            If Not UserGetLabelDsc("VenueContactID_TeacherArea", r) Then
                r = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property VenueContactID_TeacherArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Normal-mode visibility depends on TeacherArea.HasValue, the same rule as the
                ' other area fields.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, If(Me.VenueContactID_TeacherArea.HasValue = False, False, True), True)
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 100 for SchoolName. The design value is a readable placeholder.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property VenueContactID_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolName Value)"
            ' Nothing when no contact is loaded.
            Return If(VenueContactID_ContactLK Is Nothing, Nothing, VenueContactID_ContactLK.SchoolName)
        End Get
    End Property
    Public ReadOnly Property VenueContactID_SchoolName_Label() As String
        Get
            Dim r As String = ""
            If Not UserGetLabelDsc("VenueContactID_SchoolName", r) Then
                ' The fallback English text "School Name" is used only when both the hook and the
                ' language table supply nothing.
                r = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property VenueContactID_SchoolName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Nothing and "" both hide the field in Normal mode, because VB compares Nothing
                ' equal to "".
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, If(Me.VenueContactID_SchoolName = "", False, True), True)
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Debtor"
    ''' <summary>
    ''' The Debtor fields read Debtor_DebtorLK instead of the contact lookup, and VSEditor names
    ''' "tblDebtor" as the table.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            ' Nothing when the debtor lookup is missing.
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.AccountNo)
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Label() As String
        Get
            Dim r As String = ""
            ' The hook key "Debtor_AccountNo" differs from "VenueContactID_AccountNo", so user
            ' code can label the two account numbers differently. Both fall back to the same
            ' "AccountNo" translation.
            If Not UserGetLabelDsc("Debtor_AccountNo", r) Then
                r = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Hidden in Normal mode when the debtor's account number is Nothing or empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, If(Me.Debtor_AccountNo = "", False, True), True)
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Single-character status code (MaxLength 1). The design value "C" makes the formatted text
    ''' read "Closed" on a design surface.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            If Bootstrapper.IsDesignMode Then Return "C"
            ' Raw code from the lookup. Display text comes from Debtor_DebtorStatus_Formatted.
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.DebtorStatus)
        End Get
    End Property
    ''' <summary>
    ''' Display text for the status code. A hook override wins. Otherwise the code is mapped to a
    ''' fixed English word. This text does not go through XperiosLanguage, unlike the labels.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim r As String = ""
            If Not UserGetFormattedValue("Debtor_DebtorStatus", r) Then
                ' Every Case returns, so the final Return r is reached only when the hook supplied
                ' the text.
                Select Case Me.Debtor_DebtorStatus
                    ' Case Nothing also matches "", since VB string comparison treats them as
                    ' equal. Both give "".
                    Case Nothing : Return ""
                    ' Example: a debtor lookup with DebtorStatus "H" takes the "Held" branch. Any
                    ' code other than C, H or N yields "".
                    Case "C" : Return "Closed"
                    Case "H" : Return "Held"
                    Case "N" : Return "Normal"
                    Case Else : Return ""
                End Select
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Label() As String
        Get
            Dim r As String = ""
            If Not UserGetLabelDsc("Debtor_DebtorStatus", r) Then
                r = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Tests the raw code, not the formatted text. An unrecognised code such as "X"
                ' stays visible in Normal mode even though its formatted text is "".
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, If(Me.Debtor_DebtorStatus = "", False, True), True)
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Closed" choice itself, keyed by field plus option name. Notspecified
    ''' returns True without checking ViewMode or the current status, so only
    ''' UserCodeCheckVisibility can hide it.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the "Held" choice.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the "Normal" choice. The suffix matches the display word, not the code "N".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable date. In design mode a fixed placeholder date is returned so the formatted value is
    ''' non-empty.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A missing debtor gives a Date? with no value.
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.DebtAllowanceDate)
        End Get
    End Property
    ''' <summary>
    ''' Formatted date. The hook is tried first, then a fixed pattern. With neither a hook result
    ''' nor a value, the getter falls through to return r.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim r As String = ""
            If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", r) Then
                If Me.Debtor_DebtAllowanceDate.HasValue Then
                    ' The pattern dd-MMM-yy gives a two-digit day, the abbreviated month name and
                    ' a two-digit year. Using CurrentUICulture makes the month abbreviation follow
                    ' the UI language rather than the thread's formatting culture.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DebtAllowanceDate)
                End If
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label() As String
        Get
            Dim r As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", r) Then
                r = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' In Normal mode the field shows only when a date is set. Other view modes always
                ' show it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, If(Me.Debtor_DebtAllowanceDate.HasValue = False, False, True), True)
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Free-text notes up to 4000 characters, per the VSEditor MaxLength argument.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DebtAllowanceNotes Value)"
            ' Nothing when Debtor_DebtorLK is missing.
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.DebtAllowanceNotes)
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label() As String
        Get
            Dim r As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", r) Then
                r = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Empty or Nothing notes hide the field in Normal mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, If(Me.Debtor_DebtAllowanceNotes = "", False, True), True)
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Single-character option code. Design mode returns "A", one of the two codes the formatter
    ''' recognises.
    ''' </summary>
    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            If Bootstrapper.IsDesignMode Then Return "A"
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.InstallmentOption)
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim r As String = ""
            If Not UserGetFormattedValue("Debtor_InstallmentOption", r) Then
                ' "A" maps to "On Application Or Offer" and "I" to "On Invoice". Nothing, "" and
                ' any other code give "".
                Select Case Me.Debtor_InstallmentOption
                    Case Nothing : Return ""
                    Case "A" : Return "On Application Or Offer"
                    Case "I" : Return "On Invoice"
                    Case Else : Return ""
                End Select
            End If
            ' Reached only when UserGetFormattedValue supplied the text, because each Case above
            ' returns.
            Return r
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Label() As String
        Get
            Dim r As String = ""
            If Not UserGetLabelDsc("Debtor_InstallmentOption", r) Then
                r = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Based on the raw code, so any non-empty code, even one with no mapping, keeps
                ' the field visible in Normal mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, If(Me.Debtor_InstallmentOption = "", False, True), True)
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Per-choice visibility. The key suffix is the display text with the spaces removed. It
    ''' defaults to True in every view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the "On Invoice" choice.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Up to eight characters. The design value is a placeholder naming the column.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDSortCode Value)"
            ' Nothing when the debtor lookup is missing.
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.DDSortCode)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Label() As String
        Get
            Dim r As String = ""
            If Not UserGetLabelDsc("Debtor_DDSortCode", r) Then
                ' The fallback text is "DDSort Code" exactly as written here. A translation under
                ' "DDSortCode" or a hook label replaces it.
                r = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Same Normal-mode empty-string rule as the other Debtor text fields; non-Normal
                ' view modes always show it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.XperiosViewModeEnum.Normal, If(Me.Debtor_DDSortCode = "", False, True), True)
            End Select
            Return False
        End Get
    End Property

#End Region



End Class
