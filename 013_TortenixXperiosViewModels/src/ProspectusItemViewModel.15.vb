' Exposes the fields of a venue's linked contact record as read-only view-model properties, and at
' run time every value comes from the VenueID_ContactLK lookup object. Each contact column has a
' value getter, a label getter and a visibility getter. The Date and Integer columns also have a
' formatted-text getter. The label, format and visibility getters first ask the user-setting
' helpers, keyed by a property-name string, and use built-in language strings, formats or
' empty-value rules only when no setting answers. Visibility getters call the value getter again,
' so each read repeats the design-mode check and the lookup, and none of these getters stores
' anything. Option Strict Off lets the CreatedDate design-time string convert implicitly to a
' Date.
Option Strict Off

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

#Region "Props"
#Region "VenueID"

#Region "LastName"
    ''' <summary>
    ''' This group exposes the venue's linked contact. Each tblContact column gets a value, a
    ''' label and a visibility rule. MaxLength follows the column size given to the editor, 30
    ''' characters for the last name.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property VenueID_LastName As String
        Get
            ' The designer gets a fixed placeholder, so the layout can be previewed without
            ' data. This check comes before the lookup access, so design time never touches
            ' VenueID_ContactLK.
            If Bootstrapper.IsDesignMode Then
                ' This placeholder is not empty, so when the visibility setting is Notspecified
                ' the Edit-mode empty check below finds a value and the field stays visible in the
                ' designer.
                Return "(LastName Value)"
            End If
            ' This is Nothing when no venue contact is loaded. The Visible rule below relies
            ' on VB string comparison to treat that as empty.
            Return VenueID_ContactLK?.LastName
        End Get
    End Property
    ''' <summary>
    ''' The key passed to UserGetLabelDsc is the value property's name, not this property's name.
    ''' The value, label and visibility settings for one field therefore share the single key
    ''' VenueID_LastName.
    ''' </summary>
    Public ReadOnly Property VenueID_LastName_Label As String
        Get
            ' This starts as an empty string. On the True path the getter returns whatever the
            ' call left in it.
            Dim ReturnValue As String = ""
            ' A per-user label keyed by the property name takes precedence, and its text comes
            ' back through ReturnValue. Without one, the language string "LastName" is looked
            ' up, with "Last Name" as the fallback text.
            If UserGetLabelDsc("VenueID_LastName", ReturnValue) = False Then
                ' The language key drops the VenueID_ prefix, so any other lookup of the key
                ' LastName gets the same translated text as this label.
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            ' Reached only when UserGetLabelDsc returned True, which means a per-user label exists
            ' for this field.
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' The decision runs in a fixed order: the user setting first, then the view mode, and the
    ''' current value last. The value is read only on the Notspecified path in Edit mode.
    ''' </summary>
    Public ReadOnly Property VenueID_LastName_Visible As Boolean
        Get
            ' This is the same key as the value and label settings. A setting stored under it
            ' decides the result before the view mode or the value is examined.
            Select Case UserCodeCheckVisibility("VenueID_LastName")
                ' An explicit Hide wins in every view mode, including the non-Edit modes where an
                ' empty field would otherwise be shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Edit mode an empty field is hidden unless the user setting forces it
                    ' on. In every other view mode the field is shown whether it is empty or
                    ' not.
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' VB's = operator treats Nothing and "" as equal. A missing contact
                        ' (Nothing from ?.) and an empty column therefore both hide the field
                        ' in Edit mode. Every string field in this group follows the same
                        ' rule.
                        If VenueID_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    ' Worked case: in a non-Edit mode with LastName "Smith" or with no contact at
                    ' all, this line is reached and returns True.
                    Return True
            End Select
            ' Reached only for a CheckVisibilityEnum value that none of the cases above
            ' handles, and such a value hides the field.
            Return False
        End Get
    End Property
#End Region 'LastName
#Region "KnownAs"
    ''' <summary>
    ''' The same value, label and visibility pattern as the LastName group applies, with a
    ''' column size of 100.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property VenueID_KnownAs As String
        Get
            ' The check is repeated in each value getter, because each one can be read on its own
            ' by the label, visibility or binding code.
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            End If
            ' KnownAs is read from the same contact object as LastName, so both fields change
            ' together whenever VenueID_ContactLK points at a different contact.
            Return VenueID_ContactLK?.KnownAs
        End Get
    End Property
    Public ReadOnly Property VenueID_KnownAs_Label As String
        Get
            Dim ReturnValue As String = ""
            ' The key VenueID_KnownAs is separate from LastName's, so a user label set for one
            ' field never changes the other.
            If UserGetLabelDsc("VenueID_KnownAs", ReturnValue) = False Then
                Return XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' A value made only of spaces is not equal to "", so it counts as present
                        ' and keeps the field visible in Edit mode. The same holds for every
                        ' string field in this group.
                        If VenueID_KnownAs = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'KnownAs
