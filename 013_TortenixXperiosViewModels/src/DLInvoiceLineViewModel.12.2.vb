' Exposes details of the pupil linked to an invoice line as read-only properties, each read
' through PupilID_PupilLK at the moment it is called. Each value getter returns a fixed
' placeholder in design mode, Nothing when no pupil is linked, or else the pupil's own value. Most
' values also have a _Label getter that asks UserGetLabelDsc before XperiosLanguage, and a
' _Visible getter that asks UserCodeCheckVisibility before applying a ViewMode rule; both dates
' add a _Formatted getter that asks UserGetFormattedValue first. No fields are declared here, so
' each read reflects the current pupil, design flag and view mode. The _Visible and _Formatted
' getters call their own value getter, so that getter's handling of a missing pupil decides what
' they show and whether they are shown.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels.Bootstrapper
Imports Tortenix.Core.ViewModels


Partial Public Class DLInvoiceLineViewModel   
#Region "Lookup References PupilID_PupilLK "


#Region "Proxies PupilID_PupilLK"
    ''' <summary>
    ''' Each pupil detail in this region is a read-only pass-through to PupilID_PupilLK, with a
    ''' _Label and a _Visible companion, plus _Formatted for dates. Each companion passes its own
    ''' property name as a string key to the override hooks, so renaming a property also means
    ''' changing those strings to keep existing overrides.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            ' Design mode is checked before the lookup, so the designer never reads
            ' PupilID_PupilLK and gets a fixed placeholder instead.
            If IsDesignMode Then
                ' Design mode gives False, the same value a missing pupil gives, so the designer
                ' shows the flag unticked.
                Return False
            End If
            ' Return Nothing in a Boolean property yields False, so a missing pupil reads the same
            ' as an unticked Young Carer flag; callers cannot tell the two apart from this value.
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' The getter stores nothing of its own, so a different PupilID_PupilLK shows up on
                ' the very next read of this property.
                Return PupilID_PupilLK.YoungCarer
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label is built fresh on every read; nothing is cached here, so a change in the override
    ''' hook or the language lookup shows on the next read.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim value As String = ""
            ' A label from UserGetLabelDsc wins. The translated string is fetched only when that
            ' call returns False, using the field key and the English text given alongside it.
            If UserGetLabelDsc("PupilID_YoungCarer", value) = False Then
                ' The language lookup is keyed on the bare field name YoungCarer, while the
                ' override hook is asked with PupilID_YoungCarer, so the two lookups use different
                ' keys for the same field.
                value = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If
            ' When UserGetLabelDsc returns True, whatever value holds after that call is returned
            ' and XperiosLanguage is never asked.
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            ' Every Case arm below assigns result, so each outcome of the hook is decided
            ' explicitly.
            Dim result As Boolean
            ' Precedence: an explicit Visible or Invisible from UserCodeCheckVisibility always
            ' wins. Only Default falls through to the view-mode rule. Any other result hides the
            ' field, so a new enum member is hidden until handled here.
            Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' A flag has no empty state, so under Default it is shown in every view mode,
                    ' including View.
                    Select Case ViewMode
                        ' Case Else is the only arm, so ViewMode is read but cannot change the
                        ' result for this flag.
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Contact references are Guid keys passed through unchanged; nothing in this getter resolves
    ''' them to a name or checks that they point anywhere.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Nullable(Of Guid)
        Get
            If IsDesignMode Then
                ' The fixed design-mode Guid still counts as a value, so in design mode HasValue
                ' is True and the View-mode rule below would show the field rather than hide it.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' With no linked pupil this yields a null Guid, which the View-mode rule below treats
            ' as empty and hides.
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' The pupil's Contact1ID is returned as is, including Nothing when the pupil
                ' itself has no first contact, so a missing pupil and an unset contact look the
                ' same.
                Return PupilID_PupilLK.Contact1ID
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim value As String = ""
            ' The same string key, PupilID_Contact1ID, goes to both the label hook here and the
            ' visibility hook below, so one name identifies this field in both overrides.
            If UserGetLabelDsc("PupilID_Contact1ID", value) = False Then
                ' Fallback pair for this label: lookup key Contact1ID, with the English text
                ' written beside it used as the default.
                value = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1ID")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Dim result As Boolean
            ' An explicit Visible or Invisible from the hook skips the ViewMode check entirely, so
            ' an override is never affected by whether a contact is set.
            Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' ViewMode is read only under Default. Trace: Default in a mode other than
                    ' View with no pupil gives Case Else and True, so the empty contact field is
                    ' still shown.
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a contact reference with no value is hidden. In every
                            ' other mode the field is shown even when empty.
                            If Not PupilID_Contact1ID.HasValue Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed Guid here too, so contact 2 is shown in the designer
            ' whatever the View-mode rule says.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' Contact2ID is read independently of Contact1ID; nothing here requires the first
                ' contact to be set before the second is shown.
                Return PupilID_PupilLK.Contact2ID
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim value As String = ""
            ' Label key PupilID_Contact2ID with fallback key Contact2ID, following the same
            ' two-step order as contact 1.
            If UserGetLabelDsc("PupilID_Contact2ID", value) = False Then
                value = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2ID")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Dim result As Boolean
            ' Visibility for contact 2 is decided on its own key, so hiding contact 1 through the
            ' hook leaves this field untouched.
            Select Case UserCodeCheckVisibility("PupilID_Contact2ID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Trace: Default in View mode with a pupil whose Contact2ID is Nothing gives
                    ' HasValue False and hides the field, while Contact1ID may still show.
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Same View-mode rule as contact 1: hidden when there is no second
                            ' contact.
                            If Not PupilID_Contact2ID.HasValue Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The relationship type is a separate Guid reference from Contact1ID, so each can be set or
    ''' empty regardless of the other.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Nullable(Of Guid)
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' Passed through as stored; the Guid is not matched against Contact1ID or any list
                ' of allowed types here.
                Return PupilID_PupilLK.Contact1RelationshipType
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim value As String = ""
            ' Label key PupilID_Contact1RelationshipType; the fallback lookup uses
            ' Contact1RelationshipType with the English text beside it.
            If UserGetLabelDsc("PupilID_Contact1RelationshipType", value) = False Then
                value = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1Relationship Type")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Dim result As Boolean
            ' A hook result of Invisible here hides only the relationship type, not the contact it
            ' belongs to.
            Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode when contact 1 has no relationship type, even if
                            ' contact 1 itself is set.
                            If Not PupilID_Contact1RelationshipType.HasValue Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed Guid so the relationship type field has a value to lay
            ' out.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' Returned unchanged from the linked pupil, Nothing included, which the View-mode
                ' rule below treats as empty.
                Return PupilID_PupilLK.Contact2RelationshipType
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim value As String = ""
            ' Label key PupilID_Contact2RelationshipType, falling back to the language entry
            ' Contact2RelationshipType.
            If UserGetLabelDsc("PupilID_Contact2RelationshipType", value) = False Then
                value = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2Relationship Type")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Dim result As Boolean
            ' Same precedence as the other fields: hook result first, then the View-mode emptiness
            ' rule only under Default.
            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode when contact 2 has no relationship type,
                            ' independently of Contact2ID.
                            If Not PupilID_Contact2RelationshipType.HasValue Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' As with the other text fields, the getter passes the value through without checking it
    ''' against MaxLength:=250 from the attribute.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If IsDesignMode Then
                ' Design-mode placeholder text lets the designer lay out the field without a
                ' linked pupil.
                Return "(EducationEstablishment Value)"
            End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' A pupil with no establishment may return Nothing or a blank string; the
                ' View-mode rule below treats both alike.
                Return PupilID_PupilLK.EducationEstablishment
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim value As String = ""
            ' Label key PupilID_EducationEstablishment, with fallback key EducationEstablishment
            ' and its English text.
            If UserGetLabelDsc("PupilID_EducationEstablishment", value) = False Then
                value = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            Dim result As Boolean
            ' Trace: Default in View mode with a linked pupil whose establishment is blank
            ' compares equal to "" and hides the field; in any other mode it shows blank.
            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' In VB a Nothing string compares equal to "", so in View mode this
                            ' hides the field both when the establishment is blank and when no
                            ' pupil is linked.
                            If PupilID_EducationEstablishment = "" Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Dates are returned as Nullable(Of Date), so the _Formatted companion can tell a missing date
    ''' from a real one through HasValue.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Nullable(Of Date)
        Get
            If IsDesignMode Then
                ' Design mode gets a fixed date so the _Formatted companion has something to
                ' render.
                Return CDate("01-Jan-2000")
            End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' The pupil's date is returned with its time part intact; only the _Formatted
                ' companion reduces it to day, month and year.
                Return PupilID_PupilLK.ContactShareInfoQuestionDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds the display text for the share-info date; the hook is asked first with the same key
    ''' the label and visibility hooks use.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            ' result is passed to UserGetFormattedValue, so when that call returns True the
            ' returned text is whatever result then holds.
            Dim result As String = ""
            ' A value from UserGetFormattedValue takes precedence over the built-in format.
            ' Without one, a missing date gives "" rather than a formatted placeholder.
            If UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", result) = False Then
                If PupilID_ContactShareInfoQuestionDate.HasValue Then
                    ' The month abbreviation follows CurrentUICulture, and the two-digit year
                    ' drops the century. For example, 5 March 2012 under an English UI culture
                    ' gives "05-Mar-12".
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            ' The result is either the hook's text or, failing that, the formatted date; with no
            ' date and no hook value it stays as initialised.
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim value As String = ""
            ' Label key PupilID_ContactShareInfoQuestionDate, with fallback key
            ' ContactShareInfoQuestionDate and its English text.
            If UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", value) = False Then
                value = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Dim result As Boolean
            ' Visibility of this date is independent of its _Formatted text, so a date hidden here
            ' may still have formatted text.
            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the date is hidden when absent. The two share-info
                            ' flags below stay visible regardless of this date.
                            If Not PupilID_ContactShareInfoQuestionDate.HasValue Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Sharing flags are plain Boolean, not nullable, so there is no way here to show a sharing
    ''' permission that was never recorded.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If IsDesignMode Then
                Return False
            End If
            ' As with YoungCarer, Nothing becomes False here, so with no linked pupil sharing
            ' reads as not allowed rather than unknown.
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' Otherwise the pupil's own flag is returned; a pupil with sharing refused and a
                ' missing pupil both read False.
                Return PupilID_PupilLK.Contact1ShareInfoAllowed
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim value As String = ""
            ' Label key PupilID_Contact1ShareInfoAllowed, falling back to the language entry
            ' Contact1ShareInfoAllowed.
            If UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", value) = False Then
                value = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Dim result As Boolean
            ' Only an explicit Invisible from the hook, or a result outside the three handled
            ' values, hides this flag.
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        ' Shown in every view mode under Default. Because a missing pupil reads as
                        ' False, an empty record still shows this as not allowed.
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Contact 2 sharing is read separately from contact 1 sharing, so each flag reflects its own
    ''' column on the pupil.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If IsDesignMode Then
                Return False
            End If
            ' Nothing becomes False, so a missing pupil shows contact 2 sharing as not allowed.
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' The pupil's flag is passed through unchanged; nothing checks that a second
                ' contact exists before reading it.
                Return PupilID_PupilLK.Contact2ShareInfoAllowed
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim value As String = ""
            ' Label key PupilID_Contact2ShareInfoAllowed, with fallback key
            ' Contact2ShareInfoAllowed.
            If UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", value) = False Then
                value = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Dim result As Boolean
            ' Same precedence as the contact 1 flag: hook first, then always shown under Default.
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        ' Always shown under Default, like the contact 1 flag.
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The value is passed through as stored; no length or case check is made here against the
    ''' MaxLength in the attribute.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            If IsDesignMode Then
                ' The design-mode placeholder is longer than the attribute's MaxLength of 3;
                ' nothing in this getter compares the two.
                Return "(NationalityCode Value)"
            End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' Returned exactly as stored, with no trimming, so a code padded with spaces is
                ' not equal to "" and stays visible in View mode.
                Return PupilID_PupilLK.NationalityCode
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim value As String = ""
            ' Label key PupilID_NationalityCode; the language lookup uses NationalityCode with the
            ' English text beside it.
            If UserGetLabelDsc("PupilID_NationalityCode", value) = False Then
                value = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Dim result As Boolean
            ' Trace: Invisible from the hook hides the field in every mode, even when a code is
            ' set.
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing compares equal to "", so a missing pupil and a blank code
                            ' both hide the field in View mode.
                            If PupilID_NationalityCode = "" Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Ethnic group is held as a Guid reference and passed through unchanged, like the contact
    ''' references.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed Guid, which gives HasValue True and lets the designer
            ' show the field.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' A pupil with no ethnic group set returns Nothing here, the same as when no pupil
                ' is linked.
                Return PupilID_PupilLK.EthnicGroup
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim value As String = ""
            ' Label key PupilID_EthnicGroup, with fallback key EthnicGroup and its English text.
            If UserGetLabelDsc("PupilID_EthnicGroup", value) = False Then
                value = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Dim result As Boolean
            ' Trace: Default in View mode with no pupil gives Nothing, HasValue False, and the
            ' field is hidden.
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field is hidden when no ethnic group reference is
                            ' set.
                            If Not PupilID_EthnicGroup.HasValue Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Date of birth uses the same nullable pattern as the share-info date, so HasValue separates a
    ''' missing birth date from a recorded one.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Nullable(Of Date)
        Get
            If IsDesignMode Then
                ' CDate parses this text under the current culture at run time to give the
                ' design-mode date.
                Return CDate("01-Jan-2000")
            End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' The stored birth date is returned as is; no age or range check is made here.
                Return PupilID_PupilLK.DOB
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds the display text for the birth date, hook first, then the built-in short format.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim result As String = ""
            ' A user-formatted value wins; otherwise a missing birth date gives an empty string.
            If UserGetFormattedValue("PupilID_DOB", result) = False Then
                If PupilID_DOB.HasValue Then
                    ' Same format as the share-info date. The design-mode value 01-Jan-2000
                    ' renders as "01-Jan-00" under an English UI culture, so birth years a century
                    ' apart look alike.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim value As String = ""
            ' Both the lookup key and the English fallback text are DOB, so without a hook or
            ' translation the label shows the key itself.
            If UserGetLabelDsc("PupilID_DOB", value) = False Then
                value = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Dim result As Boolean
            ' The birth date's visibility depends only on the hook and on HasValue under View
            ' mode, not on whether its formatted text is blank.
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field is hidden when no birth date is recorded.
                            If Not PupilID_DOB.HasValue Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Gender is a Guid reference passed through unchanged; no name is resolved here.
    ''' </summary>
    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender As Nullable(Of Guid)
        Get
            If IsDesignMode Then
                ' The fixed design-mode Guid gives HasValue True, so in design mode the View-mode
                ' rule would show gender.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' A pupil with no gender recorded returns Nothing, matching the no-pupil case.
                Return PupilID_PupilLK.Gender
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim value As String = ""
            ' Label key PupilID_Gender, with fallback key Gender and English text Gender.
            If UserGetLabelDsc("PupilID_Gender", value) = False Then
                value = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Dim result As Boolean
            ' Trace: Default in a mode other than View always shows gender, set or not.
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field is hidden when no gender reference is set.
                            If Not PupilID_Gender.HasValue Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblContact rather than tblPupil, yet the value is still read through
    ''' PupilID_PupilLK like the fields above.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            If IsDesignMode Then
                ' The placeholder is returned before PupilID_PupilLK is read, as in every value
                ' getter here.
                Return "(FirstName Value)"
            End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' The name is returned as stored, without trimming, so a name of only spaces is
                ' not equal to "" and stays visible in View mode.
                Return PupilID_PupilLK.FirstName
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim value As String = ""
            ' Label key PupilID_FirstName, with fallback key FirstName and its English text.
            If UserGetLabelDsc("PupilID_FirstName", value) = False Then
                value = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Dim result As Boolean
            ' An Invisible override from the hook hides the first name even when one is set.
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Empty or missing first names are hidden in View mode, since Nothing
                            ' equals "" here.
                            If PupilID_FirstName = "" Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Address fields follow the same text pattern as FirstName, with MaxLength:=50 in the
    ''' attribute and no length check in the getter.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            If IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' Returned unchanged, Nothing included, so the View-mode test below treats a
                ' missing pupil like a blank line.
                Return PupilID_PupilLK.AddressLine1
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim value As String = ""
            ' Label key PupilID_AddressLine1, with fallback key AddressLine1 and its English text.
            If UserGetLabelDsc("PupilID_AddressLine1", value) = False Then
                value = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Trace: Default in View mode with AddressLine1 blank but Town set
                            ' hides this line and still shows the town, since each field is tested
                            ' on its own.
                            If PupilID_AddressLine1 = "" Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            If IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' Passed through as stored from the linked pupil.
                Return PupilID_PupilLK.AddressLine2
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim value As String = ""
            ' Label key PupilID_AddressLine2, falling back to the language entry AddressLine2.
            If UserGetLabelDsc("PupilID_AddressLine2", value) = False Then
                value = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Trace: Default in View mode with AddressLine2 Nothing compares equal
                            ' to "" and hides the line; in any other mode it is shown empty.
                            If PupilID_AddressLine2 = "" Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Town uses the same text pattern, with MaxLength:=50 in the attribute and no check in the
    ''' getter.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            If IsDesignMode Then
                Return "(Town Value)"
            End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' The stored town is returned unchanged.
                Return PupilID_PupilLK.Town
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim value As String = ""
            ' Label key PupilID_Town, with fallback key Town and English text Town.
            If UserGetLabelDsc("PupilID_Town", value) = False Then
                value = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Dim result As Boolean
            ' An explicit hook result overrides the blank-town rule below in either direction.
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    result = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' A blank or missing town is hidden in View mode, independently of the
                            ' address lines.
                            If PupilID_Town = "" Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' County uses the same text pattern as the other address fields, with MaxLength:=50 in the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            If IsDesignMode Then
                ' The placeholder is returned before any lookup, so the designer never reads
                ' PupilID_PupilLK for this field.
                Return "(County Value)"
            End If
            ' Like the other text fields, a missing pupil gives Nothing rather than "".
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' The county is returned exactly as stored on the linked pupil.
                Return PupilID_PupilLK.County
            End If
        End Get
    End Property
#End Region

#End Region

End Class
