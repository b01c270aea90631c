' Exposes read-only fields of the child contact's lookup record as bindable properties, with the
' display text, caption and visibility for each field. Every value property reads through the
' null-conditional ChildContactID_ContactLK, so a missing lookup record gives Nothing for strings
' and nullable types and the type's default for others. Label properties and Formatted properties
' first ask an overridable hook (UserGetLabelDsc or UserGetFormattedValue) and use a built-in
' default only when the hook returns False. Visible properties first ask UserCodeCheckVisibility;
' when it reports Notspecified, they hide empty fields in display mode and show everything in
' other modes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel

#Region "ChildContactID-LK Related Properties"
    ' LK Model Items for LK Read Only Field Completely Exposed

#Region "ChildContactID-LK [County]"

    ''' <summary>
    ''' Read-only county text from the child contact lookup; the attribute records table tblContact,
    ''' column County and a maximum length of 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ChildContactID_County As String
        Get
            ' In design mode the lookup is not read at all and a fixed placeholder is returned, so
            ' a designer surface shows text even with no contact loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If

            ' The ?. operator returns Nothing when ChildContactID_ContactLK is Nothing instead of
            ' throwing, so callers must accept a Nothing county as well as an empty one.
            Return ChildContactID_ContactLK?.County
        End Get
    End Property

    ''' <summary>
    ''' Caption for the county field. The override hook gets first say; only when it returns False
    ''' does the text come from XperiosLanguage, keyed by the column name with a spaced default
    ''' text.
    ''' </summary>
    Public ReadOnly Property ChildContactID_County_Label As String
        Get
            ' Starts as "" so that a hook returning True without assigning a value yields an empty
            ' caption, never Nothing.
            Dim strReturn As String = ""

            If Not UserGetLabelDsc("ChildContactID_County", strReturn) Then
                Return XperiosLanguage.GetLanguageString("County", "County")
            End If

            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the county field, settled in three steps: an explicit Hide or Show from
    ''' UserCodeCheckVisibility wins; otherwise display mode hides an empty value; every other mode
    ''' shows the field so it can be filled or seen.
    ''' </summary>
    Public ReadOnly Property ChildContactID_County_Visible As Boolean
        Get
            ' The override key is the property name without its suffix, so renaming the property
            ' also requires renaming the key used by any override code.
            Select Case UserCodeCheckVisibility("ChildContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only display mode looks at the value; in any other view mode the
                    ' Notspecified branch falls through to the final Return True below.
                    If ViewMode = ViewModeEnum.Display Then
                        ' In Visual Basic a Nothing string compares equal to "", so a missing
                        ' lookup record and an empty county are both hidden here.
                        If ChildContactID_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value none of the three Case
            ' branches match, in which case the field is hidden.
            Return False
        End Get
    End Property

#End Region ' ChildContactID-LK County


#Region "ChildContactID-LK [PostCode]"

    ''' <summary>
    ''' Post code text from the lookup, limited to 10 characters by the attribute; it follows the
    ''' same design-mode and null rules as the county.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ChildContactID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If

            ' Gives Nothing when no lookup record is loaded.
            Return ChildContactID_ContactLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property ChildContactID_PostCode_Label As String
        Get
            Dim strReturn As String = ""

            ' Language key "PostCode" with default text "Post Code" is used only when the override
            ' hook supplies no label.
            If Not UserGetLabelDsc("ChildContactID_PostCode", strReturn) Then
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If

            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Same three-step rule as the county: explicit Hide or Show first, then a display-mode
    ''' emptiness check, then shown.
    ''' </summary>
    Public ReadOnly Property ChildContactID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' Both Nothing and "" hide the field in display mode.
                        If ChildContactID_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region ' ChildContactID-LK PostCode


