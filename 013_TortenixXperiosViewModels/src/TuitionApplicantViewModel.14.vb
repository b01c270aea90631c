' Exposes read-only display values on the tuition applicant view model, taken from the contact
' record reached through VenueContactID_ContactLK. Each value comes with formatted-text, caption
' and visibility properties for binding. Every value getter returns a fixed sample when
' Bootstrapper.IsDesignMode is set; otherwise it reads the lookup through null-conditional access,
' so a missing contact gives Nothing or the type's default. Caption, formatted and visibility
' getters first ask the user hooks UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility. Each hook is keyed by the property's own name as a string, and the
' generated default is built only when the hook declines.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Models.ValueEnums

Partial Public Class TuitionApplicantViewModel

#Region "Calculated Values"
#Region "Calculated Values -- VenueContactID LK LK Default DB Fields"
    ''' <summary>
    ''' ActiveToDate
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property VenueContactID_ActiveToDate() As Date?
        Get
            ' In design mode a fixed sample is returned so a designer surface can render the field
            ' without a loaded contact; the string literal is converted to the Date? return type
            ' rather than parsed explicitly.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                ' The null-conditional read gives Nothing when VenueContactID_ContactLK is
                ' Nothing. The Formatted and Visible getters below both treat that Nothing as "no
                ' date".
                Return Me.VenueContactID_ContactLK?.ActiveToDate
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_ActiveToDate_Formatted() As String
        Get
            ' Starts empty so that, when the hook declines and there is no date, the caller
            ' receives "" rather than Nothing.
            Dim retVal As String = ""
            ' When UserGetFormattedValue returns True, whatever it left in retVal is returned
            ' unchanged and the default pattern is skipped. When it returns False, retVal is
            ' replaced only if a date exists.
            If Me.UserGetFormattedValue("VenueContactID_ActiveToDate", retVal) = False Then
                If Me.VenueContactID_ActiveToDate IsNot Nothing Then
                    ' Formats with the UI culture, not the thread's formatting culture, so the
                    ' abbreviated month name follows the interface language. The pattern gives a
                    ' two-digit day, the month abbreviation and a two-digit year, separated by
                    ' hyphens.
                    retVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.VenueContactID_ActiveToDate)
                End If
            End If
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' Caption for the active-to date.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ActiveToDate_Label() As String
        Get
            Dim retVal As String = ""
            ' A caption from the hook wins. Otherwise the language lookup uses the bare key
            ' "ActiveToDate" without the VenueContactID_ prefix, with "Active To Date" as the
            ' fallback text.
            If Me.UserGetLabelDsc("VenueContactID_ActiveToDate", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' The visibility rule shared by the field properties in this file.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ActiveToDate_Visible() As Boolean
        Get
            ' Hide gives False and Show gives True whatever the data. Any enum value other than
            ' the three named ones falls to Case Else and hides the field.
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no hook decision, only Table view mode hides empty values; every other
                    ' view mode shows the field. For example, with Notspecified, Table mode and no
                    ' contact loaded, the date is Nothing and the result is False; the same state
                    ' in any other mode gives True.
                    If Me.ViewMode = ViewModes.Table Then
                        If Me.VenueContactID_ActiveToDate Is Nothing Then Return False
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
    ''' ContactCategory
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property VenueContactID_ContactCategory() As Integer
        Get
            ' Returning Nothing from an Integer property yields 0 in Visual Basic, so design mode
            ' shows the zero category value.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                ' If(..., 0) turns a missing lookup into 0, so this property never returns Nothing
                ' even though the lookup member is read null-conditionally.
                Return If(Me.VenueContactID_ContactLK?.ContactCategory, 0)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps the stored integer category to a fixed English name, not to a language string.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ContactCategory_Formatted() As String
        Get
            Dim retVal As String = ""
            If Me.UserGetFormattedValue("VenueContactID_ContactCategory", retVal) = False Then
                ' Every named branch and Case Else return directly. The Return retVal below is
                ' therefore reached only when the hook returned True, and an integer matching none
                ' of the listed members formats as "".
                Select Case Me.VenueContactID_ContactCategory
                    Case ContactModel.ContactCategoryEnum.None
                        Return "None"
                    Case ContactModel.ContactCategoryEnum.User
                        Return "User"
                    Case ContactModel.ContactCategoryEnum.XperiosTeacher
                        Return "XperiosTeacher"
                    Case ContactModel.ContactCategoryEnum.Prospect
                        Return "Prospect"
                    Case ContactModel.ContactCategoryEnum.Centre
                        Return "Centre"
                    Case ContactModel.ContactCategoryEnum.Repairer
                        Return "Repairer"
                    Case ContactModel.ContactCategoryEnum.Debtor
                        Return "Debtor"
                    Case ContactModel.ContactCategoryEnum.ParentGuardian
                        Return "ParentGuardian"
                    Case ContactModel.ContactCategoryEnum.Teacher
                        Return "Teacher"
                    Case ContactModel.ContactCategoryEnum.XperiosCustomer
                        Return "XperiosCustomer"
                    Case ContactModel.ContactCategoryEnum.Creditor
                        Return "Creditor"
                    Case ContactModel.ContactCategoryEnum.Pupil
                        Return "Pupil"
                    Case ContactModel.ContactCategoryEnum.Booker
                        Return "Booker"
                    Case ContactModel.ContactCategoryEnum.School
                        Return "School"
                    Case ContactModel.ContactCategoryEnum.XperiosUser
                        Return "XperiosUser"
                    Case Else
                        Return ""
                End Select
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_ContactCategory_Label() As String
        Get
            Dim retVal As String = ""
            If Me.UserGetLabelDsc("VenueContactID_ContactCategory", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_ContactCategory_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Table view mode a category equal to ContactModel.ContactCategoryEnum.None
                    ' counts as empty and is hidden; any other integer, listed or not, is shown.
                    If Me.ViewMode = ViewModes.Table Then
                        If Me.VenueContactID_ContactCategory = ContactModel.ContactCategoryEnum.None Then Return False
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
    ''' Per-option visibility for the category choices, keyed "VenueContactID_ContactCategory_" plus
    ''' the member name. Unlike the field rule, Notspecified shows the option in every view mode, so
    ''' only the hook can hide an individual choice.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ContactCategory_None_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory_None")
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
    ''' The same per-option rule for User. Hide and Show come straight from the hook, and an
    ''' unrecognised hook result hides the option.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ContactCategory_User_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory_User")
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
    ''' The option flag for XperiosTeacher. Its key suffix matches the member name used in the
    ''' Formatted Select above.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ContactCategory_XperiosTeacher_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory_XperiosTeacher")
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
    Public ReadOnly Property VenueContactID_ContactCategory_Prospect_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory_Prospect")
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
    ''' The option flag for Centre. It is independent of the CentreArchive value further down, which
    ''' reads a separate Boolean from the lookup.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ContactCategory_Centre_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory_Centre")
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
    Public ReadOnly Property VenueContactID_ContactCategory_Repairer_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory_Repairer")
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
    ''' The option flag for Debtor. It is driven only by the hook and never by the current category
    ''' value.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ContactCategory_Debtor_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory_Debtor")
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
    Public ReadOnly Property VenueContactID_ContactCategory_ParentGuardian_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory_ParentGuardian")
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
    Public ReadOnly Property VenueContactID_ContactCategory_Teacher_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory_Teacher")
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
    ''' The option flag for XperiosCustomer. Notspecified returns True here even in Table view mode,
    ''' where field properties may hide.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ContactCategory_XperiosCustomer_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory_XperiosCustomer")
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
    Public ReadOnly Property VenueContactID_ContactCategory_Creditor_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory_Creditor")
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
    ''' The option flag for Pupil, following the same three-way hook rule as the other options.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ContactCategory_Pupil_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory_Pupil")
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
    Public ReadOnly Property VenueContactID_ContactCategory_Booker_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory_Booker")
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
    Public ReadOnly Property VenueContactID_ContactCategory_School_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory_School")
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
    ''' The last of the option flags. There is one for each category name the Formatted Select can
    ''' return, fifteen in all.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ContactCategory_XperiosUser_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ContactCategory_XperiosUser")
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
    ''' Notes
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property VenueContactID_Notes() As String
        Get
            ' Design mode returns placeholder text so a layout can size the notes area. At runtime
            ' the lookup's string is returned as is and may be Nothing.
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                Return Me.VenueContactID_ContactLK?.Notes
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_Notes_Label() As String
        Get
            Dim retVal As String = ""
            ' The caption uses the language key "Notes". This field has no Formatted companion, so
            ' bindings use the raw string.
            If Me.UserGetLabelDsc("VenueContactID_Notes", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_Notes_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Table Then
                        ' Visual Basic string equality treats Nothing as equal to "". A missing
                        ' lookup, a Nothing note and an empty note therefore all hide the field in
                        ' Table view mode.
                        If Me.VenueContactID_Notes = "" Then Return False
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
    ''' ZendevioContactID
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property VenueContactID_ZendevioContactID() As Guid?
        Get
            ' Design mode returns a parsed constant Guid rather than Nothing, so the Table-mode
            ' Visible check below treats the design sample as present.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no contact or when the contact's ZendevioContactID is
                ' itself Nothing; the two cases cannot be told apart here.
                Return Me.VenueContactID_ContactLK?.ZendevioContactID
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_ZendevioContactID_Label() As String
        Get
            Dim retVal As String = ""
            ' A label from the user hook overrides the language lookup under the key
            ' "ZendevioContactID".
            If Me.UserGetLabelDsc("VenueContactID_ZendevioContactID", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a Nothing Guid? is treated as empty in Table view mode; any Guid value,
                    ' including the design constant, shows the field.
                    If Me.ViewMode = ViewModes.Table Then
                        If Me.VenueContactID_ZendevioContactID Is Nothing Then Return False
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
    ''' BusinessType
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property VenueContactID_BusinessType() As Guid?
        Get
            ' Design mode returns the same kind of parsed constant Guid sample as
            ' ZendevioContactID.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' BusinessType is held as a Guid? on the contact, so this property exposes the
                ' identifier, not a readable name.
                Return Me.VenueContactID_ContactLK?.BusinessType
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_BusinessType_Label() As String
        Get
            Dim retVal As String = ""
            ' Caption key "BusinessType" with fallback "Business Type"; there is no Formatted
            ' companion to turn the Guid into text.
            If Me.UserGetLabelDsc("VenueContactID_BusinessType", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_BusinessType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Table Then
                        ' As with the other Guid fields, Table view mode hides the value only when
                        ' it is Nothing.
                        If Me.VenueContactID_BusinessType Is Nothing Then Return False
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
    ''' Longitude
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property VenueContactID_Longitude() As Single
        Get
            ' The design sample is 1, not 0, so the non-zero Table check below shows the field on
            ' a designer surface.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing lookup becomes 0, the same value the Visible rule treats as empty.
                Return If(Me.VenueContactID_ContactLK?.Longitude, 0)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_Longitude_Formatted() As String
        Get
            Dim retVal As String = ""
            If Me.UserGetFormattedValue("VenueContactID_Longitude", retVal) = False Then
                ' Interpolation formats the Single with the thread's current culture, so the
                ' decimal separator can vary. For example, 1.5 renders as "1.5" or "1,5", and the
                ' design sample 1 renders as "1".
                retVal = $"{Me.VenueContactID_Longitude}"
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_Longitude_Label() As String
        Get
            Dim retVal As String = ""
            If Me.UserGetLabelDsc("VenueContactID_Longitude", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_Longitude_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Table Then
                        ' An exact comparison with 0. A stored coordinate of exactly zero and a
                        ' missing lookup both hide the field in Table view mode.
                        If Me.VenueContactID_Longitude = 0 Then Return False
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
    ''' Latitude
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property VenueContactID_Latitude() As Single
        Get
            ' The latitude design sample is likewise 1 so it stays visible in Table view mode.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing lookup reads as 0, matching the empty test in Latitude_Visible.
                Return If(Me.VenueContactID_ContactLK?.Latitude, 0)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_Latitude_Formatted() As String
        Get
            Dim retVal As String = ""
            If Me.UserGetFormattedValue("VenueContactID_Latitude", retVal) = False Then
                ' Uses the current formatting culture, unlike the date fields, which use the UI
                ' culture.
                retVal = $"{Me.VenueContactID_Latitude}"
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_Latitude_Label() As String
        Get
            Dim retVal As String = ""
            If Me.UserGetLabelDsc("VenueContactID_Latitude", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_Latitude_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Table Then
                        ' The same exact-zero test as longitude, so a zero latitude is hidden in
                        ' Table view mode just as a missing one is.
                        If Me.VenueContactID_Latitude = 0 Then Return False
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
    ''' BlockAllCommunication
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property VenueContactID_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing contact reads as False, so an unloaded lookup is shown as "not
                ' blocked".
                Return If(Me.VenueContactID_ContactLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_BlockAllCommunication_Label() As String
        Get
            Dim retVal As String = ""
            If Me.UserGetLabelDsc("VenueContactID_BlockAllCommunication", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True. With no hook decision the flag always shows,
                    ' because a Boolean has no empty state to hide in Table view mode.
                    If Me.ViewMode = ViewModes.Table Then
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
    ''' Tags
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property VenueContactID_Tags() As String
        Get
            ' Design mode returns placeholder text; at runtime the lookup's string may be Nothing.
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                Return Me.VenueContactID_ContactLK?.Tags
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_Tags_Label() As String
        Get
            Dim retVal As String = ""
            If Me.UserGetLabelDsc("VenueContactID_Tags", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_Tags_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Table Then
                        ' As with Notes, a Nothing or empty tag string is equal to "" and is
                        ' hidden in Table view mode.
                        If Me.VenueContactID_Tags = "" Then Return False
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
    ''' A caption keyed "VenueContactID_Archive" for the hook and "Archive" for the language lookup.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Archive_Label() As String
        Get
            Dim retVal As String = ""
            If Me.UserGetLabelDsc("VenueContactID_Archive", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no hook decision the Archive item shows in every view mode; only the
                    ' hook can hide it.
                    If Me.ViewMode = ViewModes.Table Then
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
    ''' AnonymisedDate
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property VenueContactID_AnonymisedDate() As Date?
        Get
            ' The same design-mode sample date as ActiveToDate, converted to the Date? return
            ' type.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                ' Nothing when there is no contact or no anonymised date recorded.
                Return Me.VenueContactID_ContactLK?.AnonymisedDate
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_AnonymisedDate_Formatted() As String
        Get
            Dim retVal As String = ""
            ' A hook result takes precedence; otherwise the date is formatted with the UI culture
            ' and the same two-digit day and year pattern, and a missing date stays "".
            If Me.UserGetFormattedValue("VenueContactID_AnonymisedDate", retVal) = False Then
                If Me.VenueContactID_AnonymisedDate IsNot Nothing Then
                    retVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.VenueContactID_AnonymisedDate)
                End If
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_AnonymisedDate_Label() As String
        Get
            Dim retVal As String = ""
            If Me.UserGetLabelDsc("VenueContactID_AnonymisedDate", retVal) = False Then
                ' Language key "AnonymisedDate" with fallback "Anonymised Date".
                retVal = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_AnonymisedDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Table view mode a Nothing anonymised date hides the field; other modes
                    ' always show it.
                    If Me.ViewMode = ViewModes.Table Then
                        If Me.VenueContactID_AnonymisedDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Calculated Values -- VenueContactID LK LK Contact Archive Fields"
#Region "calcVM_UserArchive_Editor"
    ''' <summary>
    ''' UserArchive
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property VenueContactID_UserArchive() As Boolean
        Get
            ' These archive flags carry an empty table name in their VSEditor attribute, unlike
            ' the tblContact fields above. The design sample is False.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing contact is read as not archived.
                Return If(Me.VenueContactID_ContactLK?.UserArchive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_UserArchive_Label() As String
        Get
            Dim retVal As String = ""
            If Me.UserGetLabelDsc("VenueContactID_UserArchive", retVal) = False Then
                ' Language key "UserArchive" with fallback "User Archive".
                retVal = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_UserArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so without a hook decision the flag is always
                    ' shown.
                    If Me.ViewMode = ViewModes.Table Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "calcVM_DebtorArchive_Editor"
    ''' <summary>
    ''' DebtorArchive
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property VenueContactID_DebtorArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' DebtorArchive reads its own Boolean from the lookup; a missing contact gives
                ' False.
                Return If(Me.VenueContactID_ContactLK?.DebtorArchive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_DebtorArchive_Label() As String
        Get
            Dim retVal As String = ""
            If Me.UserGetLabelDsc("VenueContactID_DebtorArchive", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_DebtorArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The view mode makes no difference; only Hide or an unrecognised hook result
                    ' hides this flag.
                    If Me.ViewMode = ViewModes.Table Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "calcVM_SchoolArchive_Editor"
    ''' <summary>
    ''' SchoolArchive
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property VenueContactID_SchoolArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing contact yields False for the school archive flag.
                Return If(Me.VenueContactID_ContactLK?.SchoolArchive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_SchoolArchive_Label() As String
        Get
            Dim retVal As String = ""
            If Me.UserGetLabelDsc("VenueContactID_SchoolArchive", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return retVal
        End Get
    End Property
    Public ReadOnly Property VenueContactID_SchoolArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in Table and other view modes alike unless the hook says otherwise.
                    If Me.ViewMode = ViewModes.Table Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "calcVM_CentreArchive_Editor"
    ''' <summary>
    ''' CentreArchive
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property VenueContactID_CentreArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing contact yields False for the centre archive flag.
                Return If(Me.VenueContactID_ContactLK?.CentreArchive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_CentreArchive_Label() As String
        Get
            Dim retVal As String = ""
            ' The hook key "VenueContactID_CentreArchive" is tried first; otherwise language key
            ' "CentreArchive" with fallback "Centre Archive".
            If Me.UserGetLabelDsc("VenueContactID_CentreArchive", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "calcVM_PupilArchive_Editor"
#End Region
#Region "calcVM_XperiosTeacherArchive_Editor"
#End Region
#Region "calcVM_ParentGuardianArchive_Editor"
#End Region
#Region "calcVM_XperiosCustomerArchive_Editor"
#End Region
#End Region
#End Region

End Class
