' Exposes the fields of the contact who completed a task as read-only, display-ready properties,
' grouped per field into a value getter plus label, visibility and sometimes formatted getters.
' Every value getter returns a fixed placeholder in design mode and otherwise reads the contact
' through CompletedByContactID_ContactLK on each call, returning a type-dependent empty value when
' there is none. The label, formatted and visibility getters first ask a per-field user hook,
' keyed by the prefixed field name, and fall back to built-in behaviour only when the hook
' declines. In the Normal_2 view with no hook decision, visibility is decided by calling the
' matching value getter, so the lookup runs again there. No fields are declared in this part of
' the class, so each getter computes its result afresh from the lookup, the hooks and the view
' mode.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TaskItemViewModel



    ''' <summary>
    ''' Each contact field is exposed as a read-only value plus a _Label and a _Visible property,
    ''' and the dates and the category add a _Formatted text. All values are read through
    ''' CompletedByContactID_ContactLK, so a task with no completing contact yields Nothing for
    ''' every field.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property CompletedByContactID_Notes() As String
        Get
            ' In design mode a fixed placeholder is returned without touching the lookup, so the
            ' designer shows text even though no contact is loaded. Being non-empty, the
            ' placeholder also keeps the field visible in normal view.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Notes Value)"
            End If
            ' The lookup is read once into a local so that the Nothing check and the field access
            ' use the same object. The getter still evaluates the lookup on every call, and the
            ' Normal_2 visibility check adds one more call.
            Dim item As LKContactViewModel    = Me.CompletedByContactID_ContactLK
            ' With no linked contact this String is Nothing, which compares equal to "" in the
            ' visibility check, so the field is hidden in normal view.
            If (item Is Nothing) Then
                Return Nothing
            End If
            ' A linked contact whose Notes is Nothing or empty passes that value through
            ' unchanged, so this result alone cannot tell such a contact apart from a task with no
            ' completing contact.
            Return item.Notes
        End Get 
    End Property

    ''' <summary>
    ''' The hook key carries the CompletedByContactID_ prefix, so a user override applies to this
    ''' screen field only. The language lookup uses the bare column name, with the English text as
    ''' its default.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_Notes_Label() As String
        Get
            Dim retval As String = ""
            ' retval starts as "" and is kept only when the hook reports True. When it reports
            ' False, the translated default replaces it.
            If UserGetLabelDsc("CompletedByContactID_Notes", retval) = False Then
                ' Reached only when the hook returns False. Any text the hook may have written
                ' into retval before declining is overwritten by this assignment, so a declining
                ' hook cannot partly change the label.
                retval = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            ' If the hook reports True without filling retval, the label comes back as the initial
            ' empty string rather than the translated default.
            Return retval
        End Get 
    End Property

    ''' <summary>
    ''' Visibility order: an explicit Hide or Show from the user hook wins, NotSpecified falls back
    ''' to the view mode, and any other result hides the field.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_Notes_Visible() As Boolean
        Get 
            ' The hook is consulted before any value is read, so a Hide or Show decision never
            ' evaluates the Notes getter or the contact lookup.
            Select Case UserCodeCheckVisibility("CompletedByContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    ' Only the Normal_2 view drops empty fields. Every other view mode shows the
                    ' field even when it has no value.
                    If Me.ViewMode = TortenixCoreEnums.ViewMode_Use.Normal_2 Then
                        ' VB string equality treats Nothing as "", so both a missing contact and a
                        ' null Notes value hide the field here. Whitespace-only text is not equal
                        ' to "" and stays visible.
                        If (Me.CompletedByContactID_Notes = "") Then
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
    ''' The result is a nullable Guid, so a missing contact gives no value at all rather than a
    ''' Guid.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property CompletedByContactID_ZendevioContactID() As Nullable(Of System.Guid)
        Get
            ' Design mode returns a fixed Guid, so the nullable result has a value at design time,
            ' unlike the runtime case with no contact.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim item As LKContactViewModel    = Me.CompletedByContactID_ContactLK
            If (item Is Nothing) Then
                ' For Nullable(Of Guid) this Return Nothing yields a result whose HasValue is
                ' False, whereas the same statement in the Integer and DateTime getters below
                ' yields 0 and MinValue.
                Return Nothing
            End If
            Return item.ZendevioContactID
        End Get 
    End Property

    ''' <summary>
    ''' Follows the same hook-then-translation order as the Notes label, with
    ''' CompletedByContactID_ZendevioContactID as the hook key and ZendevioContactID as the
    ''' translation key.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_ZendevioContactID_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("CompletedByContactID_ZendevioContactID", retval) = False Then
                retval = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return retval
        End Get 
    End Property

    ''' <summary>
    ''' Same rule as the other text fields, keyed on "CompletedByContactID_LandLine2". An empty or
    ''' Nothing value hides it only in Normal_2.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_LandLine2_Visible() As Boolean
        Get 
            ' With a hook result of NotSpecified and a view mode other than Normal_2, the field is
            ' shown without reading LandLine2 at all. Only the Normal_2 branch calls the value
            ' getter and through it the contact lookup.
            Select Case UserCodeCheckVisibility("CompletedByContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode_Use.Normal_2 Then
                        If (Me.CompletedByContactID_LandLine2 = "") Then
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
    ''' Same lookup pattern as Notes. The value is returned as stored, with no formatting applied to
    ''' the number.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property CompletedByContactID_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The placeholder is non-empty, so with NotSpecified from the hook the Mobile1
                ' field stays visible at design time even in Normal_2.
                Return "(Mobile1 Value)"
            End If
            Dim item As LKContactViewModel    = Me.CompletedByContactID_ContactLK
            If (item Is Nothing) Then
                Return Nothing
            End If
            ' No trimming or validation happens here. The MaxLength of 20 in the VSEditor
            ' attribute is metadata on the property and is not checked by this getter, so the
            ' stored text comes back at whatever length it has.
            Return item.Mobile1
        End Get 
    End Property

    ''' <summary>
    ''' The translation key Mobile1 is the column name, and the fallback text inserts a space before
    ''' the digit, giving Mobile 1 when the language lookup supplies nothing else.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_Mobile1_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("CompletedByContactID_Mobile1", retval) = False Then
                retval = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return retval
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_Mobile1_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode_Use.Normal_2 Then
                        ' Example: for a contact whose Mobile1 is "", Normal_2 with NotSpecified
                        ' returns False here, while a hook result of Show for the same contact
                        ' still displays the empty field.
                        If (Me.CompletedByContactID_Mobile1 = "") Then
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
    ''' Same shape as Mobile1, with the same 20-character MaxLength. Only the column read, the
    ''' placeholder text and the hook and translation keys differ.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property CompletedByContactID_Mobile2() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Mobile2 Value)"
            End If
            Dim item As LKContactViewModel    = Me.CompletedByContactID_ContactLK
            If (item Is Nothing) Then
                Return Nothing
            End If
            Return item.Mobile2
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_Mobile2_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("CompletedByContactID_Mobile2", retval) = False Then
                retval = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return retval
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_Mobile2_Visible() As Boolean
        Get 
            ' The hook key must match this string exactly. A hook returning Hide for
            ' CompletedByContactID_Mobile1 has no effect on this field, because each getter asks
            ' only about its own key.
            Select Case UserCodeCheckVisibility("CompletedByContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode_Use.Normal_2 Then
                        If (Me.CompletedByContactID_Mobile2 = "") Then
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
    ''' The address parts carry a MaxLength of 50 in the editor attribute, compared with 20 for the
    ''' mobile numbers and 10 and 3 for the postcode and country code below.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property CompletedByContactID_AddressLine1() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AddressLine1 Value)"
            End If
            Dim item As LKContactViewModel    = Me.CompletedByContactID_ContactLK
            If (item Is Nothing) Then
                Return Nothing
            End If
            Return item.AddressLine1
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_AddressLine1_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("CompletedByContactID_AddressLine1", retval) = False Then
                retval = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return retval
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_AddressLine1_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode_Use.Normal_2 Then
                        ' Each address part is tested on its own value, so in Normal_2 a contact
                        ' with a blank first line and a filled second line hides this row but
                        ' keeps the second line visible.
                        If (Me.CompletedByContactID_AddressLine1 = "") Then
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


    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property CompletedByContactID_AddressLine2() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AddressLine2 Value)"
            End If
            Dim item As LKContactViewModel    = Me.CompletedByContactID_ContactLK
            If (item Is Nothing) Then
                Return Nothing
            End If
            ' Read independently of AddressLine1 through its own lookup call; the two lines are
            ' never combined or reordered by these getters.
            Return item.AddressLine2
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_AddressLine2_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("CompletedByContactID_AddressLine2", retval) = False Then
                retval = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return retval
        End Get 
    End Property

    ''' <summary>
    ''' Hook key CompletedByContactID_AddressLine2; a hook Hide here hides only the second line and
    ''' leaves AddressLine1 governed by its own key.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_AddressLine2_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode_Use.Normal_2 Then
                        If (Me.CompletedByContactID_AddressLine2 = "") Then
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


    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property CompletedByContactID_Town() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Town Value)"
            End If
            Dim item As LKContactViewModel    = Me.CompletedByContactID_ContactLK
            If (item Is Nothing) Then
                Return Nothing
            End If
            ' Town is returned as stored, with no case change, so two contacts whose towns differ
            ' only in case display differently.
            Return item.Town
        End Get 
    End Property

    ''' <summary>
    ''' Town serves as both the translation key and the fallback text, so with no hook and no
    ''' translation the label reads Town.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_Town_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("CompletedByContactID_Town", retval) = False Then
                retval = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return retval
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_Town_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode_Use.Normal_2 Then
                        ' Example: a contact with Town "" gives False here in Normal_2, while the
                        ' same contact in any other view mode reaches the outer Else and gives
                        ' True.
                        If (Me.CompletedByContactID_Town = "") Then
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


    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property CompletedByContactID_County() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(County Value)"
            End If
            Dim item As LKContactViewModel    = Me.CompletedByContactID_ContactLK
            If (item Is Nothing) Then
                Return Nothing
            End If
            ' As with the other text fields, a missing contact yields Nothing here, which the
            ' visibility check below treats the same as an empty County.
            Return item.County
        End Get 
    End Property

    ''' <summary>
    ''' The hook gets the first say. County serves as both the key and the fallback text, so with no
    ''' hook and no translation the label reads County.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_County_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("CompletedByContactID_County", retval) = False Then
                retval = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return retval
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_County_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode_Use.Normal_2 Then
                        If (Me.CompletedByContactID_County = "") Then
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
    ''' The postcode is returned exactly as stored, with no case change or spacing applied.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property CompletedByContactID_PostCode() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(PostCode Value)"
            End If
            Dim item As LKContactViewModel    = Me.CompletedByContactID_ContactLK
            If (item Is Nothing) Then
                Return Nothing
            End If
            Return item.PostCode
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_PostCode_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("CompletedByContactID_PostCode", retval) = False Then
                ' The fallback Post Code differs from the key PostCode only by an added space,
                ' following the same spacing pattern as the other labels in this part of the
                ' class.
                retval = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return retval
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_PostCode_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode_Use.Normal_2 Then
                        ' A postcode of one or more spaces is not equal to "" and keeps the field
                        ' visible in Normal_2, since no trimming happens in the value getter.
                        If (Me.CompletedByContactID_PostCode = "") Then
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
    ''' The country code is returned as stored. Only the hook override or the empty check decides
    ''' whether it shows.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property CompletedByContactID_CountryCode() As String
        Get
            ' MaxLength:=3 in the attribute is editor metadata only; this getter returns the
            ' stored code at whatever length it has.
            If Bootstrapper.IsDesignMode = True Then
                Return "(CountryCode Value)"
            End If
            Dim item As LKContactViewModel    = Me.CompletedByContactID_ContactLK
            If (item Is Nothing) Then
                Return Nothing
            End If
            Return item.CountryCode
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_CountryCode_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("CompletedByContactID_CountryCode", retval) = False Then
                ' The fallback text Country Code is used only when the hook returns False and the
                ' language lookup supplies nothing else for CountryCode.
                retval = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return retval
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_CountryCode_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode_Use.Normal_2 Then
                        ' A country code stored as "" hides the field in Normal_2, and the view
                        ' does not substitute any default code in its place.
                        If (Me.CompletedByContactID_CountryCode = "") Then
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
    ''' CreatedDate is a non-nullable DateTime, so Return Nothing below gives DateTime.MinValue
    ''' (midnight on 1 January of year 1), not a null.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property CompletedByContactID_CreatedDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The string placeholder becomes a DateTime through VB implicit conversion. This
                ' compiles only with Option Strict Off and is parsed using the current culture.
                Return "01-Jan-2000"
            End If
            Dim item As LKContactViewModel    = Me.CompletedByContactID_ContactLK
            If (item Is Nothing) Then
                Return Nothing
            End If
            ' The stored CreatedDate is returned as is. Because the property type is non-nullable,
            ' the only empty state the callers below can detect is MinValue.
            Return item.CreatedDate
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_CreatedDate_Formatted() As String
        Get
            Dim retval As String = ""
            ' When the hook returns True its text is returned verbatim, so a hook can supply any
            ' date text, including a blank for the MinValue case.
            If UserGetFormattedValue("CompletedByContactID_CreatedDate", retval) = False Then
                ' The date is formatted in the UI culture, so the month abbreviation follows the
                ' interface language. Under an English culture the design-time value shows as
                ' 01-Jan-00, and a missing contact (MinValue) shows as 01-Jan-01 rather than
                ' blank.
                retval = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CompletedByContactID_CreatedDate)
            End If
            Return retval
        End Get 
    End Property

    ''' <summary>
    ''' Hook key CompletedByContactID_CreatedDate, translation key CreatedDate, with Created Date as
    ''' the fallback text.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_CreatedDate_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("CompletedByContactID_CreatedDate", retval) = False Then
                retval = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return retval
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_CreatedDate_Visible() As Boolean
        Get 
            ' Date fields keep the same hook-first order as the text fields but test emptiness
            ' against Nothing rather than against an empty string.
            Select Case UserCodeCheckVisibility("CompletedByContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode_Use.Normal_2 Then
                        ' Comparing a DateTime with Nothing compares it with DateTime.MinValue. A
                        ' missing contact therefore hides the date in normal view, and so does a
                        ' stored MinValue.
                        If (Me.CompletedByContactID_CreatedDate = Nothing) Then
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
    ''' Nullable, so both a missing contact and a contact without an end date give no value.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property CompletedByContactID_ActiveToDate() As Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Converted implicitly from the string, as with CreatedDate.
                Return "01-Jan-2000"
            End If
            Dim item As LKContactViewModel    = Me.CompletedByContactID_ContactLK
            If (item Is Nothing) Then
                ' Here Return Nothing gives a Nullable(Of DateTime) with no value, unlike
                ' CreatedDate above, where the same statement produces MinValue.
                Return Nothing
            End If
            ' An ActiveToDate that is absent on the contact also comes back without a value, so
            ' the Formatted and Visible getters cannot tell it apart from a missing contact.
            Return item.ActiveToDate
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_ActiveToDate_Formatted() As String
        Get
            Dim retval As String = ""
            ' Of the two date outputs, this is the one that can be an empty string without any
            ' hook, because its value is nullable and is formatted only when present.
            If UserGetFormattedValue("CompletedByContactID_ActiveToDate", retval) = False Then
                ' An absent date leaves retval as "", so the field shows blank rather than a
                ' default date.
                If Me.CompletedByContactID_ActiveToDate IsNot Nothing Then
                    ' The nullable is boxed as its underlying DateTime when it has a value, so the
                    ' dd-MMM-yy pattern applies just as for CreatedDate. The value getter runs
                    ' twice here, once for the test and once for formatting.
                    retval = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CompletedByContactID_ActiveToDate)
                End If
            End If
            Return retval
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_ActiveToDate_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("CompletedByContactID_ActiveToDate", retval) = False Then
                ' Hook key CompletedByContactID_ActiveToDate, translation key ActiveToDate, with
                ' Active To Date as the fallback text.
                retval = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return retval
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_ActiveToDate_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode_Use.Normal_2 Then
                        ' Is Nothing tests for an absent value, so any actual date keeps the field
                        ' visible in normal view.
                        If (Me.CompletedByContactID_ActiveToDate Is Nothing) Then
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
    ''' The result is an Integer, so Return Nothing below gives 0. A missing contact therefore
    ''' cannot be told apart from a category stored as 0.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property CompletedByContactID_ContactCategory() As Integer
        Get
            ' In design mode 0 is returned. If the view mode is Normal_2 at that time and the hook
            ' says NotSpecified, the category field is therefore hidden, unlike the text fields,
            ' whose placeholders are non-empty.
            If Bootstrapper.IsDesignMode = True Then
                Return 0
            End If
            Dim item As LKContactViewModel    = Me.CompletedByContactID_ContactLK
            If (item Is Nothing) Then
                ' The Formatted getter then treats this 0 exactly like a category stored as 0 and
                ' maps it through the same Select.
                Return Nothing
            End If
            Return item.ContactCategory
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_ContactCategory_Formatted() As String
        Get            
            Dim retval As String = ""
            ' When the hook reports True its text replaces the whole mapping, so the Select below
            ' and the category lookup are skipped entirely.
            If  UserGetFormattedValue("CompletedByContactID_ContactCategory", retval) = False Then
                ' The text is written directly in each case and is not passed through
                ' XperiosLanguage, so it is not translated. A value that matches no case gives "".
                Select Case Me.CompletedByContactID_ContactCategory
                    ' The case values are enum members compared with the Integer result, so the
                    ' mapping follows the members' numeric values rather than their names.
                    Case ContactModel.ContactCategoryEnum.None 
                        retval = "None"
                    Case ContactModel.ContactCategoryEnum.User 
                        retval = "User"
                    Case ContactModel.ContactCategoryEnum.XperiosTeacher 
                        retval = "XperiosTeacher"
                    Case ContactModel.ContactCategoryEnum.Prospect 
                        retval = "Prospect"
                    Case ContactModel.ContactCategoryEnum.Centre 
                        retval = "Centre"
                    Case ContactModel.ContactCategoryEnum.Repairer 
                        retval = "Repairer"
                    Case ContactModel.ContactCategoryEnum.Debtor 
                        retval = "Debtor"
                    Case ContactModel.ContactCategoryEnum.ParentGuardian 
                        retval = "ParentGuardian"
                    Case ContactModel.ContactCategoryEnum.Teacher 
                        retval = "Teacher"
                    Case ContactModel.ContactCategoryEnum.XperiosCustomer 
                        retval = "XperiosTeacher"
                    Case ContactModel.ContactCategoryEnum.Creditor 
                        retval = "Creditor"
                    Case ContactModel.ContactCategoryEnum.Pupil 
                        retval = "Pupil"
                    Case ContactModel.ContactCategoryEnum.Booker 
                        retval = "Booker"
                    Case ContactModel.ContactCategoryEnum.School 
                        retval = "School"
                    Case ContactModel.ContactCategoryEnum.XperiosUser 
                        retval = "XperiosUser"
                    Case Else
                        retval = ""
                End Select
            End If
            ' Either the hook text or the mapped name is returned. No translation step is applied
            ' to the mapped names afterwards.
            Return retval
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_ContactCategory_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("CompletedByContactID_ContactCategory", retval) = False Then
                ' Hook key CompletedByContactID_ContactCategory, translation key ContactCategory,
                ' with Contact Category as the fallback text.
                retval = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return retval
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_ContactCategory_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode_Use.Normal_2 Then
                        ' For an Integer, Nothing means 0, so in normal view both a category of 0
                        ' and a missing contact hide the field.
                        If (Me.CompletedByContactID_ContactCategory = Nothing) Then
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
    ''' Per-option visibility for the category choices, with a hook key ending in the option name.
    ''' Unlike the field itself, NotSpecified always shows the option, whatever the view mode or the
    ''' current value.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_ContactCategory_None_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    ' NotSpecified returns True here without reading the category value, so the
                    ' per-option getters never touch the contact lookup.
                    Return True     
                Case Else
                    Return False
            End Select
        End Get 
    End Property

    ''' <summary>
    ''' The hook key suffix User matches the enum member name, as it does for each option getter
    ''' that follows.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_ContactCategory_User_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory_User")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True     
                Case Else
                    Return False
            End Select
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_ContactCategory_XperiosTeacher_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory_XperiosTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True     
                Case Else
                    Return False
            End Select
        End Get 
    End Property

    ''' <summary>
    ''' Keyed CompletedByContactID_ContactCategory_Prospect. An unrecognised hook result hides only
    ''' this option and leaves the category field itself to its own getter.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_ContactCategory_Prospect_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory_Prospect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True     
                Case Else
                    Return False
            End Select
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_ContactCategory_Centre_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory_Centre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True     
                Case Else
                    Return False
            End Select
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_ContactCategory_Repairer_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory_Repairer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True     
                Case Else
                    Return False
            End Select
        End Get 
    End Property

    ''' <summary>
    ''' Hiding the Debtor option through the hook does not change how a contact already stored as
    ''' Debtor is formatted; the Formatted getter ignores these option getters.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_ContactCategory_Debtor_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True     
                Case Else
                    Return False
            End Select
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_ContactCategory_ParentGuardian_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory_ParentGuardian")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True     
                Case Else
                    Return False
            End Select
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_ContactCategory_Teacher_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory_Teacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True     
                Case Else
                    Return False
            End Select
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_ContactCategory_XperiosCustomer_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory_XperiosCustomer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True     
                Case Else
                    Return False
            End Select
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_ContactCategory_Creditor_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory_Creditor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True     
                Case Else
                    Return False
            End Select
        End Get 
    End Property

    ''' <summary>
    ''' The options are independent of one another, so any combination of them can be hidden,
    ''' including all of them.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_ContactCategory_Pupil_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory_Pupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True     
                Case Else
                    Return False
            End Select
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_ContactCategory_Booker_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True     
                Case Else
                    Return False
            End Select
        End Get 
    End Property

    Public ReadOnly Property CompletedByContactID_ContactCategory_School_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory_School")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True     
                Case Else
                    Return False
            End Select
        End Get 
    End Property

    ''' <summary>
    ''' A category member with no case in the Formatted getter formats as an empty string, and one
    ''' with no getter of this shape has no per-option hook key.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_ContactCategory_XperiosUser_Visible() As Boolean
        Get 
            Select Case UserCodeCheckVisibility("CompletedByContactID_ContactCategory_XperiosUser")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True     
                Case Else
                    Return False
            End Select
        End Get 
    End Property


End Class