#Region "ChildContactID-LK [CountryCode]"

    ''' <summary>
    ''' Country code from the lookup, limited to three characters by the attribute.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ChildContactID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            End If

            ' Nothing when no lookup record is loaded; a design-mode caller never reaches this
            ' line.
            Return ChildContactID_ContactLK?.CountryCode
        End Get
    End Property

    Public ReadOnly Property ChildContactID_CountryCode_Label As String
        Get
            Dim strReturn As String = ""

            If Not UserGetLabelDsc("ChildContactID_CountryCode", strReturn) Then
                Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If

            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ChildContactID_CountryCode_Visible As Boolean
        Get
            ' Override key "ChildContactID_CountryCode"; Hide and Show here take precedence over
            ' the emptiness check below.
            Select Case UserCodeCheckVisibility("ChildContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' A Nothing or empty country code hides the field in display mode only.
                        If ChildContactID_CountryCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region ' ChildContactID-LK CountryCode

#Region "ChildContactID-LK [CreatedDate]"

    ''' <summary>
    ''' Creation date of the child contact. Unlike the nullable dates, it is exposed as a plain
    ''' DateTime, so a missing value must be signalled by a sentinel.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ChildContactID_CreatedDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed date parsed by CDate, so the designer sees a real
                ' value instead of the sentinel.
                Return CDate("01-Jan-2000")
            End If

            ' With no lookup record the ?. gives Nothing, and GetValueOrDefault turns that into
            ' Date.MinValue; that value is the sentinel the visibility check tests for.
            Return (ChildContactID_ContactLK?.CreatedDate).GetValueOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Text shown for the creation date; the override hook is consulted before the default format.
    ''' </summary>
    Public ReadOnly Property ChildContactID_CreatedDate_Formatted As String
        Get
            Dim strReturn As String = ""

            ' When the hook returns True its text is used as it is, even an empty one, and the
            ' built-in format is skipped.
            If UserGetFormattedValue("ChildContactID_CreatedDate", strReturn) Then
                Return strReturn
            End If

            ' Two-digit day, the culture's abbreviated month name and a two-digit year; using
            ' CurrentUICulture means month names follow the UI language. With no lookup record
            ' this formats Date.MinValue rather than returning "".
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChildContactID_CreatedDate)
        End Get
    End Property

    Public ReadOnly Property ChildContactID_CreatedDate_Label As String
        Get

            Dim strReturn As String = ""

            ' Falls back to the language key "CreatedDate" when the hook supplies no caption.
            If Not UserGetLabelDsc("ChildContactID_CreatedDate", strReturn) Then
                Return XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If

            Return strReturn

        End Get
    End Property

    Public ReadOnly Property ChildContactID_CreatedDate_Visible As Boolean
        Get
            ' An explicit Hide or Show from the override decides first; only Notspecified reaches
            ' the sentinel test.
            Select Case UserCodeCheckVisibility("ChildContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' Date.MinValue is what the value property returns when no lookup record
                        ' is loaded, so in display mode that case is hidden rather than shown as
                        ' the earliest possible date.
                        If ChildContactID_CreatedDate = Date.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region ' ChildContactID-LK CreatedDate

#Region "ChildContactID-LK [ActiveToDate]"

    ''' <summary>
    ''' End of the contact's active period, kept nullable so "no end date" stays distinct from any
    ''' real date.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ChildContactID_ActiveToDate As Date?
        Get

            If Bootstrapper.IsDesignMode Then
                ' The fixed design-time date is widened to Date? on return.
                Return CDate("01-Jan-2000")
            End If

            ' Nothing both when there is no lookup record and when the record has no end date; the
            ' two cases cannot be told apart here.
            Return ChildContactID_ContactLK?.ActiveToDate

        End Get
    End Property

    Public ReadOnly Property ChildContactID_ActiveToDate_Formatted As String
        Get

            Dim strReturn As String = ""

            ' A True from the override hook wins, even for a Nothing date.
            If UserGetFormattedValue("ChildContactID_ActiveToDate", strReturn) Then
                Return strReturn
            End If

            ' A Nothing date gives "" instead of formatted text, so the field reads as blank.
            If ChildContactID_ActiveToDate Is Nothing Then Return strReturn
            ' Same day, abbreviated month and two-digit year pattern under CurrentUICulture as the
            ' creation date; String.Format receives the nullable value boxed with its date inside.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChildContactID_ActiveToDate)

        End Get
    End Property

    Public ReadOnly Property ChildContactID_ActiveToDate_Label As String
        Get

            Dim strReturn As String = ""

            If Not UserGetLabelDsc("ChildContactID_ActiveToDate", strReturn) Then
                Return XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If

            Return strReturn

        End Get
    End Property

    Public ReadOnly Property ChildContactID_ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' For this nullable date, only Nothing counts as empty and hides the field
                        ' in display mode.
                        If ChildContactID_ActiveToDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region ' ChildContactID-LK ActiveToDate

#Region "ChildContactID-LK [ContactCategory]"

    ''' <summary>
    ''' Category of the child contact as a raw Integer, matched against
    ''' ContactModel.ContactCategoryEnum by the Formatted property below.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ChildContactID_ContactCategory As Integer
        Get

            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 0, which the display-mode visibility check treats as empty.
                Return 0
            End If

            ' With no lookup record GetValueOrDefault gives 0, the same value the visibility check
            ' hides.
            Return (ChildContactID_ContactLK?.ContactCategory).GetValueOrDefault()

        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_Formatted As String
        Get

            Dim strReturn As String = ""

            ' The override hook can supply any text and bypass the fixed names below.
            If UserGetFormattedValue("ChildContactID_ContactCategory", strReturn) Then
                Return strReturn
            End If

            ' Maps each listed enum member to its member name as fixed text; these strings do not
            ' pass through XperiosLanguage, so they are not translated.
            Select Case ChildContactID_ContactCategory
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
            End Select

            ' Any integer that matches none of the listed members gives an empty string.
            Return ""

        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_Label As String
        Get
            Dim strReturn As String = ""

            ' Language key "ContactCategory" with default "Contact Category" when the hook
            ' supplies no caption.
            If Not UserGetLabelDsc("ChildContactID_ContactCategory", strReturn) Then
                Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If

            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' In display mode a category of 0 hides the field, whichever enum member 0
                        ' belongs to.
                        If ChildContactID_ContactCategory = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of a single category choice inside the category field, keyed per member so
    ''' override code can hide individual choices.
    ''' </summary>
    Public ReadOnly Property ChildContactID_ContactCategory_None_Visible As Boolean
        Get
            ' Override key is the category field key with the member name appended.
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Unlike the field-level check, these per-choice checks ignore ViewMode and
                    ' the current value: Notspecified always means shown.
                    Return True
            End Select

            ' Only a result outside Hide, Show and Notspecified hides the choice.
            Return False
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_User_Visible As Boolean
        Get
            ' Same override-only rule as the other per-choice properties, with the member name
            ' User in the key.
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory_User")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            ' Key ends in the member name XperiosTeacher; Notspecified shows the choice.
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory_XperiosTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_Prospect_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory_Prospect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_Centre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory_Centre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_Repairer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory_Repairer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_Debtor_Visible As Boolean
        Get
            ' Debtor choice; an override can hide it while leaving the rest of the field visible.
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            ' ParentGuardian choice, following the same per-member key rule.
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory_ParentGuardian")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_Teacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory_Teacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory_XperiosCustomer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_Creditor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory_Creditor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_Pupil_Visible As Boolean
        Get
            ' Pupil choice; no check on the current category value is made here.
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory_Pupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_School_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory_School")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            ' XperiosUser choice, the last member in the mapping above, handled the same way.
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory_XperiosUser")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region ' ChildContactID-LK ContactCategory

#Region "ChildContactID-LK [Notes]"

    ''' <summary>
    ''' Free-form notes from the lookup, with a maximum length of 10000 in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ChildContactID_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            End If

            ' Nothing when no lookup record is loaded.
            Return ChildContactID_ContactLK?.Notes
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Notes_Label As String
        Get
            Dim strReturn As String = ""

            If Not UserGetLabelDsc("ChildContactID_Notes", strReturn) Then
                ' Key and default text are both "Notes".
                Return XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If

            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' Nothing or "" hides the notes in display mode; editing modes still show
                        ' them.
                        If ChildContactID_Notes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region ' ChildContactID-LK Notes

#Region "ChildContactID-LK [ZendevioContactID]"

    ''' <summary>
    ''' Nullable GUID from the lookup; Nothing covers both a missing lookup record and a record with
    ''' no value.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ChildContactID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed GUID, so the designer gets a non-Nothing
                ' value.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The ?. result is already a Guid?, so no GetValueOrDefault is applied and Nothing
            ' passes through.
            Return ChildContactID_ContactLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ZendevioContactID_Label As String
        Get
            Dim strReturn As String = ""

            If Not UserGetLabelDsc("ChildContactID_ZendevioContactID", strReturn) Then
                ' The default caption splits the column name into words.
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' Only Nothing counts as empty; any non-Nothing GUID, whatever its value,
                        ' keeps the field visible in display mode.
                        If ChildContactID_ZendevioContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region ' ChildContactID-LK ZendevioContactID

#Region "ChildContactID-LK [BusinessType]"

    ''' <summary>
    ''' Nullable GUID from the lookup, read the same way as ZendevioContactID.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ChildContactID_BusinessType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Same fixed design-time GUID as ZendevioContactID.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when no lookup record is loaded or the record has none.
            Return ChildContactID_ContactLK?.BusinessType
        End Get
    End Property

    Public ReadOnly Property ChildContactID_BusinessType_Label As String
        Get
            Dim strReturn As String = ""

            If Not UserGetLabelDsc("ChildContactID_BusinessType", strReturn) Then
                ' Falls back to the key "BusinessType" and default "Business Type".
                Return XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If

            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ChildContactID_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only display mode checks for Nothing; other modes show the field.
                    If ViewMode = ViewModeEnum.Display Then
                        ' As with ZendevioContactID, only Nothing counts as empty.
                        If ChildContactID_BusinessType Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region ' ChildContactID-LK BusinessType

#Region "ChildContactID-LK [Longitude]"

    ''' <summary>
    ''' Longitude as a non-nullable Single; a missing lookup record therefore becomes 0.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ChildContactID_Longitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, which is non-zero and so stays visible in display mode.
                Return CSng(1)
            End If

            ' GetValueOrDefault gives 0 when there is no lookup record.
            Return (ChildContactID_ContactLK?.Longitude).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Longitude_Formatted As String
        Get
            Dim strReturn As String = ""

            ' The override hook may supply formatted text, such as a fixed number of decimals.
            If UserGetFormattedValue("ChildContactID_Longitude", strReturn) Then
                Return strReturn
            End If

            ' String.Format without a provider uses the current culture, so 1.5 shows as "1.5" or
            ' "1,5" depending on that culture's decimal separator.
            Return String.Format("{0}", ChildContactID_Longitude)
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Longitude_Label As String
        Get
            Dim strReturn As String = ""

            If Not UserGetLabelDsc("ChildContactID_Longitude", strReturn) Then
                ' Key and default text are both "Longitude".
                Return XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If

            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' For a Single, comparing with Nothing compares with 0, so in display mode
                        ' a longitude of exactly 0 is hidden just like a missing one.
                        If ChildContactID_Longitude = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region ' ChildContactID-LK Longitude

#Region "ChildContactID-LK [Latitude]"

    ''' <summary>
    ''' Latitude as a non-nullable Single, read and defaulted to 0 the same way as the longitude.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ChildContactID_Latitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time value 1 keeps the field visible in display mode.
                Return CSng(1)
            End If

            ' 0 when no lookup record is loaded.
            Return (ChildContactID_ContactLK?.Latitude).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Latitude_Formatted As String
        Get
            Dim strReturn As String = ""

            If UserGetFormattedValue("ChildContactID_Latitude", strReturn) Then
                Return strReturn
            End If

            ' Culture-dependent default format, as for the longitude.
            Return String.Format("{0}", ChildContactID_Latitude)
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Latitude_Label As String
        Get
            Dim strReturn As String = ""

            If Not UserGetLabelDsc("ChildContactID_Latitude", strReturn) Then
                ' Key and default text are both "Latitude".
                Return XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If

            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' Nothing here means 0, so a latitude of exactly 0 is hidden in display
                        ' mode.
                        If ChildContactID_Latitude = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region ' ChildContactID-LK Latitude

#Region "ChildContactID-LK [BlockAllCommunication]"

    ''' <summary>
    ''' Flag from the lookup record; the property is a plain Boolean, so a missing record reads as
    ''' False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ChildContactID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows the flag as False.
                Return False
            End If

            ' GetValueOrDefault turns a missing lookup record into False.
            Return (ChildContactID_ContactLK?.BlockAllCommunication).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property ChildContactID_BlockAllCommunication_Label As String
        Get
            Dim strReturn As String = ""

            If Not UserGetLabelDsc("ChildContactID_BlockAllCommunication", strReturn) Then
                ' Default caption "Block All Communication" when the hook supplies none.
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ChildContactID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with Notspecified the flag is always shown,
                    ' including a False value in display mode; only an override can hide it.
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region ' ChildContactID-LK BlockAllCommunication

#Region "ChildContactID-LK [Tags]"

    ''' <summary>
    ''' Tags text from the lookup, limited to 4000 characters by the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ChildContactID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If

            ' Nothing when no lookup record is loaded.
            Return ChildContactID_ContactLK?.Tags
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Tags_Label As String
        Get
            Dim strReturn As String = ""

            If Not UserGetLabelDsc("ChildContactID_Tags", strReturn) Then
                ' Key and default text are both "Tags".
                Return XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' Nothing or "" hides the tags in display mode.
                        If ChildContactID_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region ' ChildContactID-LK Tags


#Region "ChildContactID-LK [Archive]"

    ''' <summary>
    ''' Caption for the archive field, using key and default text "Archive" when the hook supplies
    ''' no label; this region has no value or formatted property.
    ''' </summary>
    Public ReadOnly Property ChildContactID_Archive_Label As String
        Get
            Dim strReturn As String = ""

            If Not UserGetLabelDsc("ChildContactID_Archive", strReturn) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Archive_Visible As Boolean
        Get
            ' Override key "ChildContactID_Archive"; Hide and Show take effect as for every other
            ' field.
            Select Case UserCodeCheckVisibility("ChildContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No emptiness test is made: with Notspecified the archive field is shown in
                    ' display mode and in every other mode.
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region ' ChildContactID-LK Archive

#End Region ' LK Model Items for LK Read Only Fields



End Class
