' Exposes the pupil's first linked contact to the view as read-only properties. For each field of
' Contact1ID_ContactLK there is a value property, a _Label caption and usually a _Visible flag,
' and dates and the category also get _Formatted text. Values are read through the
' null-conditional operator. With no linked contact, strings come back Nothing, CreatedDate
' becomes Date.MinValue, nullable dates and Guids become Nothing, and the category becomes 0.
' User-level overrides (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) are asked
' first, and built-in captions, formatting or the empty-field rule apply only when they decline.
' Nothing is cached, so every read is computed afresh from the current lookup and ViewMode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums

Partial Public Class PupilViewModel
    Implements IContactTypeViewModel, IPupilActivityParentViewModel, IActivityClientViewModel

    ''' <summary>
    ''' Ties Contact1ID_Mobile1 to the Mobile1 column of tblContact and declares a MaxLength of 20.
    ''' The property has no setter, so the view can show the number but cannot write it back through
    ''' here.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_Mobile1 As String
        Get
            ' In design mode no record is loaded, so a bracketed placeholder is returned instead
            ' of a real number and the field still has visible text.
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            ' ?. turns a missing linked contact into Nothing rather than a NullReferenceException.
            ' Readers such as Contact1ID_Mobile1_Visible must therefore cope with a Nothing
            ' result.
            Return Contact1ID_ContactLK?.Mobile1
        End Get
    End Property

    ''' <summary>
    ''' Caption for the Mobile1 field. A user-defined caption wins, and the language table is
    ''' consulted only when UserGetLabelDsc reports it has none.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Mobile1_Label As String
        Get
            Dim lxLabel As String = ""
            ' The override key carries the Contact1ID_ prefix, while the language lookup below
            ' uses only the column name 'Mobile1', so the two lookups are keyed differently.
            If Not UserGetLabelDsc("Contact1ID_Mobile1", lxLabel) Then
                ' The second argument, 'Mobile 1', is the default text supplied with the resource
                ' key 'Mobile1'.
                lxLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return lxLabel
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the Mobile1 field is shown. Order matters: an explicit Hide or Show from
    ''' UserCodeCheckVisibility beats the data-driven rule beneath it.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Mobile1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Only the Form view mode hides empty fields. Any other ViewMode shows the
                    ' field even when it holds no number.
                    If ViewMode = FormViewModeEnum.Form Then
                        ' VB's = on strings treats Nothing as equal to "". Both an empty number
                        ' and a missing linked contact (Nothing from the ?. read) therefore hide
                        ' the field here.
                        If Contact1ID_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled cases, and such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same shape as Mobile1: bound to tblContact.Mobile2 with a declared MaxLength of 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile2 Value)"
            ' Returns Nothing when Contact1ID_ContactLK is Nothing, otherwise the Mobile2 value
            ' exactly as the lookup holds it, with no trimming.
            Return Contact1ID_ContactLK?.Mobile2
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Mobile2_Label As String
        Get
            Dim lxLabel As String = ""
            If Not UserGetLabelDsc("Contact1ID_Mobile2", lxLabel) Then
                ' With no user caption set, the key 'Mobile2' is looked up with 'Mobile 2' as its
                ' default text.
                lxLabel = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return lxLabel
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Mobile2_Visible As Boolean
        Get
            ' Worked case: if this returns Notspecified, ViewMode is Form and Mobile2 is "", the
            ' result is False. The same data in any other view mode gives True.
            Select Case UserCodeCheckVisibility("Contact1ID_Mobile2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.Form Then
                        If Contact1ID_Mobile2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute declares a MaxLength of 50 here, wider than the 20 on the mobile fields.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Contact1ID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            ' Every read goes back to Contact1ID_ContactLK. This property keeps no copy, so a
            ' different linked contact shows up on the next read.
            Return Contact1ID_ContactLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AddressLine1_Label As String
        Get
            Dim lxLabel As String = ""
            ' An override registered under 'Contact1ID_AddressLine1' replaces the caption for this
            ' slot without touching the shared 'AddressLine1' language entry.
            If Not UserGetLabelDsc("Contact1ID_AddressLine1", lxLabel) Then
                lxLabel = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return lxLabel
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_AddressLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.Form Then
                        ' Only Nothing and "" count as empty. An address line of spaces alone is
                        ' not equal to "", so it counts as present and stays shown.
                        If Contact1ID_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Bound to tblContact.AddressLine2, also with a declared MaxLength of 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Contact1ID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            ' A second address line is often blank, and here a blank and a missing contact look
            ' alike to callers: both are Nothing or "".
            Return Contact1ID_ContactLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AddressLine2_Label As String
        Get
            Dim lxLabel As String = ""
            If Not UserGetLabelDsc("Contact1ID_AddressLine2", lxLabel) Then
                lxLabel = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return lxLabel
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AddressLine2_Visible As Boolean
        Get
            ' Hide and Show from user code apply in every view mode. Only the Notspecified branch
            ' looks at ViewMode and the stored text.
            Select Case UserCodeCheckVisibility("Contact1ID_AddressLine2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.Form Then
                        ' In Form view mode a blank second line hides the field, while in other
                        ' modes it is shown empty.
                        If Contact1ID_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Town is bound to tblContact.Town with a declared MaxLength of 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Contact1ID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return Contact1ID_ContactLK?.Town
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Town_Label As String
        Get
            Dim lxLabel As String = ""
            If Not UserGetLabelDsc("Contact1ID_Town", lxLabel) Then
                ' The key and the default text are both 'Town', so without a translation entry the
                ' caption reads the same as the key.
                lxLabel = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return lxLabel
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Town")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.Form Then
                        ' The usual emptiness test: Nothing from a missing contact and a stored ""
                        ' both hide the Town field in Form view mode.
                        If Contact1ID_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' County uses the same 50-character limit as Town and the address lines.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Contact1ID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            ' The null-conditional read means County never throws for a pupil without a first
            ' contact; it simply yields Nothing.
            Return Contact1ID_ContactLK?.County
        End Get
    End Property

    Public ReadOnly Property Contact1ID_County_Label As String
        Get
            Dim lxLabel As String = ""
            If Not UserGetLabelDsc("Contact1ID_County", lxLabel) Then
                lxLabel = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return lxLabel
        End Get
    End Property

    Public ReadOnly Property Contact1ID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_County")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Outside Form view mode the County field stays visible even when empty.
                    If ViewMode = FormViewModeEnum.Form Then
                        If Contact1ID_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' PostCode declares the shortest text limit apart from CountryCode, 10 characters.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Contact1ID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Contact1ID_ContactLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Contact1ID_PostCode_Label As String
        Get
            Dim lxLabel As String = ""
            If Not UserGetLabelDsc("Contact1ID_PostCode", lxLabel) Then
                ' The default caption 'Post Code' differs from its key 'PostCode' only by the
                ' space.
                lxLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return lxLabel
        End Get
    End Property

    Public ReadOnly Property Contact1ID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_PostCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.Form Then
                        ' A post code of spaces alone counts as present here, since only Nothing
                        ' and "" compare equal to "".
                        If Contact1ID_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' CountryCode is limited to 3 characters by the attribute; this property does not check the
    ''' length itself.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property Contact1ID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
            ' Returned as stored, so casing and padding come from the contact record.
            Return Contact1ID_ContactLK?.CountryCode
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CountryCode_Label As String
        Get
            Dim lxLabel As String = ""
            If Not UserGetLabelDsc("Contact1ID_CountryCode", lxLabel) Then
                lxLabel = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return lxLabel
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_CountryCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.Form Then
                        ' Empty or missing country codes hide the field in Form view mode, like
                        ' the other text fields.
                        If Contact1ID_CountryCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' CreatedDate is a non-nullable Date, unlike ActiveToDate below. That difference drives its
    ''' default value, its formatting and its visibility test.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property Contact1ID_CreatedDate As Date
        Get
            ' Design mode returns a fixed date parsed by CDate from a text literal. CDate parses
            ' according to the current culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' If(x, Date.MinValue) unwraps the Date? produced by ?. so the property can stay
            ' non-nullable. With no linked contact it reports Date.MinValue.
            Return If(Contact1ID_ContactLK?.CreatedDate, Date.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' Text form of CreatedDate. UserGetFormattedValue can supply the whole string; otherwise the
    ''' date is written as two-digit day, abbreviated month and two-digit year.
    ''' </summary>
    Public ReadOnly Property Contact1ID_CreatedDate_Formatted As String
        Get
            Dim lxValueLabel As String = ""
            If Not UserGetFormattedValue("Contact1ID_CreatedDate", lxValueLabel) Then
                ' No Nothing guard is needed because the value is never Nothing. With no linked
                ' contact this formats Date.MinValue like any other date, and the month
                ' abbreviation follows the current UI culture.
                lxValueLabel = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_CreatedDate)
            End If
            Return lxValueLabel
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CreatedDate_Label As String
        Get
            Dim lxLabel As String = ""
            If Not UserGetLabelDsc("Contact1ID_CreatedDate", lxLabel) Then
                lxLabel = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return lxLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility for CreatedDate follows the same three-way rule, but its emptiness test works on
    ''' the MinValue default.
    ''' </summary>
    Public ReadOnly Property Contact1ID_CreatedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_CreatedDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.Form Then
                        ' Comparing a Date with Nothing compares it with the type's default,
                        ' Date.MinValue. That is exactly what Contact1ID_CreatedDate returns for a
                        ' missing contact, so that case hides the field in Form view mode.
                        If Contact1ID_CreatedDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ActiveToDate is Date?, so an absent value stays Nothing instead of being replaced by a
    ''' sentinel.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property Contact1ID_ActiveToDate As Date?
        Get
            ' The placeholder Date converts implicitly to Date?, so in design mode this property
            ' always has a value.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Passed through without a default. A missing contact and a stored empty ActiveToDate
            ' both give Nothing.
            Return Contact1ID_ContactLK?.ActiveToDate
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for ActiveToDate. It stays "" whenever there is no date and no user override.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ActiveToDate_Formatted As String
        Get
            Dim lxValueLabel As String = ""
            If Not UserGetFormattedValue("Contact1ID_ActiveToDate", lxValueLabel) Then
                ' The guard leaves lxValueLabel as "" for an absent date instead of formatting
                ' anything.
                If Contact1ID_ActiveToDate IsNot Nothing Then
                    ' String.Format receives the boxed Date?. A Date? that has a value boxes as
                    ' the Date itself, so the dd-MMM-yy pattern applies just as for CreatedDate.
                    lxValueLabel = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_ActiveToDate)
                End If
            End If
            Return lxValueLabel
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ActiveToDate_Label As String
        Get
            Dim lxLabel As String = ""
            If Not UserGetLabelDsc("Contact1ID_ActiveToDate", lxLabel) Then
                lxLabel = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return lxLabel
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ActiveToDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.Form Then
                        ' Uses Is Nothing because the type is Date?. Unlike CreatedDate, there is
                        ' no MinValue sentinel to test.
                        If Contact1ID_ActiveToDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The category is exposed as a plain Integer and matched against ContactCategoryEnum only when
    ''' formatting.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Contact1ID_ContactCategory As Integer
        Get
            ' Design mode reports 0, the same value used when there is no linked contact.
            If Bootstrapper.IsDesignMode Then Return 0
            ' If(..., 0) collapses a missing contact to 0. As a result, the visibility rule cannot
            ' tell a missing contact from a stored 0.
            Return If(Contact1ID_ContactLK?.ContactCategory, 0)
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Formatted As String
        Get
            Dim lxValue As String = ""

            ' UserGetFormattedValue gets first say. Only when it returns False is the number
            ' mapped to a name.
            If UserGetFormattedValue("Contact1ID_ContactCategory", lxValue) = False Then
                ' The Integer is compared with each ContactCategoryEnum member in turn. The
                ' resulting text is a fixed English member name, not passed through
                ' XperiosLanguage, so it is not translated.
                Select Case Contact1ID_ContactCategory
                    Case ContactCategoryEnum.None
                        lxValue = "None"
                    Case ContactCategoryEnum.User
                        lxValue = "User"
                    Case ContactCategoryEnum.XperiosTeacher
                        lxValue = "XperiosTeacher"
                    Case ContactCategoryEnum.Prospect
                        lxValue = "Prospect"
                    Case ContactCategoryEnum.Centre
                        lxValue = "Centre"
                    Case ContactCategoryEnum.Repairer
                        lxValue = "Repairer"
                    Case ContactCategoryEnum.Debtor
                        lxValue = "Debtor"
                    Case ContactCategoryEnum.ParentGuardian
                        lxValue = "ParentGuardian"
                    Case ContactCategoryEnum.Teacher
                        lxValue = "Teacher"
                    Case ContactCategoryEnum.XperiosCustomer
                        lxValue = "XperiosCustomer"
                    Case ContactCategoryEnum.Crediror
                        lxValue = "Crediror"
                    Case ContactCategoryEnum.Pupil
                        lxValue = "Pupil"
                    Case ContactCategoryEnum.Booker
                        lxValue = "Booker"
                    Case ContactCategoryEnum.School
                        lxValue = "School"
                    Case ContactCategoryEnum.XperiosUser
                        lxValue = "XperiosUser"
                    ' A number matching none of the listed members gives an empty string rather
                    ' than the raw number.
                    Case Else
                        lxValue = ""
                End Select
            End If

            Return lxValue
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Label As String
        Get
            Dim lxLabel As String = ""
            If Not UserGetLabelDsc("Contact1ID_ContactCategory", lxLabel) Then
                lxLabel = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return lxLabel
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Visible As Boolean
        Get
            ' Field-level visibility for the category, separate from the per-option flags that
            ' follow.
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.Form Then
                        ' 0 counts as empty. Whether a listed category also has the value 0
                        ' depends on ContactCategoryEnum, which decides if that category is hidden
                        ' here in Form view mode.
                        If Contact1ID_ContactCategory = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of a single category option, keyed by the field name plus the option name. Unlike
    ''' the field-level rule, Notspecified always shows the option, whatever the ViewMode or the
    ''' stored category.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' An unhandled return value from UserCodeCheckVisibility hides the option.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule keyed 'Contact1ID_ContactCategory_User'. Only an explicit Hide from user code
    ''' removes this option.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_User_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_User")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each option has its own key, so user code can hide one category choice while leaving the
    ''' rest visible.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_XperiosTeacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Prospect_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Prospect")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Centre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Centre")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Repairer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Repairer")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Debtor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ParentGuardian follows the identical pattern. No option flag reads the pupil's data, so
    ''' these depend only on the user-code answer.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_ParentGuardian")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Teacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Teacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_XperiosCustomer")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Creditor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Creditor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Pupil option is shown unless user code explicitly hides it.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_Pupil_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Pupil")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Booker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_School_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_School")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Last option flag. As with the others, only an explicit Hide returns False.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_XperiosUser")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Notes declares a MaxLength of 10000, far larger than any other text field here.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property Contact1ID_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            ' Returned as stored, so line breaks and length are whatever the contact record holds.
            Return Contact1ID_ContactLK?.Notes
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Notes_Label As String
        Get
            Dim lxLabel As String = ""
            If Not UserGetLabelDsc("Contact1ID_Notes", lxLabel) Then
                lxLabel = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return lxLabel
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Notes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.Form Then
                        ' Blank notes hide the field in Form view mode. The property does not
                        ' truncate long notes; the 10000 limit is only declared on the attribute.
                        If Contact1ID_Notes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid column, so Nothing rather than a sentinel marks an absent value.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Contact1ID_ZendevioContactID As Guid?
        Get
            ' Design mode returns a fixed Guid parsed from a literal, which gives the nullable
            ' property a value.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing here means either no linked contact or no stored ID; callers cannot tell
            ' which.
            Return Contact1ID_ContactLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ZendevioContactID_Label As String
        Get
            Dim lxLabel As String = ""
            If Not UserGetLabelDsc("Contact1ID_ZendevioContactID", lxLabel) Then
                lxLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return lxLabel
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ZendevioContactID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.Form Then
                        ' Only Is Nothing is checked, so any stored Guid counts as present and
                        ' keeps the field visible in Form view mode.
                        If Contact1ID_ZendevioContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' BusinessType is also held as a nullable Guid; this property returns the Guid itself, not a
    ''' business type name.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property Contact1ID_BusinessType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Passed through unchanged from Contact1ID_ContactLK, so a missing contact yields
            ' Nothing.
            Return Contact1ID_ContactLK?.BusinessType
        End Get
    End Property

    Public ReadOnly Property Contact1ID_BusinessType_Label As String
        Get
            Dim lxLabel As String = ""
            If Not UserGetLabelDsc("Contact1ID_BusinessType", lxLabel) Then
                ' Overrides use the key 'Contact1ID_BusinessType'. Otherwise 'BusinessType' is
                ' looked up with 'Business Type' as the default text.
                lxLabel = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return lxLabel
        End Get
    End Property

End Class
