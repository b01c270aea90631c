' Exposes fields of two related contact lookups, ContactID_ContactLK and SignedBy_ContactLK, as
' read-only view-model properties, and each field has a matching _Label and _Visible property. A
' value getter returns a fixed placeholder when Bootstrapper.IsDesignMode is set. Otherwise it
' reads the lookup through a null-conditional, so a missing lookup yields Nothing, 0 or False
' rather than an exception. A label getter gives UserGetLabelDsc the first chance to supply the
' text and falls back to XperiosLanguage.GetLanguageString with the field key and an English
' default. A visibility getter asks UserCodeCheckVisibility first; only when that returns
' Notspecified does it hide empty values while ViewMode is View.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class SLAViewModel


    ''' <summary>
    ''' Retrieves the ContactID AccountNo
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property ContactID_AccountNo As String
        Get
            ' Design mode is tested first, so the lookup is never read there. The placeholder
            ' string is non-empty, so the View-mode emptiness test in ContactID_AccountNo_Visible
            ' never hides this field in design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            Else
                ' The ?. operator yields Nothing when ContactID_ContactLK is Nothing, so the
                ' property returns Nothing instead of throwing. Anything reading it must accept
                ' Nothing as well as an empty string.
                Return Me.ContactID_ContactLK?.AccountNo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read: nothing caches the label, so each binding or call repeats the
    ''' UserGetLabelDsc and language lookups.
    ''' </summary>
    Public ReadOnly Property ContactID_AccountNo_Label As String
        Get
            ' Starts empty, so if UserGetLabelDsc returns True without filling s, the label comes
            ' back as an empty string rather than Nothing.
            Dim s As String = ""
            ' UserGetLabelDsc is keyed by the full property name ContactID_AccountNo. Only a False
            ' result falls through to the language lookup, which uses the bare field name
            ' AccountNo with "Account No" as its default text.
            If Not UserGetLabelDsc("ContactID_AccountNo", s) Then
                s = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility reads ContactID_AccountNo, so it inherits that getter's design-mode and
    ''' missing-lookup behaviour.
    ''' </summary>
    Public ReadOnly Property ContactID_AccountNo_Visible As Boolean
        Get
            ' The user-code result wins outright. Hide and Show decide the answer without looking
            ' at the value or the view mode, so Show can force an empty field to appear even in
            ' View mode.
            Select Case UserCodeCheckVisibility("ContactID_AccountNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Only View mode applies the emptiness rule. Any other ViewMode passes through
                    ' the empty Case Else to the Return True below, so empty fields stay visible
                    ' in every other mode.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.ContactID_AccountNo
                            ' In VB, comparing a String to "" with = treats Nothing as equal to
                            ' the empty string. The field is therefore hidden both when the lookup
                            ' is missing and when AccountNo is blank.
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    ' A CheckVisibilityEnum value outside Hide, Show and Notspecified lands here
                    ' and hides the field.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the ContactID CustomerNo
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property ContactID_CustomerNo As Integer
        Get
            ' Design mode returns 1 rather than 0, so the zero test in
            ' ContactID_CustomerNo_Visible does not hide the field in design mode.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' If(..., 0) turns the Nothing from the null-conditional into 0. With no
                ' ContactID_ContactLK the property reads 0, the same as a stored CustomerNo of 0,
                ' and this getter cannot tell the two apart.
                Return If(Me.ContactID_ContactLK?.CustomerNo, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerNo_Label As String
        Get
            Dim s As String = ""
            ' The override key is ContactID_CustomerNo. The language fallback uses CustomerNo with
            ' the default "Customer No".
            If Not UserGetLabelDsc("ContactID_CustomerNo", s) Then
                s = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.ContactID_CustomerNo
                            ' Zero is the empty marker for this Integer field. A missing lookup (0
                            ' via the If above) or a stored 0 hides it in View mode, while 1 or
                            ' any other non-zero number keeps it visible.
                            If lVal = 0 Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the ContactID SchoolArea
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ContactID_SchoolArea As Guid?
        Get
            ' Design mode returns a fixed parsed Guid that is not Nothing, so the Is Nothing test
            ' in ContactID_SchoolArea_Visible does not hide the field in design mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns the Guid? directly. Nothing here means either there is no
                ' ContactID_ContactLK or it has no SchoolArea.
                Return Me.ContactID_ContactLK?.SchoolArea
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArea_Label As String
        Get
            Dim s As String = ""
            ' The language key is SchoolArea and the default is "School Area". The override key
            ' keeps the ContactID_ prefix.
            If Not UserGetLabelDsc("ContactID_SchoolArea", s) Then
                s = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArea")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.ContactID_SchoolArea
                            ' Nullable Guids use Is Nothing as the emptiness test rather than a
                            ' comparison with "". Any Guid that has a value counts as present and
                            ' stays visible.
                            If lVal Is Nothing Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the ContactID CentreArea
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ContactID_CentreArea As Guid?
        Get
            ' Same design-mode placeholder as ContactID_SchoolArea, so both area fields stay
            ' visible together in design mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The area properties all read ContactID_ContactLK. One missing lookup makes
                ' SchoolArea, CentreArea and TeacherArea all Nothing at once, and all three hide
                ' together in View mode.
                Return Me.ContactID_ContactLK?.CentreArea
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArea_Label As String
        Get
            Dim s As String = ""
            ' The fallback key is CentreArea with the default "Centre Area". A UserGetLabelDsc
            ' override registered under ContactID_CentreArea replaces both.
            If Not UserGetLabelDsc("ContactID_CentreArea", s) Then
                s = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArea")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.ContactID_CentreArea
                            ' CentreArea of Nothing hides the field in View mode only. In any
                            ' other mode the empty Case Else lets it reach Return True.
                            If lVal Is Nothing Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the ContactID TeacherArea
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ContactID_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing results either from a missing ContactID_ContactLK or from TeacherArea
                ' itself being Nothing, and the visibility check treats both the same.
                Return Me.ContactID_ContactLK?.TeacherArea
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ContactID_TeacherArea", s) Then
                ' The language key is TeacherArea with the default "Teacher Area".
                s = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArea")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.ContactID_TeacherArea
                            ' Same Is Nothing rule as the other Guid? area fields. A user-code
                            ' Show still overrides it and displays an empty TeacherArea.
                            If lVal Is Nothing Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the ContactID SchoolName
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property ContactID_SchoolName As String
        Get
            ' The placeholder "(SchoolName Value)" keeps the string non-empty, so the View-mode
            ' test does not hide the field in design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            Else
                ' Reads the same ContactID_ContactLK as AccountNo. A missing lookup gives Nothing
                ' here too.
                Return Me.ContactID_ContactLK?.SchoolName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ContactID_SchoolName", s) Then
                ' The fallback key is SchoolName with the default "School Name".
                s = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.ContactID_SchoolName
                            ' A SchoolName of Nothing or "" hides the field in View mode. Any
                            ' non-empty name, even a single space, compares unequal to "" and
                            ' stays visible.
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SignedBy ContactName
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property SignedBy_ContactName As String
        Get
            ' From here on every property uses the second lookup, SignedBy_ContactLK, and its
            ' placeholders follow the "(Field Value)" pattern.
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                ' SignedBy_ContactLK is independent of ContactID_ContactLK. The signer fields can
                ' be present while the ContactID fields are all Nothing, and the reverse.
                Return Me.SignedBy_ContactLK?.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property SignedBy_ContactName_Label As String
        Get
            Dim s As String = ""
            ' The override key carries the SignedBy_ prefix, but the language key is the bare
            ' ContactName. A UserGetLabelDsc override therefore targets only this property, while
            ' the language entry is looked up by the shared ContactName key.
            If Not UserGetLabelDsc("SignedBy_ContactName", s) Then
                s = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SignedBy_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_ContactName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.SignedBy_ContactName
                            ' A missing SignedBy_ContactLK makes this Nothing, which equals "" in
                            ' VB, so the signer name is hidden in View mode.
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SignedBy Individual
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property SignedBy_Individual As Boolean
        Get
            ' Design mode returns False, the same value a missing lookup produces below.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Nothing from a missing SignedBy_ContactLK collapses to False, so an absent
                ' signer reads the same as a signer whose Individual is False.
                Return If(Me.SignedBy_ContactLK?.Individual, False)
            End If
        End Get
    End Property

    Public ReadOnly Property SignedBy_Individual_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SignedBy_Individual", s) Then
                ' The key and the default text are both "Individual".
                s = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SignedBy_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_Individual")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The View branch has no emptiness test here. With no user-code preference
                    ' this field is shown in every view mode, whether the value is True or False.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SignedBy Title
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property SignedBy_Title As String
        Get
            ' The design-mode placeholder is longer than the MaxLength of 10 given in the VSEditor
            ' attribute. Nothing in this getter enforces that length.
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                ' Returns Nothing when there is no signer lookup, and otherwise Title exactly as
                ' stored, untrimmed.
                Return Me.SignedBy_ContactLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property SignedBy_Title_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SignedBy_Title", s) Then
                ' The language key and the default text are both "Title". Only a UserGetLabelDsc
                ' override under SignedBy_Title changes it.
                s = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SignedBy_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_Title")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.SignedBy_Title
                            ' A Title of Nothing (no signer lookup) or "" hides the field in View
                            ' mode. A whitespace-only title such as " " does not equal "" and
                            ' stays visible.
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SignedBy FirstName
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property SignedBy_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode skips SignedBy_ContactLK entirely, so it returns the placeholder
                ' even when no signer is loaded.
                Return "(FirstName Value)"
            Else
                ' Nothing here comes only from a missing SignedBy_ContactLK or a FirstName that is
                ' itself Nothing.
                Return Me.SignedBy_ContactLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property SignedBy_FirstName_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SignedBy_FirstName", s) Then
                ' The fallback key is FirstName with the default "First Name".
                s = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SignedBy_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.SignedBy_FirstName
                            ' For example, a FirstName of "A" is visible in View mode, while
                            ' Nothing or "" hides it. Other modes show it either way.
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SignedBy MiddleName
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property SignedBy_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            Else
                ' Name parts are read separately, so each can be Nothing on its own while the
                ' others have values.
                Return Me.SignedBy_ContactLK?.MiddleName
            End If
        End Get
    End Property

    Public ReadOnly Property SignedBy_MiddleName_Label As String
        Get
            Dim s As String = ""
            ' The fallback key is MiddleName with the default "Middle Name".
            If Not UserGetLabelDsc("SignedBy_MiddleName", s) Then
                s = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SignedBy_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_MiddleName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.SignedBy_MiddleName
                            ' When SignedBy_ContactLK is present but MiddleName is empty, only
                            ' this field hides in View mode. FirstName and LastName decide their
                            ' visibility independently.
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SignedBy LastName
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property SignedBy_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                ' Returns Nothing when the signer lookup is absent, the same as the other
                ' SignedBy_ string fields.
                Return Me.SignedBy_ContactLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property SignedBy_LastName_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SignedBy_LastName", s) Then
                ' The fallback key is LastName with the default "Last Name".
                s = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SignedBy_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.SignedBy_LastName
                            ' A blank LastName hides the field in View mode unless
                            ' UserCodeCheckVisibility returns Show for SignedBy_LastName.
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SignedBy KnownAs
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property SignedBy_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            Else
                ' KnownAs is returned as stored. This getter does not fall back to FirstName or
                ' any other name part when it is empty.
                Return Me.SignedBy_ContactLK?.KnownAs
            End If
        End Get
    End Property

    Public ReadOnly Property SignedBy_KnownAs_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SignedBy_KnownAs", s) Then
                ' The fallback key is KnownAs with the default "Known As".
                s = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SignedBy_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_KnownAs")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.SignedBy_KnownAs
                            ' An empty KnownAs hides only this field in View mode. The other name
                            ' fields are unaffected.
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SignedBy Email
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property SignedBy_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                ' Email and WorkEmail are separate fields on the same lookup, and neither falls
                ' back to the other here.
                Return Me.SignedBy_ContactLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property SignedBy_Email_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SignedBy_Email", s) Then
                ' The key and the default text are both "Email".
                s = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SignedBy_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_Email")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.SignedBy_Email
                            ' A missing Email hides the field in View mode even when WorkEmail has
                            ' a value, because each visibility getter checks only its own value.
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SignedBy WorkEmail
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property SignedBy_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            Else
                ' Returns Nothing when SignedBy_ContactLK is Nothing.
                Return Me.SignedBy_ContactLK?.WorkEmail
            End If
        End Get
    End Property

    Public ReadOnly Property SignedBy_WorkEmail_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SignedBy_WorkEmail", s) Then
                ' The fallback key is WorkEmail with the default "Work Email".
                s = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SignedBy_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_WorkEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.SignedBy_WorkEmail
                            ' WorkEmail visibility is independent of Email, so either can show
                            ' alone in View mode.
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SignedBy WebSiteURL
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property SignedBy_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            Else
                ' The URL string is returned as stored. This getter does not validate or format
                ' it.
                Return Me.SignedBy_ContactLK?.WebSiteURL
            End If
        End Get
    End Property

    Public ReadOnly Property SignedBy_WebSiteURL_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SignedBy_WebSiteURL", s) Then
                ' The fallback key is WebSiteURL with the default "Web Site URL".
                s = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SignedBy_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_WebSiteURL")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.SignedBy_WebSiteURL
                            ' An empty WebSiteURL hides the field in View mode. In any other mode
                            ' the field shows empty unless user code returns Hide.
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SignedBy LandLine1
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property SignedBy_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                ' Each numbered phone field maps to its own lookup member, so LandLine1 and
                ' LandLine2 can be filled independently.
                Return Me.SignedBy_ContactLK?.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property SignedBy_LandLine1_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SignedBy_LandLine1", s) Then
                s = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SignedBy_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_LandLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.SignedBy_LandLine1
                            ' With LandLine1 blank and LandLine2 filled, View mode hides this
                            ' field and shows LandLine2. The order of the two fields does not
                            ' matter to either check.
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SignedBy LandLine2
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property SignedBy_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            Else
                ' Returns Nothing when there is no signer lookup, which hides the field in View
                ' mode.
                Return Me.SignedBy_ContactLK?.LandLine2
            End If
        End Get
    End Property

    Public ReadOnly Property SignedBy_LandLine2_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SignedBy_LandLine2", s) Then
                s = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SignedBy_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_LandLine2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.SignedBy_LandLine2
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SignedBy Mobile1
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property SignedBy_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                ' Returns the stored Mobile1 string as it is, or Nothing when SignedBy_ContactLK
                ' is Nothing.
                Return Me.SignedBy_ContactLK?.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property SignedBy_Mobile1_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SignedBy_Mobile1", s) Then
                ' The fallback key is Mobile1 with the default "Mobile 1".
                s = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SignedBy_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_Mobile1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.SignedBy_Mobile1
                            ' An empty Mobile1 hides the field in View mode regardless of whether
                            ' Mobile2 or the land lines have values.
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SignedBy Mobile2
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property SignedBy_Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile2 Value)"
            Else
                ' Mobile2 reads its own lookup member. Its value is not derived from Mobile1.
                Return Me.SignedBy_ContactLK?.Mobile2
            End If
        End Get
    End Property

    Public ReadOnly Property SignedBy_Mobile2_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SignedBy_Mobile2", s) Then
                ' The fallback key is Mobile2 with the default "Mobile 2".
                s = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SignedBy_Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_Mobile2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.SignedBy_Mobile2
                            ' A Mobile2 of Nothing or "" hides the field in View mode. A user-code
                            ' Hide hides it in every mode, even when a number is present.
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SignedBy AddressLine1
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property SignedBy_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder "(AddressLine1 Value)" is non-empty, so the field
                ' stays visible in design mode under the View-mode rule.
                Return "(AddressLine1 Value)"
            Else
                ' Only the first address line is exposed by these properties, read from
                ' SignedBy_ContactLK like the other signer fields.
                Return Me.SignedBy_ContactLK?.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property SignedBy_AddressLine1_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SignedBy_AddressLine1", s) Then
                s = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SignedBy_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_AddressLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Dim lVal = Me.SignedBy_AddressLine1
                            ' A blank AddressLine1 hides the field in View mode. Whitespace is not
                            ' trimmed before the comparison with "", so a line containing only
                            ' spaces still shows.
                            If lVal = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
