' Exposes the fields of the contact reached through Contact1ID_ContactLK as read-only properties
' of the application line view model, each with a matching caption property and visibility
' property. Every field value is read from that lookup through a null-conditional access, so a
' line with no contact yields Nothing (or False for Individual), and design mode returns a fixed
' placeholder instead. Captions first ask UserGetLabelDsc for an override keyed by the full member
' name and otherwise use XperiosLanguage. Visibility first asks UserCodeCheckVisibility with the
' same key; only a Base answer defers to the view mode, where table view hides empty text fields.
' No getter stores anything; each one recomputes from the lookup on every read.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region "Contacts"

    ''' <summary>
    ''' Contact name of the linked contact, read from Contact1ID_ContactLK on every call. The
    ''' attribute pairs the property with the tblContact column ContactName and a MaxLength of 100.
    ''' In design mode the literal "(ContactName Value)" is returned in place of data. At run time a
    ''' missing contact makes ?. yield Nothing rather than throwing.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_ContactName As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(ContactName Value)", Contact1ID_ContactLK?.ContactName)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the contact name. The override lookup uses the member key
    ''' Contact1ID_ContactName, while the language lookup uses the bare column key ContactName, so
    ''' the two sources are addressed by different keys.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactName_Label As String
        Get
            ' Starts empty and is handed to UserGetLabelDsc; whatever it holds after that call is
            ' the caption when the call returns True.
            Dim tResult As String = ""
            ' A False result means there is no override, so the text comes from GetLanguageString
            ' with key "ContactName" and the text "Contact Name".
            If Not UserGetLabelDsc("Contact1ID_ContactName", tResult) Then tResult = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the contact name is shown. The user-code check runs first. Hidden and
    ''' Visible are final answers, and only Base passes the decision on to the view mode.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactName_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_ContactName")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    ' Under Base, table view shows the field only when it has text, and every
                    ' other view mode shows it.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' VB's = treats a Nothing string as equal to "", so a line with no
                            ' linked contact is hidden in table view just like one with an empty
                            ' name. For example, Nothing or "" gives False and "A" gives True. In
                            ' design mode the placeholder is non-empty, so the field stays
                            ' visible.
                            If Me.Contact1ID_ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than Hidden, Visible
            ' or Base, because every Base branch returns; any such value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Whether the linked contact is flagged as an individual. Applying ?. to a Boolean member
    ''' gives a nullable Boolean, and the inner If turns the no-contact case into False. Design mode
    ''' also returns False. The attribute names tblContact and Individual but gives no MaxLength.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Contact1ID_Individual As Boolean
        Get
            Return If(Bootstrapper.IsDesignMode, False, If(Contact1ID_ContactLK?.Individual, False))
        End Get
    End Property

    ''' <summary>
    ''' Caption for the Individual flag. The override key is Contact1ID_Individual, and the language
    ''' key and text are both "Individual".
    ''' </summary>
    Public ReadOnly Property Contact1ID_Individual_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_Individual", tResult) Then tResult = XperiosLanguage.GetLanguageString("Individual", "Individual")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text fields, Base visibility here never tests the value, because False is not
    ''' treated as empty. The flag is therefore shown in every view mode, table view included,
    ''' unless user code says Hidden.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Individual_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_Individual")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    ' The Select has only Case Else, so under Base every view mode, Table
                    ' included, returns True.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only for a visibility result outside Hidden, Visible and Base.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Title of the linked contact. The attribute gives tblContact, Title and MaxLength 10, the
    ''' shortest limit in this region. Design mode returns "(Title Value)", and a missing contact
    ''' gives Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Contact1ID_Title As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Title Value)", Contact1ID_ContactLK?.Title)
        End Get
    End Property

    ''' <summary>
    ''' An override stored under Contact1ID_Title wins. Otherwise the language string under key
    ''' "Title" is used.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Title_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_Title", tResult) Then tResult = XperiosLanguage.GetLanguageString("Title", "Title")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Follows the same order as the other text fields: the user-code answer first, then the view
    ''' mode only for Base.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Title_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_Title")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' Table view hides a Nothing or empty title, while a title such as
                            ' "Dr" shows. Non-table views show the field even when it is empty.
                            If Me.Contact1ID_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' First name from the lookup. The attribute gives MaxLength 30, the same limit as MiddleName
    ''' and LastName. The design-mode placeholder is "(FirstName Value)".
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Contact1ID_FirstName As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(FirstName Value)", Contact1ID_ContactLK?.FirstName)
        End Get
    End Property

    ''' <summary>
    ''' The override key is Contact1ID_FirstName. The language fallback uses key FirstName with the
    ''' text "First Name".
    ''' </summary>
    Public ReadOnly Property Contact1ID_FirstName_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_FirstName", tResult) Then tResult = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' The user-code check for Contact1ID_FirstName is consulted before the view mode is looked at.
    ''' </summary>
    Public ReadOnly Property Contact1ID_FirstName_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_FirstName")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' Comparing with "" rather than testing for Nothing covers both a
                            ' missing contact and a blank first name in one test.
                            If Me.Contact1ID_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Middle name, read through Contact1ID_ContactLK on each access, so it reflects whatever that
    ''' lookup returns at the moment of the read. Design mode returns "(MiddleName Value)".
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Contact1ID_MiddleName As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(MiddleName Value)", Contact1ID_ContactLK?.MiddleName)
        End Get
    End Property

    ''' <summary>
    ''' When no override exists for Contact1ID_MiddleName, the caption is the language string for
    ''' key MiddleName, given as "Middle Name".
    ''' </summary>
    Public ReadOnly Property Contact1ID_MiddleName_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_MiddleName", tResult) Then tResult = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Hidden returns False and Visible returns True whatever the middle name holds. Only Base
    ''' looks at the value.
    ''' </summary>
    Public ReadOnly Property Contact1ID_MiddleName_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_MiddleName")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' In table view, Nothing or "" gives False. In form-style or any other
                            ' non-table mode the Case Else branch returns True.
                            If Me.Contact1ID_MiddleName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Last name with MaxLength 30. It uses the same null-conditional read as every other field
    ''' here, so a line without a contact returns Nothing.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Contact1ID_LastName As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(LastName Value)", Contact1ID_ContactLK?.LastName)
        End Get
    End Property

    ''' <summary>
    ''' The override key is Contact1ID_LastName. The language fallback is key LastName with the text
    ''' "Last Name".
    ''' </summary>
    Public ReadOnly Property Contact1ID_LastName_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_LastName", tResult) Then tResult = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' The visibility key matches the caption override key, so user code addresses both through
    ''' Contact1ID_LastName.
    ''' </summary>
    Public ReadOnly Property Contact1ID_LastName_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_LastName")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' This reads Contact1ID_LastName again, which re-reads the lookup, so
                            ' the test uses the value the property returns now.
                            If Me.Contact1ID_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Known-as name with MaxLength 100, the same limit as ContactName and the email fields. Design
    ''' mode returns "(KnownAs Value)".
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_KnownAs As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(KnownAs Value)", Contact1ID_ContactLK?.KnownAs)
        End Get
    End Property

    ''' <summary>
    ''' The override is looked up under Contact1ID_KnownAs. The language fallback is key KnownAs
    ''' with the text "Known As".
    ''' </summary>
    Public ReadOnly Property Contact1ID_KnownAs_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_KnownAs", tResult) Then tResult = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' The user-code check under Contact1ID_KnownAs decides first, and only Base falls through to
    ''' the view-mode rule.
    ''' </summary>
    Public ReadOnly Property Contact1ID_KnownAs_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_KnownAs")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' An empty or missing known-as value hides the field in table view
                            ' only.
                            If Me.Contact1ID_KnownAs = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Personal email address of the linked contact, with MaxLength 100. Design mode returns
    ''' "(Email Value)".
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_Email As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Email Value)", Contact1ID_ContactLK?.Email)
        End Get
    End Property

    ''' <summary>
    ''' The caption override key is Contact1ID_Email. The language key and the text are both
    ''' "Email".
    ''' </summary>
    Public ReadOnly Property Contact1ID_Email_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_Email", tResult) Then tResult = XperiosLanguage.GetLanguageString("Email", "Email")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the email field. Hidden, Visible and Base are handled, and any other answer
    ''' falls to the final Return False.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Email_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_Email")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' Table view hides the field when the address is Nothing or ""; any
                            ' non-empty string shows.
                            If Me.Contact1ID_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Work email of the linked contact, with MaxLength 100. The property is independent of
    ''' Contact1ID_Email, and neither one falls back to the other.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_WorkEmail As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(WorkEmail Value)", Contact1ID_ContactLK?.WorkEmail)
        End Get
    End Property

    ''' <summary>
    ''' Falls back to key WorkEmail with the text "Work Email" when Contact1ID_WorkEmail has no
    ''' override.
    ''' </summary>
    Public ReadOnly Property Contact1ID_WorkEmail_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_WorkEmail", tResult) Then tResult = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Uses the same three-way user-code rule as the personal email field.
    ''' </summary>
    Public ReadOnly Property Contact1ID_WorkEmail_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_WorkEmail")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' The emptiness test uses only this field, so a contact with an Email
                            ' but no WorkEmail hides this field in table view.
                            If Me.Contact1ID_WorkEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Web site address with MaxLength 256, the largest limit in this region. Design mode returns
    ''' "(WebSiteURL Value)".
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property Contact1ID_WebSiteURL As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(WebSiteURL Value)", Contact1ID_ContactLK?.WebSiteURL)
        End Get
    End Property

    ''' <summary>
    ''' The override key is Contact1ID_WebSiteURL. The language fallback is key WebSiteURL with the
    ''' text "Web Site URL".
    ''' </summary>
    Public ReadOnly Property Contact1ID_WebSiteURL_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_WebSiteURL", tResult) Then tResult = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided by user code first and by the view mode only for Base.
    ''' </summary>
    Public ReadOnly Property Contact1ID_WebSiteURL_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_WebSiteURL")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' In table view only a non-empty URL string is shown. The text is not
                            ' checked for URL form here.
                            If Me.Contact1ID_WebSiteURL = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' First land line number with MaxLength 20, the same limit as LandLine2, Mobile1 and Mobile2.
    ''' The value is returned as a string.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_LandLine1 As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(LandLine1 Value)", Contact1ID_ContactLK?.LandLine1)
        End Get
    End Property

    Public ReadOnly Property Contact1ID_LandLine1_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_LandLine1", tResult) Then tResult = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the first land line under the shared three-way rule.
    ''' </summary>
    Public ReadOnly Property Contact1ID_LandLine1_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_LandLine1")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' An empty or missing number hides the field in table view. Any other
                            ' view mode shows it regardless.
                            If Me.Contact1ID_LandLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second land line number with MaxLength 20. It is read independently of LandLine1, so either
    ''' can be present without the other.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_LandLine2 As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(LandLine2 Value)", Contact1ID_ContactLK?.LandLine2)
        End Get
    End Property

    Public ReadOnly Property Contact1ID_LandLine2_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_LandLine2", tResult) Then tResult = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' User code may force this field Hidden or Visible no matter what it holds.
    ''' </summary>
    Public ReadOnly Property Contact1ID_LandLine2_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_LandLine2")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' Table view hides the field when the second land line is Nothing or
                            ' "".
                            If Me.Contact1ID_LandLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' First mobile number with MaxLength 20. Design mode returns "(Mobile1 Value)".
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_Mobile1 As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Mobile1 Value)", Contact1ID_ContactLK?.Mobile1)
        End Get
    End Property

    ''' <summary>
    ''' The override key is Contact1ID_Mobile1. The language fallback is key Mobile1 with the text
    ''' "Mobile 1".
    ''' </summary>
    Public ReadOnly Property Contact1ID_Mobile1_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_Mobile1", tResult) Then tResult = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the first mobile number, with user code consulted before the view mode.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Mobile1_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_Mobile1")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' Only table view applies the emptiness test. For example, "" gives
                            ' False and any digits give True.
                            If Me.Contact1ID_Mobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second mobile number with MaxLength 20. A missing contact returns Nothing here as for every
    ''' field.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_Mobile2 As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Mobile2 Value)", Contact1ID_ContactLK?.Mobile2)
        End Get
    End Property

    ''' <summary>
    ''' Caption from the Contact1ID_Mobile2 override, or from key Mobile2 with the text "Mobile 2".
    ''' </summary>
    Public ReadOnly Property Contact1ID_Mobile2_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_Mobile2", tResult) Then tResult = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' The same user-code-then-view-mode order as the other phone fields.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Mobile2_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_Mobile2")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' A blank second mobile number is hidden in table view and shown
                            ' elsewhere.
                            If Me.Contact1ID_Mobile2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' First address line with MaxLength 50, the limit shared by AddressLine2, Town and County.
    ''' Design mode returns "(AddressLine1 Value)".
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Contact1ID_AddressLine1 As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(AddressLine1 Value)", Contact1ID_ContactLK?.AddressLine1)
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AddressLine1_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_AddressLine1", tResult) Then tResult = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the first address line under the shared rule.
    ''' </summary>
    Public ReadOnly Property Contact1ID_AddressLine1_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_AddressLine1")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' Table view hides the line when it is Nothing or "".
                            If Me.Contact1ID_AddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second address line with MaxLength 50. It is read separately, so its visibility does not
    ''' depend on AddressLine1.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Contact1ID_AddressLine2 As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(AddressLine2 Value)", Contact1ID_ContactLK?.AddressLine2)
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AddressLine2_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_AddressLine2", tResult) Then tResult = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' User code decides first. Base defers to the view mode.
    ''' </summary>
    Public ReadOnly Property Contact1ID_AddressLine2_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_AddressLine2")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' An empty second address line is hidden only in table view.
                            If Me.Contact1ID_AddressLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Town of the linked contact with MaxLength 50. Design mode returns "(Town Value)".
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Contact1ID_Town As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Town Value)", Contact1ID_ContactLK?.Town)
        End Get
    End Property

    ''' <summary>
    ''' The override key is Contact1ID_Town. The language key and the text are both "Town".
    ''' </summary>
    Public ReadOnly Property Contact1ID_Town_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_Town", tResult) Then tResult = XperiosLanguage.GetLanguageString("Town", "Town")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the town field under the three-way user-code rule.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Town_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_Town")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' Table view hides a Nothing or empty town, and other modes show it.
                            If Me.Contact1ID_Town = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' County of the linked contact with MaxLength 50. It is the last field in this region, and
    ''' like the others it returns Nothing when no contact is linked.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Contact1ID_County As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(County Value)", Contact1ID_ContactLK?.County)
        End Get
    End Property

    ''' <summary>
    ''' The override key is Contact1ID_County. The language key and the text are both "County".
    ''' </summary>
    Public ReadOnly Property Contact1ID_County_Label As String
        Get
            Dim tResult As String = ""
            If Not UserGetLabelDsc("Contact1ID_County", tResult) Then tResult = XperiosLanguage.GetLanguageString("County", "County")
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the county field. Hidden and Visible are final, and Base defers to the view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property Contact1ID_County_Visible() As Boolean
        Get
            Dim Checkview As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_County")

            Select Case Checkview
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Base
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' In table view an empty county hides the field. Any non-table mode
                            ' returns True.
                            If Me.Contact1ID_County = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Only a visibility result outside the three handled values reaches this line.
            Return False
        End Get
    End Property

#End Region

End Class
