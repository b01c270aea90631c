' Exposes read-only, display-oriented fields of the contact linked to a non-working-time entry,
' each drawn through ContactID_ContactLK and grouped as a value property plus _Label, _Visible
' and, for dates and the category code, _Formatted companions. Value getters check
' Bootstrapper.IsDesignMode first and return placeholders, so no contact lookup happens in design
' mode. Label getters ask UserGetLabelDsc for an override before falling back to XperiosLanguage.
' Visibility getters ask UserCodeCheckVisibility first and, only when it returns Notspecified,
' hide empty values in Read view mode. Formatted getters likewise let UserGetFormattedValue win
' before applying built-in formatting.
Imports Tortenix.Xperios.Core

Partial Public Class NonWorkingTimeViewModel
    Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' LVID: 12.2468
    ''' Type: Link, Integer, Index: FK
    ''' Description: NonWorkingTime to tblContact
    ''' Captured height:3
    ''' Captured onFocusOnmouseover:false
    ''' Captured typerwidth:30
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ContactID_LastName() As String
        Get
            ' Design mode short-circuits with a recognisable placeholder, so the contact member is
            ' never touched while the view is being designed.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            ' The null-conditional yields Nothing when no contact is linked, rather than throwing;
            ' callers such as ContactID_LastName_Visible rely on that Nothing being treated as
            ' empty.
            Return ContactID_ContactLK?.LastName
        End Get
    End Property
    ''' <summary>
    ''' The label comes from one of two sources, a user override keyed by the property name or a
    ''' language lookup keyed by the bare column name.
    ''' </summary>
    Public ReadOnly Property ContactID_LastName_Label() As String
        Get
            ' Starts empty so a failed override call leaves nothing stale; strRet holds the
            ' override text only when UserGetLabelDsc returns True.
            Dim strRet As String = ""
            ' The key passed here matches the property name, while the language lookup below uses
            ' the shorter column name "LastName" with "Last Name" as its fallback text.
            If Not (UserGetLabelDsc("ContactID_LastName", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' Visibility rules run in a fixed order: an explicit Hide or Show from user code wins
    ''' outright, and only Notspecified falls through to the data-driven rule.
    ''' </summary>
    Public ReadOnly Property ContactID_LastName_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility is called on every read of this property, so repeated
            ' bindings re-evaluate it each time.
            Select Case UserCodeCheckVisibility("ContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Outside Read mode the field stays visible even when empty, so it can be
                    ' filled or seen while editing.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' In Visual Basic a string compared with "" using = is also True when the
                        ' string is Nothing, so a missing contact hides the field just as a blank
                        ' last name does.
                        If ContactID_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LVID: 36.4128
    ''' Type: Text, Varchar(100)
    ''' Descr: KnownAs
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property ContactID_KnownAs() As String
        Get
            ' Returns "(KnownAs Value)" in design mode, following the same placeholder pattern as
            ' ContactID_LastName.
            If Bootstrapper.IsDesignMode Then Return "(KnownAs Value)"
            ' Nothing when no contact is linked; the VSEditor attribute pairs this property with
            ' the KnownAs column and a MaxLength of 100.
            Return ContactID_ContactLK?.KnownAs
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key "KnownAs" with default text "Known As" when no override label
    ''' is returned.
    ''' </summary>
    Public ReadOnly Property ContactID_KnownAs_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_KnownAs", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Same Hide, Show, Notspecified order as the LastName visibility; in Read mode, a Nothing or
    ''' empty KnownAs hides the field.
    ''' </summary>
    Public ReadOnly Property ContactID_KnownAs_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Nothing and "" compare equal here, so a record with no linked contact
                        ' also returns False.
                        If ContactID_KnownAs = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' LVID: 12.125
    ''' Type: Text, Varchar(100)
    ''' Description: Contact Email
    ''' Captured height:3
    ''' Captured onFocusOnmouseover:false
    ''' Captured typerwidth:21
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ContactID_Email() As String
        Get
            ' Placeholder "(Email Value)" keeps the designer from reading the contact.
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' Yields Nothing when the contact is absent; the attribute records a MaxLength of 100.
            Return ContactID_ContactLK?.Email
        End Get
    End Property
    ''' <summary>
    ''' Override first, then language key "Email" whose default text is also "Email".
    ''' </summary>
    Public ReadOnly Property ContactID_Email_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_Email", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' Example: with user code returning Notspecified, ViewMode Read and an Email of "", the getter
    ''' returns False; the same data in any other view mode returns True.
    ''' </summary>
    Public ReadOnly Property ContactID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ContactID_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LVID: 11.2342
    ''' Type: Text, Varchar(100)
    ''' Descr: Work email
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ContactID_WorkEmail() As String
        Get
            ' Design mode returns "(WorkEmail Value)" before any contact access.
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            ' Passes through the contact's WorkEmail, or Nothing when no contact is linked.
            Return ContactID_ContactLK?.WorkEmail
        End Get
    End Property

    ''' <summary>
    ''' Language fallback uses key "WorkEmail" with default "Work Email".
    ''' </summary>
    Public ReadOnly Property ContactID_WorkEmail_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_WorkEmail", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' User code can force Show even for an empty WorkEmail in Read mode, because the Show case
    ''' returns before the emptiness test is reached.
    ''' </summary>
    Public ReadOnly Property ContactID_WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ContactID_WorkEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' LVID: 11.2543
    ''' Type: Text, Varchar(256)
    ''' Descr: WebSiteURL
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property ContactID_WebSiteURL() As String
        Get
            ' Placeholder "(WebSiteURL Value)" in design mode.
            If Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"
            ' The attribute gives this column the largest MaxLength in the group, 256; the getter
            ' itself passes the value through unchecked.
            Return ContactID_ContactLK?.WebSiteURL
        End Get
    End Property

    ''' <summary>
    ''' Falls back to key "WebSiteURL" with default text "Web Site URL".
    ''' </summary>
    Public ReadOnly Property ContactID_WebSiteURL_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_WebSiteURL", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Read mode when the URL is Nothing or empty, unless user code answers Hide or Show
    ''' first.
    ''' </summary>
    Public ReadOnly Property ContactID_WebSiteURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ContactID_WebSiteURL = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' LVID: 12.126
    ''' Type: Text, Varchar(20)
    ''' Description: Contact Landline Number 1
    ''' Captured height:3
    ''' Captured onFocusOnmouseover:false
    ''' Captured typerwidth:21
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine1() As String
        Get
            ' Design mode yields "(LandLine1 Value)".
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            ' Returns the contact's first landline, or Nothing without a contact; MaxLength 20 is
            ' declared on the attribute.
            Return ContactID_ContactLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine1_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_LandLine1", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' Read mode hides an empty first landline; edit modes always show it when user code leaves the
    ''' decision unspecified.
    ''' </summary>
    Public ReadOnly Property ContactID_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ContactID_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LVID: 12.127
    ''' Type: Text, Varchar(20)
    ''' Description: Contact Landline Number 2
    ''' Captured height:3
    ''' Captured onFocusOnmouseover:false
    ''' Captured typerwidth:21
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine2() As String
        Get
            ' Design mode yields "(LandLine2 Value)".
            If Bootstrapper.IsDesignMode Then Return "(LandLine2 Value)"
            ' Second landline from the same contact, Nothing when no contact is linked.
            Return ContactID_ContactLK?.LandLine2
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine2_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_LandLine2", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' Same decision order as the first landline, evaluated independently, so one number can be
    ''' visible while the other is hidden.
    ''' </summary>
    Public ReadOnly Property ContactID_LandLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ContactID_LandLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LVID: 12.128
    ''' Type: Text, Varchar(20)
    ''' Description: Contact Mobile Number 1
    ''' Captured height:3
    ''' Captured onFocusOnmouseover:false
    ''' Captured typerwidth:21
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile1() As String
        Get
            ' Design mode yields "(Mobile1 Value)".
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            ' First mobile number from the contact, or Nothing; attribute MaxLength is 20.
            Return ContactID_ContactLK?.Mobile1
        End Get
    End Property
    ''' <summary>
    ''' Language key "Mobile1", default text "Mobile 1".
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile1_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_Mobile1", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' Unrecognised enum values fall to Case Else and hide the field regardless of view mode.
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ContactID_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LVID: 12.129
    ''' Type: Text, Varchar(20)
    ''' Description: Contact Mobile Number 2
    ''' Captured height:3
    ''' Captured onFocusOnmouseover:false
    ''' Captured typerwidth:21
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2() As String
        Get
            ' Design mode yields "(Mobile2 Value)".
            If Bootstrapper.IsDesignMode Then Return "(Mobile2 Value)"
            ' Second mobile number, Nothing when no contact is linked.
            Return ContactID_ContactLK?.Mobile2
        End Get
    End Property
    ''' <summary>
    ''' Language key "Mobile2", default text "Mobile 2".
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile2_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_Mobile2", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' In Read mode a blank second mobile is hidden; this is independent of whether Mobile1 is
    ''' shown.
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ContactID_Mobile2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LVID: 12.1710
    ''' Type: Text, Varchar(50)
    ''' Description: Address Line 1
    ''' Captured height:3
    ''' Captured onFocusOnmouseover:false
    ''' Captured typerwidth:21
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1() As String
        Get
            ' Design mode yields "(AddressLine1 Value)".
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            ' First address line from the contact, MaxLength 50 per the attribute, or Nothing
            ' without a contact.
            Return ContactID_ContactLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine1_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_AddressLine1", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ContactID_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LVID: 12.1711
    ''' Type: Text, Varchar(50)
    ''' Description: Address Line 2
    ''' Captured height:3
    ''' Captured onFocusOnmouseover:false
    ''' Captured typerwidth:21
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2() As String
        Get
            ' Design mode yields "(AddressLine2 Value)".
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            ' Second address line, or Nothing when no contact is linked.
            Return ContactID_ContactLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine2_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_AddressLine2", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' Hidden in Read mode when empty or Nothing, otherwise shown unless user code overrides.
    ''' </summary>
    Public ReadOnly Property ContactID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ContactID_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LVID: 12.1713
    ''' Type: Text, Varchar(50)
    ''' Description: Town
    ''' Captured height:3
    ''' Captured onFocusOnmouseover:false
    ''' Captured typerwidth:21
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ContactID_Town() As String
        Get
            ' Design mode yields "(Town Value)".
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            ' Town from the contact with MaxLength 50, Nothing when absent.
            Return ContactID_ContactLK?.Town
        End Get
    End Property
    ''' <summary>
    ''' Language key "Town" with identical default text.
    ''' </summary>
    Public ReadOnly Property ContactID_Town_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_Town", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' Standard visibility order: user code, then Read-mode emptiness, then shown.
    ''' </summary>
    Public ReadOnly Property ContactID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ContactID_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LVID: 12.1714
    ''' Type: Text, Varchar(50)
    ''' Description: County
    ''' Captured height:3
    ''' Captured onFocusOnmouseover:false
    ''' Captured typerwidth:21
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ContactID_County() As String
        Get
            ' Design mode yields "(County Value)".
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            ' County from the contact, or Nothing without one.
            Return ContactID_ContactLK?.County
        End Get
    End Property
    ''' <summary>
    ''' Language key "County" with identical default text.
    ''' </summary>
    Public ReadOnly Property ContactID_County_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_County", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' Read mode hides an empty county; other modes show it unless user code says Hide.
    ''' </summary>
    Public ReadOnly Property ContactID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ContactID_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LVID: 12.1715
    ''' Type: Text, Varchar(10)
    ''' Description: Post Code
    ''' Captured height:3
    ''' Captured onFocusOnmouseover:false
    ''' Captured typerwidth:21
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ContactID_PostCode() As String
        Get
            ' Design mode yields "(PostCode Value)".
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            ' Post code from the contact; the attribute declares MaxLength 10.
            Return ContactID_ContactLK?.PostCode
        End Get
    End Property
    ''' <summary>
    ''' Language key "PostCode", default text "Post Code".
    ''' </summary>
    Public ReadOnly Property ContactID_PostCode_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_PostCode", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' Example: Notspecified, ViewMode Read and PostCode Nothing returns False because Nothing
    ''' equals "" under the string = operator.
    ''' </summary>
    Public ReadOnly Property ContactID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ContactID_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LVID: 12.1716
    ''' Type: Text, Varchar(3)
    ''' Description: Country Code
    ''' Captured height:3
    ''' Captured onFocusOnmouseover:false
    ''' Captured typerwidth:21
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode() As String
        Get
            ' Design mode yields "(CountryCode Value)".
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
            ' Country code from the contact; the attribute caps it at 3 characters.
            Return ContactID_ContactLK?.CountryCode
        End Get
    End Property
    ''' <summary>
    ''' Language key "CountryCode", default text "Country Code".
    ''' </summary>
    Public ReadOnly Property ContactID_CountryCode_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_CountryCode", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' Same ordered visibility rules; an empty or Nothing code hides the field in Read mode.
    ''' </summary>
    Public ReadOnly Property ContactID_CountryCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ContactID_CountryCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LVID: 12.1717
    ''' Type: DateTime
    ''' Description: Created Date
    ''' Captured height:3
    ''' Captured onFocusOnmouseover:true
    ''' Captured typerwidth:18
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate() As Date
        Get
            ' CDate parses the string with the current culture, so the design-time sample date
            ' depends on the machine's culture settings.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' When no contact is linked the null-conditional yields Nothing and If substitutes
            ' Date.MinValue, so this non-nullable property never throws for a missing contact.
            Return If(ContactID_ContactLK?.CreatedDate, Date.MinValue)
        End Get
    End Property
    ''' <summary>
    ''' A user-supplied formatted string wins; otherwise the date is formatted locally, including
    ''' the Date.MinValue substituted for a missing contact.
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Formatted() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetFormattedValue("ContactID_CreatedDate", strRet)) Then
                ' Uses the UI culture for month names; for 5 March 2021 under an English culture
                ' this yields "05-Mar-21", and Date.MinValue yields "01-Jan-01".
                strRet = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_CreatedDate)
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Language key "CreatedDate", default text "Created Date".
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_CreatedDate", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Because the value is a non-nullable Date, emptiness is tested against the type's default
    ''' rather than a null check.
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' For a Date, Nothing is Date.MinValue, which matches the substitution
                        ' made in ContactID_CreatedDate, so a missing contact hides the field in
                        ' Read mode.
                        If ContactID_CreatedDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LVID: 12.1718
    ''' Type: DateTime
    ''' Description: Active To Date
    ''' Captured height:3
    ''' Captured onFocusOnmouseover:true
    ''' Captured typerwidth:18
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate() As Date?
        Get
            ' The Date returned by CDate is widened to Date?, so design mode always shows a value
            ' here.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Stays Nothing when either the contact or its ActiveToDate is absent; no substitution
            ' is made, unlike CreatedDate.
            Return ContactID_ContactLK?.ActiveToDate
        End Get
    End Property
    ''' <summary>
    ''' Returns "" for a missing date unless user formatting supplies text.
    ''' </summary>
    Public ReadOnly Property ContactID_ActiveToDate_Formatted() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetFormattedValue("ContactID_ActiveToDate", strRet)) Then
                ' The guard keeps a Nothing date from being formatted, leaving strRet as "".
                If (Not (ContactID_ActiveToDate Is Nothing)) Then
                    ' A Nullable holding a value formats as that date, so the output pattern
                    ' matches CreatedDate, for example "31-Dec-24".
                    strRet = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
                End If
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Language key "ActiveToDate", default text "Active To Date".
    ''' </summary>
    Public ReadOnly Property ContactID_ActiveToDate_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_ActiveToDate", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the nullable value directly, with Is Nothing as the empty test.
    ''' </summary>
    Public ReadOnly Property ContactID_ActiveToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Example: Notspecified, Read mode and a contact with no ActiveToDate
                        ' returns False; a contact with any date returns True.
                        If ContactID_ActiveToDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LVID: 12.1711
    ''' Type: Lookup Code, Int, Index: FK
    ''' Description: Contact Category 
    ''' Captured height:3
    ''' Captured onFocusOnmouseover:false
    ''' Captured typerwidth:30
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory() As Integer
        Get
            ' Design mode returns 0, which ContactID_ContactCategory_Formatted maps to "None".
            If Bootstrapper.IsDesignMode Then Return 0
            ' If converts a missing contact or missing value to 0, so downstream code always
            ' receives an Integer.
            Return If(ContactID_ContactLK?.ContactCategory, 0)
        End Get
    End Property

    ''' <summary>
    ''' ReadOnly formatted value
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Formatted() As String
        Get
            ' Starts empty so codes not listed below and a failed override both yield "".
            Dim strRet As String = ""
            ' User formatting takes precedence over the built-in name mapping.
            If Not (UserGetFormattedValue("ContactID_ContactCategory", strRet)) Then
                ' Each case matches one exact value, so the listing order has no effect; the
                ' listed codes are 0 and single powers of two from 1 to 32768, excluding 2048 and
                ' 4096.
                Select Case ContactID_ContactCategory
                    ' 0 is the value used for a missing contact or in design mode, so those show
                    ' "None".
                    Case 0 : strRet = "None"
                    Case 1 : strRet = "User"
                    Case 1024 : strRet = "XperiosTeacher"
                    Case 128 : strRet = "Prospect"
                    Case 16 : strRet = "Centre"
                    Case 16384 : strRet = "Repairer"
                    Case 2 : strRet = "Debtor"
                    Case 256 : strRet = "ParentGuardian"
                    Case 32 : strRet = "Teacher"
                    Case 32768 : strRet = "XperiosCustomer"
                    Case 4 : strRet = "Crediror"
                    Case 512 : strRet = "Pupil"
                    Case 64 : strRet = "Booker"
                    Case 8 : strRet = "School"
                    Case 8192 : strRet = "XperiosUser"
                    ' Any unlisted value, including a sum of listed codes such as 3 (1 plus 2),
                    ' formats as "".
                    Case Else : strRet = ""
                End Select
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' Language key "ContactCategory", default text "Contact Category".
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Label() As String
        Get
            Dim strRet As String = ""
            If Not (UserGetLabelDsc("ContactID_ContactCategory", strRet)) Then
                strRet = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Applies the shared visibility order, treating category 0 as the empty value.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' A missing contact becomes 0 through ContactID_ContactCategory, so it is
                        ' hidden in Read mode along with an explicit category of 0.
                        If ContactID_ContactCategory = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-category visibility flags differ from the field-level ones: they have no Read-mode
    ''' emptiness rule and depend only on user code.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_None_Visible() As Boolean
        Get
            ' Each category option uses its own key, the field name plus the category name, so
            ' user code can hide individual options.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified always shows the option, whatever the view mode or current
                    ' value.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the User option, code 1 in the formatted mapping; shown unless user code
    ''' answers Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_User_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_User")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the XperiosTeacher option, code 1024 in the formatted mapping, following the
    ''' same user-code-only rule.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Prospect option, code 128 in the formatted mapping; unhandled enum values
    ''' hide it through Case Else.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Prospect_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Prospect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Centre option, code 16 in the formatted mapping, with the same three-way
    ''' user-code decision as the other options.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Centre_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Centre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
End Class
