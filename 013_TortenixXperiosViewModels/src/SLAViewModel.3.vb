' Presents fields of the contact reached through ContactID_ContactLK as read-only values for the
' SLA view model. Each field has a value getter plus a Label and a Visible property, and the dates
' and the category also have a Formatted string. Every Label and Formatted getter first asks a
' user hook (UserGetLabelDsc or UserGetFormattedValue) and builds its own text only when that hook
' returns False. Every field's Visible getter asks UserCodeCheckVisibility with the same key; on
' Notspecified it hides empty values, but only while ViewMode is View. Values are read with
' null-conditional access, so a missing lookup surfaces as Nothing, DateTime.MinValue or 0, which
' the Visible checks treat as empty, and in design mode the getters return fixed placeholders
' instead.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class SLAViewModel


    ''' <summary>
    ''' Label text for the middle name field; the key passed to the hook is the property name
    ''' without its _Label suffix, and every Label getter in this file follows that pattern.
    ''' </summary>
    Public ReadOnly Property ContactID_MiddleName_Label() As String
        Get
            Dim s As String = ""
            ' UserGetLabelDsc receives s and reports whether it supplied a label: on True, s is
            ' returned as the call left it, and on False the language lookup is called with the
            ' key MiddleName and the text Middle Name.
            If UserGetLabelDsc("ContactID_MiddleName", s) = False Then
                s = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Visibility is settled in two layers: an explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, and only Notspecified falls through to the mode and value test below.
    ''' </summary>
    Public ReadOnly Property ContactID_MiddleName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Outside View mode the field is shown whatever its value; an empty value
                    ' hides it only in View mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to an empty string, so an
                        ' empty middle name and a Nothing value both hide the field here.
                        If Me.ContactID_MiddleName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns a value other than Hide, Show or Notspecified,
            ' and in that case the field is hidden.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Read-only projection of the LastName column of tblContact from the contact lookup; the
    ''' attribute records a MaxLength of 30 for it.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ContactID_LastName() As String
        Get
            ' In design mode a fixed placeholder text is returned and the lookup is never read, so
            ' design-time rendering does not need a loaded contact.
            If Bootstrapper.IsDesignMode() = True Then
                Return "(LastName Value)"
            End If
            ' The ?. operator yields Nothing instead of throwing when ContactID_ContactLK is
            ' Nothing, so callers must accept a Nothing last name.
            Return Me.ContactID_ContactLK?.LastName
        End Get
    End Property
    Public ReadOnly Property ContactID_LastName_Label() As String
        Get
            Dim s As String = ""
            ' Hook key ContactID_LastName; when the hook supplies nothing, the lookup key LastName
            ' is passed with Last Name as its second argument.
            If UserGetLabelDsc("ContactID_LastName", s) = False Then
                s = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_LastName_Visible() As Boolean
        Get
            ' The rules match the middle name flag: the hook's verdict comes first, then the View
            ' mode emptiness test.
            Select Case UserCodeCheckVisibility("ContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: with no hook verdict, ViewMode View and no contact lookup,
                        ' ContactID_LastName is Nothing, Nothing = "" is True, and the field is
                        ' hidden; in any other mode it would be shown.
                        If Me.ContactID_LastName = "" Then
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
    ''' KnownAs is capped at 100 characters by the attribute and uses the same design-mode and
    ''' null-conditional read as the other text fields.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property ContactID_KnownAs() As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(KnownAs Value)"
            End If
            ' Nothing when no contact lookup is loaded.
            Return Me.ContactID_ContactLK?.KnownAs
        End Get
    End Property
    Public ReadOnly Property ContactID_KnownAs_Label() As String
        Get
            Dim s As String = ""
            ' When the hook supplies nothing, the label comes from the lookup key KnownAs with
            ' Known As.
            If UserGetLabelDsc("ContactID_KnownAs", s) = False Then
                s = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_KnownAs_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A value made only of spaces is not equal to an empty string, so it
                        ' counts as present and keeps the field visible in View mode.
                        If Me.ContactID_KnownAs = "" Then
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
    ''' Personal email column with MaxLength 100, read the same way as KnownAs.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ContactID_Email() As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(Email Value)"
            End If
            ' Nothing when the lookup is missing, and Visible then treats it as empty.
            Return Me.ContactID_ContactLK?.Email
        End Get
    End Property
    Public ReadOnly Property ContactID_Email_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactID_Email", s) = False Then
                ' The fallback uses Email both as the key and as the text, while the hook is still
                ' tried first with ContactID_Email.
                s = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Each Visible getter tests only its own value, so a stored email keeps
                        ' this field visible in View mode even when other contact fields are
                        ' hidden.
                        If Me.ContactID_Email = "" Then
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
    ''' Work email column, also capped at 100 characters by its attribute.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ContactID_WorkEmail() As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(WorkEmail Value)"
            End If
            ' Reads WorkEmail independently of Email; neither value falls back to the other.
            Return Me.ContactID_ContactLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property ContactID_WorkEmail_Label() As String
        Get
            Dim s As String = ""
            ' Fallback key WorkEmail with the spaced text Work Email.
            If UserGetLabelDsc("ContactID_WorkEmail", s) = False Then
                s = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The comparison calls the ContactID_WorkEmail getter again, so in design
                        ' mode it sees the placeholder text and the field counts as filled.
                        If Me.ContactID_WorkEmail = "" Then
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
    ''' WebSiteURL allows up to 256 characters, the largest MaxLength in this file.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property ContactID_WebSiteURL() As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(WebSiteURL Value)"
            End If
            ' Returned exactly as stored on the lookup, with no formatting or validation here.
            Return Me.ContactID_ContactLK?.WebSiteURL
        End Get
    End Property
    Public ReadOnly Property ContactID_WebSiteURL_Label() As String
        Get
            Dim s As String = ""
            ' Fallback key WebSiteURL with Web Site URL.
            If UserGetLabelDsc("ContactID_WebSiteURL", s) = False Then
                s = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_WebSiteURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty URL hides the field in View mode; in any other mode it stays
                        ' visible so the value can still be shown or entered.
                        If Me.ContactID_WebSiteURL = "" Then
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
    ''' First land line number, MaxLength 20, the same cap as LandLine2, Mobile1 and Mobile2.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(LandLine1 Value)"
            End If
            ' Kept as a string, so it is passed through as stored without any numeric conversion.
            Return Me.ContactID_ContactLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine1_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactID_LandLine1", s) = False Then
                s = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Tests only LandLine1, so a contact with just a second land line shows
                        ' LandLine2 and hides this field in View mode.
                        If Me.ContactID_LandLine1 = "" Then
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
    ''' Second land line, MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine2() As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(LandLine2 Value)"
            End If
            Return Me.ContactID_ContactLK?.LandLine2
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine2_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactID_LandLine2", s) = False Then
                s = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same emptiness test as LandLine1, applied to the second number.
                        If Me.ContactID_LandLine2 = "" Then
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
    ''' First mobile number, MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(Mobile1 Value)"
            End If
            Return Me.ContactID_ContactLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile1_Label() As String
        Get
            Dim s As String = ""
            ' Fallback key Mobile1 with Mobile 1.
            If UserGetLabelDsc("ContactID_Mobile1", s) = False Then
                s = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile1_Visible() As Boolean
        Get
            ' The hook key ContactID_Mobile1 lets user code force this field on or off regardless
            ' of mode or value.
            Select Case UserCodeCheckVisibility("ContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.ContactID_Mobile1 = "" Then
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
    ''' Second mobile number, MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2() As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(Mobile2 Value)"
            End If
            Return Me.ContactID_ContactLK?.Mobile2
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile2_Label() As String
        Get
            Dim s As String = ""
            ' Fallback key Mobile2 with Mobile 2.
            If UserGetLabelDsc("ContactID_Mobile2", s) = False Then
                s = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing or an empty string hides the second mobile number in View mode.
                        If Me.ContactID_Mobile2 = "" Then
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
    ''' First address line, MaxLength 50, the same cap as AddressLine2, Town and County.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1() As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(AddressLine1 Value)"
            End If
            Return Me.ContactID_ContactLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine1_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactID_AddressLine1", s) = False Then
                s = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, a blank first address line hides only this row, and the
                        ' other address parts are decided separately.
                        If Me.ContactID_AddressLine1 = "" Then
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
    ''' Second address line, MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2() As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(AddressLine2 Value)"
            End If
            Return Me.ContactID_ContactLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine2_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactID_AddressLine2", s) = False Then
                s = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty second address line hides in View mode even when AddressLine1
                        ' is filled.
                        If Me.ContactID_AddressLine2 = "" Then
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
    ''' Town column, MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ContactID_Town() As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(Town Value)"
            End If
            Return Me.ContactID_ContactLK?.Town
        End Get
    End Property
    Public ReadOnly Property ContactID_Town_Label() As String
        Get
            Dim s As String = ""
            ' Town is used both as the lookup key and as the text.
            If UserGetLabelDsc("ContactID_Town", s) = False Then
                s = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing or an empty string hides the town in View mode.
                        If Me.ContactID_Town = "" Then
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
    ''' County column, MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ContactID_County() As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(County Value)"
            End If
            Return Me.ContactID_ContactLK?.County
        End Get
    End Property
    Public ReadOnly Property ContactID_County_Label() As String
        Get
            Dim s As String = ""
            ' County is used both as the lookup key and as the text.
            If UserGetLabelDsc("ContactID_County", s) = False Then
                s = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The same View-mode emptiness rule as the other address parts.
                        If Me.ContactID_County = "" Then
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
    ''' Post code column, capped at 10 characters by its attribute.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ContactID_PostCode() As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(PostCode Value)"
            End If
            Return Me.ContactID_ContactLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property ContactID_PostCode_Label() As String
        Get
            Dim s As String = ""
            ' Fallback key PostCode with Post Code.
            If UserGetLabelDsc("ContactID_PostCode", s) = False Then
                s = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing or an empty string hides the post code in View mode.
                        If Me.ContactID_PostCode = "" Then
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
    ''' Country code column with MaxLength 3, the smallest text cap in this file.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode() As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(CountryCode Value)"
            End If
            ' Returned as stored; this getter does not expand the code into a name.
            Return Me.ContactID_ContactLK?.CountryCode
        End Get
    End Property
    Public ReadOnly Property ContactID_CountryCode_Label() As String
        Get
            Dim s As String = ""
            ' Fallback key CountryCode with Country Code.
            If UserGetLabelDsc("ContactID_CountryCode", s) = False Then
                s = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_CountryCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty country code hides the field in View mode.
                        If Me.ContactID_CountryCode = "" Then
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
    ''' CreatedDate is exposed as a non-nullable DateTime, unlike ActiveToDate below.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode() = True Then
                ' The design-mode placeholder is a date built with CDate from a literal, because
                ' the property type is DateTime rather than String.
                Return CDate("01-Jan-2000")
            End If
            ' If() supplies DateTime.MinValue when the lookup is Nothing, so this property never
            ' returns Nothing, and a missing contact looks the same as a stored MinValue.
            Return If(Me.ContactID_ContactLK?.CreatedDate, DateTime.MinValue)
        End Get
    End Property
    ''' <summary>
    ''' Display text for the created date, which user code can override through
    ''' UserGetFormattedValue.
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Formatted() As String
        Get
            Dim s As String = ""
            ' When the hook supplies nothing, the date is formatted as two-digit day, abbreviated
            ' month name and two-digit year; 5 March 2021 under an English UI culture gives
            ' 05-Mar-21.
            If UserGetFormattedValue("ContactID_CreatedDate", s) = False Then
                ' CurrentUICulture, not CurrentCulture, chooses the month names, and a missing
                ' contact formats DateTime.MinValue, giving 01-Jan-01 under an English culture,
                ' instead of an empty string.
                s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_CreatedDate)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_CreatedDate_Label() As String
        Get
            Dim s As String = ""
            ' Fallback key CreatedDate with Created Date.
            If UserGetLabelDsc("ContactID_CreatedDate", s) = False Then
                s = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_CreatedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For a DateTime, Nothing means its default value, DateTime.MinValue, so
                        ' this hides exactly the value the getter substitutes for a missing
                        ' lookup.
                        If Me.ContactID_CreatedDate = Nothing Then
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
    ''' Nullable because the lookup's ActiveToDate is passed through without a default, so it is
    ''' Nothing when the lookup is missing or holds no value.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate() As Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode() = True Then
                ' The placeholder date converts implicitly to Nullable(Of DateTime) with HasValue
                ' True.
                Return CDate("01-Jan-2000")
            End If
            ' No If() default here, unlike CreatedDate, so callers must check HasValue.
            Return Me.ContactID_ContactLK?.ActiveToDate
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Formatted() As String
        Get
            Dim s As String = ""
            ' The hook still takes priority, and user code can supply text even when no date is
            ' stored.
            If UserGetFormattedValue("ContactID_ActiveToDate", s) = False Then
                ' Only a value with HasValue is formatted, so an absent date leaves the empty
                ' string rather than showing MinValue.
                If Me.ContactID_ActiveToDate.HasValue = True Then
                    ' String.Format receives the nullable boxed as its underlying DateTime, so the
                    ' dd-MMM-yy pattern and CurrentUICulture apply as for CreatedDate.
                    s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_ActiveToDate)
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Label() As String
        Get
            Dim s As String = ""
            ' Fallback key ActiveToDate with Active To Date.
            If UserGetLabelDsc("ContactID_ActiveToDate", s) = False Then
                s = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the test is HasValue instead of a comparison, and the
                        ' branch order is inverted relative to the other getters, yet absent
                        ' values are still the ones hidden.
                        If Me.ContactID_ActiveToDate.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Category number taken from the contact lookup, typed Integer and never Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory() As Integer
        Get
            If Bootstrapper.IsDesignMode() = True Then
                ' Design mode yields 0, which formats as None and, without a hook verdict, hides
                ' the field in View mode.
                Return 0
            End If
            ' If() maps a missing lookup to 0, the same value as the None category.
            Return If(Me.ContactID_ContactLK?.ContactCategory, 0)
        End Get
    End Property
    ''' <summary>
    ''' Text for the stored category, which user code can replace through UserGetFormattedValue.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ContactID_ContactCategory", s) = False Then
                ' Select Case matches exact values only, so case order does not matter, and any
                ' unlisted value, such as 3 (1 plus 2) or 2048, falls to Case Else.
                Select Case Me.ContactID_ContactCategory
                    Case 0
                        ' These texts are literals and do not pass through XperiosLanguage, unlike
                        ' the labels.
                        s = "None"
                    Case 1
                        s = "User"
                    Case 1024
                        s = "XperiosTeacher"
                    Case 128
                        s = "Prospect"
                    Case 16
                        s = "Centre"
                    Case 16384
                        s = "Repairer"
                    Case 2
                        s = "Debtor"
                    Case 256
                        s = "ParentGuardian"
                    Case 32
                        s = "Teacher"
                    Case 32768
                        s = "XperiosCustomer"
                    Case 4
                        s = "Crediror"
                    Case 512
                        s = "Pupil"
                    Case 64
                        s = "Booker"
                    Case 8
                        s = "School"
                    Case 8192
                        s = "XperiosUser"
                    ' An unrecognised category gives an empty string rather than the number.
                    Case Else
                        s = ""
                End Select
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Label() As String
        Get
            Dim s As String = ""
            ' Fallback key ContactCategory with Contact Category.
            If UserGetLabelDsc("ContactID_ContactCategory", s) = False Then
                s = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Category 0 counts as empty, so None is hidden in View mode even though
                        ' the formatter has text for it.
                        If Me.ContactID_ContactCategory = 0 Then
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
    ''' Per-category flags never look at ViewMode or the stored category, so without a hook verdict
    ''' they are always True.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_None_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the None option unconditionally.
                    Return True
            End Select
            ' As in the other getters, any hook result outside the three handled members hides the
            ' option.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The hook key is the category key plus User, the text the formatter gives value 1.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_User_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_User")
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
    ''' Same pattern for the XperiosTeacher option, the text the formatter gives value 1024.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' A hook result other than Hide, Show or Notspecified hides this option too.
            Return False
        End Get
    End Property


End Class
