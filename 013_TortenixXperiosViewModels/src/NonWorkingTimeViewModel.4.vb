' Exposes read-only display members for the contact that ContactID points to, for a view to bind
' to: each contact field gets a value, a caption, a visibility flag and, for some fields,
' formatted text. Values are read from ContactID_ContactLK with null-conditional access, or from
' fixed values while Bootstrapper.IsDesignMode is set. Captions and formatted text ask the
' UserGetLabelDsc and UserGetFormattedValue hooks first, and fall back to XperiosLanguage or
' default formatting only when the hook returns False. Visibility asks UserCodeCheckVisibility
' first: Hide or Show decides, and only Notspecified falls through to the built-in rule. For
' several fields that rule hides empty values in View mode. Nothing is cached, so every getter
' recomputes on each read.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core


Partial Public Class NonWorkingTimeViewModel

    Inherits ListModifyItemBaseViewModel

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Turns the user-code verdict for the Repairer category into a Boolean. Hide gives False, Show
    ''' and Notspecified give True, and any other enum member gives False. Unlike the field flags
    ''' further down, this flag never looks at ViewMode or at a value, so it is visible by default.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Repairer_Visible As Boolean
#Enable Warning IDE1006 ' Naming Styles
        Get
            ' The key is a literal and is not derived from the property name. Renaming the
            ' property therefore leaves the override lookup unchanged, so the literal has to be
            ' edited along with the name.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Repairer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means user code made no decision, and the category flag then
                ' defaults to shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any enum member other than the three listed lands here and hides the category
                ' instead of showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Same three-way mapping as the Repairer flag, keyed on the Debtor category. Only Hide or an
    ''' unlisted enum member returns False.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Debtor_Visible As Boolean
#Enable Warning IDE1006 ' Naming Styles
        Get
            ' Example: a result of Show or Notspecified makes the Debtor category visible, and
            ' Hide makes this property False.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Visibility for the ParentGuardian category. No ViewMode or value test applies, so it is
    ''' shown in every mode unless user code answers Hide.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible As Boolean
#Enable Warning IDE1006 ' Naming Styles
        Get
            ' Notspecified maps to True here, so the category shows when no user code exists for
            ' this key.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_ParentGuardian")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Teacher category flag. It follows the same mapping and is independent of the Teacher archive
    ''' flag further down, which has its own key.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Teacher_Visible As Boolean
#Enable Warning IDE1006 ' Naming Styles
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Teacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' XperiosCustomer category flag, with the same default-visible mapping as the other category
    ''' flags.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible As Boolean
#Enable Warning IDE1006 ' Naming Styles
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosCustomer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Creditor category flag. Only an explicit Hide or an enum member outside the three cases
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Creditor_Visible As Boolean
#Enable Warning IDE1006 ' Naming Styles
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Creditor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Pupil category flag, keyed separately from ContactID_PupilArchive_Visible, so hiding one
    ''' does not hide the other.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Pupil_Visible As Boolean
#Enable Warning IDE1006 ' Naming Styles
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Pupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Booker category flag with the same mapping. Callers get True whenever user code is silent.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Booker_Visible As Boolean
#Enable Warning IDE1006 ' Naming Styles
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' School category flag, default visible like the others above.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_School_Visible As Boolean
#Enable Warning IDE1006 ' Naming Styles
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_School")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' XperiosUser category flag. This is the last of the category flags that carry the
    ''' naming-style suppression around their declarations.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosUser_Visible As Boolean
