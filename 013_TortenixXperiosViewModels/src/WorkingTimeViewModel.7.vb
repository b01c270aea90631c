' Exposes read-only, display-ready values of the contact linked to this record, with one group of
' properties per contact column. Each value getter reads through ContactID_ContactLK with
' null-conditional access, so a missing contact yields Nothing or a type default, while design
' mode returns fixed placeholders instead. Each Label getter first asks UserGetLabelDsc for an
' override, and otherwise falls back to XperiosLanguage with an English default; each Formatted
' getter works the same way through UserGetFormattedValue. Each Visible getter lets
' UserCodeCheckVisibility force Hide or Show. Only when it reports Notspecified does the getter
' apply its own rule, which for most fields hides an empty value in View mode. No getter stores
' anything: each call reads ContactID_ContactLK, ViewMode and IsDesignMode afresh.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class WorkingTimeViewModel

#Region " Contact Fields "


#Region "Mobile2"


    ''' <summary>
    ''' The attribute tags this property with table tblContact, column Mobile2 and a MaxLength of
    ''' 20. The getter itself neither trims nor checks length; it returns whatever the linked
    ''' contact holds.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2 As String
        Get
            ' In design mode no contact is loaded, so a fixed placeholder string is returned to
            ' give the designer visible text.
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile2 Value)"
            End If
            ' The ?. access returns Nothing when ContactID_ContactLK is Nothing, so callers must
            ' expect a Nothing string as well as an empty one.
            Return ContactID_ContactLK?.Mobile2
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile2_Label As String
        Get
            ' Starts empty so that UserGetLabelDsc can fill it by reference. The Boolean result of
            ' that call, not the string, decides whether the fallback runs.
            Dim sLabel As String = ""
            ' A True result means an override was found, and its text is used even if it is empty.
            ' The override key carries the ContactID_ prefix, while the language key below is the
            ' bare column name.
            If Not Me.UserGetLabelDsc("ContactID_Mobile2", sLabel) Then
                ' Falls back to the language resource keyed by the column name, with the given
                ' English text as the default.
                sLabel = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile2_Visible As Boolean
        Get
            ' Resolution order: an explicit Hide or Show from UserCodeCheckVisibility wins
            ' outright, and only Notspecified falls through to the data-driven rule below.
            Select Case Me.UserCodeCheckVisibility("ContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Outside View mode the field stays visible even when empty, so it can still
                    ' be filled in.
                    If Me.ViewMode = TortenixModelEnums.ViewModes.View Then
                        ' VB string equality treats Nothing and "" as equal. A missing contact, a
                        ' Nothing Mobile2 and an empty Mobile2 therefore all hide the field here.
                        If ContactID_Mobile2 = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value outside the three handled
            ' cases; such a value hides the field.
            Return False
        End Get
    End Property

#End Region
#Region "AddressLine1"


    ''' <summary>
    ''' Tagged with table tblContact, column AddressLine1 and MaxLength 50; as with the other text
    ''' fields, the getter does not apply that limit itself.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            ' Returns Nothing when no contact is linked, which the Visible rule below counts as
            ' empty.
            Return ContactID_ContactLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine1_Label As String
        Get
            Dim sLabel As String = ""
            ' An override registered under ContactID_AddressLine1 replaces the language text
            ' entirely.
            If Not Me.UserGetLabelDsc("ContactID_AddressLine1", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine1_Visible As Boolean
        Get
            ' Same three-way rule as Mobile2: forced Hide, forced Show, or the View-mode emptiness
            ' test.
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixModelEnums.ViewModes.View Then
                        ' Only Nothing or "" count as empty here. An address line made only of
                        ' spaces is not empty under this test and stays visible in View mode.
                        If ContactID_AddressLine1 = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "AddressLine2"


    ''' <summary>
    ''' Tagged with table tblContact, column AddressLine2 and MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            ' A linked contact with no second address line and a missing contact both come back as
            ' Nothing here.
            Return ContactID_ContactLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine2_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("ContactID_AddressLine2", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine2_Visible As Boolean
        Get
            ' A forced Show keeps the field visible in View mode even when AddressLine2 is empty.
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixModelEnums.ViewModes.View Then
                        ' Example: in View mode with no override and AddressLine2 equal to
                        ' Nothing, the Notspecified branch reaches this test. The test is True, so
                        ' the field is hidden. The same contact outside View mode skips the test
                        ' and returns True.
                        If ContactID_AddressLine2 = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Town"


    ''' <summary>
    ''' Tagged with table tblContact, column Town and MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ContactID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If
            ' Nothing when ContactID_ContactLK is Nothing, otherwise the contact's Town as stored.
            Return ContactID_ContactLK?.Town
        End Get
    End Property

    Public ReadOnly Property ContactID_Town_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Town", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_Town_Visible As Boolean
        Get
            ' The override key is ContactID_Town; a Hide there hides the town in every view mode.
            Select Case Me.UserCodeCheckVisibility("ContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixModelEnums.ViewModes.View Then
                        ' An empty or missing town hides the field only in View mode.
                        If ContactID_Town = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "County"


    ''' <summary>
    ''' Tagged with table tblContact, column County and MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ContactID_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If
            ' Follows the same null-conditional read as the other text columns.
            Return ContactID_ContactLK?.County
        End Get
    End Property

    Public ReadOnly Property ContactID_County_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("ContactID_County", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_County_Visible As Boolean
        Get
            ' Forced Hide or Show wins; otherwise an empty County is hidden in View mode only.
            Select Case Me.UserCodeCheckVisibility("ContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixModelEnums.ViewModes.View Then
                        ' Nothing and "" both satisfy this comparison, so the field is hidden
                        ' whether the contact is missing or its County is blank.
                        If ContactID_County = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "PostCode"


    ''' <summary>
    ''' Tagged with table tblContact, column PostCode and MaxLength 10.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ContactID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If
            ' The post code is returned exactly as stored, with no formatting or case change.
            Return ContactID_ContactLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property ContactID_PostCode_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("ContactID_PostCode", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_PostCode_Visible As Boolean
        Get
            ' Same resolution order as the address fields, keyed by ContactID_PostCode.
            Select Case Me.UserCodeCheckVisibility("ContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixModelEnums.ViewModes.View Then
                        ' A blank or missing post code hides the field in View mode.
                        If ContactID_PostCode = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "CountryCode"


    ''' <summary>
    ''' Tagged with table tblContact, column CountryCode and MaxLength 3.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            End If
            ' The stored code is passed through as is; no lookup to a country name happens here.
            Return ContactID_ContactLK?.CountryCode
        End Get
    End Property

    Public ReadOnly Property ContactID_CountryCode_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("ContactID_CountryCode", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_CountryCode_Visible As Boolean
        Get
            ' The override key ContactID_CountryCode decides first; only Notspecified reaches the
            ' emptiness test.
            Select Case Me.UserCodeCheckVisibility("ContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixModelEnums.ViewModes.View Then
                        ' A missing contact yields Nothing, which equals "" in VB, so the field is
                        ' hidden in View mode.
                        If ContactID_CountryCode = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "CreatedDate"


    ''' <summary>
    ''' A Date column, so the attribute carries no MaxLength.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is a string literal that VB's implicit conversion turns into a
                ' Date, parsing it under the current culture's rules.
                Return "01-Jan-2000"
            End If
            ' Date is a value type, so the null-conditional result is a Date? and If(...) maps a
            ' missing contact to Date.MinValue rather than Nothing.
            Return If(ContactID_ContactLK?.CreatedDate, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property ContactID_CreatedDate_Formatted As String
        Get
            Dim sValue As String = ""
            ' An override from UserGetFormattedValue replaces the default date text entirely.
            If Not Me.UserGetFormattedValue("ContactID_CreatedDate", sValue) Then
                ' Formatted with the current UI culture, so the abbreviated month name follows the
                ' UI language. The pattern gives a two-digit day, the short month name and a
                ' two-digit year, joined by hyphens. A missing contact is not blanked:
                ' Date.MinValue is formatted like any other date.
                sValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_CreatedDate)
            End If
            Return sValue
        End Get
    End Property

    Public ReadOnly Property ContactID_CreatedDate_Label As String
        Get
            Dim sLabel As String = ""
            ' Falls back to the CreatedDate language entry, defaulting to "Created Date".
            If Not Me.UserGetLabelDsc("ContactID_CreatedDate", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_CreatedDate_Visible As Boolean
        Get
            ' Forced Hide or Show wins; otherwise the MinValue test below decides in View mode.
            Select Case Me.UserCodeCheckVisibility("ContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixModelEnums.ViewModes.View Then
                        ' Comparing a Date with Nothing compares it with the default Date,
                        ' Date.MinValue. A missing contact, which the getter maps to MinValue, is
                        ' therefore hidden in View mode.
                        If ContactID_CreatedDate = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "ActiveToDate"


    ''' <summary>
    ''' A nullable Date column; unlike CreatedDate, an unset value stays Nothing instead of becoming
    ''' a default.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The string placeholder is converted to a Date and then wrapped as Date?, so
                ' HasValue is True in design mode.
                Return "01-Jan-2000"
            End If
            ' A missing contact and a contact without an ActiveToDate both come back as Nothing;
            ' the two cases cannot be told apart here.
            Return ContactID_ContactLK?.ActiveToDate
        End Get
    End Property

    Public ReadOnly Property ContactID_ActiveToDate_Formatted As String
        Get
            Dim sValue As String = ""
            ' An override, when found, is returned as is, even for an unset date.
            If Not Me.UserGetFormattedValue("ContactID_ActiveToDate", sValue) Then
                ' The date is formatted only when a value exists, so an unset date yields ""
                ' rather than a formatted default as CreatedDate does.
                If ContactID_ActiveToDate.HasValue Then
                    ' String.Format receives the boxed Nullable, which boxes to the underlying
                    ' Date, so the dd-MMM-yy pattern applies to the date itself under the UI
                    ' culture.
                    sValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
                End If
            End If
            Return sValue
        End Get
    End Property

    Public ReadOnly Property ContactID_ActiveToDate_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("ContactID_ActiveToDate", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_ActiveToDate_Visible As Boolean
        Get
            ' Resolution order is the same as for CreatedDate, but emptiness means Nothing rather
            ' than MinValue.
            Select Case Me.UserCodeCheckVisibility("ContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixModelEnums.ViewModes.View Then
                        ' Only an unset date hides the field; any stored date keeps it visible in
                        ' View mode.
                        If Not ContactID_ActiveToDate.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "ContactCategory"


    ''' <summary>
    ''' Stored as an Integer and matched against ContactModel.ContactCategoryEnum by the Formatted
    ''' getter below.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Unlike the text fields, the design-mode placeholder is 0, which the Visible rule
                ' below treats as empty.
                Return 0
            End If
            ' A missing contact maps to 0 through If(...), the same value the Visible rule counts
            ' as empty.
            Return If(ContactID_ContactLK?.ContactCategory, 0)
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Formatted As String
        Get
            Dim sValue As String = ""
            ' Without an override, the Integer is matched against
            ' ContactModel.ContactCategoryEnum. Each match returns the member's name at once, so
            ' these names are not passed through XperiosLanguage.
            If Not Me.UserGetFormattedValue("ContactID_ContactCategory", sValue) Then
                Select Case ContactID_ContactCategory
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
                    ' Any integer that matches no listed member yields an empty string.
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when UserGetFormattedValue supplied an override, because every branch
            ' of the Select returns.
            Return sValue
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Label As String
        Get
            Dim sLabel As String = ""
            ' Falls back to the ContactCategory language entry, defaulting to "Contact Category".
            If Not Me.UserGetLabelDsc("ContactID_ContactCategory", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Visible As Boolean
        Get
            ' Controls the category field as a whole; the per-member flags below are resolved
            ' separately.
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixModelEnums.ViewModes.View Then
                        ' A category of 0 is treated as empty, which is also the value returned
                        ' for a missing contact.
                        If ContactID_ContactCategory = 0 Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' There is one flag per category member, keyed by the category key plus an underscore and the
    ''' member name. Unlike the field-level flag, Notspecified always means visible here, with no
    ''' View-mode or value check.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_None_Visible As Boolean
        Get
            ' The concatenation yields "ContactID_ContactCategory_None", so an override for this
            ' member must use that exact key.
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory" & "_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Any value other than Hide, Show or Notspecified hides this member.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The key resolves to ContactID_ContactCategory_User; only an explicit Hide makes this flag
    ''' False.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_User_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory" & "_User")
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
    ''' <summary>
    ''' The flag depends only on the override, not on the current category value. It can therefore
    ''' be True while the category field itself is hidden.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory" & "_XperiosTeacher")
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
    ''' <summary>
    ''' Keyed by ContactID_ContactCategory_Prospect, with the same three-way rule as the other
    ''' member flags.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Prospect_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory" & "_Prospect")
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
    ''' <summary>
    ''' Keyed by ContactID_ContactCategory_Centre; Notspecified and Show both give True.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Centre_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory" & "_Centre")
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
    ''' <summary>
    ''' Keyed by ContactID_ContactCategory_Repairer; nothing in this getter reads the contact, so it
    ''' also works when no contact is linked.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Repairer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory" & "_Repairer")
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
    ''' <summary>
    ''' Keyed by ContactID_ContactCategory_Debtor, with the same resolution as the other member
    ''' flags.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory" & "_Debtor")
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
    ''' <summary>
    ''' Keyed by ContactID_ContactCategory_ParentGuardian; the suffix must match the enum member
    ''' name used in the Formatted getter.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory" & "_ParentGuardian")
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
    ''' <summary>
    ''' Keyed by ContactID_ContactCategory_Teacher, which is separate from the XperiosTeacher key
    ''' above.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Teacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory" & "_Teacher")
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
    ''' <summary>
    ''' Keyed by ContactID_ContactCategory_XperiosCustomer; the default is visible.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory" & "_XperiosCustomer")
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
    ''' <summary>
    ''' Keyed by ContactID_ContactCategory_Creditor, with the same rule as Debtor.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Creditor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory" & "_Creditor")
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
    ''' <summary>
    ''' Keyed by ContactID_ContactCategory_Pupil; only an explicit Hide returns False.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Pupil_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory" & "_Pupil")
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
    ''' <summary>
    ''' Keyed by ContactID_ContactCategory_Booker, with the same three-way rule.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory" & "_Booker")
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
    ''' <summary>
    ''' Keyed by ContactID_ContactCategory_School; the default is visible.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_School_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory" & "_School")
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
    ''' <summary>
    ''' Keyed by ContactID_ContactCategory_XperiosUser. It is the last member flag, and together the
    ''' flags cover each member listed in the Formatted getter.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory" & "_XperiosUser")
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

#End Region
#Region "Notes"


    ''' <summary>
    ''' Tagged with table tblContact, column Notes and MaxLength 10000, much larger than the address
    ''' columns.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ContactID_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            End If
            ' Notes are returned unmodified, including any line breaks they contain.
            Return ContactID_ContactLK?.Notes
        End Get
    End Property

    Public ReadOnly Property ContactID_Notes_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Notes", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_Notes_Visible As Boolean
        Get
            ' A forced Show keeps empty notes visible in View mode; otherwise blank notes are
            ' hidden there.
            Select Case Me.UserCodeCheckVisibility("ContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixModelEnums.ViewModes.View Then
                        ' Nothing and "" both count as empty; notes holding only whitespace stay
                        ' visible.
                        If ContactID_Notes = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "ZendevioContactID"


    ''' <summary>
    ''' A nullable Guid column, so emptiness is judged by HasValue rather than by string comparison.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when the contact is missing or has no ZendevioContactID.
            Return ContactID_ContactLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property ContactID_ZendevioContactID_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("ContactID_ZendevioContactID", sLabel) Then
                ' Falls back to the ZendevioContactID language entry, defaulting to "Zendevio
                ' Contact ID".
                sLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixModelEnums.ViewModes.View Then
                        ' Only Nothing hides the field in View mode; any stored Guid keeps it
                        ' visible.
                        If Not ContactID_ZendevioContactID.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "BusinessType"


    ''' <summary>
    ''' Also a nullable Guid; the raw identifier is exposed, and no descriptive text for it is
    ''' resolved here.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when the contact is missing or has no BusinessType.
            Return ContactID_ContactLK?.BusinessType
        End Get
    End Property

    Public ReadOnly Property ContactID_BusinessType_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("ContactID_BusinessType", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_BusinessType_Visible As Boolean
        Get
            ' The override key ContactID_BusinessType decides first, as for the other fields.
            Select Case Me.UserCodeCheckVisibility("ContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixModelEnums.ViewModes.View Then
                        ' A stored Guid keeps the field visible; a missing one hides it in View
                        ' mode.
                        If Not ContactID_BusinessType.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Longitude"


    ''' <summary>
    ''' A Single column with no MaxLength; missing values become 0 rather than Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ContactID_Longitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' The non-zero placeholder keeps the field visible in design mode even under the
                ' View-mode zero test below.
                Return 1
            End If
            ' If(...) maps a missing contact to 0F, so the property never returns Nothing.
            Return If(ContactID_ContactLK?.Longitude, 0F)
        End Get
    End Property

    Public ReadOnly Property ContactID_Longitude_Formatted As String
        Get
            Dim sValue As String = ""
            If Not Me.UserGetFormattedValue("ContactID_Longitude", sValue) Then
                ' String.Format without a provider uses the current culture, not the UI culture
                ' used for the dates. The decimal separator therefore follows regional settings;
                ' for example, -1.5 may render as "-1,5" under a comma-decimal culture.
                sValue = String.Format("{0}", ContactID_Longitude)
            End If
            Return sValue
        End Get
    End Property

    Public ReadOnly Property ContactID_Longitude_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Longitude", sLabel) Then
                ' Falls back to the Longitude language entry, with "Longitude" as the default.
                sLabel = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_Longitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixModelEnums.ViewModes.View Then
                        ' Zero is the missing-contact default, so a stored longitude of exactly 0
                        ' is also hidden in View mode.
                        If ContactID_Longitude = 0 Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

End Class
