' Exposes the linked contact record to the signup request view as read-only bindings. Each contact
' field has a value, a caption, a show flag and, for dates and the category, display text. Value
' getters return a fixed placeholder in design mode; otherwise they read ContactID_ContactLK
' through a null-conditional access. Captions, display text and visibility first ask a hook keyed
' by the property name and use built-in rules only when the hook gives no answer. Nothing is
' cached, so each read reflects the current lookup and ViewMode.
Imports Tortenix.Xperios.DataProxy.tblContactClient
Imports Tortenix.Xperios.DataProxy.tblProviderClient
Imports Tortenix.Xperios.Core


Partial Public Class SignupRequestViewModel

    ''' <summary>
    ''' Decides whether the last-name field is shown. The per-field hook has the first say. Only
    ''' when it reports Notspecified does the built-in rule run, and that rule depends on ViewMode
    ''' and, in View mode, on the field's current value.
    ''' </summary>
    Public ReadOnly Property ContactID_LastName_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            ' The key passed to the hook is the bound property name without the _Visible suffix,
            ' so renaming a property without updating this string leaves any hook rule for it
            ' unmatched.
            Select Case UserCodeCheckVisibility("ContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified is the only answer that falls through to built-in behaviour;
                    ' Hide and Show settle the result without looking at the mode or the data.
                    Select Case ViewMode
                        ' In View mode VB string equality treats Nothing as equal to "". A contact
                        ' with no last name, or no linked contact at all, is therefore hidden,
                        ' while a value of spaces still counts as present and is shown.
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_LastName = "" Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        ' Every mode other than View shows the field even when it is empty.
                        Case Else
                            xResult = True
                    End Select
                ' Any hook result other than the three named values hides the field, so a new enum
                ' member is hidden by default until a case is added for it.
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the KnownAs column of tblContact with a MaxLength of
    ''' 100; the getter itself neither checks nor trims the length.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property ContactID_KnownAs As String
        Get
            ' In design mode a fixed non-empty placeholder is returned, which also makes the
            ' View-mode visibility check treat the field as filled.
            If Bootstrapper.IsDesignMode Then Return "(KnownAs Value)"
            ' The null-conditional access yields Nothing when no contact is linked instead of
            ' raising a null reference error; callers and the visibility check must allow for
            ' Nothing.
            Return ContactID_ContactLK?.KnownAs
        End Get
    End Property

    ''' <summary>
    ''' Caption text comes from the hook when it supplies one, otherwise from the language table.
    ''' </summary>
    Public ReadOnly Property ContactID_KnownAs_Label As String
        Get
            Dim xResult As String = ""
            ' xResult starts as "" and is handed to the hook; it is returned only when the hook
            ' reports True, so a hook that answers True without filling it gives an empty caption.
            If UserGetLabelDsc("ContactID_KnownAs", xResult) Then
                Return xResult
            End If

            ' The language key is the bare column name, not the ContactID_-prefixed key used for
            ' the hook, and the second argument is the English fallback text.
            Return XperiosLanguage.GetLanguageString("KnownAs", "Known As")
        End Get
    End Property

    ''' <summary>
    ''' Same resolution as the last-name flag, keyed "ContactID_KnownAs". For example, with the hook
    ''' answering Notspecified, ViewMode set to View and a contact whose KnownAs is Nothing, the
    ''' check against "" succeeds and the result is False.
    ''' </summary>
    Public ReadOnly Property ContactID_KnownAs_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_KnownAs = "" Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Bound to tblContact.Email with MaxLength 100; like every string field here it passes the
    ''' stored text through unchanged.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ContactID_Email As String
        Get
            ' Design-time placeholder; it never reaches the running view.
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' Returns Nothing when ContactID_ContactLK is Nothing.
            Return ContactID_ContactLK?.Email
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language entry "Email" with English text "Email" when the hook gives no
    ''' caption.
    ''' </summary>
    Public ReadOnly Property ContactID_Email_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_Email", xResult) Then
                Return xResult
            End If

            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property

    ''' <summary>
    ''' Example: hook answers Notspecified and ViewMode is anything but View, so the inner Case Else
    ''' returns True and an empty Email box is still shown.
    ''' </summary>
    Public ReadOnly Property ContactID_Email_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_Email = "" Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Bound to tblContact.WorkEmail, MaxLength 100, read from the same linked contact as Email.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ContactID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            ' Nothing when no contact is linked.
            Return ContactID_ContactLK?.WorkEmail
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then language key "WorkEmail" with fallback "Work Email".
    ''' </summary>
    Public ReadOnly Property ContactID_WorkEmail_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_WorkEmail", xResult) Then
                Return xResult
            End If

            Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the work email is Nothing or ""; shown in all other modes unless
    ''' the hook says Hide.
    ''' </summary>
    Public ReadOnly Property ContactID_WorkEmail_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_WorkEmail = "" Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Bound to tblContact.WebSiteURL with the longest MaxLength in this group, 256.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property ContactID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"
            ' The URL text is returned as stored, with no validation or normalisation.
            Return ContactID_ContactLK?.WebSiteURL
        End Get
    End Property

    Public ReadOnly Property ContactID_WebSiteURL_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_WebSiteURL", xResult) Then
                Return xResult
            End If

            ' Language key "WebSiteURL", English fallback "Web Site URL".
            Return XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
        End Get
    End Property

    ''' <summary>
    ''' Same three-way resolution keyed "ContactID_WebSiteURL"; a hook answer of Show keeps the
    ''' field visible in View mode even when the URL is empty.
    ''' </summary>
    Public ReadOnly Property ContactID_WebSiteURL_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_WebSiteURL = "" Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Bound to tblContact.LandLine1, MaxLength 20, kept as plain text with no number formatting.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            ' Nothing when no contact is linked.
            Return ContactID_ContactLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine1_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_LandLine1", xResult) Then
                Return xResult
            End If

            Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
        End Get
    End Property

    ''' <summary>
    ''' Example: hook answers Hide, so the result is False in every mode, even when a number is
    ''' present.
    ''' </summary>
    Public ReadOnly Property ContactID_LandLine1_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_LandLine1 = "" Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Bound to tblContact.LandLine2, MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine2 Value)"
            ' Independent of LandLine1: an empty first line does not affect this value or its
            ' visibility.
            Return ContactID_ContactLK?.LandLine2
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine2_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_LandLine2", xResult) Then
                Return xResult
            End If

            Return XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when empty, regardless of whether LandLine1 is shown.
    ''' </summary>
    Public ReadOnly Property ContactID_LandLine2_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_LandLine2 = "" Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Bound to tblContact.Mobile1, MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            ' Nothing when no contact is linked.
            Return ContactID_ContactLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile1_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_Mobile1", xResult) Then
                Return xResult
            End If

            ' Language key "Mobile1", English fallback "Mobile 1".
            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property

    ''' <summary>
    ''' Same resolution keyed "ContactID_Mobile1"; an unrecognised hook result falls to Case Else
    ''' and hides it.
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile1_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_Mobile1 = "" Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Bound to tblContact.Mobile2, MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile2 Value)"
            ' Nothing when no contact is linked.
            Return ContactID_ContactLK?.Mobile2
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile2_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_Mobile2", xResult) Then
                Return xResult
            End If

            ' Language key "Mobile2", English fallback "Mobile 2".
            Return XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the second mobile is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile2_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_Mobile2 = "" Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Bound to tblContact.AddressLine1, MaxLength 50; each address part is exposed as its own
    ''' property rather than as one combined address.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            ' Nothing when no contact is linked.
            Return ContactID_ContactLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine1_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_AddressLine1", xResult) Then
                Return xResult
            End If

            Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
        End Get
    End Property

    ''' <summary>
    ''' Each address line decides its own visibility, so in View mode a blank first line is hidden
    ''' while later lines still show.
    ''' </summary>
    Public ReadOnly Property ContactID_AddressLine1_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_AddressLine1 = "" Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Bound to tblContact.AddressLine2, MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            ' Nothing when no contact is linked.
            Return ContactID_ContactLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine2_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_AddressLine2", xResult) Then
                Return xResult
            End If

            Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
        End Get
    End Property

    ''' <summary>
    ''' Same View-mode rule keyed "ContactID_AddressLine2".
    ''' </summary>
    Public ReadOnly Property ContactID_AddressLine2_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_AddressLine2 = "" Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Bound to tblContact.Town, MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ContactID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            ' Nothing when no contact is linked.
            Return ContactID_ContactLK?.Town
        End Get
    End Property

    Public ReadOnly Property ContactID_Town_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_Town", xResult) Then
                Return xResult
            End If

            ' Language key and English fallback are both "Town".
            Return XperiosLanguage.GetLanguageString("Town", "Town")
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when Town is empty; shown otherwise unless the hook decides.
    ''' </summary>
    Public ReadOnly Property ContactID_Town_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_Town = "" Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Bound to tblContact.County, MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ContactID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            ' Nothing when no contact is linked.
            Return ContactID_ContactLK?.County
        End Get
    End Property

    Public ReadOnly Property ContactID_County_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_County", xResult) Then
                Return xResult
            End If

            ' Language key and English fallback are both "County".
            Return XperiosLanguage.GetLanguageString("County", "County")
        End Get
    End Property

    ''' <summary>
    ''' Same resolution keyed "ContactID_County".
    ''' </summary>
    Public ReadOnly Property ContactID_County_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_County = "" Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Bound to tblContact.PostCode, MaxLength 10; the code passes the text through without
    ''' checking its format.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ContactID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            ' Nothing when no contact is linked.
            Return ContactID_ContactLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property ContactID_PostCode_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_PostCode", xResult) Then
                Return xResult
            End If

            ' Language key "PostCode", English fallback "Post Code".
            Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the post code is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ContactID_PostCode_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_PostCode = "" Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Bound to tblContact.CountryCode with MaxLength 3; the value is shown as the raw code, not a
    ''' country name.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
            ' Nothing when no contact is linked.
            Return ContactID_ContactLK?.CountryCode
        End Get
    End Property

    Public ReadOnly Property ContactID_CountryCode_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_CountryCode", xResult) Then
                Return xResult
            End If

            ' Language key "CountryCode", English fallback "Country Code".
            Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
        End Get
    End Property

    ''' <summary>
    ''' Same resolution keyed "ContactID_CountryCode".
    ''' </summary>
    Public ReadOnly Property ContactID_CountryCode_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_CountryCode = "" Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Unlike the text fields this is a non-nullable DateTime, so a missing value has to be
    ''' represented by a default rather than Nothing.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate As DateTime
        Get
            ' Design-time sample date only; CDate parses the text using the current culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The null-conditional access gives a nullable result, and GetValueOrDefault turns a
            ' missing contact or empty date into DateTime.MinValue.
            Return (ContactID_ContactLK?.CreatedDate).GetValueOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Display text for the created date; the hook may supply it first.
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Formatted As String
        Get
            Dim xResult As String = ""
            ' As with labels, xResult is returned only when the hook reports True.
            If UserGetFormattedValue("ContactID_CreatedDate", xResult) Then
                Return xResult
            End If

            ' Formats with CurrentUICulture as two-digit day, abbreviated month name and two-digit
            ' year, so the month text follows the UI language. A missing date arrives here as
            ' DateTime.MinValue and is still rendered as a date, not as blank.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_CreatedDate)
        End Get
    End Property

    Public ReadOnly Property ContactID_CreatedDate_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_CreatedDate", xResult) Then
                Return xResult
            End If

            Return XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the created date is shown, using the same hook-then-mode rule as the text
    ''' fields but a date-specific emptiness test.
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' For a DateTime, comparing with Nothing means comparing with
                        ' DateTime.MinValue. In View mode the field is hidden exactly when
                        ' GetValueOrDefault supplied that default, either because no contact is
                        ' linked or because the stored date is empty.
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If (ContactID_CreatedDate = Nothing) Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Kept nullable, so an absent end date stays distinct from any real date.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate As Date?
        Get
            ' Design-time sample date, returned as a Date and widened to Date?.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' No default is applied: a missing contact or missing end date both give Nothing.
            Return ContactID_ContactLK?.ActiveToDate
        End Get
    End Property

    ''' <summary>
    ''' Produces "" when there is no end date, unlike CreatedDate, which always formats something.
    ''' </summary>
    Public ReadOnly Property ContactID_ActiveToDate_Formatted As String
        Get
            Dim xResult As String = ""
            ' The hook can override the text even when the date is empty.
            If UserGetFormattedValue("ContactID_ActiveToDate", xResult) Then
                Return xResult
            End If

            ' Formatting runs only when a value is present, so the format string never receives an
            ' empty nullable.
            If ContactID_ActiveToDate.HasValue Then
                ' The nullable is passed to String.Format and formatted like CreatedDate:
                ' two-digit day, abbreviated month and two-digit year in the current UI culture.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
            End If

            ' Returns xResult rather than a literal; it began as "" and went to the hook, which
            ' reported no answer.
            Return xResult
        End Get
    End Property

    ''' <summary>
    ''' Language key "ActiveToDate", English fallback "Active To Date".
    ''' </summary>
    Public ReadOnly Property ContactID_ActiveToDate_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_ActiveToDate", xResult) Then
                Return xResult
            End If

            Return XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-mode resolution keyed "ContactID_ActiveToDate".
    ''' </summary>
    Public ReadOnly Property ContactID_ActiveToDate_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In View mode the field is hidden when the nullable has no value. Because
                        ' no MinValue default is applied here, an end date that is actually stored
                        ' is always treated as present.
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_ActiveToDate.HasValue = False Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' The category is exposed as an Integer, not as the enum, so any stored number passes through
    ''' even if no enum member matches it.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory As Integer
        Get
            ' Design mode returns 0, which the View-mode visibility check treats as empty.
            If Bootstrapper.IsDesignMode Then Return 0
            ' A missing contact or missing category becomes 0 through GetValueOrDefault.
            Return (ContactID_ContactLK?.ContactCategory).GetValueOrDefault()
        End Get
    End Property


    ''' <summary>
    ''' Turns the numeric category into display text, unless the hook supplies its own.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Formatted As String
        Get
            Dim xResult As String = ""
            'Was is formatted in the Code
            If UserGetFormattedValue("ContactID_ContactCategory", xResult) Then
                Return xResult
            End If

            ' The Integer is compared with each ContactModel.ContactCategoryEnum member in order,
            ' and the first match returns its fixed English text. This text does not go through
            ' the language table, unlike the labels.
            Select Case ContactID_ContactCategory
                Case ContactModel.ContactCategoryEnum.none
                    Return "None"
                Case ContactModel.ContactCategoryEnum.user
                    Return "User"
                ' Both XperiosTeacher and XperiosTeacher2 produce the text "XperiosTeacher", so
                ' the display cannot tell them apart.
                Case ContactModel.ContactCategoryEnum.XperiosTeacher
                    Return "XperiosTeacher"
                Case ContactModel.ContactCategoryEnum.prospect
                    Return "Prospect"
                Case ContactModel.ContactCategoryEnum.centre
                    Return "Centre"
                Case ContactModel.ContactCategoryEnum.repairer
                    Return "Repairer"
                Case ContactModel.ContactCategoryEnum.debtor
                    Return "Debtor"
                Case ContactModel.ContactCategoryEnum.parentGuardian
                    Return "ParentGuardian"
                Case ContactModel.ContactCategoryEnum.teacher
                    Return "Teacher"
                Case ContactModel.ContactCategoryEnum.XperiosTeacher2
                    Return "XperiosTeacher"
                Case ContactModel.ContactCategoryEnum.crediror
                    Return "Crediror"
                Case ContactModel.ContactCategoryEnum.pupil
                    Return "Pupil"
                Case ContactModel.ContactCategoryEnum.booker
                    Return "Booker"
                Case ContactModel.ContactCategoryEnum.school
                    Return "School"
                Case ContactModel.ContactCategoryEnum.xperiosUser
                    Return "XperiosUser"
                ' Any number that matches no listed member, including an unexpected stored value,
                ' is shown as "".
                Case Else
                    Return ""
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Language key "ContactCategory", English fallback "Contact Category".
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Label As String
        Get
            Dim xResult As String = ""
            If UserGetLabelDsc("ContactID_ContactCategory", xResult) Then
                Return xResult
            End If

            Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the category field is shown, using the same hook-then-mode rule as the other
    ''' fields.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In View mode a category of 0 counts as empty and is hidden; 0 is also
                        ' what a missing contact yields through GetValueOrDefault.
                        Case XEditViewModeEnum.View
                            'If we don't it to show on view if there is no value
                            If ContactID_ContactCategory = 0 Then
                                xResult = False
                            Else
                                xResult = True
                            End If
                        Case Else
                            xResult = True
                    End Select
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Per-option flags, one for each listed category choice. They consult only their own hook key,
    ''' formed as the category key plus the option name, and ignore ViewMode and the current
    ''' category value.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_None_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no hook decision the option is shown, so every option appears unless
                    ' the hook hides it.
                    xResult = True
                Case Else
                    ' An unrecognised hook result hides the option, matching the field-level
                    ' flags.
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Hook key "ContactID_ContactCategory_User"; shown unless the hook answers Hide or an
    ''' unrecognised value.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_User_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_User")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    xResult = True
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Hook key "ContactID_ContactCategory_XperiosTeacher". No flag in this group uses a key ending
    ''' in XperiosTeacher2, so the hook can address only this one of the two teacher options.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    xResult = True
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Hook key "ContactID_ContactCategory_Prospect"; defaults to shown.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Prospect_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Prospect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    xResult = True
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Hook key "ContactID_ContactCategory_Centre"; defaults to shown.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Centre_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Centre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    xResult = True
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property

    ''' <summary>
    ''' Hook key "ContactID_ContactCategory_Repairer"; like the other option flags it stays visible
    ''' when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Repairer_Visible As Boolean
        Get
            '#Region "Visible Code"
            Dim xResult As Boolean
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Repairer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    xResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    xResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    xResult = True
                Case Else
                    xResult = False
            End Select
            Return xResult

        End Get
    End Property


End Class