#Enable Warning IDE1006 ' Naming Styles
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosUser")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Ties the value to the Notes column of tblContact with a 10000-character limit. The property
    ''' is read-only, so the limit is editor metadata and is not enforced in this getter.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ContactID_Notes As String
        Get
            ' In design mode a fixed string is returned and ContactID_ContactLK is never touched.
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                ' The null-conditional read yields Nothing when no contact is loaded, instead of
                ' throwing. ContactID_Notes_Visible depends on this: VB string = treats Nothing as
                ' equal to "", so a missing contact hides Notes in View mode.
                Return ContactID_ContactLK?.Notes
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds the caption. If UserGetLabelDsc returns True, whatever lLabel holds afterwards is
    ''' returned. Otherwise the language table is asked for key "Notes", with "Notes" as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property ContactID_Notes_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_Notes", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Field flags differ from the category flags above. When user code gives no verdict, View mode
    ''' hides the field if it has no content, and every other ViewMode shows it even when empty.
    ''' </summary>
    Public ReadOnly Property ContactID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only ViewModeEnum.View is tested; any other mode falls through to Case Else
                    ' and shows the field.
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.View

                                ' Example: in View mode, Notes of Nothing or "" returns False,
                                ' while "x" returns True. A value made only of spaces is not equal
                                ' to "", so it stays visible.
                                If ContactID_Notes = "" Then
                                    Return False
                                Else
                                    Return True
                                End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the ZendevioContactID column of tblContact and typed Guid?. An absent contact or an
    ''' unset column both surface as Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID As Guid?
        Get
            ' Design mode returns a constant parsed Guid instead of reading the lookup, so the
            ' visibility rule below sees HasValue as True.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A Nothing result from the ?. read flows through as a Guid? without a value, and
                ' the visibility check reads that as empty.
                Return ContactID_ContactLK?.ZendevioContactID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-language fallback as the other captions. The hook key keeps the ContactID_
    ''' prefix, while the language key drops it.
    ''' </summary>
    Public ReadOnly Property ContactID_ZendevioContactID_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_ZendevioContactID", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Emptiness here means Nothing, tested with HasValue rather than by comparing against a value.
    ''' Any Guid that is present keeps the field visible in View mode.
    ''' </summary>
    Public ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.View

                                ' Not HasValue covers both a missing contact and a contact whose
                                ' column is unset, and both hide the field in View mode.
                                If Not ContactID_ZendevioContactID.HasValue Then
                                    Return False
                                Else
                                    Return True
                                End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The business type is exposed as the raw Guid? from tblContact. This property does not
    ''' resolve it to any display text.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns Nothing when ContactID_ContactLK is Nothing, which
                ' ContactID_BusinessType_Visible then treats as no value.
                Return ContactID_ContactLK?.BusinessType
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "BusinessType" with default text "Business Type" when
    ''' the hook declines.
    ''' </summary>
    Public ReadOnly Property ContactID_BusinessType_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_BusinessType", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Same View-mode rule as the Zendevio id: with no user-code verdict, the field is hidden only
    ''' in View mode and only when the Guid? has no value.
    ''' </summary>
    Public ReadOnly Property ContactID_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.View

                                ' Example: in View mode with a business type set this returns
                                ' True; with Nothing it returns False.
                                If Not ContactID_BusinessType.HasValue Then
                                    Return False
                                Else
                                    Return True
                                End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Declared as a non-nullable Single, unlike the Guid? and Date? fields. The visibility rule
    ''' below therefore cannot test for absence and uses 0 instead.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ContactID_Longitude As Single
        Get
            ' Design mode returns 1 rather than 0, which keeps Longitude visible under the
            ' View-mode rule below.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The ?. read produces a nullable result, which VB converts to the Single return
                ' type.
                Return ContactID_ContactLK?.Longitude
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue gets the first say. Otherwise the interpolated string formats the
    ''' Single with the current culture, so 12.5 shows as "12.5" under an English culture and "12,5"
    ''' under a German one.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Formatted As String
        Get
            Dim lLabel As String = ""
            If Not UserGetFormattedValue("ContactID_Longitude", lLabel) Then
                lLabel = $"{ContactID_Longitude}"
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' The caption uses the hook key "ContactID_Longitude", then the language key "Longitude" with
    ''' the same word as default text.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_Longitude", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' When user code is silent, Longitude is hidden in View mode only when it equals 0. In every
    ''' other mode it is shown.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.View

                                ' Exactly 0 counts as no value, so in View mode a longitude of 0
                                ' is hidden while 0.0001 or -3.2 is shown.
                                If ContactID_Longitude = 0 Then
                                    Return False
                                Else
                                    Return True
                                End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Latitude mirrors Longitude: a non-nullable Single read from tblContact, with 1 as the
    ''' design-mode value.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ContactID_Latitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Converted to Single the same way as Longitude.
                Return ContactID_ContactLK?.Latitude
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to culture-dependent interpolation when the hook returns False. Example: -0.75
    ''' renders as "-0.75" or "-0,75" depending on the current culture's decimal separator.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Formatted As String
        Get
            Dim lLabel As String = ""
            If Not UserGetFormattedValue("ContactID_Latitude", lLabel) Then
                lLabel = $"{ContactID_Latitude}"
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' The caption resolves through the hook first, then the "Latitude" language key.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_Latitude", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Same zero-means-empty View-mode rule as Longitude, applied separately, so one coordinate can
    ''' show while the other is hidden.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.View

                                ' A latitude of exactly 0 hides the field in View mode; any
                                ' non-zero value shows it.
                                If ContactID_Latitude = 0 Then
                                    Return False
                                Else
                                    Return True
                                End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag from tblContact. False is a real value and not a sign of absence, so no
    ''' emptiness test is applied to it.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The ?. result is converted to the Boolean return type.
                Return ContactID_ContactLK?.BlockAllCommunication
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption defaults to "Block All Communication" through the language key
    ''' "BlockAllCommunication".
    ''' </summary>
    Public ReadOnly Property ContactID_BlockAllCommunication_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_BlockAllCommunication", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' ViewMode is read, but only Case Else exists. With no user-code verdict the flag is shown in
    ''' every mode, including View when its value is False.
    ''' </summary>
    Public ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tags come from tblContact with a 4000-character editor limit, read the same way as Notes.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ContactID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                ' Nothing when no contact is loaded; ContactID_Tags_Visible compares this with "",
                ' which VB treats as equal to Nothing.
                Return ContactID_ContactLK?.Tags
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption is resolved from hook key "ContactID_Tags", then language key "Tags".
    ''' </summary>
    Public ReadOnly Property ContactID_Tags_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_Tags", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Same string-emptiness rule as Notes: hidden only in View mode and only when Tags is Nothing
    ''' or "".
    ''' </summary>
    Public ReadOnly Property ContactID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.View

                                ' Example: Tags "a,b" returns True in View mode, and Nothing
                                ' returns False.
                                If ContactID_Tags = "" Then
                                    Return False
                                Else
                                    Return True
                                End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Caption for the Archive field, resolved the same way as the others with language key
    ''' "Archive".
    ''' </summary>
    Public ReadOnly Property ContactID_Archive_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_Archive", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Archive is shown in every ViewMode unless user code answers Hide or returns an unlisted enum
    ''' member.
    ''' </summary>
    Public ReadOnly Property ContactID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns a fixed date, so the formatted and visibility members have a value to
    ''' work with.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Date? result: Nothing when the lookup is Nothing, which the formatted and
                ' visibility members both check with HasValue.
                Return ContactID_ContactLK?.AnonymisedDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatting uses CurrentUICulture with "dd-MMM-yy": a two-digit day, the culture's
    ''' abbreviated month name and a two-digit year. The numeric fields above use interpolation,
    ''' which follows CurrentCulture instead.
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Formatted As String
        Get
            Dim lLabel As String = ""
            If Not UserGetFormattedValue("ContactID_AnonymisedDate", lLabel) Then
                ' With no date, nothing is formatted and the initial "" is returned, so an empty
                ' date renders blank.
                If ContactID_AnonymisedDate.HasValue Then
                    lLabel = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_AnonymisedDate)
                End If
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to "Anonymised Date" through the language key "AnonymisedDate".
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_AnonymisedDate", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' When user code is silent, the date is hidden in View mode only if it has no value, and shown
    ''' in every other mode.
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.View

                                ' Example: a contact never given an anonymised date returns False
                                ' in View mode, and one with any date returns True.
                                If Not ContactID_AnonymisedDate.HasValue Then
                                    Return False
                                Else
                                    Return True
                                End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the tblContact fields, the editor attribute here gives an empty table name and only
    ''' the column name.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property ContactID_UserArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The Boolean archive flag is read through the lookup and converted to the return
                ' type.
                Return ContactID_ContactLK?.UserArchive
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "UserArchive" with default text "User Archive".
    ''' </summary>
    Public ReadOnly Property ContactID_UserArchive_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_UserArchive", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Archive flags have no value-based rule, so UserArchive shows in every mode unless user code
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property ContactID_UserArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Debtor archive flag, with the same empty-table editor attribute and read pattern as
    ''' UserArchive.
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ContactID_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return ContactID_ContactLK?.DebtorArchive
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption is resolved from hook key "ContactID_DebtorArchive", then language key
    ''' "DebtorArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_DebtorArchive_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_DebtorArchive", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible in all ViewModes when user code gives Show or Notspecified.
    ''' </summary>
    Public ReadOnly Property ContactID_DebtorArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' School archive flag; in design mode it is False.
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ContactID_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return ContactID_ContactLK?.SchoolArchive
            End If
        End Get
    End Property

    ''' <summary>
    ''' Default caption text "School Archive" applies only when UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArchive_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_SchoolArchive", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Uses its own visibility key, so it can be hidden independently of the School category flag
    ''' near the top.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Centre archive flag, read from the lookup like the other archive Booleans.
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property ContactID_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return ContactID_ContactLK?.CentreArchive
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "CentreArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArchive_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_CentreArchive", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Shown regardless of ViewMode unless user code answers Hide.
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Teacher archive flag, separate from the Teacher category visibility above.
    ''' </summary>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ContactID_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return ContactID_ContactLK?.TeacherArchive
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook key is "ContactID_TeacherArchive"; the fallback language key is "TeacherArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_TeacherArchive_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_TeacherArchive", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' The Notspecified branch returns True for every ViewMode.
    ''' </summary>
    Public ReadOnly Property ContactID_TeacherArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Booker archive flag; design mode gives False.
    ''' </summary>
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property ContactID_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return ContactID_ContactLK?.BookerArchive
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption defaults to "Booker Archive".
    ''' </summary>
    Public ReadOnly Property ContactID_BookerArchive_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_BookerArchive", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible unless UserCodeCheckVisibility returns Hide or a member other than the three
    ''' handled.
    ''' </summary>
    Public ReadOnly Property ContactID_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pupil archive flag, read through ContactID_ContactLK like the others.
    ''' </summary>
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property ContactID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return ContactID_ContactLK?.PupilArchive
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption is resolved through the hook, then language key "PupilArchive".
    ''' </summary>
    Public ReadOnly Property ContactID_PupilArchive_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_PupilArchive", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' The same mode-independent default of shown as the other archive flags.
    ''' </summary>
    Public ReadOnly Property ContactID_PupilArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Repairer archive flag, with an empty table name in its editor attribute.
    ''' </summary>
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ContactID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return ContactID_ContactLK?.RepairerArchive
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fallback caption "Repairer Archive".
    ''' </summary>
    Public ReadOnly Property ContactID_RepairerArchive_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_RepairerArchive", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Independent of the Repairer category flag; each has its own key in UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property ContactID_RepairerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Customer archive flag, read the same way; design mode gives False.
    ''' </summary>
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ContactID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return ContactID_ContactLK?.CustomerArchive
            End If
        End Get
    End Property

    ''' <summary>
    ''' Language key "CustomerArchive" is used only if the hook does not supply a caption.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerArchive_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_CustomerArchive", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Shown in every ViewMode when user code gives Show or no verdict.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Account number with a 30-character editor limit. Like the archive flags, its attribute gives
    ''' no table name.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property ContactID_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            Else
                ' Nothing when no contact is loaded; in design mode a fixed string is returned
                ' instead.
                Return ContactID_ContactLK?.AccountNo
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption for the account number falls back to language key "AccountNo" with default text
    ''' "Account No".
    ''' </summary>
    Public ReadOnly Property ContactID_AccountNo_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ContactID_AccountNo", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return lLabel
        End Get
    End Property

End Class
