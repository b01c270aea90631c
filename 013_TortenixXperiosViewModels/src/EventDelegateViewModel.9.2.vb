' Presents the booker's contact details on the event delegate view model as read-only,
' display-ready values. Each field has a value, a label and a visibility flag. Value getters read
' through Booker_ContactLK with null-conditional access and return a bracketed placeholder in
' design mode. Label getters first ask UserGetLabelDsc for a user caption and fall back to
' XperiosLanguage with a built-in English default. Visibility getters turn the
' UserCodeCheckVisibility setting into a Boolean, and for the edit-only setting they also check
' ViewMode and the field's own value. Each field's getters share one "Booker_<Field>" key string,
' so renaming a field means renaming that literal everywhere it appears.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' A user-configured caption for the "Booker_Title" key wins. Only when UserGetLabelDsc returns
    ''' False does XperiosLanguage supply the "Title" entry, with "Title" as its default text. The
    ''' key is a plain string literal, so nothing ties it to the property name at compile time.
    ''' </summary>
    Public ReadOnly Property Booker_Title_Label() As String
        Get
            ' Starts as an empty string and is handed to UserGetLabelDsc as the slot for any user
            ' caption.
            Dim strLabelDsc As String = ""
            ' On a True result, whatever strLabelDsc holds after the call is returned unchanged
            ' and the language lookup is skipped.
            If UserGetLabelDsc("Booker_Title", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Each visibility getter follows the same three-way rule. NoShow hides the field and
    ''' ShowAlways shows it. ShowEditOnly_And_HasValue shows it in every mode except Display, where
    ''' it appears only when its value is non-empty.
    ''' </summary>
    Public ReadOnly Property Booker_Title_Visible() As Boolean
        Get
            ' The setting is looked up per call, so a change in user configuration takes effect on
            ' the next read.
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_Title")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    ' Only Display mode can hide an empty field. Every other ViewMode falls to the
                    ' Else branch and shows the field even when it has no value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' VB's string = operator treats Nothing as equal to "", so a Nothing value
                        ' counts as empty here and hides the field.
                        If Booker_Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value not matched above hides the field, so a newly added visibility
                ' setting defaults to hidden until it gets its own Case.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tagged with the tblContact FirstName column and a MaxLength of 30. The property has no
    ''' setter, so this view model only reads the name from the booker's contact.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Booker_FirstName() As String
        Get
            ' Design mode returns the placeholder before Booker_ContactLK is touched, so the
            ' designer shows text without any contact data.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            ' When Booker_ContactLK is Nothing, the ?. operator yields Nothing instead of
            ' throwing, and the visibility check below treats that as empty.
            Return Booker_ContactLK?.FirstName
        End Get
    End Property

    ''' <summary>
    ''' The override key carries the Booker_ prefix but the language key "FirstName" does not, so
    ''' every lookup using "FirstName" gets the same translated text, defaulting to "First Name".
    ''' </summary>
    Public ReadOnly Property Booker_FirstName_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_FirstName", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' In design mode Booker_FirstName returns its non-empty placeholder, so under the edit-only
    ''' setting this field still shows in Display mode there.
    ''' </summary>
    Public ReadOnly Property Booker_FirstName_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_FirstName")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Example: Display mode with the edit-only setting and no linked contact
                        ' gives Nothing, which compares equal to "" and returns False. A contact
                        ' with a non-empty first name returns True.
                        If Booker_FirstName = "" Then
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
    ''' Same pattern as the first name, limited to 30 characters. It is Nothing whenever no contact
    ''' is linked.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Booker_MiddleName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            End If

            Return Booker_ContactLK?.MiddleName
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "MiddleName" language entry, defaulting to "Middle Name", when no user
    ''' caption exists for Booker_MiddleName.
    ''' </summary>
    Public ReadOnly Property Booker_MiddleName_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_MiddleName", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' A missing middle name is hidden only in Display mode under the edit-only setting. In
    ''' edit-type modes the empty field stays visible.
    ''' </summary>
    Public ReadOnly Property Booker_MiddleName_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_MiddleName")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_MiddleName = "" Then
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
    ''' Last name from the contact, tagged with a 30-character limit. Design mode returns "(LastName
    ''' Value)".
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Booker_LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If

            Return Booker_ContactLK?.LastName
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the user key Booker_LastName, else the "LastName" language entry with
    ''' default "Last Name".
    ''' </summary>
    Public ReadOnly Property Booker_LastName_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_LastName", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' When copying one of these blocks, both the key string and the property tested in the
    ''' edit-only branch must change. Otherwise visibility follows another field's value.
    ''' </summary>
    Public ReadOnly Property Booker_LastName_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_LastName")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_LastName = "" Then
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
    ''' KnownAs allows 100 characters, more than the 30 given to the name parts above.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property Booker_KnownAs() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            End If

            Return Booker_ContactLK?.KnownAs
        End Get
    End Property

    ''' <summary>
    ''' The default caption "Known As" is used only if both the user caption and the language entry
    ''' are absent.
    ''' </summary>
    Public ReadOnly Property Booker_KnownAs_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_KnownAs", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The edit-only branch tests Booker_KnownAs, so the field hides in Display mode when the
    ''' contact has no value for it.
    ''' </summary>
    Public ReadOnly Property Booker_KnownAs_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_KnownAs")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_KnownAs = "" Then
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
    ''' The personal email is tagged with a 100-character limit and read-only like the other contact
    ''' fields.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Booker_Email() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If

            Return Booker_ContactLK?.Email
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "Email" language entry, whose default text is also "Email".
    ''' </summary>
    Public ReadOnly Property Booker_Email_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_Email", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The edit-only branch reads Booker_Email, so a linked contact with an empty email is hidden
    ''' in Display mode just like a missing contact.
    ''' </summary>
    Public ReadOnly Property Booker_Email_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_Email")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_Email = "" Then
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
    ''' The work email is kept separate from Booker_Email, with its own 100-character limit and its
    ''' own visibility key.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Booker_WorkEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            End If

            Return Booker_ContactLK?.WorkEmail
        End Get
    End Property

    ''' <summary>
    ''' The caption uses the "WorkEmail" language entry, default "Work Email", unless the user
    ''' configured one for Booker_WorkEmail.
    ''' </summary>
    Public ReadOnly Property Booker_WorkEmail_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_WorkEmail", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided by the Booker_WorkEmail setting alone. Hiding the personal email does
    ''' not affect this field.
    ''' </summary>
    Public ReadOnly Property Booker_WorkEmail_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_WorkEmail")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_WorkEmail = "" Then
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
    ''' Carries the largest limit in this file, 256 characters. The value is returned as stored,
    ''' with no URL validation here.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property Booker_WebSiteURL() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            End If

            Return Booker_ContactLK?.WebSiteURL
        End Get
    End Property

    ''' <summary>
    ''' Default caption "Web Site URL" comes from the "WebSiteURL" language entry when no user
    ''' caption exists.
    ''' </summary>
    Public ReadOnly Property Booker_WebSiteURL_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_WebSiteURL", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' An empty URL hides only in Display mode under the edit-only setting.
    ''' </summary>
    Public ReadOnly Property Booker_WebSiteURL_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_WebSiteURL")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_WebSiteURL = "" Then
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
    ''' The first landline, tagged with a 20-character limit. The value is returned as stored, with
    ''' no formatting applied.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If

            Return Booker_ContactLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine1_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_LandLine1", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Tests Booker_LandLine1 in the edit-only branch, independently of the second landline.
    ''' </summary>
    Public ReadOnly Property Booker_LandLine1_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_LandLine1")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_LandLine1 = "" Then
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
    ''' The second landline shares the 20-character limit and is Nothing when no contact is linked.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            End If

            Return Booker_ContactLK?.LandLine2
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine2_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_LandLine2", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The Booker_LandLine2 setting controls this field separately from LandLine1, so either can be
    ''' hidden alone.
    ''' </summary>
    Public ReadOnly Property Booker_LandLine2_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_LandLine2")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_LandLine2 = "" Then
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
    ''' The first mobile number, tagged with a 20-character limit like the landlines.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If

            Return Booker_ContactLK?.Mobile1
        End Get
    End Property

    ''' <summary>
    ''' Default caption "Mobile 1" when neither a user caption nor a language entry is found.
    ''' </summary>
    Public ReadOnly Property Booker_Mobile1_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_Mobile1", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' An empty Mobile1 is hidden in Display mode under the edit-only setting and shown in other
    ''' modes.
    ''' </summary>
    Public ReadOnly Property Booker_Mobile1_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_Mobile1")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_Mobile1 = "" Then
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
    ''' The second mobile number, also limited to 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile2() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile2 Value)"
            End If

            Return Booker_ContactLK?.Mobile2
        End Get
    End Property

    ''' <summary>
    ''' The user key Booker_Mobile2 is tried first, then the "Mobile2" entry defaulting to "Mobile
    ''' 2".
    ''' </summary>
    Public ReadOnly Property Booker_Mobile2_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_Mobile2", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on Booker_Mobile2's own setting and value.
    ''' </summary>
    Public ReadOnly Property Booker_Mobile2_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_Mobile2")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_Mobile2 = "" Then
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
    ''' The first address line, tagged with a 50-character limit. It is read from the contact with
    ''' no formatting or joining of lines.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If

            Return Booker_ContactLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine1_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_AddressLine1", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Each address line has its own key and value test, so an empty second line can hide while the
    ''' first shows.
    ''' </summary>
    Public ReadOnly Property Booker_AddressLine1_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_AddressLine1")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_AddressLine1 = "" Then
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
    ''' The second address line, limited to 50 characters. It returns Nothing when no contact is
    ''' linked.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If

            Return Booker_ContactLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine2_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_AddressLine2", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Tests Booker_AddressLine2 in the edit-only branch.
    ''' </summary>
    Public ReadOnly Property Booker_AddressLine2_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_AddressLine2")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_AddressLine2 = "" Then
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
    ''' Town, tagged with a 50-character limit. Design mode returns "(Town Value)".
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Booker_Town() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If

            Return Booker_ContactLK?.Town
        End Get
    End Property

    ''' <summary>
    ''' Language key and default text are both "Town".
    ''' </summary>
    Public ReadOnly Property Booker_Town_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_Town", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' An empty town is hidden in Display mode under the edit-only setting.
    ''' </summary>
    Public ReadOnly Property Booker_Town_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_Town")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_Town = "" Then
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
    ''' County, tagged with a 50-character limit like the other address parts.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Booker_County() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If

            Return Booker_ContactLK?.County
        End Get
    End Property

    ''' <summary>
    ''' Language key and default text are both "County".
    ''' </summary>
    Public ReadOnly Property Booker_County_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_County", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Tests Booker_County, so a contact without a county hides the field in Display mode under the
    ''' edit-only setting.
    ''' </summary>
    Public ReadOnly Property Booker_County_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_County")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_County = "" Then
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
    ''' Post code is tagged with a 10-character limit and returned unnormalised.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Booker_PostCode() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If

            Return Booker_ContactLK?.PostCode
        End Get
    End Property

    ''' <summary>
    ''' Default caption "Post Code" from the "PostCode" entry.
    ''' </summary>
    Public ReadOnly Property Booker_PostCode_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_PostCode", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The post code follows the same visibility rule as the other address parts.
    ''' </summary>
    Public ReadOnly Property Booker_PostCode_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_PostCode")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_PostCode = "" Then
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
    ''' The country code is tagged with a 3-character limit, the smallest here, and is returned as
    ''' stored.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property Booker_CountryCode() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            End If

            Return Booker_ContactLK?.CountryCode
        End Get
    End Property

    ''' <summary>
    ''' Default caption "Country Code".
    ''' </summary>
    Public ReadOnly Property Booker_CountryCode_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_CountryCode", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Tests Booker_CountryCode in the edit-only branch.
    ''' </summary>
    Public ReadOnly Property Booker_CountryCode_Visible() As Boolean
        Get
            Dim tEnum As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker_CountryCode")
            Select Case tEnum
                Case TortenixCoreEnums.CheckVisibilityEnum.NoShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEditOnly_And_HasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_CountryCode = "" Then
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
    ''' Returns a non-nullable Date, unlike the string fields. Design mode supplies a fixed sample
    ''' date through CDate, which parses the literal under the current culture's rules.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property Booker_CreatedDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' Booker_CreatedDate_Formatted checks HasValue before reading this property, so
            ' outside design mode it only reaches this line when a date exists.
            Return Booker_ContactLK?.CreatedDate
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied formatted value for Booker_CreatedDate wins. Otherwise the date is formatted
    ''' only in design mode or when the contact has a CreatedDate, and an empty string is returned
    ''' when neither holds.
    ''' </summary>
    Public ReadOnly Property Booker_CreatedDate_Formatted() As String
        Get
            Dim strFormattedValue As String = ""
            If UserGetFormattedValue("Booker_CreatedDate", strFormattedValue) = False Then
                ' OrElse short-circuits, so in design mode the contact is never inspected. Outside
                ' design mode, HasValue is False whenever the null-conditional chain yields no
                ' value, including when Booker_ContactLK is Nothing.
                If Bootstrapper.IsDesignMode OrElse (Booker_ContactLK?.CreatedDate).HasValue Then
                    ' The dd-MMM-yy pattern gives a two-digit day, an abbreviated month name and a
                    ' two-digit year. The month name comes from CurrentUICulture rather than
                    ' CurrentCulture, so it follows the UI language.
                    strFormattedValue = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Booker_CreatedDate)
                End If
            End If
            Return strFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Default caption "Created Date", used when no user caption exists for Booker_CreatedDate.
    ''' </summary>
    Public ReadOnly Property Booker_CreatedDate_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("Booker_CreatedDate", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return strLabelDsc
        End Get
    End Property

End Class