#Region "Email"
    ''' <summary>
    ''' MaxLength 100 matches KnownAs and WorkEmail. Like every field here, the value is only read,
    ''' so the limit is metadata for the editor and not a check in this getter.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property VenueID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If
            ' Nothing here ties Email to WorkEmail. Each getter returns its own column unchanged.
            Return VenueID_ContactLK?.Email
        End Get
    End Property
    Public ReadOnly Property VenueID_Email_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueID_Email", ReturnValue) = False Then
                ' The key and the fallback are both "Email", so without a language entry or user
                ' label the label reads Email.
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_Email_Visible As Boolean
        Get
            ' Email has its own visibility key, so hiding Email through a user setting leaves
            ' WorkEmail under its own rule.
            Select Case UserCodeCheckVisibility("VenueID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        If VenueID_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'Email
#Region "WorkEmail"
    ''' <summary>
    ''' WorkEmail is a separate tblContact column with the same 100-character limit as Email.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property VenueID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            End If
            ' When the lookup object exists but the column is empty, this returns whatever the
            ' contact holds, for example "" or Nothing. The Edit-mode test treats both the same
            ' way.
            Return VenueID_ContactLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property VenueID_WorkEmail_Label As String
        Get
            Dim ReturnValue As String = ""
            ' The fallback "Work Email" is used only when the language table has no WorkEmail
            ' entry and no per-user label is stored.
            If UserGetLabelDsc("VenueID_WorkEmail", ReturnValue) = False Then
                Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' Email and WorkEmail are judged separately. A contact with only a
                        ' WorkEmail shows this field and hides Email in Edit mode.
                        If VenueID_WorkEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'WorkEmail
#Region "WebSiteURL"
    ''' <summary>
    ''' The WebSiteURL column allows 256 characters, the longest string limit in this group.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property VenueID_WebSiteURL As String
        Get
            ' The placeholder "(WebSiteURL Value)" has 18 characters, well inside the
            ' 256-character column size.
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            End If
            ' The URL text is passed through unchanged, and no prefix or scheme is added here.
            Return VenueID_ContactLK?.WebSiteURL
        End Get
    End Property
    Public ReadOnly Property VenueID_WebSiteURL_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueID_WebSiteURL", ReturnValue) = False Then
                ' The fallback splits the key into "Web Site URL", three words, although the key
                ' is a single token.
                Return XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' Only the exact empty string, or Nothing, hides the field. Any URL text,
                        ' however short, shows it.
                        If VenueID_WebSiteURL = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'WebSiteURL
#Region "LandLine1"
    ''' <summary>
    ''' Both land-line columns and both mobile columns allow 20 characters. The placeholder
    ''' "(LandLine1 Value)" has 17 characters.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property VenueID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If
            ' LandLine1 and LandLine2 come from two separate columns of the same contact. Nothing
            ' here merges or orders them.
            Return VenueID_ContactLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property VenueID_LandLine1_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueID_LandLine1", ReturnValue) = False Then
                Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' Worked case: with LandLine1 "01234 567890" and LandLine2 empty, Edit
                        ' mode shows this field and hides LandLine2.
                        If VenueID_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'LandLine1
#Region "LandLine2"
    ''' <summary>
    ''' Same 20-character column size as LandLine1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property VenueID_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            End If
            ' If the contact has only one land line, this returns the empty value and LandLine1
            ' carries the number.
            Return VenueID_ContactLK?.LandLine2
        End Get
    End Property
    Public ReadOnly Property VenueID_LandLine2_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueID_LandLine2", ReturnValue) = False Then
                Return XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' This is judged only on LandLine2's own value, whatever LandLine1 holds.
                        If VenueID_LandLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'LandLine2
