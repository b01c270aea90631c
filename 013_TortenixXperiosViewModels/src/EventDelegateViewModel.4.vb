' Exposes the booker contact's fields as read-only properties of EventDelegateViewModel, each
' built as a trio of value, label and visibility getters. Value getters read from Booker_ContactLK
' through null-conditional access, so a missing contact yields Nothing, False or a default date,
' and in design mode they return fixed placeholders instead. Label getters first ask
' UserGetLabelDsc for an override and otherwise fall back to XperiosLanguage.GetLanguageString
' with a key and an English default. Visibility getters let UserCodeCheckVisibility decide first
' and, when it has no opinion, hide empty values only in View_Load by calling the matching value
' getter. Nothing is cached here; every getter recomputes from Booker_ContactLK, ViewMode and the
' user hooks on each read.
Imports Tortenix.Xperios.Core

Partial Public Class EventDelegateViewModel

#Region "Booker/Contact"

    ''' <summary>
    ''' The attribute carries the table name, the column name and a MaxLength of 100. The getter
    ''' below never checks length itself, so the limit has effect only where the attribute is read.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Booker_ContactName As String
        Get
            ' The placeholder gives the designer visible text. Because it is non-empty, the
            ' View_Load branch of Booker_ContactName_Visible also shows the field at design time.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            ' The ?. operator returns Nothing instead of throwing when no booker contact is
            ' loaded. The visibility getter then treats that Nothing as an empty string.
            Return Me.Booker_ContactLK?.ContactName
        End Get
    End Property
    ''' <summary>
    ''' The override key is the full property name ("Booker_ContactName"), while the language key is
    ''' the bare column name ("ContactName"). A user override can therefore target this one label
    ''' without changing every label that shares the language key.
    ''' </summary>
    Public ReadOnly Property Booker_ContactName_Label As String
        Get
            ' Result starts as "" and is handed to UserGetLabelDsc. It is returned as it then
            ' stands only when that call reports True.
            Dim Result = ""
            ' The language lookup runs only when no override is reported. Its second argument,
            ' "Contact Name", is the English default text for the key "ContactName".
            If (Not Me.UserGetLabelDsc("Booker_ContactName", Result)) Then Result = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Each read calls UserCodeCheckVisibility and, in View_Load, the value getter again, so the
    ''' cost of both is paid every time a binding asks.
    ''' </summary>
    Public ReadOnly Property Booker_ContactName_Visible As Boolean
        Get
            ' The explicit user decision wins outright. ViewMode is consulted only when the
            ' decision is Notspecified.
            Select Case Me.UserCodeCheckVisibility("Booker_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user decision, the rule depends on the mode. View_Load hides empty
                ' values, and every other mode shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' VB string "=" treats Nothing as equal to "", so a missing contact hides
                        ' the field here as well. For example, a ContactName of "" or Nothing
                        ' gives False, while a single space " " is not equal to "" and gives True.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_ContactName = "", False, True) 'Don't show it if we don't have a value.
                        ' Outside View_Load the field is shown even when its value is empty or the
                        ' contact is missing.
                        Case Else : Return True
                    End Select
            End Select
            ' This is reached only if UserCodeCheckVisibility returns a value other than the three
            ' handled cases. Such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' No MaxLength is given here, unlike the string columns.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Booker_Individual As Boolean
        Get
            ' Design mode reports False, so the designer shows an unticked value rather than a
            ' placeholder.
            If Bootstrapper.IsDesignMode Then Return False
            ' The ?. yields a nullable result, and If(..., False) turns a missing contact into
            ' False. The getter therefore cannot tell "no contact" apart from "not individual".
            Return If(Me.Booker_ContactLK?.Individual, False)
        End Get
    End Property
    Public ReadOnly Property Booker_Individual_Label As String
        Get
            Dim Result = ""
            ' The language key and the default text are the same word here, so an untranslated
            ' label reads exactly "Individual".
            If (Not Me.UserGetLabelDsc("Booker_Individual", Result)) Then Result = XperiosLanguage.GetLanguageString("Individual", "Individual")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_Individual_Visible As Boolean
        Get
            ' Same ordering as the string fields: Hide and Show from user code are final.
            Select Case Me.UserCodeCheckVisibility("Booker_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else exists, so Notspecified always shows this field, even in
                    ' View_Load. A False value is never treated as empty the way "" is for the
                    ' string fields.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            ' As with the other trios, this hides the field only for an unhandled visibility
            ' value.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Title has the shortest MaxLength among the name fields, 10 against 30 for FirstName,
    ''' MiddleName and LastName.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Booker_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            ' Returns Nothing when no booker contact is loaded. The matching Visible getter hides
            ' that in View_Load.
            Return Me.Booker_ContactLK?.Title
        End Get
    End Property
    Public ReadOnly Property Booker_Title_Label As String
        Get
            Dim Result = ""
            If (Not Me.UserGetLabelDsc("Booker_Title", Result)) Then Result = XperiosLanguage.GetLanguageString("Title", "Title")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Booker_Title is re-read here, so in design mode the placeholder "(Title
                        ' Value)" keeps the field visible.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_Title = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' FirstName, MiddleName and LastName each carry MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Booker_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return Me.Booker_ContactLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property Booker_FirstName_Label As String
        Get
            Dim Result = ""
            ' The default text inserts a space ("First Name"), while the key keeps the column
            ' spelling ("FirstName").
            If (Not Me.UserGetLabelDsc("Booker_FirstName", Result)) Then Result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Each name part is judged on its own. A booker with a first name but no
                        ' middle name shows FirstName and hides MiddleName in View_Load.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_FirstName = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Booker_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MiddleName Value)"
            ' A missing contact and a contact with no middle name both give a value that equals ""
            ' under VB comparison.
            Return Me.Booker_ContactLK?.MiddleName
        End Get
    End Property
    Public ReadOnly Property Booker_MiddleName_Label As String
        Get
            Dim Result = ""
            If (Not Me.UserGetLabelDsc("Booker_MiddleName", Result)) Then Result = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_MiddleName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' The rule is the same as for the other name parts. Only an empty or
                        ' missing MiddleName hides it, and only in View_Load.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_MiddleName = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Booker_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            ' Returns Nothing when Booker_ContactLK is Nothing, matching the other string value
            ' getters.
            Return Me.Booker_ContactLK?.LastName
        End Get
    End Property
    Public ReadOnly Property Booker_LastName_Label As String
        Get
            Dim Result = ""
            If (Not Me.UserGetLabelDsc("Booker_LastName", Result)) Then Result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' A last name of "" hides this field in View_Load even if the other name
                        ' parts are shown.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_LastName = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength is 100, the same as ContactName and both email fields.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property Booker_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(KnownAs Value)"
            Return Me.Booker_ContactLK?.KnownAs
        End Get
    End Property
    Public ReadOnly Property Booker_KnownAs_Label As String
        Get
            Dim Result = ""
            ' The label default is "Known As", looked up under the key "KnownAs".
            If (Not Me.UserGetLabelDsc("Booker_KnownAs", Result)) Then Result = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_KnownAs_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' The usual View_Load rule applies: the field hides on an empty string or
                        ' a missing contact.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_KnownAs = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Email and WorkEmail are separate columns with separate trios, so either can be hidden while
    ''' the other shows.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Booker_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Me.Booker_ContactLK?.Email
        End Get
    End Property
    Public ReadOnly Property Booker_Email_Label As String
        Get
            Dim Result = ""
            ' The override key is "Booker_Email". Any user label registered under plain "Email"
            ' would not match it.
            If (Not Me.UserGetLabelDsc("Booker_Email", Result)) Then Result = XperiosLanguage.GetLanguageString("Email", "Email")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In View_Load the field is hidden when the booker has no Email,
                        ' regardless of WorkEmail.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_Email = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Booker_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            ' The value is returned as stored. No email formatting or validation is applied here.
            Return Me.Booker_ContactLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property Booker_WorkEmail_Label As String
        Get
            Dim Result = ""
            ' The default text is "Work Email" for the key "WorkEmail".
            If (Not Me.UserGetLabelDsc("Booker_WorkEmail", Result)) Then Result = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_WorkEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_WorkEmail = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 256 is the largest limit in this region.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property Booker_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"
            ' The URL string is passed through unchanged, or Nothing without a contact.
            Return Me.Booker_ContactLK?.WebSiteURL
        End Get
    End Property
    Public ReadOnly Property Booker_WebSiteURL_Label As String
        Get
            Dim Result = ""
            ' The default text spells out "Web Site URL" for the key "WebSiteURL".
            If (Not Me.UserGetLabelDsc("Booker_WebSiteURL", Result)) Then Result = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_WebSiteURL_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_WebSiteURL = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The phone columns LandLine1, LandLine2, Mobile1 and Mobile2 each carry MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return Me.Booker_ContactLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine1_Label As String
        Get
            Dim Result = ""
            If (Not Me.UserGetLabelDsc("Booker_LandLine1", Result)) Then Result = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Each phone slot is judged separately, so a booker with only LandLine1
                        ' filled shows that slot and hides LandLine2 in View_Load.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_LandLine1 = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine2 Value)"
            Return Me.Booker_ContactLK?.LandLine2
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine2_Label As String
        Get
            Dim Result = ""
            ' The override key "Booker_LandLine2" differs from "Booker_LandLine1", so each slot
            ' can be relabelled on its own.
            If (Not Me.UserGetLabelDsc("Booker_LandLine2", Result)) Then Result = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Same View_Load rule: an empty LandLine2 hides this field only.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_LandLine2 = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            ' Returns the stored string, or Nothing when no booker contact is loaded.
            Return Me.Booker_ContactLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property Booker_Mobile1_Label As String
        Get
            Dim Result = ""
            ' The default text is "Mobile 1" for the key "Mobile1".
            If (Not Me.UserGetLabelDsc("Booker_Mobile1", Result)) Then Result = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' A blank Mobile1 is hidden in View_Load. In every other mode it is shown.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_Mobile1 = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile2 Value)"
            Return Me.Booker_ContactLK?.Mobile2
        End Get
    End Property
    Public ReadOnly Property Booker_Mobile2_Label As String
        Get
            Dim Result = ""
            ' The default text is "Mobile 2" for the key "Mobile2".
            If (Not Me.UserGetLabelDsc("Booker_Mobile2", Result)) Then Result = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_Mobile2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' This mirrors Mobile1: only an empty or missing Mobile2 hides it, and
                        ' only in View_Load.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_Mobile2 = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AddressLine1, AddressLine2, Town and County each carry MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return Me.Booker_ContactLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine1_Label As String
        Get
            Dim Result = ""
            If (Not Me.UserGetLabelDsc("Booker_AddressLine1", Result)) Then Result = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Each address part is tested on its own, so a partial address shows only
                        ' its filled lines in View_Load.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_AddressLine1 = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            ' A missing contact gives Nothing for every address part at once, so all of them hide
            ' in View_Load.
            Return Me.Booker_ContactLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine2_Label As String
        Get
            Dim Result = ""
            If (Not Me.UserGetLabelDsc("Booker_AddressLine2", Result)) Then Result = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' An AddressLine2 of "" hides only this line in View_Load.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_AddressLine2 = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Booker_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            ' Returns the stored town string, or Nothing when no contact is loaded.
            Return Me.Booker_ContactLK?.Town
        End Get
    End Property
    Public ReadOnly Property Booker_Town_Label As String
        Get
            Dim Result = ""
            If (Not Me.UserGetLabelDsc("Booker_Town", Result)) Then Result = XperiosLanguage.GetLanguageString("Town", "Town")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' The standard View_Load rule applies to Town: it hides on an empty or
                        ' missing value.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_Town = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Booker_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            ' Returns the stored county string, or Nothing when no contact is loaded.
            Return Me.Booker_ContactLK?.County
        End Get
    End Property
    Public ReadOnly Property Booker_County_Label As String
        Get
            Dim Result = ""
            If (Not Me.UserGetLabelDsc("Booker_County", Result)) Then Result = XperiosLanguage.GetLanguageString("County", "County")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' An empty County hides in View_Load, while a County of " " still shows
                        ' because it does not equal "".
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_County = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' PostCode carries MaxLength 10.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Booker_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Me.Booker_ContactLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property Booker_PostCode_Label As String
        Get
            Dim Result = ""
            ' The default text is "Post Code" for the key "PostCode".
            If (Not Me.UserGetLabelDsc("Booker_PostCode", Result)) Then Result = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' The standard View_Load rule applies: the field hides on an empty or
                        ' missing post code.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_PostCode = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 3 is the smallest limit in this region.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property Booker_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
            ' The code string is returned as stored. It is not looked up or converted to a name
            ' here.
            Return Me.Booker_ContactLK?.CountryCode
        End Get
    End Property
    Public ReadOnly Property Booker_CountryCode_Label As String
        Get
            Dim Result = ""
            ' The default text is "Country Code" for the key "CountryCode".
            If (Not Me.UserGetLabelDsc("Booker_CountryCode", Result)) Then Result = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_CountryCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' A missing contact or an empty CountryCode hides the field in View_Load.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_CountryCode = "", False, True) 'Don't show it if we don't have a value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is a non-nullable Date, unlike Booker_ActiveToDate below.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property Booker_CreatedDate As Date
        Get
            ' VB converts the string literal to a Date on return, so design mode always has a
            ' non-default date. That keeps Booker_CreatedDate_Visible true and the formatted text
            ' non-empty.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' If(..., New Date) replaces a missing contact with the default Date (1 January 0001
            ' at midnight). Booker_CreatedDate_Visible tests for that value.
            Return If(Me.Booker_ContactLK?.CreatedDate, New Date)
        End Get
    End Property
    ''' <summary>
    ''' The formatted text is computed on each read from Booker_CreatedDate. It never updates the
    ''' date.
    ''' </summary>
    Public ReadOnly Property Booker_CreatedDate_Formatted As String
        Get
            Dim Result = ""
            ' For example, 5 March 2024 renders as "05-Mar-24" under an English UI culture.
            ' The month abbreviation follows CurrentUICulture, not CurrentCulture. The
            ' two-digit year makes 1999 and 2099 both end in "-99". With no booker contact the
            ' value stays empty.
            If Bootstrapper.IsDesignMode OrElse Me.Booker_ContactLK IsNot Nothing Then
                ' A user formatter registered under "Booker_CreatedDate" takes precedence. Only
                ' when none reports True is the date formatted with CurrentUICulture and read
                ' through Booker_CreatedDate.
                If (Not Me.UserGetFormattedValue("Booker_CreatedDate", Result)) Then Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Booker_CreatedDate)
            End If
            ' The result stays "" when a contact is absent outside design mode, because the block
            ' above is then skipped entirely.
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_CreatedDate_Label As String
        Get
            Dim Result = ""
            ' The default text is "Created Date" for the key "CreatedDate".
            If (Not Me.UserGetLabelDsc("Booker_CreatedDate", Result)) Then Result = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Booker_CreatedDate_Visible As Boolean
        Get
            ' The user decision again overrides everything, including the default-date test below.
            Select Case Me.UserCodeCheckVisibility("Booker_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' For a Date, Nothing means the default Date, so a missing contact hides
                        ' the field in View_Load. A contact whose CreatedDate itself equals that
                        ' default value is hidden the same way.
                        Case TortenixCoreEnums.DataProxy_SPGet_CallModes_Enum.View_Load : Return If(Me.Booker_CreatedDate = Nothing, False, True) 'Don't show it if we don't have a value.
                        ' In other modes the field shows even when it holds the default date.
                        ' Booker_CreatedDate_Formatted still stays "" without a contact.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is declared as Date?, so the absence of a value survives to callers instead of being
    ''' replaced by a default.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property Booker_ActiveToDate As Date?
        Get
            ' The string literal is converted to Date? on return, giving the designer a fixed
            ' non-Nothing date.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' The result is Nothing both when no contact is loaded and when the contact has no
            ' ActiveToDate. Callers cannot tell the two apart from this value alone.
            Return Me.Booker_ContactLK?.ActiveToDate
        End Get
    End Property

#End Region

End Class
