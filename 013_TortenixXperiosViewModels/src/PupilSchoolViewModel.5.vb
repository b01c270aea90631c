' Exposes read-only display data for a pupil's doctor details and assisted purchase date. It also
' covers the linked school's contact, classification, billing, term-break and address fields, read
' from the PupilID_PupilLK and SchoolID_SchoolLK lookup objects. Most fields follow one pattern: a
' value getter returns a design-time placeholder when Bootstrapper.IsDesignMode is set, a _Label
' getter asks UserGetLabelDsc before falling back to XperiosLanguage, and a _Visible getter asks
' UserCodeCheckVisibility before applying a built-in rule. Some fields add a _Formatted getter
' that consults UserGetFormattedValue before using built-in text. Nothing is cached here, so every
' getter recomputes from the lookups on each read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class PupilSchoolViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Pupil ID Properties"

    ''' <summary>
    ''' Visibility resolves in two tiers. An explicit Hide or Show from UserCodeCheckVisibility
    ''' decides outright, and only Notspecified falls through to the built-in rule. Under that rule,
    ''' ViewMode 0 hides the field when PupilID_DoctorsName is Nothing or empty, and every other
    ''' ViewMode shows it whatever it holds.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' For example, with Notspecified, ViewMode 0 and a doctor name of "", the
                    ' getter returns False. The same empty name with ViewMode 1 returns True,
                    ' because only ViewMode 0 looks at the value.
                    If ViewMode = 0 Then
                        If String.IsNullOrEmpty(PupilID_DoctorsName) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the DoctorsSurgery column of tblPupil with a MaxLength
    ''' of 256. The getter itself only reads the value and checks no length.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsSurgery", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsSurgery As String
        Get
            ' In design mode a fixed placeholder is returned. A designer surface therefore shows
            ' sample text, and under ViewMode 0 the matching _Visible getter treats the field as
            ' filled.
            If Bootstrapper.IsDesignMode Then
                Return "(DoctorsSurgery Value)"
            Else
                ' The null-conditional read yields Nothing when no pupil lookup is loaded, so the
                ' getter returns Nothing instead of throwing.
                Return PupilID_PupilLK?.DoctorsSurgery
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc is tried first with the field key and the local label variable. When it
    ''' returns True, the text left in label is shown. Otherwise XperiosLanguage is asked for the
    ''' "DoctorsSurgery" key, with "Doctors Surgery" as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsSurgery_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("PupilID_DoctorsSurgery", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
            End If
        End Get
    End Property
    ''' <summary>
    ''' This follows the same two-tier rule as the doctor name. Hide and Show decide outright, and
    ''' with Notspecified, ViewMode 0 hides a Nothing or empty surgery while other modes show it.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsSurgery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsSurgery")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The emptiness test goes through PupilID_DoctorsSurgery, so it follows
                        ' the same design-mode switch. The placeholder counts as content and the
                        ' field shows on a design surface.
                        If String.IsNullOrEmpty(PupilID_DoctorsSurgery) Then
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

    ''' <summary>
    ''' Mirrors the surgery property. The attribute gives this column a MaxLength of 1000, the
    ''' largest of the pupil text fields here.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)>
    Public ReadOnly Property PupilID_DoctorsAddress As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DoctorsAddress Value)"
            Else
                Return PupilID_PupilLK?.DoctorsAddress
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to the "DoctorsAddress" language key, with "Doctors Address" as the
    ''' default when no user label is supplied.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsAddress_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("PupilID_DoctorsAddress", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
            End If
        End Get
    End Property
    ''' <summary>
    ''' With Notspecified and ViewMode 0, the address is hidden when it is Nothing or empty. For
    ''' example, a pupil lookup whose DoctorsAddress is Nothing hides the field, while any non-empty
    ''' text, even a single space, shows it.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsAddress")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If String.IsNullOrEmpty(PupilID_DoctorsAddress) Then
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

    ''' <summary>
    ''' The phone number is kept as text with MaxLength 20, so leading zeros and separators come
    ''' through exactly as stored. A missing pupil lookup yields Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsTelNo", MaxLength:=20)>
    Public ReadOnly Property PupilID_DoctorsTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DoctorsTelNo Value)"
            Else
                Return PupilID_PupilLK?.DoctorsTelNo
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to the "DoctorsTelNo" language key, with "Doctors Tel No" as the
    ''' default.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsTelNo_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("PupilID_DoctorsTelNo", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hide and Show from the user hook decide first. Otherwise ViewMode 0 hides a Nothing or empty
    ''' number and any other ViewMode shows it.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsTelNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If String.IsNullOrEmpty(PupilID_DoctorsTelNo) Then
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

    ''' <summary>
    ''' This is a nullable Date that is Nothing when the pupil lookup is absent or holds no date. In
    ''' design mode a fixed sample date is returned, so the formatted and visible getters have a
    ''' value to work with.
    ''' </summary>
    <VSEditor("tblPupil", "AssistedPurchaseDate")>
    Public ReadOnly Property PupilID_AssistedPurchaseDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return PupilID_PupilLK?.AssistedPurchaseDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' A custom format from UserGetFormattedValue takes precedence over the built-in one. Otherwise
    ''' the date is rendered as a two-digit day, abbreviated month and two-digit year, so 5 March
    ''' 2021 becomes "05-Mar-21" under an English UI culture.
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Formatted As String
        Get
            Dim formatttedValue As String = ""
            If UserGetFormattedValue("PupilID_AssistedPurchaseDate", formatttedValue) Then
                Return formatttedValue
            Else
                ' When the date is Nothing, formatttedValue is returned as the hook left it, and
                ' it starts out empty. The culture passed is CurrentUICulture rather than
                ' CurrentCulture, so the month abbreviation follows the interface language.
                Return If(PupilID_AssistedPurchaseDate IsNot Nothing, String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_AssistedPurchaseDate), formatttedValue)
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to the "AssistedPurchaseDate" language key, with "Assisted Purchase
    ''' Date" as the default.
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("PupilID_AssistedPurchaseDate", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
            End If
        End Get
    End Property
    ''' <summary>
    ''' For this date field, "empty" means the nullable value is Nothing. Under ViewMode 0 any date
    ''' at all counts as present, including the design-mode sample.
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AssistedPurchaseDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If PupilID_AssistedPurchaseDate Is Nothing Then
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

#End Region

#Region "School ID Properties"
    ''' <summary>
    ''' The attribute names tblContact as the column's table, but the getter reads only from
    ''' SchoolID_SchoolLK. It returns Nothing when no school lookup is loaded.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property SchoolID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                Return SchoolID_SchoolLK?.ContactName
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to the "ContactName" language key, with "Contact Name" as the default.
    ''' </summary>
    Public ReadOnly Property SchoolID_ContactName_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_ContactName", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
        End Get
    End Property
    ''' <summary>
    ''' With Notspecified, ViewMode 0 hides a Nothing or empty contact name and other modes show it.
    ''' An explicit Hide or Show from the hook overrides this.
    ''' </summary>
    Public ReadOnly Property SchoolID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_ContactName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If String.IsNullOrEmpty(SchoolID_ContactName) Then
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

    ''' <summary>
    ''' This is a text identifier of up to 20 characters taken from the school lookup. Because it is
    ''' a string, its visibility test below uses String.IsNullOrEmpty rather than a Nothing check.
    ''' </summary>
    <VSEditor("tblSchool", "DFENumber", MaxLength:=20)>
    Public ReadOnly Property SchoolID_DFENumber As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DFENumber Value)"
            Else
                Return SchoolID_SchoolLK?.DFENumber
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both the language key and its default text are "DFENumber". Without a user label or a
    ''' translation, the label shows the key text as written.
    ''' </summary>
    Public ReadOnly Property SchoolID_DFENumber_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_DFENumber", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("DFENumber", "DFENumber")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other text fields: under Notspecified, ViewMode 0 hides the field when the
    ''' identifier is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property SchoolID_DFENumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_DFENumber")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If String.IsNullOrEmpty(SchoolID_DFENumber) Then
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

    ''' <summary>
    ''' This is a single-character code. The design-mode sample is "E", so the formatted getter
    ''' shows "Invoiced" on a design surface.
    ''' </summary>
    <VSEditor("tblSchool", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property SchoolID_BillingMethod As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "E"
            Else
                Return SchoolID_SchoolLK?.BillingMethod
            End If
        End Get
    End Property
    ''' <summary>
    ''' After the user hook declines, the stored code maps to fixed English text. "E" gives
    ''' "Invoiced", "I" gives "Internal", and Nothing or any other code gives an empty string; these
    ''' literals do not pass through XperiosLanguage the way the labels do.
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Formatted As String
        Get
            Dim formatttedValue As String = ""
            If UserGetFormattedValue("SchoolID_BillingMethod", formatttedValue) Then
                Return formatttedValue
            Else
                Select Case SchoolID_BillingMethod
                    Case "E" : Return "Invoiced"
                    Case "I" : Return "Internal"
                    Case Else : Return ""
                End Select
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to the "BillingMethod" language key, with "Billing Method" as the
    ''' default.
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_BillingMethod", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If
        End Get
    End Property

    ''' <summary>
    ''' The check uses the raw code, not the formatted text. An unrecognised code such as "X" keeps
    ''' the field visible under ViewMode 0, even though SchoolID_BillingMethod_Formatted renders it
    ''' as an empty string.
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_BillingMethod")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If String.IsNullOrEmpty(SchoolID_BillingMethod) Then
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
    ''' <summary>
    ''' This is visibility for the Invoiced option on its own, keyed
    ''' "SchoolID_BillingMethod_Invoiced". Only an explicit Hide removes it. Notspecified shows it
    ''' whatever the current code or ViewMode, and any unlisted enum value hides it.
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_BillingMethod_Invoiced")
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
    ''' This is the same option-level rule for Internal, keyed "SchoolID_BillingMethod_Internal". It
    ''' does not depend on the stored billing code or on ViewMode.
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Internal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_BillingMethod_Internal")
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
    ''' This is a nullable Guid taken from the school lookup's Area, and it is Nothing when the
    ''' lookup is absent. Design mode returns a fixed parsed Guid instead of Nothing, so the field
    ''' counts as present there.
    ''' </summary>
    <VSEditor("tblSchool", "Area")>
    Public ReadOnly Property SchoolID_Area As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return SchoolID_SchoolLK?.Area
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label uses "Area" as both the language key and the default text.
    ''' </summary>
    Public ReadOnly Property SchoolID_Area_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_Area", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("Area", "Area")
            End If
        End Get
    End Property
    ''' <summary>
    ''' For Guid? fields, "empty" means Nothing, so under ViewMode 0 any Guid value counts as
    ''' present. No text test applies here.
    ''' </summary>
    Public ReadOnly Property SchoolID_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Area")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If SchoolID_Area Is Nothing Then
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

    ''' <summary>
    ''' Unlike the other school Guid fields, this one is non-nullable. If collapses a missing lookup
    ''' or a Nothing SchoolType to Guid.Empty, so callers never see Nothing.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolType")>
    Public ReadOnly Property SchoolID_SchoolType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(SchoolID_SchoolLK?.SchoolType, Guid.Empty)
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to the "SchoolType" language key, with "School Type" as the default.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_SchoolType", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("SchoolType", "School Type")
            End If
        End Get
    End Property
    ''' <summary>
    ''' The inner Select Case on ViewMode has only Case Else. Under Notspecified the field therefore
    ''' shows in every ViewMode, and its value is never examined.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolType")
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

    ''' <summary>
    ''' This is a nullable Guid from the school lookup's Funding, and it is Nothing when no lookup
    ''' is loaded. Design mode substitutes the fixed parsed Guid used by the other school Guid
    ''' fields.
    ''' </summary>
    <VSEditor("tblSchool", "Funding")>
    Public ReadOnly Property SchoolID_Funding As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return SchoolID_SchoolLK?.Funding
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label uses "Funding" as both the language key and the default text.
    ''' </summary>
    Public ReadOnly Property SchoolID_Funding_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_Funding", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified with ViewMode 0, Funding is hidden only when it is Nothing. Other modes
    ''' show it regardless.
    ''' </summary>
    Public ReadOnly Property SchoolID_Funding_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Funding")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If SchoolID_Funding Is Nothing Then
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

    ''' <summary>
    ''' This is a nullable Guid from the school lookup's LocalAuthority. It is Nothing when the
    ''' lookup or the value is missing.
    ''' </summary>
    <VSEditor("tblSchool", "LocalAuthority")>
    Public ReadOnly Property SchoolID_LocalAuthority As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return SchoolID_SchoolLK?.LocalAuthority
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to the "LocalAuthority" language key, with "Local Authority" as the
    ''' default.
    ''' </summary>
    Public ReadOnly Property SchoolID_LocalAuthority_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_LocalAuthority", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("LocalAuthority", "Local Authority")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same Nothing-based rule as Area and Funding. An explicit Hide or Show from the hook
    ''' overrides it.
    ''' </summary>
    Public ReadOnly Property SchoolID_LocalAuthority_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_LocalAuthority")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If SchoolID_LocalAuthority Is Nothing Then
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

    ''' <summary>
    ''' This is a nullable Guid from the school lookup's Ward. It follows the same design-mode and
    ''' missing-lookup handling as the other school Guid fields.
    ''' </summary>
    <VSEditor("tblSchool", "Ward")>
    Public ReadOnly Property SchoolID_Ward As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return SchoolID_SchoolLK?.Ward
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label uses "Ward" as both the language key and the default text.
    ''' </summary>
    Public ReadOnly Property SchoolID_Ward_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_Ward", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("Ward", "Ward")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified, ViewMode 0 hides Ward when it is Nothing, and other ViewModes show it.
    ''' </summary>
    Public ReadOnly Property SchoolID_Ward_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Ward")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If SchoolID_Ward Is Nothing Then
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

    ''' <summary>
    ''' This is a nullable Guid from the school lookup's SchoolCategory, and it is Nothing when
    ''' absent.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolCategory")>
    Public ReadOnly Property SchoolID_SchoolCategory As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return SchoolID_SchoolLK?.SchoolCategory
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to the "SchoolCategory" language key, with "School Category" as the
    ''' default.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolCategory_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_SchoolCategory", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("SchoolCategory", "School Category")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same Nothing-based visibility rule as the other nullable school Guid fields.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If SchoolID_SchoolCategory Is Nothing Then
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

    ''' <summary>
    ''' This is a Byte code that becomes 0 both in design mode and when the lookup or its value is
    ''' missing. An absent school therefore reads the same as a stored 0.
    ''' </summary>
    <VSEditor("tblSchool", "AlternativeTermBreak")>
    Public ReadOnly Property SchoolID_AlternativeTermBreak As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                Return If(SchoolID_SchoolLK?.AlternativeTermBreak, CByte(0))
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback mapping: 0 gives "Standard Breaks", 1 gives "Alternative 1", 2 gives "Alternative
    ''' 2", and any other byte such as 3 gives an empty string. Because a missing lookup becomes 0,
    ''' a record with no school lookup still shows "Standard Breaks".
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("SchoolID_AlternativeTermBreak", formattedValue) Then
                Return formattedValue
            Else
                Select Case SchoolID_AlternativeTermBreak
                    Case 0 : Return "Standard Breaks"
                    Case 1 : Return "Alternative 1"
                    Case 2 : Return "Alternative 2"
                    Case Else : Return ""
                End Select
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to the "AlternativeTermBreak" language key, with "Alternative Term
    ''' Break" as the default.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_AlternativeTermBreak", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("AlternativeTermBreak", "Alternative Term Break")
            End If
        End Get
    End Property

    ''' <summary>
    ''' There is only Case Else under ViewMode, so Notspecified shows the field in every mode. There
    ''' is no emptiness test, because the Byte always holds a value.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak")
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
    ''' <summary>
    ''' This is option-level visibility for the standard-breaks choice, keyed
    ''' "SchoolID_AlternativeTermBreak_Standard". Only Hide removes it, and Notspecified shows it
    ''' whatever the stored code is.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Standard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Standard")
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
    ''' Same option-level rule for the first alternative, keyed
    ''' "SchoolID_AlternativeTermBreak_Alternative1".
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Alternative1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Alternative1")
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
    ''' Same option-level rule for the second alternative, keyed
    ''' "SchoolID_AlternativeTermBreak_Alternative2".
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Alternative2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Alternative2")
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
    ''' The Archive label uses "Archive" as both the language key and the default text, unless
    ''' UserGetLabelDsc supplies one.
    ''' </summary>
    Public ReadOnly Property SchoolID_Archive_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_Archive", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property
    ''' <summary>
    ''' This visibility does not depend on any value. Under Notspecified, the inner Select Case has
    ''' only Case Else, so the field shows in every ViewMode.
    ''' </summary>
    Public ReadOnly Property SchoolID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Archive")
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

    ''' <summary>
    ''' This is address text of up to 50 characters. It is read from the school lookup even though
    ''' the attribute names tblContact, and it is Nothing when no school lookup is loaded.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property SchoolID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                Return SchoolID_SchoolLK?.AddressLine1
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_AddressLine1_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_AddressLine1", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
        End Get
    End Property
    ''' <summary>
    ''' With Notspecified, ViewMode 0 hides a Nothing or empty first address line, and other modes
    ''' show it.
    ''' </summary>
    Public ReadOnly Property SchoolID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AddressLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If String.IsNullOrEmpty(SchoolID_AddressLine1) Then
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

    ''' <summary>
    ''' This is the second address line, read and limited to 50 characters like the first.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property SchoolID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                Return SchoolID_SchoolLK?.AddressLine2
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_AddressLine2_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_AddressLine2", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same text-emptiness rule as AddressLine1. For example, a school with only a first address
    ''' line hides this field under ViewMode 0 but shows it, blank, in other modes.
    ''' </summary>
    Public ReadOnly Property SchoolID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AddressLine2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If String.IsNullOrEmpty(SchoolID_AddressLine2) Then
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

    ''' <summary>
    ''' This is the town text from the school lookup, with MaxLength 50 on the attribute. It is
    ''' Nothing when no lookup is loaded.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property SchoolID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                Return SchoolID_SchoolLK?.Town
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label uses "Town" as both the language key and the default text, unless UserGetLabelDsc
    ''' supplies a user label.
    ''' </summary>
    Public ReadOnly Property SchoolID_Town_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_Town", label) Then
                Return label
            Else
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            End If
        End Get
    End Property

#End Region


End Class