#Region "Mobile1"
    ''' <summary>
    ''' Mobile1 and Mobile2 follow the same 20-character limit and the same per-field rules as the
    ''' land lines.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property VenueID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If
            ' This is read straight from the contact, with no formatting of the number applied.
            Return VenueID_ContactLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property VenueID_Mobile1_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueID_Mobile1", ReturnValue) = False Then
                ' The fallback "Mobile 1" keeps the digit as a separate word, matching the
                ' land-line labels.
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' The decision uses Mobile1 alone. A contact with only Mobile2 hides this
                        ' field in Edit mode.
                        If VenueID_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'Mobile1
#Region "Mobile2"
    ''' <summary>
    ''' Same column size as Mobile1.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property VenueID_Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile2 Value)"
            End If
            ' This is Nothing when no contact is loaded, and Nothing also makes the Edit-mode
            ' check hide the field.
            Return VenueID_ContactLK?.Mobile2
        End Get
    End Property
    Public ReadOnly Property VenueID_Mobile2_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueID_Mobile2", ReturnValue) = False Then
                Return XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' The decision uses Mobile2 alone, independent of Mobile1.
                        If VenueID_Mobile2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'Mobile2
#Region "AddressLine1"
    ''' <summary>
    ''' Both address lines, Town and County allow 50 characters. The placeholder "(AddressLine1
    ''' Value)" has 20.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property VenueID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            ' The address parts are exposed one column at a time, and no combined address string
            ' is built here.
            Return VenueID_ContactLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property VenueID_AddressLine1_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueID_AddressLine1", ReturnValue) = False Then
                ' The fallback text is used only when the language key AddressLine1 has no entry.
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        If VenueID_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'AddressLine1
#Region "AddressLine2"
    ''' <summary>
    ''' Same 50-character size as AddressLine1.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property VenueID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            ' This is often empty for short addresses, so in Edit mode this field is commonly
            ' hidden unless a user setting shows it.
            Return VenueID_ContactLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property VenueID_AddressLine2_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueID_AddressLine2", ReturnValue) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' Only this column's own text is tested, so a filled AddressLine1 does not
                        ' keep this field visible.
                        If VenueID_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'AddressLine2
#Region "Town"
    ''' <summary>
    ''' Town shares the 50-character size of the address lines.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property VenueID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If
            ' This is read from the same lookup object, so Town is Nothing whenever AddressLine1
            ' is Nothing because no contact is loaded.
            Return VenueID_ContactLK?.Town
        End Get
    End Property
    Public ReadOnly Property VenueID_Town_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueID_Town", ReturnValue) = False Then
                ' The key and fallback are both "Town".
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' A Town of spaces counts as present and keeps the field visible in Edit
                        ' mode.
                        If VenueID_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'Town
#Region "County"
    ''' <summary>
    ''' County shares the 50-character size of Town.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property VenueID_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If
            ' When no contact is loaded this is Nothing, like every string getter in this group.
            Return VenueID_ContactLK?.County
        End Get
    End Property
    Public ReadOnly Property VenueID_County_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueID_County", ReturnValue) = False Then
                ' The key and fallback are both "County".
                Return XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' County is judged on its own, so a contact with a Town but no County
                        ' shows Town and hides County in Edit mode.
                        If VenueID_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'County
