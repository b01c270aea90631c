' Exposes read-only fields of the pupil's second linked contact, all drawn from
' Contact2ID_ContactLK. Most fields also have label, formatted-text or visibility companions.
' Every value getter returns a fixed value in design mode. Otherwise it reads the lookup through a
' null-conditional, so a missing contact yields Nothing or a type default. Label and formatted
' getters first ask UserGetLabelDsc or UserGetFormattedValue for an override, then fall back to a
' language string or a built-in format. Visibility getters obey an explicit Hide or Show from
' UserCodeCheckVisibility; when nothing is specified, some hide an unset value in ViewForm and the
' rest simply return True. No state is kept here: each read recomputes from the lookup, so results
' follow whatever contact the lookup currently holds.
Imports System.Windows

Imports Tortenix.Xperios
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.ConnectUK
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.PupilActivityPlannerModels
Imports Tortenix.Xperios.Models.XperiosEnums
Imports Tortenix.Xperios.Pupils
Imports Tortenix.Xperios.ToolDefinitions
Imports Tortenix.Xperios.ViewModels.ViewSections

Imports SkiaSharp

Partial Public Class PupilViewModel
    Implements IContactTypeViewModel, IPupilActivityParentViewModel, IActivityClientViewModel

#Region "Fields -- LKContact2 -- ActiveToDate"
    ''' <summary>
    ''' Nullable ActiveToDate of the linked contact; the attribute carries the table and column
    ''' names. IsDesignMode is tested first, so the lookup is never read in design mode. Otherwise a
    ''' missing lookup gives Nothing through the null-conditional, and the formatting and visibility
    ''' getters below treat that as no date.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property Contact2ID_ActiveToDate() As DateTime?
        Get
            Return If(Bootstrapper.IsDesignMode,
            CDate("01-Jan-2000"),
            Contact2ID_ContactLK?.ActiveToDate)
        End Get
    End Property
    ''' <summary>
    ''' Display text for ActiveToDate. A user override wins. Otherwise a set date is formatted as
    ''' two-digit day, abbreviated month name and two-digit year, and an unset date leaves the empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ActiveToDate_Formatted() As String
        Get
            Dim d As String = ""
            ' UserGetFormattedValue receives d. When it reports True, whatever it left in d is
            ' returned unchanged and the built-in format is skipped.
            If Not UserGetFormattedValue("Contact2ID_ActiveToDate", d) Then
                If Contact2ID_ActiveToDate.HasValue Then
                    ' The month abbreviation comes from CurrentUICulture, not CurrentCulture, so
                    ' the same date can read differently under different UI languages.
                    d = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_ActiveToDate)
                End If
            End If
            Return d
        End Get
    End Property
    ''' <summary>
    ''' Caption for ActiveToDate. A per-user label from UserGetLabelDsc wins; otherwise
    ''' XperiosLanguage is asked for the key ActiveToDate, with the English wording passed alongside
    ''' it.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ActiveToDate_Label() As String
        Get
            Dim d As String = ""
            If Not UserGetLabelDsc("Contact2ID_ActiveToDate", d) Then
                d = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return d
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows a three-way answer from UserCodeCheckVisibility. Hide and Show are obeyed
    ''' outright, and Notspecified falls back to the field's own rule. Any enum value outside those
    ''' three hides the field, as in every visibility getter in this class.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ActiveToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With nothing specified, ViewForm shows the date only when one is set. Every
                    ' other view mode shows it regardless of value.
                    If Me.ViewMode = FormViewModes.ViewForm Then
                        Return Contact2ID_ActiveToDate.HasValue
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Fields -- LKContact2 -- ContactCategory"
    ''' <summary>
    ''' Integer category code of the linked contact. Design mode and a missing lookup both yield 0,
    ''' so this value alone cannot tell an absent contact from category 0.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Contact2ID_ContactCategory() As Integer
        Get
            ' The inner If coalesces the Nothing produced by the null-conditional to 0, because
            ' the property is a non-nullable Integer.
            Return If(Bootstrapper.IsDesignMode,
            0,
            If(Contact2ID_ContactLK?.ContactCategory, 0))
        End Get
    End Property
    ''' <summary>
    ''' Turns the category code into a name. When UserGetFormattedValue reports True, its text in t
    ''' is used. Otherwise each branch of the Select returns directly and t plays no part.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactCategory_Formatted() As String
        Get
            Dim t As String = ""
            If Not UserGetFormattedValue("Contact2ID_ContactCategory", t) Then
                ' Each Case is an exact match, so their order has no effect. The listed codes are
                ' single powers of two. A value combining several, for example 3 (1 plus 2),
                ' matches no Case and yields the empty string.
                Select Case Contact2ID_ContactCategory
                    ' A missing lookup gives code 0, so an absent contact is displayed as None.
                    Case 0 : Return "None"
                    Case 1 : Return "User"
                    Case 1024 : Return "XperiosTeacher"
                    Case 128 : Return "Prospect"
                    Case 16 : Return "Centre"
                    Case 16384 : Return "Repairer"
                    Case 2 : Return "Debtor"
                    Case 256 : Return "ParentGuardian"
                    Case 32 : Return "Teacher"
                    Case 32768 : Return "XperiosCustomer"
                    Case 4 : Return "Creditor"
                    Case 512 : Return "Pupil"
                    Case 64 : Return "Booker"
                    Case 8 : Return "School"
                    Case 8192 : Return "XperiosUser"
                    Case Else : Return ""
                End Select
            End If ' End if UserGetFormattedValue
            ' Reached only when the override reported True, because every branch of the Select
            ' above returns.
            Return t
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Label() As String
        Get
            Dim t As String = ""
            If Not UserGetLabelDsc("Contact2ID_ContactCategory", t) Then
                t = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return t
        End Get
    End Property
    ''' <summary>
    ''' In ViewForm with nothing specified, the field hides when the code is 0. That also covers a
    ''' missing contact, even though the formatted text would read None.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormViewModes.ViewForm Then
                        Return Contact2ID_ContactCategory <> 0
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the None entry of the category list. It has no value rule, so only an
    ''' explicit Hide, or an enum value outside the three handled, hides it. Each sibling below
    ''' follows the same pattern under its own key: Contact2ID_ContactCategory_ plus the category
    ''' name.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactCategory_None_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_User_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_User")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_XperiosTeacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_XperiosTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Prospect_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Prospect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Centre_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Centre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Repairer_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Repairer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_ParentGuardian_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_ParentGuardian")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Teacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Teacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_XperiosCustomer_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_XperiosCustomer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Creditor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Creditor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Pupil_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Pupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Booker_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_School_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_School")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Last of the per-category entries; its key matches the XperiosUser name that the formatted
    ''' getter returns for code 8192.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactCategory_XperiosUser_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_XperiosUser")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Fields -- LKContact2 -- Notes"
    ''' <summary>
    ''' Free-text notes, with MaxLength 10000 in its attribute. Design mode returns a fixed text;
    ''' otherwise a missing lookup gives Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property Contact2ID_Notes() As String
        Get
            Return If(Bootstrapper.IsDesignMode,
            "(Notes Value)",
            Contact2ID_ContactLK?.Notes)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Notes_Label() As String
        Get
            Dim d As String = ""
            If Not UserGetLabelDsc("Contact2ID_Notes", d) Then
                d = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return d
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormViewModes.ViewForm Then
                        ' VB string comparison treats Nothing as equal to "". In ViewForm the
                        ' field therefore hides for empty notes and for a missing contact alike.
                        Return Contact2ID_Notes <> ""
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Fields -- LKContact2 -- ZendevioContactID"
    ''' <summary>
    ''' Optional Guid of the linked contact. The If widens the design-mode Guid to Guid?, and a
    ''' missing lookup gives Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Contact2ID_ZendevioContactID() As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode,
            CType(Guid.Parse("00000000-0000-0000-0000-000000000000"), Guid),
            Contact2ID_ContactLK?.ZendevioContactID)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ZendevioContactID_Label() As String
        Get
            Dim d As String = ""
            If Not UserGetLabelDsc("Contact2ID_ZendevioContactID", d) Then
                d = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return d
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormViewModes.ViewForm Then
                        ' HasValue tests presence only, so any set Guid, whatever its value, shows
                        ' the field in ViewForm.
                        Return Contact2ID_ZendevioContactID.HasValue
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Fields -- LKContact2 -- BusinessType"
    ''' <summary>
    ''' Same shape as ZendevioContactID: an optional Guid that is Nothing when the lookup is
    ''' missing, shown in ViewForm only when set.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property Contact2ID_BusinessType() As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode,
            CType(Guid.Parse("00000000-0000-0000-0000-000000000000"), Guid),
            Contact2ID_ContactLK?.BusinessType)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_BusinessType_Label() As String
        Get
            Dim d As String = ""
            If Not UserGetLabelDsc("Contact2ID_BusinessType", d) Then
                d = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return d
        End Get
    End Property
    Public ReadOnly Property Contact2ID_BusinessType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormViewModes.ViewForm Then
                        Return Contact2ID_BusinessType.HasValue
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Fields -- LKContact2 -- Longitude"

    ''' <summary>
    ''' Longitude as a non-nullable Single. Design mode returns 1.0, and a missing lookup is
    ''' coalesced to 0.0F, so callers always get a number.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property Contact2ID_Longitude() As Single
        Get
            Return If(Bootstrapper.IsDesignMode,
            CSng(1.0),
            If(Contact2ID_ContactLK?.Longitude, 0.0F))
        End Get
    End Property
    ''' <summary>
    ''' Display text for Longitude: a user override wins, else the plain number.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Longitude_Formatted() As String
        Get
            Dim d As String = ""
            If Not UserGetFormattedValue("Contact2ID_Longitude", d) Then
                ' String.Format without a provider uses the current culture, so 1.5 renders as
                ' "1.5" or "1,5" depending on the decimal separator. No rounding or fixed
                ' precision is applied.
                d = String.Format("{0}", Contact2ID_Longitude)
            End If
            Return d
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Longitude_Label() As String
        Get
            Dim d As String = ""
            If Not UserGetLabelDsc("Contact2ID_Longitude", d) Then
                d = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return d
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Longitude_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormViewModes.ViewForm Then
                        ' Exactly 0 hides the field in ViewForm. A coordinate that is genuinely 0
                        ' is therefore treated the same as a missing contact.
                        Return Contact2ID_Longitude <> 0
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Fields -- LKContact2 -- Latitude"

    ''' <summary>
    ''' Mirrors Longitude: 1.0 in design mode and 0.0F when the lookup is missing.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property Contact2ID_Latitude() As Single
        Get
            Return If(Bootstrapper.IsDesignMode,
            CSng(1.0),
            If(Contact2ID_ContactLK?.Latitude, 0.0F))
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Latitude_Formatted() As String
        Get
            Dim d As String = ""
            If Not UserGetFormattedValue("Contact2ID_Latitude", d) Then
                ' Formatted with the current culture as for Longitude, unlike the date fields,
                ' which use the UI culture.
                d = String.Format("{0}", Contact2ID_Latitude)
            End If
            Return d
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Latitude_Label() As String
        Get
            Dim d As String = ""
            If Not UserGetLabelDsc("Contact2ID_Latitude", d) Then
                d = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return d
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Latitude_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormViewModes.ViewForm Then
                        ' Same zero test as Longitude. The two coordinates are judged separately,
                        ' so one can show while the other hides.
                        Return Contact2ID_Latitude <> 0
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Fields -- LKContact2 -- BlockAllCommunication"
    ''' <summary>
    ''' Boolean flag from the lookup. It is False both in design mode and when the contact is
    ''' missing, so an absent contact reads as not blocked.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Contact2ID_BlockAllCommunication() As Boolean
        Get
            Return If(Bootstrapper.IsDesignMode,
            False,
            If(Contact2ID_ContactLK?.BlockAllCommunication, False))
        End Get
    End Property
    Public ReadOnly Property Contact2ID_BlockAllCommunication_Label() As String
        Get
            Dim d As String = ""
            If Not UserGetLabelDsc("Contact2ID_BlockAllCommunication", d) Then
                d = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return d
        End Get
    End Property
    Public ReadOnly Property Contact2ID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select has only Case Else, so with nothing specified every view mode
                    ' shows the flag, ViewForm included. Unlike the value fields, a False flag is
                    ' not hidden.
                    Select Case Me.ViewMode

                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Fields -- LKContact2 -- Tags"
    ''' <summary>
    ''' Tags text, limited to 4000 by its attribute. Nothing is returned when the lookup is missing,
    ''' as with Notes.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Contact2ID_Tags() As String
        Get
            Return If(Bootstrapper.IsDesignMode,
            "(Tags Value)",
            Contact2ID_ContactLK?.Tags)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Tags_Label() As String
        Get
            Dim d As String = ""
            If Not UserGetLabelDsc("Contact2ID_Tags", d) Then
                d = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return d
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormViewModes.ViewForm Then
                        ' As with Notes, Nothing compares equal to "" here, so missing tags hide
                        ' the field in ViewForm.
                        Return Contact2ID_Tags <> ""
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Fields -- LKContact2 -- Archive"

    ''' <summary>
    ''' Caption for the Archive field. It can be overridden under key Contact2ID_Archive, else comes
    ''' from the language key Archive.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Archive_Label() As String
        Get
            Dim d As String = ""
            If Not UserGetLabelDsc("Contact2ID_Archive", d) Then
                d = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return d
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else, so with nothing specified the field shows in every view
                    ' mode.
                    Select Case Me.ViewMode

                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Fields -- LKContact2 -- AnonymisedDate"
    ''' <summary>
    ''' Optional anonymisation date. It is Nothing when unset or when the lookup is missing, and a
    ''' fixed date in design mode.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property Contact2ID_AnonymisedDate() As DateTime?
        Get
            Return If(Bootstrapper.IsDesignMode,
            CDate("01-Jan-2000"),
            Contact2ID_ContactLK?.AnonymisedDate)
        End Get
    End Property
    ''' <summary>
    ''' Same format and UI-culture rule as ActiveToDate. An unset date yields the empty string
    ''' unless an override supplies text.
    ''' </summary>
    Public ReadOnly Property Contact2ID_AnonymisedDate_Formatted() As String
        Get
            Dim d As String = ""
            If Not UserGetFormattedValue("Contact2ID_AnonymisedDate", d) Then
                If Contact2ID_AnonymisedDate.HasValue Then
                    d = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_AnonymisedDate)
                End If
            End If
            Return d
        End Get
    End Property
    Public ReadOnly Property Contact2ID_AnonymisedDate_Label() As String
        Get
            Dim d As String = ""
            If Not UserGetLabelDsc("Contact2ID_AnonymisedDate", d) Then
                d = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return d
        End Get
    End Property
    ''' <summary>
    ''' With nothing specified, ViewForm shows this field only once a date is set; other view modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property Contact2ID_AnonymisedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormViewModes.ViewForm Then
                        Return Contact2ID_AnonymisedDate.HasValue
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Fields -- LKContact2 -- UserArchive"
    ''' <summary>
    ''' User-level archive flag. Design mode and a missing contact both give False through the
    ''' coalescing If.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property Contact2ID_UserArchive() As Boolean
        Get
            Return If(Bootstrapper.IsDesignMode,
                      False,
            If(Contact2ID_ContactLK?.UserArchive, False))
        End Get
    End Property
    Public ReadOnly Property Contact2ID_UserArchive_Label() As String
        Get
            Dim d As String = ""
            If Not UserGetLabelDsc("Contact2ID_UserArchive", d) Then
                d = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return d
        End Get
    End Property
    Public ReadOnly Property Contact2ID_UserArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A single Case Else again, so no view mode hides this flag by default.
                    Select Case Me.ViewMode

                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Fields -- LKContact2 -- DebtorArchive"
    ''' <summary>
    ''' Debtor archive flag, False when the lookup is missing or in design mode.
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property Contact2ID_DebtorArchive() As Boolean
        Get
            Return If(Bootstrapper.IsDesignMode,
                      False,
            If(Contact2ID_ContactLK?.DebtorArchive, False))
        End Get
    End Property
    Public ReadOnly Property Contact2ID_DebtorArchive_Label() As String
        Get
            Dim d As String = ""
            If Not UserGetLabelDsc("Contact2ID_DebtorArchive", d) Then
                d = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return d
        End Get
    End Property
    ''' <summary>
    ''' Visibility uses the same pattern as UserArchive: shown in every view mode unless a user rule
    ''' says otherwise.
    ''' </summary>
    Public ReadOnly Property Contact2ID_DebtorArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Fields -- LKContact2 -- SchoolArchive"
    ''' <summary>
    ''' School archive flag, with the same False defaults as the other archive flags.
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property Contact2ID_SchoolArchive() As Boolean
        Get
            Return If(Bootstrapper.IsDesignMode,
                      False,
            If(Contact2ID_ContactLK?.SchoolArchive, False))
        End Get
    End Property
    Public ReadOnly Property Contact2ID_SchoolArchive_Label() As String
        Get
            Dim d As String = ""
            If Not UserGetLabelDsc("Contact2ID_SchoolArchive", d) Then
                d = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return d
        End Get
    End Property
    Public ReadOnly Property Contact2ID_SchoolArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Fields -- LKContact2 -- CentreArchive"
    ''' <summary>
    ''' Centre archive flag, read from the lookup's CentreArchive with False as the default when the
    ''' lookup is missing or in design mode.
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property Contact2ID_CentreArchive() As Boolean
        Get
            Return If(Bootstrapper.IsDesignMode,
                      False,
            If(Contact2ID_ContactLK?.CentreArchive, False))
        End Get
    End Property
#End Region
End Class
