' Exposes read-only display values for the centre and venue lookups of an activity plan, each
' paired with a label and, for most fields, a visibility flag. Each value getter returns a
' placeholder in design mode. Otherwise it returns the matching member of CentreID_CentreLK or
' VenueID_ContactLK, or Nothing (False for the Boolean) when that lookup is unset. Label getters
' first ask UserGetLabelDsc for an override and fall back to XperiosLanguage.GetLanguageString.
' Visibility getters first ask UserCodeCheckVisibility, and only when it answers Notspecified do
' they apply their own rule, which usually hides empty fields in View mode. Labels and visibility
' call the value getters on every read, so they follow whatever lookup object is current at that
' moment.
Imports System.ComponentModel
Imports System.IO
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModel

#Region " - CentreID_Area "

    ''' <summary>
    ''' Decides visibility for CentreID_Area, whose value is defined elsewhere in this partial
    ''' class. Its default test is Is Nothing rather than a comparison with "", so only a Nothing
    ''' value hides it in View mode.
    ''' </summary>
    Public ReadOnly Property CentreID_Area_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility is asked first, keyed by NameOf so the key follows a rename
            ' of the property. An explicit Hide or Show from it wins over every default rule
            ' further down.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.CentreID_Area))
                ' Hide returns False in every view mode, whether or not the field holds a value.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                ' Show forces the field visible even in View mode when its value is empty.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means no override applies, so the getter uses its own rule. In View
                ' mode the field shows only when it holds a value, and in every other view mode it
                ' shows whatever it holds.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        Return If(Me.CentreID_Area Is Nothing, False, True)
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above ends here and
                ' hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - CentreID_Manager "

    ''' <summary>
    ''' The attribute names the Manager column of tblCentre, while the other centre fields in this
    ''' file name tblContact. The value itself is read from the centre lookup object.
    ''' </summary>
    <VSEditor("tblCentre", "Manager")>
    Public ReadOnly Property CentreID_Manager() As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a Guid parsed from a fixed string and does not touch the lookup.
            ' Because that result is non-null, the Notspecified rule of CentreID_Manager_Visible
            ' treats the field as filled in View mode.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The If operator yields a Nullable(Of Guid), so an unloaded centre gives a null value
            ' rather than a Guid. Callers need HasValue or an Is Nothing test before using it.
            Return If(Me.CentreID_CentreLK Is Nothing, Nothing, Me.CentreID_CentreLK.Manager)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the CentreID_Manager Property
    ''' </summary>
    Public ReadOnly Property CentreID_Manager_Label() As String
        Get
            ' resultStr starts as an empty string and is passed to UserGetLabelDsc, which may
            ' write a label into it. That text is kept only when the call returns True.
            Dim resultStr As String = ""
            ' When UserGetLabelDsc returns False, the language lookup for key Manager overwrites
            ' resultStr, so any partial text that call left behind is discarded.
            If Not Me.UserGetLabelDsc(NameOf(Me.CentreID_Manager), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("Manager", "Manager")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the CentreID_Manager Property
    ''' </summary>
    Public ReadOnly Property CentreID_Manager_Visible() As Boolean
        Get
            ' Same override-first check as the area rule, keyed by the name CentreID_Manager.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.CentreID_Manager))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode is the only mode in which an empty value hides this row. Edit,
                    ' Create and any other mode fall through to the Else and show it.
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' A Guid cannot be compared with "", so emptiness means Nothing here. For
                        ' example, with CentreID_CentreLK unset the getter returns Nothing and the
                        ' row is hidden.
                        Return If(Me.CentreID_Manager Is Nothing, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - CentreID_Email "

    ''' <summary>
    ''' MaxLength:=100 is carried by the attribute only; this read-only getter neither trims nor
    ''' checks the length of what the centre record holds.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property CentreID_Email() As String
        Get
            ' The placeholder is non-empty text, so in design mode the Notspecified rule of
            ' CentreID_Email_Visible finds a value and shows the field in View mode.
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' With no centre loaded this returns Nothing rather than an empty string, and the
            ' visibility check below still counts that as empty.
            Return If(Me.CentreID_CentreLK Is Nothing, Nothing, Me.CentreID_CentreLK.Email)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the CentreID_Email Property
    ''' </summary>
    Public ReadOnly Property CentreID_Email_Label() As String
        Get
            Dim resultStr As String = ""
            ' The fallback key Email is the same key VenueID_Email_Label uses. Changing that one
            ' language entry therefore relabels both the centre and the venue email, unless a user
            ' override exists for either name.
            If Not Me.UserGetLabelDsc(NameOf(Me.CentreID_Email), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("Email", "Email")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the CentreID_Email Property
    ''' </summary>
    Public ReadOnly Property CentreID_Email_Visible() As Boolean
        Get
            ' Overrides are looked up under CentreID_Email, so a rule set for VenueID_Email does
            ' not affect this field.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.CentreID_Email))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' VB string = treats Nothing as equal to "", so Nothing and "" both give
                        ' False here. A single space " " is not equal to "" and keeps the field
                        ' visible in View mode.
                        Return If(Me.CentreID_Email = "", False, True)
                    Else
                        Return True
                    End If
                ' Unhandled enum values hide the field, as in every visibility getter of this
                ' file.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - CentreID_WorkEmail "

    ''' <summary>
    ''' Same shape as CentreID_Email, reading WorkEmail from the centre lookup under the same
    ''' 100-character attribute limit.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property CentreID_WorkEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            ' Returns Nothing while CentreID_CentreLK is unset; otherwise it returns whatever
            ' WorkEmail holds, including an empty string.
            Return If(Me.CentreID_CentreLK Is Nothing, Nothing, Me.CentreID_CentreLK.WorkEmail)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the CentreID_WorkEmail Property
    ''' </summary>
    Public ReadOnly Property CentreID_WorkEmail_Label() As String
        Get
            Dim resultStr As String = ""
            ' WorkEmail is also the language key of VenueID_WorkEmail_Label, and the second
            ' argument adds a space that the key lacks.
            If Not Me.UserGetLabelDsc(NameOf(Me.CentreID_WorkEmail), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the CentreID_WorkEmail Property
    ''' </summary>
    Public ReadOnly Property CentreID_WorkEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.CentreID_WorkEmail))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' Emptiness is tested with =, so a Nothing work email from an unloaded
                        ' centre hides the field in View mode exactly as "" would.
                        Return If(Me.CentreID_WorkEmail = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - CentreID_Mobile1 "

    ''' <summary>
    ''' Mobile1 carries MaxLength:=20, the same limit as the venue land-line fields and a fifth of
    ''' the e-mail limit.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property CentreID_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            ' The lookup is read again on every get, so the value follows whatever object
            ' CentreID_CentreLK returns at that moment.
            Return If(Me.CentreID_CentreLK Is Nothing, Nothing, Me.CentreID_CentreLK.Mobile1)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the CentreID_Mobile1 Property
    ''' </summary>
    Public ReadOnly Property CentreID_Mobile1_Label() As String
        Get
            Dim resultStr As String = ""
            ' Key Mobile1 is paired with Mobile 1 as the second argument; the two differ only in
            ' spacing.
            If Not Me.UserGetLabelDsc(NameOf(Me.CentreID_Mobile1), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the CentreID_Mobile1 Property
    ''' </summary>
    Public ReadOnly Property CentreID_Mobile1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.CentreID_Mobile1))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' In View mode a mobile number of "" or Nothing hides the row; in Edit or
                        ' Create the row stays visible even when empty.
                        Return If(Me.CentreID_Mobile1 = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - CentreID_AddressLine1 "

    ''' <summary>
    ''' AddressLine1 shares its 50-character attribute limit with AddressLine2, Town and County.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property CentreID_AddressLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            ' An unloaded centre yields Nothing for every address part at once, so all of them
            ' hide together in View mode.
            Return If(Me.CentreID_CentreLK Is Nothing, Nothing, Me.CentreID_CentreLK.AddressLine1)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the CentreID_AddressLine1 Property
    ''' </summary>
    Public ReadOnly Property CentreID_AddressLine1_Label() As String
        Get
            Dim resultStr As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.CentreID_AddressLine1), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the CentreID_AddressLine1 Property
    ''' </summary>
    Public ReadOnly Property CentreID_AddressLine1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.CentreID_AddressLine1))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' Only this field's own value is tested; the state of the other address
                        ' lines has no effect on it.
                        Return If(Me.CentreID_AddressLine1 = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - CentreID_AddressLine2 "

    ''' <summary>
    ''' AddressLine2 is read independently of AddressLine1, so in View mode each line shows or hides
    ''' on its own.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property CentreID_AddressLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return If(Me.CentreID_CentreLK Is Nothing, Nothing, Me.CentreID_CentreLK.AddressLine2)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the CentreID_AddressLine2 Property
    ''' </summary>
    Public ReadOnly Property CentreID_AddressLine2_Label() As String
        Get
            Dim resultStr As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.CentreID_AddressLine2), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the CentreID_AddressLine2 Property
    ''' </summary>
    Public ReadOnly Property CentreID_AddressLine2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.CentreID_AddressLine2))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' An address whose AddressLine2 is "" or Nothing loses this row in View
                        ' mode while AddressLine1 stays visible.
                        Return If(Me.CentreID_AddressLine2 = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - CentreID_Town "

    ''' <summary>
    ''' Town follows the same centre-lookup pattern with a 50-character attribute limit.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property CentreID_Town() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            ' Design mode never reaches this line, so the placeholder above is the only value seen
            ' while designing.
            Return If(Me.CentreID_CentreLK Is Nothing, Nothing, Me.CentreID_CentreLK.Town)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the CentreID_Town Property
    ''' </summary>
    Public ReadOnly Property CentreID_Town_Label() As String
        Get
            Dim resultStr As String = ""
            ' Key and second argument are both Town, so the fallback text matches the key exactly.
            If Not Me.UserGetLabelDsc(NameOf(Me.CentreID_Town), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("Town", "Town")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the CentreID_Town Property
    ''' </summary>
    Public ReadOnly Property CentreID_Town_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.CentreID_Town))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' A Town of Nothing or "" hides the row in View mode; any other text,
                        ' whitespace included, shows it.
                        Return If(Me.CentreID_Town = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - CentreID_County "

    ''' <summary>
    ''' County is read like Town, from the same centre lookup and with the same 50-character limit.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property CentreID_County() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            ' If CentreID_CentreLK is Nothing the member access is skipped, so an unset centre
            ' gives Nothing instead of raising an error.
            Return If(Me.CentreID_CentreLK Is Nothing, Nothing, Me.CentreID_CentreLK.County)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the CentreID_County Property
    ''' </summary>
    Public ReadOnly Property CentreID_County_Label() As String
        Get
            Dim resultStr As String = ""
            ' A user label registered under CentreID_County takes precedence over the language
            ' entry County.
            If Not Me.UserGetLabelDsc(NameOf(Me.CentreID_County), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("County", "County")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the CentreID_County Property
    ''' </summary>
    Public ReadOnly Property CentreID_County_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.CentreID_County))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' In Edit or Create this check is skipped, so an empty county still
                        ' appears there.
                        Return If(Me.CentreID_County = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - CentreID_PostCode "

    ''' <summary>
    ''' PostCode has a limit of MaxLength:=10 in its attribute, the same as VenueID_Title and the
    ''' smallest in this file.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property CentreID_PostCode() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            ' Returns the post code exactly as the centre record stores it, with no formatting or
            ' trimming.
            Return If(Me.CentreID_CentreLK Is Nothing, Nothing, Me.CentreID_CentreLK.PostCode)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the CentreID_PostCode Property
    ''' </summary>
    Public ReadOnly Property CentreID_PostCode_Label() As String
        Get
            Dim resultStr As String = ""
            ' Falls back to key PostCode, with Post Code as the second argument.
            If Not Me.UserGetLabelDsc(NameOf(Me.CentreID_PostCode), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the CentreID_PostCode Property
    ''' </summary>
    Public ReadOnly Property CentreID_PostCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.CentreID_PostCode))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' With a post code of "", for example, the row is hidden in View mode but
                        ' shown in Edit mode.
                        Return If(Me.CentreID_PostCode = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - CentreID_Archive "

    ''' <summary>
    ''' Gets the Void Label of the CentreID_Archive Property
    ''' </summary>
    Public ReadOnly Property CentreID_Archive_Label() As String
        Get
            ' The key is a string literal, not NameOf, so the compiler does not tie it to any
            ' member. It must match the name under which user labels for this field are stored.
            Dim resultStr As String = ""
            ' Falls back to the language entry Archive when no user label is found.
            If Not Me.UserGetLabelDsc("CentreID_Archive", resultStr) Then resultStr = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the CentreID_Archive Property
    ''' </summary>
    Public ReadOnly Property CentreID_Archive_Visible() As Boolean
        Get
            ' The same literal key is used for visibility, so both lookups for this field must
            ' agree on the spelling CentreID_Archive.
            Select Case Me.UserCodeCheckVisibility("CentreID_Archive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View, Edit and Create each return True, and any other mode reaches the
                    ' Return True after End Select. Without an override the field is therefore
                    ' always shown, whatever its value.
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Core.TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Core.TortenixCoreEnums.ViewModeEnum.Create
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - VenueID_ContactName "

    ''' <summary>
    ''' Venue fields read from VenueID_ContactLK instead of the centre lookup. The attribute again
    ''' names tblContact, here with a 100-character limit for ContactName.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property VenueID_ContactName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            ' Returns Nothing while the venue contact lookup is unset, and the contact's
            ' ContactName otherwise.
            Return If(Me.VenueID_ContactLK Is Nothing, Nothing, Me.VenueID_ContactLK.ContactName)
        End Get
    End Property
    ''' <summary>
    ''' DisplayName has no editor attribute, label or visibility property in this file. Its
    ''' design-mode placeholder also lacks the word Value used by the other placeholders.
    ''' </summary>
    Public ReadOnly Property VenueID_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Nothing is returned while the venue contact lookup is unset, as for the other venue
            ' text fields.
            Return If(Me.VenueID_ContactLK Is Nothing, Nothing, Me.VenueID_ContactLK.DisplayName)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the VenueID_ContactName Property
    ''' </summary>
    Public ReadOnly Property VenueID_ContactName_Label() As String
        Get
            Dim resultStr As String = ""
            ' Falls back to key ContactName, with Contact Name as the second argument.
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_ContactName), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the VenueID_ContactName Property
    ''' </summary>
    Public ReadOnly Property VenueID_ContactName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_ContactName))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' An unloaded venue makes VenueID_ContactName Nothing, which equals ""
                        ' under VB comparison, so the row hides in View mode.
                        Return If(Me.VenueID_ContactName = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - VenueID_Individual "

    ''' <summary>
    ''' Individual is the one Boolean field here; design mode and an unset lookup both produce
    ''' False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property VenueID_Individual() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Because the unset case yields False rather than Nothing, an unloaded venue contact
            ' cannot be told apart from a contact whose Individual flag is False.
            Return If(Me.VenueID_ContactLK Is Nothing, False, Me.VenueID_ContactLK.Individual)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the VenueID_Individual Property
    ''' </summary>
    Public ReadOnly Property VenueID_Individual_Label() As String
        Get
            Dim resultStr As String = ""
            ' A user label stored under VenueID_Individual replaces the language entry Individual.
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_Individual), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("Individual", "Individual")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the VenueID_Individual Property
    ''' </summary>
    Public ReadOnly Property VenueID_Individual_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_Individual))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with CentreID_Archive, every branch returns True, so without an override
                    ' the flag shows in all modes. A False value is therefore displayed rather
                    ' than hidden in View mode.
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Core.TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Core.TortenixCoreEnums.ViewModeEnum.Create
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - VenueID_Title "

    ''' <summary>
    ''' Title has the 10-character attribute limit also used by PostCode.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property VenueID_Title() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            ' Reads Title from the venue contact; the centre lookup plays no part in any VenueID_
            ' field.
            Return If(Me.VenueID_ContactLK Is Nothing, Nothing, Me.VenueID_ContactLK.Title)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the VenueID_Title Property
    ''' </summary>
    Public ReadOnly Property VenueID_Title_Label() As String
        Get
            Dim resultStr As String = ""
            ' Key and second argument are both Title.
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_Title), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("Title", "Title")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the VenueID_Title Property
    ''' </summary>
    Public ReadOnly Property VenueID_Title_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_Title))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' A contact with no title, "" or Nothing, loses only this row in View
                        ' mode; the name rows are decided separately.
                        Return If(Me.VenueID_Title = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - VenueID_FirstName "

    ''' <summary>
    ''' FirstName, MiddleName and LastName each carry MaxLength:=30 and are read separately from the
    ''' venue contact.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property VenueID_FirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' Returns Nothing rather than an empty string when VenueID_ContactLK is unset.
            Return If(Me.VenueID_ContactLK Is Nothing, Nothing, Me.VenueID_ContactLK.FirstName)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the VenueID_FirstName Property
    ''' </summary>
    Public ReadOnly Property VenueID_FirstName_Label() As String
        Get
            Dim resultStr As String = ""
            ' Falls back to key FirstName, with First Name as the second argument.
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_FirstName), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the VenueID_FirstName Property
    ''' </summary>
    Public ReadOnly Property VenueID_FirstName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_FirstName))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' Only an empty or Nothing first name hides this row, and only in View
                        ' mode.
                        Return If(Me.VenueID_FirstName = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - VenueID_MiddleName "

    ''' <summary>
    ''' MiddleName follows the FirstName pattern with the same 30-character limit.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property VenueID_MiddleName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MiddleName Value)"
            ' Design mode returns early, so the venue lookup is only touched outside the designer.
            Return If(Me.VenueID_ContactLK Is Nothing, Nothing, Me.VenueID_ContactLK.MiddleName)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the VenueID_MiddleName Property
    ''' </summary>
    Public ReadOnly Property VenueID_MiddleName_Label() As String
        Get
            Dim resultStr As String = ""
            ' Falls back to key MiddleName, with Middle Name as the second argument.
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_MiddleName), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the VenueID_MiddleName Property
    ''' </summary>
    Public ReadOnly Property VenueID_MiddleName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_MiddleName))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' A contact without a middle name loses only this row in View mode; the
                        ' first and last name rows are unaffected.
                        Return If(Me.VenueID_MiddleName = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - VenueID_LastName "

    ''' <summary>
    ''' LastName follows the same pattern, again with MaxLength:=30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property VenueID_LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            ' As with the other name parts, the value is whatever the venue contact holds, passed
            ' through unchanged.
            Return If(Me.VenueID_ContactLK Is Nothing, Nothing, Me.VenueID_ContactLK.LastName)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the VenueID_LastName Property
    ''' </summary>
    Public ReadOnly Property VenueID_LastName_Label() As String
        Get
            Dim resultStr As String = ""
            ' Falls back to key LastName, with Last Name as the second argument.
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_LastName), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the VenueID_LastName Property
    ''' </summary>
    Public ReadOnly Property VenueID_LastName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_LastName))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' In View mode the row hides when the last name is "" or Nothing; an
                        ' explicit Show override keeps it visible anyway.
                        Return If(Me.VenueID_LastName = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - VenueID_KnownAs "

    ''' <summary>
    ''' KnownAs has the same 100-character attribute limit as ContactName.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property VenueID_KnownAs() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(KnownAs Value)"
            ' Returns Nothing while the venue contact is unset.
            Return If(Me.VenueID_ContactLK Is Nothing, Nothing, Me.VenueID_ContactLK.KnownAs)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the VenueID_KnownAs Property
    ''' </summary>
    Public ReadOnly Property VenueID_KnownAs_Label() As String
        Get
            Dim resultStr As String = ""
            ' Falls back to key KnownAs, with Known As as the second argument.
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_KnownAs), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the VenueID_KnownAs Property
    ''' </summary>
    Public ReadOnly Property VenueID_KnownAs_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_KnownAs))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' Without an override, this row hides in View mode only when KnownAs is
                        ' empty.
                        Return If(Me.VenueID_KnownAs = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - VenueID_Email "

    ''' <summary>
    ''' VenueID_Email has the same attribute arguments as CentreID_Email but reads from the venue
    ''' contact rather than the centre.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property VenueID_Email() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' The centre and venue e-mail values come from different lookup objects, so either one
            ' can be Nothing while the other is set.
            Return If(Me.VenueID_ContactLK Is Nothing, Nothing, Me.VenueID_ContactLK.Email)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the VenueID_Email Property
    ''' </summary>
    Public ReadOnly Property VenueID_Email_Label() As String
        Get
            Dim resultStr As String = ""
            ' Uses the same language key as CentreID_Email_Label; the two labels differ only when
            ' a user override exists for one of the names.
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_Email), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("Email", "Email")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the VenueID_Email Property
    ''' </summary>
    Public ReadOnly Property VenueID_Email_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_Email))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' A venue email of "" hides this row in View mode even if the centre email
                        ' row is shown.
                        Return If(Me.VenueID_Email = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - VenueID_WorkEmail "

    ''' <summary>
    ''' Venue WorkEmail mirrors the centre WorkEmail attribute, with the same 100-character limit.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property VenueID_WorkEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            ' Nothing is returned when VenueID_ContactLK is unset.
            Return If(Me.VenueID_ContactLK Is Nothing, Nothing, Me.VenueID_ContactLK.WorkEmail)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the VenueID_WorkEmail Property
    ''' </summary>
    Public ReadOnly Property VenueID_WorkEmail_Label() As String
        Get
            Dim resultStr As String = ""
            ' The key WorkEmail is shared with CentreID_WorkEmail_Label.
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_WorkEmail), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the VenueID_WorkEmail Property
    ''' </summary>
    Public ReadOnly Property VenueID_WorkEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_WorkEmail))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' Only View mode applies the emptiness test; other modes show the field
                        ' unconditionally.
                        Return If(Me.VenueID_WorkEmail = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - VenueID_WebSiteURL "

    ''' <summary>
    ''' WebSiteURL has the largest attribute limit in this file, MaxLength:=256.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property VenueID_WebSiteURL() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"
            ' The URL text is returned as stored, with no validation or normalisation in this
            ' getter.
            Return If(Me.VenueID_ContactLK Is Nothing, Nothing, Me.VenueID_ContactLK.WebSiteURL)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the VenueID_WebSiteURL Property
    ''' </summary>
    Public ReadOnly Property VenueID_WebSiteURL_Label() As String
        Get
            Dim resultStr As String = ""
            ' Falls back to key WebSiteURL, with Web Site URL as the second argument.
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_WebSiteURL), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the VenueID_WebSiteURL Property
    ''' </summary>
    Public ReadOnly Property VenueID_WebSiteURL_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_WebSiteURL))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' A blank URL hides this row in View mode, and any non-empty text shows
                        ' it.
                        Return If(Me.VenueID_WebSiteURL = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - VenueID_LandLine1 "

    ''' <summary>
    ''' LandLine1 and LandLine2 both carry MaxLength:=20.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property VenueID_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            ' Returns Nothing for an unset venue contact, as the other venue fields do.
            Return If(Me.VenueID_ContactLK Is Nothing, Nothing, Me.VenueID_ContactLK.LandLine1)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the VenueID_LandLine1 Property
    ''' </summary>
    Public ReadOnly Property VenueID_LandLine1_Label() As String
        Get
            Dim resultStr As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_LandLine1), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return resultStr
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visibility of the VenueID_LandLine1 Property
    ''' </summary>
    Public ReadOnly Property VenueID_LandLine1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_LandLine1))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.View) Then
                        ' In View mode an empty first land line hides its row; the second land
                        ' line has no visibility getter of its own here.
                        Return If(Me.VenueID_LandLine1 = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " - VenueID_LandLine2 "

    ''' <summary>
    ''' This region defines the value and label for LandLine2, but unlike LandLine1 it has no
    ''' visibility property.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property VenueID_LandLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine2 Value)"
            ' Returns Nothing while VenueID_ContactLK is unset, and the second land line
            ' otherwise.
            Return If(Me.VenueID_ContactLK Is Nothing, Nothing, Me.VenueID_ContactLK.LandLine2)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Void Label of the VenueID_LandLine2 Property
    ''' </summary>
    Public ReadOnly Property VenueID_LandLine2_Label() As String
        Get
            Dim resultStr As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_LandLine2), resultStr) Then resultStr = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            Return resultStr
        End Get
    End Property

#End Region

End Class