#Region "PostCode"
    ''' <summary>
    ''' PostCode allows 10 characters. The placeholder "(PostCode Value)" has 16, so the designer
    ''' preview is wider than real data can be.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property VenueID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If
            ' The text is returned as stored, with no case or spacing changes.
            Return VenueID_ContactLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property VenueID_PostCode_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueID_PostCode", ReturnValue) = False Then
                ' The fallback splits the key into "Post Code".
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' Only empty or Nothing hides the field, so any postcode text shows it.
                        If VenueID_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'PostCode
#Region "CountryCode"
    ''' <summary>
    ''' The CountryCode column allows only 3 characters.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property VenueID_CountryCode As String
        Get
            ' The placeholder "(CountryCode Value)" has 19 characters against the 3-character
            ' column, so the designer preview is far wider than real data.
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            End If
            ' The code is returned exactly as stored in the contact, and no lookup to a country
            ' name happens here.
            Return VenueID_ContactLK?.CountryCode
        End Get
    End Property
    Public ReadOnly Property VenueID_CountryCode_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueID_CountryCode", ReturnValue) = False Then
                ' The fallback text is used only when no language entry exists for CountryCode.
                Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' A three-character code such as "GBR" shows the field, and an empty one
                        ' hides it in Edit mode.
                        If VenueID_CountryCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'CountryCode
#Region "CreatedDate"
    ''' <summary>
    ''' Date and Integer fields below carry no MaxLength and add a _Formatted property for
    ''' display text.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property VenueID_CreatedDate As Date
        Get
            ' The placeholder is a String, so the Return inside this block relies on implicit
            ' conversion. With Option Strict On it would not compile.
            If Bootstrapper.IsDesignMode Then
                ' Option Strict Off lets this string become a Date at run time. The conversion
                ' parses it with the current culture, so how the placeholder is read depends
                ' on the culture settings.
                Return "01-Jan-2000"
            End If
            ' The property type is a non-nullable Date, so a missing contact gives
            ' Date.MinValue instead of Nothing.
            Return If(VenueID_ContactLK?.CreatedDate, Date.MinValue)
        End Get
    End Property
    Public ReadOnly Property VenueID_CreatedDate_Formatted As String
        Get
            Dim ReturnValue As String = ""
            ' A user-defined format takes precedence and its text comes back through
            ' ReturnValue. Otherwise the dd-MMM-yy default below applies.
            If UserGetFormattedValue("VenueID_CreatedDate", ReturnValue) = False Then
                ' The UI culture is used, so month abbreviations follow the display language.
                ' In an English culture, the Date.MinValue of a missing contact prints as
                ' "01-Jan-01".
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueID_CreatedDate)
            End If
            ' Reached only when a user format supplied the text, so the dd-MMM-yy default is
            ' skipped entirely.
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_CreatedDate_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueID_CreatedDate", ReturnValue) = False Then
                ' The fallback "Created Date" applies only when the key CreatedDate has no
                ' language entry.
                Return XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_CreatedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' For a Date, Nothing means Date.MinValue, 01-Jan-0001 at midnight. A
                        ' missing contact gives exactly that value, so it hides the field in Edit
                        ' mode. The design-time date of 01-Jan-2000 does not, so the field shows
                        ' in the designer.
                        If VenueID_CreatedDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    ' Outside Edit mode a missing contact's CreatedDate is shown, and its
                    ' formatted text then reads 01-Jan-01 in an English culture.
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'CreatedDate
#Region "ActiveToDate"
    ''' <summary>
    ''' ActiveToDate is Nullable(Of Date), unlike CreatedDate, so the absence of an end date
    ''' survives as Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property VenueID_ActiveToDate As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate converts the text explicitly and, like the CreatedDate placeholder,
                ' depends on the current culture. The result is then wrapped into the Nullable, so
                ' HasValue is True at design time.
                Return CDate("01-Jan-2000")
            End If
            ' This stays Nothing both when no contact is loaded and when the contact has no
            ' end date. Callers cannot tell these two cases apart.
            Return VenueID_ContactLK?.ActiveToDate
        End Get
    End Property
    Public ReadOnly Property VenueID_ActiveToDate_Formatted As String
        Get
            Dim ReturnValue As String = ""
            If UserGetFormattedValue("VenueID_ActiveToDate", ReturnValue) = False Then
                ' v holds a single read of the getter, so HasValue and Value below come from the
                ' same result.
                Dim v = VenueID_ActiveToDate
                ' With no date no text is built, and the getter falls through to ReturnValue.
                If v.HasValue Then
                    ' The yy part keeps only two digits of the year, so 2000 and 1900 both print
                    ' as 00.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", v.Value)
                End If
            End If
            ' Reached after a user format, or when there is no date. In the second case the text
            ' is whatever ReturnValue holds after the call, which starts as "".
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_ActiveToDate_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueID_ActiveToDate", ReturnValue) = False Then
                ' The fallback "Active To Date" applies only without a language entry or user
                ' label.
                Return XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' This is a Nullable test. Unlike the Date and Integer fields above,
                        ' an unset end date stays Nothing instead of becoming a default value,
                        ' so only a missing date hides the field.
                        If VenueID_ActiveToDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'ActiveToDate
#Region "ContactCategory"
    ''' <summary>
    ''' ContactCategory carries no MaxLength because the column is an Integer code, turned into text
    ''' by the formatted getter below.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property VenueID_ContactCategory As Integer
        Get
            ' The design-time value 0 formats as "None" and counts as empty for the Edit-mode
            ' visibility rule.
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If
            ' A missing contact gives category 0, the same code as None.
            Return If(VenueID_ContactLK?.ContactCategory, 0)
        End Get
    End Property
    ''' <summary>
    ''' This maps the numeric code to a display name for exactly one code at a time.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Formatted As String
        Get
            Dim ReturnValue As String = ""
            ' The key VenueID_ContactCategory is shared with the field's label and visibility
            ' settings.
            If UserGetFormattedValue("VenueID_ContactCategory", ReturnValue) = False Then
                ' The codes are single powers of two, and each case matches one code exactly.
                ' A combined value such as 3 (User 1 + Debtor 2) reaches Case Else and shows
                ' an empty string. Each case value is distinct, so the order of the cases does
                ' not change the result.
                Select Case VenueID_ContactCategory
                    ' These category texts are returned as literals and are not looked up
                    ' through XperiosLanguage, unlike the labels.
                    Case 0 : Return "None"
                    ' The cases are ordered by the digits as text (1, 1024, 128, 16 and so on),
                    ' not by size. The powers handled run from 1 to 32768, with 2048 and 4096
                    ' absent, so those two values also reach Case Else.
                    Case 1 : Return "User"
                    Case 1024 : Return "XperiosTeacher"
                    Case 128 : Return "Prospect"
                    Case 16 : Return "Centre"
                    Case 16384 : Return "Repairer"
                    Case 2 : Return "Debtor"
                    Case 256 : Return "ParentGuardian"
                    Case 32 : Return "Teacher"
                    Case 32768 : Return "XperiosCustomer"
                    Case 4 : Return "Crediror"
                    Case 512 : Return "Pupil"
                    Case 64 : Return "Booker"
                    Case 8 : Return "School"
                    Case 8192 : Return "XperiosUser"
                    Case Else
                        ' Negative numbers and any code that is not listed also land here and give
                        ' an empty display string.
                        Return ""
                End Select
            End If
            ' Reached only when a user format supplied the text, and the category table is then
            ' not consulted.
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_ContactCategory_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueID_ContactCategory", ReturnValue) = False Then
                ' The fallback "Contact Category" applies only without a language entry or user
                ' label.
                Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property VenueID_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.Edit Then
                        ' For an Integer, Nothing is 0. Category None, a missing contact and
                        ' the design-mode value all compare equal here, so each of them hides
                        ' the field in Edit mode.
                        If VenueID_ContactCategory = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    ' Outside Edit mode even category 0 is shown, and its formatted text then
                    ' reads "None".
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' This controls the visibility of a single category option. There is no empty-value check,
    ''' so with no user setting the option shows in every view mode. Only None, User,
    ''' XperiosTeacher and Prospect have such a rule here.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_None_Visible As Boolean
        Get
            ' The key adds the option name to the field key, so option settings are stored apart
            ' from the field's own setting. Hiding the whole field does not change this result,
            ' because each getter is read on its own.
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only for a CheckVisibilityEnum value that none of the three cases handles.
            Return False
        End Get
    End Property
    Public ReadOnly Property VenueID_ContactCategory_User_Visible As Boolean
        Get
            ' Same rule as the None option, under the key VenueID_ContactCategory_User.
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_User")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VenueID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            ' Same rule, under the key VenueID_ContactCategory_XperiosTeacher. With no stored
            ' setting the option stays visible.
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_XperiosTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VenueID_ContactCategory_Prospect_Visible As Boolean
        Get
            ' Same rule, under the key VenueID_ContactCategory_Prospect. An explicit Hide is the
            ' only way to remove this option.
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Prospect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'ContactCategory
#End Region 'VenueID

#End Region 'Props

#Region "Commands"

#End Region

End Class
