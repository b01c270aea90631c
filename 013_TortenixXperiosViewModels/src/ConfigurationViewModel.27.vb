' Exposes the settings of the service type looked up for the first pupil consent as read-only
' values on the configuration view model, each paired with a label and, for most, a visibility
' flag for an editor screen. Every value getter returns a fixed placeholder in design mode and
' otherwise reads one field of PupilConsent1ServiceType_ServiceTypeLK through a null-conditional
' access, so nothing is stored here and each read reflects the lookup's current state. Label
' getters ask the UserGetLabelDsc hook first and fall back to a language string with an English
' default. Visibility getters let UserCodeCheckVisibility force Hide or Show and consult ViewMode
' only when it returns Notspecified; a few fields are then hidden in Create mode while empty. The
' invoice frequency also has a formatted text and per-option visibility flags.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

#Region " Visual Studio Editor Fields "

#Region " Pupil Consent 1 "

#Region " Service Type Lookup "

#Region " Start Date Overrun "

    ''' <inheritdoc cref = "LKServiceTypeModel.StartDateOverrun" />
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property PupilConsent1ServiceType_StartDateOverrun As Byte
        Get
            ' In design mode a fixed sample value of 1 is returned so the designer can render the
            ' editor without a loaded lookup record; the lookup is not touched at all on this
            ' path.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The null-conditional access stops at a Nothing lookup instead of dereferencing it,
            ' so the expression yields Nothing rather than raising NullReferenceException when no
            ' service type has been loaded.
            Return PupilConsent1ServiceType_ServiceTypeLK?.StartDateOverrun
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_StartDateOverrun"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_StartDateOverrun_Label As String
        Get
            ' Starts as an empty string so the hook has a variable to write into; it is the value
            ' handed back whenever the hook answers True.
            Dim result As String = ""
            ' UserGetLabelDsc is keyed by the full prefixed property name. When it returns True,
            ' whatever it placed in result wins over the language lookup, so screen code can
            ' rename this one label without changing the shared language key.
            If Not UserGetLabelDsc("PupilConsent1ServiceType_StartDateOverrun", result) Then
                ' The language key is the bare column name rather than the prefixed property name,
                ' so every screen showing this column shares one translation; the second argument
                ' supplies the English wording.
                result = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_StartDateOverrun"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_StartDateOverrun_Visible As Boolean
        Get
            ' The per-field override is checked first. Hide and Show are final answers, and only
            ' Notspecified falls through to the view-mode rules below.
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_StartDateOverrun")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Each of the three view-mode branches returns True for this field, so with no
                    ' override it is shown in Create, Edit and any other mode.
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled above hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Invoice Frequency "

    ''' <inheritdoc cref = "LKServiceTypeModel.InvoiceFrequency" />
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property PupilConsent1ServiceType_InvoiceFrequency As String
        Get
            ' Design mode returns "T", which the formatted property turns into "Termly" and which
            ' also passes the Create-mode emptiness check in the visibility getter.
            If Bootstrapper.IsDesignMode Then Return "T"
            ' The VSEditor attribute declares MaxLength 1 for this column; the value is a
            ' single-letter code that PupilConsent1ServiceType_InvoiceFrequency_Formatted turns
            ' into display text.
            Return PupilConsent1ServiceType_ServiceTypeLK?.InvoiceFrequency
        End Get
    End Property

    ''' <summary>
    ''' Returns the Formatted Value for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_InvoiceFrequency"/>
    ''' </summary>
    ReadOnly Property PupilConsent1ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim result As String = ""
            ' The UserGetFormattedValue hook may supply the display text itself. Only when it
            ' returns False does the built-in code mapping run, and the Returns inside that branch
            ' skip the final Return result.
            If Not UserGetFormattedValue("PupilConsent1ServiceType_InvoiceFrequency", result) Then
                ' A Nothing code, as when the lookup is missing, displays as empty text before the
                ' Select Case is reached.
                If PupilConsent1ServiceType_InvoiceFrequency Is Nothing Then Return ""
                ' Worked example: "T" gives "Termly", "Y" gives "Yearly", and any other code such
                ' as "M" gives an empty string, so an unknown code shows blank rather than the raw
                ' letter.
                Select Case PupilConsent1ServiceType_InvoiceFrequency
                    Case "T"
                        Return "Termly"
                    Case "Y"
                        Return "Yearly"
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when the hook returned True, carrying the text it wrote into result.
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_InvoiceFrequency"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_InvoiceFrequency_Label As String
        Get
            Dim result As String = ""
            ' Same label lookup as the other fields, keyed by this property's full name; the
            ' fallback text is looked up under "InvoiceFrequency".
            If Not UserGetLabelDsc("PupilConsent1ServiceType_InvoiceFrequency", result) Then
                result = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of the Dropdown Menu Labeled: 'Invoice Frequency'
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            ' An override of Hide or Show for the whole dropdown applies regardless of the code
            ' stored or the current view mode.
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_InvoiceFrequency")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            ' In Create mode the dropdown is hidden until a code exists. VB string
                            ' equality treats Nothing as equal to "", so both a missing lookup and
                            ' an empty code give False, while "T" or "Y" gives True.
                            Return If(PupilConsent1ServiceType_InvoiceFrequency = "", False, True)
                        Case ViewModeEnum.Edit
                            ' Edit and every other mode show the dropdown even when no code is
                            ' set, so an empty frequency can still be seen there.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Termly option inside the dropdown, keyed by the field name plus "_Termly".
    ''' Unlike the dropdown itself it ignores ViewMode and the current code, so only the override
    ''' can hide it.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_InvoiceFrequency_Termly")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the option directly; there is no view-mode branch here.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the Termly option under the "_Yearly" key; hiding one option through its override
    ''' leaves the other option and the dropdown's own visibility unaffected.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_InvoiceFrequency_Yearly")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with Termly, Notspecified shows the option, and any unrecognised override
                    ' value hides it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Auto Schedule "

    ''' <inheritdoc cref = "LKServiceTypeModel.AutoSchedule" />
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property PupilConsent1ServiceType_AutoSchedule As Boolean
        Get
            ' Design mode shows the flag as False; outside design mode the value comes straight
            ' from the lookup on every read.
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent1ServiceType_ServiceTypeLK?.AutoSchedule
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_AutoSchedule"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_AutoSchedule_Label As String
        Get
            Dim result As String = ""
            ' The hook key is the full property name, while the language fallback uses
            ' "AutoSchedule" with "Auto Schedule" as its English text.
            If Not UserGetLabelDsc("PupilConsent1ServiceType_AutoSchedule", result) Then
                result = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_AutoSchedule"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_AutoSchedule_Visible As Boolean
        Get
            ' Override first; with Notspecified the view-mode branches below all return True, so
            ' no field value is consulted for this flag.
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_AutoSchedule")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Progress Activities Discounts Re Apply "

    ''' <inheritdoc cref = "LKServiceTypeModel.ProgressActivitiesDiscountsReApply" />
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            ' False is the design-mode placeholder; the lookup is not read on this path.
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing lookup stops the access here and gives Nothing instead of a
            ' NullReferenceException.
            Return PupilConsent1ServiceType_ServiceTypeLK?.ProgressActivitiesDiscountsReApply
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_ProgressActivitiesDiscountsReApply"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim result As String = ""
            ' A True result from the hook keeps its own caption; otherwise the language string
            ' keyed by the column name is used, with the spaced English name as default text.
            If Not UserGetLabelDsc("PupilConsent1ServiceType_ProgressActivitiesDiscountsReApply", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_ProgressActivitiesDiscountsReApply"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_ProgressActivitiesDiscountsReApply")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every mode returns True once the override is Notspecified, unlike the text
                    ' and Guid fields whose Create branch checks for a value.
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Include Time In Offer Emails "

    ''' <inheritdoc cref = "LKServiceTypeModel.IncludeTimeInOfferEmails" />
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property PupilConsent1ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            ' Placeholder for the designer only; real values come from the service type lookup on
            ' each read.
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent1ServiceType_ServiceTypeLK?.IncludeTimeInOfferEmails
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_IncludeTimeInOfferEmails"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim result As String = ""
            ' The label key has the same prefix as the property, so a hook can tell this field
            ' apart from the same column shown for another consent.
            If Not UserGetLabelDsc("PupilConsent1ServiceType_IncludeTimeInOfferEmails", result) Then
                result = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_IncludeTimeInOfferEmails"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            ' Hide and Show from the override decide outright; Notspecified falls through to a
            ' mode check that always returns True for this flag.
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_IncludeTimeInOfferEmails")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Allow Organisations "

    ''' <inheritdoc cref = "LKServiceTypeModel.AllowOrganisations" />
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property PupilConsent1ServiceType_AllowOrganisations As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent1ServiceType_ServiceTypeLK?.AllowOrganisations
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_AllowOrganisations"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_AllowOrganisations_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_AllowOrganisations", result) Then
                ' Fallback caption lookup under "AllowOrganisations", English default "Allow
                ' Organisations".
                result = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_AllowOrganisations"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_AllowOrganisations")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' All three view-mode branches return True, so without an override the flag is
                    ' shown in every mode.
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Allow Individuals "

    ''' <inheritdoc cref = "LKServiceTypeModel.AllowIndividuals" />
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property PupilConsent1ServiceType_AllowIndividuals As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent1ServiceType_ServiceTypeLK?.AllowIndividuals
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_AllowIndividuals"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_AllowIndividuals_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_AllowIndividuals", result) Then
                ' Fallback caption lookup under "AllowIndividuals", English default "Allow
                ' Individuals".
                result = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_AllowIndividuals"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_AllowIndividuals")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' All three view-mode branches return True here as well.
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Teacher Activity Type "

    ''' <inheritdoc cref = "LKServiceTypeModel.TeacherActivityType" />
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property PupilConsent1ServiceType_TeacherActivityType As Guid?
        Get
            ' Design mode returns a fixed Guid parsed from a literal rather than Nothing, so the
            ' Create-mode check below treats the field as filled in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The return type is Guid?, so a missing lookup passes through as Nothing rather than
            ' being turned into a value.
            Return PupilConsent1ServiceType_ServiceTypeLK?.TeacherActivityType
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_TeacherActivityType"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_TeacherActivityType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_TeacherActivityType", result) Then
                ' Fallback caption lookup under "TeacherActivityType", English default "Teacher
                ' Activity Type".
                result = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_TeacherActivityType"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_TeacherActivityType")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            ' Create mode hides the field while no Guid is set; Is Nothing is the
                            ' test here because a Guid? is not compared with an empty string as
                            ' the text fields are.
                            Return If(PupilConsent1ServiceType_TeacherActivityType Is Nothing, False, True)
                        Case ViewModeEnum.Edit
                            ' Edit and other modes show the field even when no activity type is
                            ' set.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Send New Application To Teacher Email "

    ''' <inheritdoc cref = "LKServiceTypeModel.SendNewApplicationToTeacherEmail" />
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property PupilConsent1ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent1ServiceType_ServiceTypeLK?.SendNewApplicationToTeacherEmail
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_SendNewApplicationToTeacherEmail"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_SendNewApplicationToTeacherEmail", result) Then
                ' Fallback caption lookup under "SendNewApplicationToTeacherEmail", English
                ' default spaced word by word.
                result = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_SendNewApplicationToTeacherEmail"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_SendNewApplicationToTeacherEmail")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No value check in any mode; once the override is Notspecified the result is
                    ' True.
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Send Schedule Change Email "

    ''' <inheritdoc cref = "LKServiceTypeModel.SendScheduleChangeEmail" />
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property PupilConsent1ServiceType_SendScheduleChangeEmail As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent1ServiceType_ServiceTypeLK?.SendScheduleChangeEmail
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_SendScheduleChangeEmail"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_SendScheduleChangeEmail", result) Then
                ' Fallback caption lookup under "SendScheduleChangeEmail", English default "Send
                ' Schedule Change Email".
                result = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_SendScheduleChangeEmail"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_SendScheduleChangeEmail")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every branch of the view-mode check returns True.
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Send Cancel Email "

    ''' <inheritdoc cref = "LKServiceTypeModel.SendCancelEmail" />
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property PupilConsent1ServiceType_SendCancelEmail As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent1ServiceType_ServiceTypeLK?.SendCancelEmail
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_SendCancelEmail"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendCancelEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_SendCancelEmail", result) Then
                ' Fallback caption lookup under "SendCancelEmail", English default "Send Cancel
                ' Email".
                result = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_SendCancelEmail"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendCancelEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_SendCancelEmail")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every branch of the view-mode check returns True.
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Send New Application Email "

    ''' <inheritdoc cref = "LKServiceTypeModel.SendNewApplicationEmail" />
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property PupilConsent1ServiceType_SendNewApplicationEmail As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent1ServiceType_ServiceTypeLK?.SendNewApplicationEmail
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_SendNewApplicationEmail"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_SendNewApplicationEmail", result) Then
                ' Fallback caption lookup under "SendNewApplicationEmail", distinct from the
                ' teacher variant's key above, so the two captions translate separately.
                result = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_SendNewApplicationEmail"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_SendNewApplicationEmail")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every branch of the view-mode check returns True.
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Withdrawal Request Text "

    ''' <inheritdoc cref = "LKServiceTypeModel.WithdrawalRequestText" />
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent1ServiceType_WithdrawalRequestText As String
        Get
            ' The design-mode placeholder is non-empty text, so the Create-mode check below shows
            ' the editor in the designer.
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalRequestText Value)"
            ' A String result needs no conversion, so a missing lookup yields Nothing directly;
            ' the VSEditor attribute declares MaxLength 4000 for this column.
            Return PupilConsent1ServiceType_ServiceTypeLK?.WithdrawalRequestText
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_WithdrawalRequestText"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_WithdrawalRequestText", result) Then
                ' Fallback caption lookup under "WithdrawalRequestText", English default
                ' "Withdrawal Request Text".
                result = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of the Editor Labeled: 'Withdrawal Request Text'
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_WithdrawalRequestText")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            ' Example: Nothing or "" hides the editor in Create mode, since VB's =
                            ' treats Nothing as an empty string; any text, even a single space,
                            ' shows it.
                            Return If(PupilConsent1ServiceType_WithdrawalRequestText = "", False, True)
                        Case ViewModeEnum.Edit
                            ' Edit and other modes show the editor even when the text is empty, so
                            ' it can be filled in there.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Sign Tand Cs Text "

    ''' <inheritdoc cref = "LKServiceTypeModel.SignTandCsText" />
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent1ServiceType_SignTandCsText As String
        Get
            ' Design mode returns non-empty placeholder text, which keeps the editor visible under
            ' the Create-mode check.
            If Bootstrapper.IsDesignMode Then Return "(SignTandCsText Value)"
            ' Nothing comes back when the lookup is missing; the column also carries MaxLength
            ' 4000 in its VSEditor attribute.
            Return PupilConsent1ServiceType_ServiceTypeLK?.SignTandCsText
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_SignTandCsText"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SignTandCsText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_SignTandCsText", result) Then
                ' The English default keeps the column's word split, so a different caption has to
                ' come from the label hook or the language table.
                result = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of the Editor Labeled: 'Sign Tand Cs Text'
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SignTandCsText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_SignTandCsText")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            ' Same Create-mode rule as the withdrawal text: Nothing and "" both
                            ' hide the editor, and any stored text shows it.
                            Return If(PupilConsent1ServiceType_SignTandCsText = "", False, True)
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Requires 2nd Contact "

    ''' <inheritdoc cref = "LKServiceTypeModel.Requires2ndContact" />
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property PupilConsent1ServiceType_Requires2ndContact As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent1ServiceType_ServiceTypeLK?.Requires2ndContact
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_Requires2ndContact"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_Requires2ndContact_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_Requires2ndContact", result) Then
                ' Fallback caption lookup under "Requires2ndContact", English default "Requires
                ' 2nd Contact".
                result = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_Requires2ndContact"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_Requires2ndContact")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every branch of the view-mode check returns True.
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Requires Doctor Details "

    ''' <inheritdoc cref = "LKServiceTypeModel.RequiresDoctorDetails" />
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property PupilConsent1ServiceType_RequiresDoctorDetails As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent1ServiceType_ServiceTypeLK?.RequiresDoctorDetails
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_RequiresDoctorDetails"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_RequiresDoctorDetails", result) Then
                ' Fallback caption lookup under "RequiresDoctorDetails", English default "Requires
                ' Doctor Details".
                result = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_RequiresDoctorDetails"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_RequiresDoctorDetails")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every branch of the view-mode check returns True.
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Auto Generate Credits "

    ''' <inheritdoc cref = "LKServiceTypeModel.AutoGenerateCredits" />
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property PupilConsent1ServiceType_AutoGenerateCredits As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent1ServiceType_ServiceTypeLK?.AutoGenerateCredits
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_AutoGenerateCredits"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_AutoGenerateCredits", result) Then
                ' Fallback caption lookup under "AutoGenerateCredits", English default "Auto
                ' Generate Credits".
                result = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_AutoGenerateCredits"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_AutoGenerateCredits")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every branch of the view-mode check returns True.
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Pupil Absent Sessions Emails Trigger "

    ''' <inheritdoc cref = "LKServiceTypeModel.PupilAbsentSessionsEmailsTrigger" />
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property PupilConsent1ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            ' Design mode returns 1 as a sample Byte; outside it the value comes from the lookup.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup stops the null-conditional access here and yields Nothing instead
            ' of dereferencing the record.
            Return PupilConsent1ServiceType_ServiceTypeLK?.PupilAbsentSessionsEmailsTrigger
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_PupilAbsentSessionsEmailsTrigger"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_PupilAbsentSessionsEmailsTrigger", result) Then
                ' Fallback caption lookup under "PupilAbsentSessionsEmailsTrigger", English
                ' default spaced word by word.
                result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the Visibility State of <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_PupilAbsentSessionsEmailsTrigger"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the text fields, a zero or unset count does not hide this one in
                    ' Create mode; every branch returns True.
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Pupil Absent Sessions Max "

    ''' <inheritdoc cref = "LKServiceTypeModel.PupilAbsentSessionsMax" />
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property PupilConsent1ServiceType_PupilAbsentSessionsMax As Byte
        Get
            ' Design mode returns 1 as a sample Byte; outside it the value comes from the lookup.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Same null-conditional read as the other Byte fields, giving Nothing when no lookup
            ' is loaded.
            Return PupilConsent1ServiceType_ServiceTypeLK?.PupilAbsentSessionsMax
        End Get
    End Property

    ''' <summary>
    ''' Returns the Label Dsc for <see cref = "ConfigurationViewModel.PupilConsent1ServiceType_PupilAbsentSessionsMax"/>
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_PupilAbsentSessionsMax", result) Then
                ' Fallback caption lookup under "PupilAbsentSessionsMax", English default "Pupil
                ' Absent Sessions Max"; a True answer from the hook above replaces it.
                result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return result
        End Get
    End Property

#End Region

#End Region

#End Region

#End Region

End Class
