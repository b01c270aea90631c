' Exposes the fields of a second linked contact, read through the Contact2ID_ContactLK lookup
' object, so that a pupil form can bind to them directly. Each contact column comes as a group of
' getters: a read-only value getter marked with VSEditor naming the tblContact column, a _Label
' getter, and a _Visible getter. The _Label getter asks the UserGetLabelDsc hook first and
' otherwise falls back to XperiosLanguage. The _Visible getter asks UserCodeCheckVisibility first
' and otherwise decides from ViewMode and the value itself. CreatedDate adds a _Formatted getter
' that follows the same hook-then-default pattern through UserGetFormattedValue. Nothing is
' cached: every getter re-reads the lookup object on each call, and in design mode the value
' getters return fixed samples without touching it.
Imports Tortenix.Xperios.ClientInterface.Repositories
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilViewModel
    Implements IContactTypeViewModel, IPupilActivityParentViewModel, IActivityClientViewModel

#Region "Simple / Inherited TableColumns Relating to LK table [tblContact]"

    ''' <summary>
    ''' Visibility for the linked contact's ContactName. It uses the same three-way rule as every
    ''' _Visible getter in this file, so a change to the rule here has to be repeated in each of
    ''' them to keep forms consistent.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactName_Visible() As Boolean
        Get
            ' The key is a string literal here, not NameOf as in the _Label getters. Renaming the
            ' value property therefore leaves this key unchanged, and the two names drift apart.
            Select Case UserCodeCheckVisibility("Contact2ID_ContactName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                ' Notspecified means user code gave no answer, so the built-in rule applies. In
                ' View mode an empty value hides the field; in any other form mode the field is
                ' shown whatever its value.
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        ' VB's = operator treats a Nothing string as equal to "", so a missing
                        ' lookup and an empty column both hide the field. For example, ContactName
                        ' "ABC" gives IIf(False, False, True), which is True, while Nothing gives
                        ' False. IIf returns Object, which is converted to Boolean on return.
                        Return IIf(Contact2ID_ContactName = "", False, True)
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field. A new enum member therefore defaults to hidden in every getter of this
                ' kind until that getter is changed.
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Inherited TableColumns Relating to LK table [tblContact]"

    ''' <summary>
    ''' Individual is the only Boolean column in this file. Its VSEditor metadata names the table
    ''' and column but carries no MaxLength, unlike the text columns below.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Contact2ID_Individual() As Boolean
        Get
            ' In design mode the lookup is never read, and the bound control shows False.
            If IsDesignMode = True Then Return False
            ' Returning Nothing from a Boolean property yields False. A missing lookup and a
            ' contact whose Individual flag is False therefore look the same to the caller.
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.Individual
        End Get
    End Property

    ''' <summary>
    ''' Label text for Individual. NameOf passes the property name as the key, so this key follows a
    ''' rename of the property, unlike the literal keys in the _Visible getters.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Individual_Label() As String
        Get
            Dim strRef As String = ""
            ' When the hook returns True, the label is whatever strRef holds after the call. When
            ' it returns False, the language lookup is used with the column key and a caption as
            ' its two arguments.
            If Me.UserGetLabelDsc(NameOf(Contact2ID_Individual), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("Individual", "Individual")
            Return strRef
        End Get
    End Property

    ''' <summary>
    ''' Both the View and the non-View branches return True here. Without a user override,
    ''' Individual is always shown, even when the lookup is missing and the value reads False,
    ''' unlike the text fields whose View-mode result depends on the value.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Individual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Individual")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Title comes from the linked contact, limited to 10 characters by its VSEditor metadata. That
    ''' attribute only describes the column; this getter performs no length check.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Contact2ID_Title() As String
        Get
            ' The design-mode sample is non-empty. When the _Visible getter calls back into this
            ' property in design mode, it sees a value, so the field stays shown even in View
            ' mode.
            If IsDesignMode = True Then Return "(Title Value)"
            ' With no linked contact loaded, this getter returns Nothing instead of throwing. The
            ' visibility rule then treats the field as empty.
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.Title
        End Get
    End Property

    ''' <summary>
    ''' For Title the key and the fallback caption are the same word. Multi-word columns below pass
    ''' a spaced caption instead, such as key "FirstName" with "First Name".
    ''' </summary>
    Public ReadOnly Property Contact2ID_Title_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_Title), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("Title", "Title")
            Return strRef
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the ContactName visibility, applied to Title.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Title")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        ' This calls the value getter again rather than a stored copy, so each
                        ' evaluation re-reads Contact2ID_ContactLK.Title. In design mode that
                        ' returns "(Title Value)", and the field shows.
                        Return IIf(Contact2ID_Title = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FirstName, MiddleName and LastName share a 30-character limit in their VSEditor metadata.
    ''' KnownAs below allows 100.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_FirstName() As String
        Get
            ' Each text column returns its own sample in the form "(<column> Value)". This lets a
            ' designer tell the fields apart on a laid-out form.
            If IsDesignMode = True Then Return "(FirstName Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.FirstName
        End Get
    End Property

    Public ReadOnly Property Contact2ID_FirstName_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_FirstName), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return strRef
        End Get
    End Property

    ''' <summary>
    ''' In View mode, a contact with FirstName "" or Nothing loses this field, while its label
    ''' getter still returns text. A view that binds both must take its visibility from this getter,
    ''' not from the label.
    ''' </summary>
    Public ReadOnly Property Contact2ID_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_FirstName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_FirstName = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value comes straight from the lookup's MiddleName. No trimming is done, so a stored
    ''' value of a single space is not equal to "" and keeps the field visible in View mode.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_MiddleName() As String
        Get
            If IsDesignMode = True Then Return "(MiddleName Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.MiddleName
        End Get
    End Property

    Public ReadOnly Property Contact2ID_MiddleName_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_MiddleName), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            Return strRef
        End Get
    End Property

    ''' <summary>
    ''' A contact with no middle name is the usual case for the View-mode rule: MiddleName is empty,
    ''' so this returns False and the row is hidden. In edit mode it still returns True.
    ''' </summary>
    Public ReadOnly Property Contact2ID_MiddleName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_MiddleName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_MiddleName = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LastName has the same 30-character metadata and the same null handling as FirstName and
    ''' MiddleName.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_LastName() As String
        Get
            If IsDesignMode = True Then Return "(LastName Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.LastName
        End Get
    End Property

    Public ReadOnly Property Contact2ID_LastName_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_LastName), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return strRef
        End Get
    End Property

    Public ReadOnly Property Contact2ID_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_LastName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_LastName = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' KnownAs holds up to 100 characters per its metadata, more than the three name parts above.
    ''' It is read independently of them and is not built from them here.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_KnownAs() As String
        Get
            If IsDesignMode = True Then Return "(KnownAs Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.KnownAs
        End Get
    End Property

    Public ReadOnly Property Contact2ID_KnownAs_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_KnownAs), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            Return strRef
        End Get
    End Property

    ''' <summary>
    ''' KnownAs is hidden in View mode only when its own value is empty. A contact with a first and
    ''' last name but no KnownAs still hides this field.
    ''' </summary>
    Public ReadOnly Property Contact2ID_KnownAs_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_KnownAs")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_KnownAs = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email and WorkEmail below are two separate columns, each capped at 100 characters. Both
    ''' getters pass the stored text through without any format check.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_Email() As String
        Get
            If IsDesignMode = True Then Return "(Email Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.Email
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Email_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_Email), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("Email", "Email")
            Return strRef
        End Get
    End Property

    ''' <summary>
    ''' Visibility of Email depends only on Email. A contact with just a WorkEmail shows that field
    ''' and hides this one in View mode.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Email")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_Email = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' WorkEmail has its own label key "WorkEmail" with the caption "Work Email", so a user hook
    ''' can rename it without affecting Email.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_WorkEmail() As String
        Get
            If IsDesignMode = True Then Return "(WorkEmail Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.WorkEmail
        End Get
    End Property

    Public ReadOnly Property Contact2ID_WorkEmail_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_WorkEmail), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return strRef
        End Get
    End Property

    Public ReadOnly Property Contact2ID_WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_WorkEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_WorkEmail = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' WebSiteURL has the largest limit in this file, at 256 characters. The value is returned as
    ''' stored, with no parsing of the address.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property Contact2ID_WebSiteURL() As String
        Get
            If IsDesignMode = True Then Return "(WebSiteURL Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.WebSiteURL
        End Get
    End Property

    Public ReadOnly Property Contact2ID_WebSiteURL_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_WebSiteURL), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            Return strRef
        End Get
    End Property

    Public ReadOnly Property Contact2ID_WebSiteURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_WebSiteURL")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_WebSiteURL = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LandLine1 and LandLine2, like Mobile1 and Mobile2, are independent columns with a
    ''' 20-character limit each. A blank LandLine2 hides only its own field in View mode and leaves
    ''' LandLine1 unaffected.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Contact2ID_LandLine1() As String
        Get
            If IsDesignMode = True Then Return "(LandLine1 Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.LandLine1
        End Get
    End Property

    Public ReadOnly Property Contact2ID_LandLine1_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_LandLine1), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return strRef
        End Get
    End Property

    Public ReadOnly Property Contact2ID_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_LandLine1")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_LandLine1 = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property Contact2ID_LandLine2() As String
        Get
            If IsDesignMode = True Then Return "(LandLine2 Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.LandLine2
        End Get
    End Property

    Public ReadOnly Property Contact2ID_LandLine2_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_LandLine2), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            Return strRef
        End Get
    End Property

    Public ReadOnly Property Contact2ID_LandLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_LandLine2")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_LandLine2 = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 follows the same read path as the land lines: Nothing when the lookup is missing,
    ''' otherwise the stored text.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Contact2ID_Mobile1() As String
        Get
            If IsDesignMode = True Then Return "(Mobile1 Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.Mobile1
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Mobile1_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_Mobile1), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return strRef
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Mobile1")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_Mobile1 = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile2 is paired with Mobile1 in the same way as the land lines. Each is shown or hidden on
    ''' its own value.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property Contact2ID_Mobile2() As String
        Get
            If IsDesignMode = True Then Return "(Mobile2 Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.Mobile2
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Mobile2_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_Mobile2), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            Return strRef
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Mobile2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Mobile2")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_Mobile2 = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AddressLine1, AddressLine2, Town and County each allow 50 characters per their metadata.
    ''' Each is read as a separate column, and no combined address is built here.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Contact2ID_AddressLine1() As String
        Get
            If IsDesignMode = True Then Return "(AddressLine1 Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Contact2ID_AddressLine1_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_AddressLine1), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return strRef
        End Get
    End Property

    Public ReadOnly Property Contact2ID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_AddressLine1")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_AddressLine1 = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Contact2ID_AddressLine2() As String
        Get
            If IsDesignMode = True Then Return "(AddressLine2 Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Contact2ID_AddressLine2_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_AddressLine2), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return strRef
        End Get
    End Property

    Public ReadOnly Property Contact2ID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_AddressLine2")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        ' An address with only a first line hides AddressLine2 in View mode. The
                        ' remaining address fields then appear without a blank row between them.
                        Return IIf(Contact2ID_AddressLine2 = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town is exposed on its own. Its visibility in View mode does not depend on the other address
    ''' fields being filled.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Contact2ID_Town() As String
        Get
            If IsDesignMode = True Then Return "(Town Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.Town
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Town_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_Town), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("Town", "Town")
            Return strRef
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Town")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_Town = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County is another 50-character column, with the same null and design-mode handling as the
    ''' other text fields.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Contact2ID_County() As String
        Get
            If IsDesignMode = True Then Return "(County Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.County
        End Get
    End Property

    Public ReadOnly Property Contact2ID_County_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_County), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("County", "County")
            Return strRef
        End Get
    End Property

    Public ReadOnly Property Contact2ID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_County")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_County = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PostCode is limited to 10 characters by its metadata. The value is passed through as stored,
    ''' with no reformatting.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Contact2ID_PostCode() As String
        Get
            If IsDesignMode = True Then Return "(PostCode Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.PostCode
        End Get
    End Property

    Public ReadOnly Property Contact2ID_PostCode_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_PostCode), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return strRef
        End Get
    End Property

    Public ReadOnly Property Contact2ID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_PostCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_PostCode = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CountryCode is limited to 3 characters. The code is returned as stored, and no country name
    ''' is looked up from it here.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property Contact2ID_CountryCode() As String
        Get
            If IsDesignMode = True Then Return "(CountryCode Value)"
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.CountryCode
        End Get
    End Property

    Public ReadOnly Property Contact2ID_CountryCode_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_CountryCode), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            Return strRef
        End Get
    End Property

    Public ReadOnly Property Contact2ID_CountryCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_CountryCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        Return IIf(Contact2ID_CountryCode = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CreatedDate is the only Date column here, and its empty cases differ from those of the
    ''' strings. Because Date is a value type, Nothing becomes Date.MinValue rather than a null
    ''' reference.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property Contact2ID_CreatedDate() As Date
        Get
            ' CDate converts this literal under the current culture's settings each time the
            ' designer reads the property. The result is only a designer sample and is never read
            ' from the lookup.
            If IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' Nothing converted to Date is Date.MinValue. The _Visible check below treats that
            ' value as absent.
            If Me.Contact2ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact2ID_ContactLK.CreatedDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for CreatedDate. A user hook through UserGetFormattedValue can supply the text,
    ''' keyed by the property name through NameOf; otherwise a fixed pattern is applied.
    ''' </summary>
    Public ReadOnly Property Contact2ID_CreatedDate_Formatted() As String
        Get
            Dim strRefVal As String = ""
            ' The pattern gives a two-digit day, an abbreviated month name and a two-digit year
            ' joined by hyphens. CurrentUICulture is the format provider, so the month
            ' abbreviation follows the UI language. With no linked contact, Date.MinValue is
            ' formatted in this pattern rather than returning an empty string.
            If Me.UserGetFormattedValue(NameOf(Contact2ID_CreatedDate), strRefVal) = False Then strRefVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_CreatedDate)
            Return strRefVal
        End Get
    End Property

    Public ReadOnly Property Contact2ID_CreatedDate_Label() As String
        Get
            Dim strRef As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_CreatedDate), strRef) = False Then strRef = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            Return strRef
        End Get
    End Property

    ''' <summary>
    ''' Visibility for CreatedDate uses the value getter, not the _Formatted text. A user formatting
    ''' hook therefore has no effect on whether the field is shown.
    ''' </summary>
    Public ReadOnly Property Contact2ID_CreatedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_CreatedDate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = DataAccessEnum.FormModeEnum.View Then
                        ' Comparing a Date with Nothing compares it with Date.MinValue. In View
                        ' mode the field hides when the lookup is missing, and also for any stored
                        ' value equal to that minimum, because the two cases cannot be told apart
                        ' here.
                        Return IIf(Contact2ID_CreatedDate = Nothing, False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

End Class
