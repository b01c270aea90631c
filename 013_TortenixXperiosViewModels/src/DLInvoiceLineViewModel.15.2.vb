' Exposes read-only display members for the line's remission and service type records. Each field
' is reached through a lookup object and shown as a value, a label, a visibility flag and, for
' some fields, formatted text. Value getters return fixed results in design mode and fall back to
' False, Nothing or zero when the lookup is absent; otherwise they read the lookup directly. Label
' getters let the user-level hook supply text before falling back to the language string, and
' visibility getters map the base class's check result, sometimes also hiding empty values in
' Normal view mode. The service type lookup is resolved by ID and cached, and setting it writes
' the ID back and marks the line or its parent collection as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.ClientModel
Imports Tortenix.Xperios.Models.ServiceTypeModel
Imports Tortenix.Xperios.Shared.ViewModels

Public Partial Class DLInvoiceLineViewModel

#Region "ContactLedger"
#Region "Remission"

#Region "Remission.AvailableOnline"
    ''' <summary>
    ''' Label text for the AvailableOnline field; unlike the other label getters here, the key
    ''' passed to the hook is a string literal rather than a NameOf expression.
    ''' </summary>
    Public ReadOnly Property Remission_AvailableOnline_Label As String
        Get

            ' Seeds the implicit return variable with an empty string before it is handed to
            ' UserGetLabelDsc, so the getter never starts from Nothing.
            Remission_AvailableOnline_Label = ""
            ' A False result from the hook means it supplied no label, so only then does the
            ' localized text take over; a True result keeps whatever the hook left in the return
            ' variable.
            If Me.UserGetLabelDsc("Remission_AvailableOnline", Remission_AvailableOnline_Label) = False Then
                Remission_AvailableOnline_Label = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            End If

        End Get
    End Property

    ''' <summary>
    ''' Maps the base class's visibility check to a Boolean: Handled and any unlisted result hide
    ''' the field, while Auto and Visible show it.
    ''' </summary>
    Public ReadOnly Property Remission_AvailableOnline_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Remission_AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ' The OrElse operand is the constant True, so in the Visible case this
                    ' evaluates to True in every view mode.
                    Return ((ViewMode < TortenixCoreEnums.ViewModeEnum.Edit)) OrElse True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Read-only pass-through to the remission lookup; the VSEditor attribute ties it to the
    ''' AvailableForSchoolsPortal column of tblRemission.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableForSchoolsPortal")>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal As Boolean
        Get

            ' Design mode short-circuits before the lookup is touched, so designers never resolve
            ' Remission_RemissionLK.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim loRpnt = Remission_RemissionLK
            ' With no remission attached to the line, the flag reads as False rather than failing.
            If loRpnt Is Nothing Then Return False

            Return loRpnt.AvailableForSchoolsPortal
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Label As String
        Get

            Remission_AvailableForSchoolsPortal_Label = ""
            ' NameOf keeps the hook key equal to the property name, so renaming the property
            ' changes the key that user-level code receives.
            If Me.UserGetLabelDsc(NameOf(Remission_AvailableForSchoolsPortal), Remission_AvailableForSchoolsPortal_Label) = False Then
                Remission_AvailableForSchoolsPortal_Label = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
            End If

        End Get
    End Property

    ''' <summary>
    ''' Same visibility mapping as the other Boolean remission fields, keyed by this property's
    ''' name.
    ''' </summary>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility(NameOf(Remission_AvailableForSchoolsPortal))
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return ((ViewMode < TortenixCoreEnums.ViewModeEnum.Edit)) OrElse True
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "Remission.RequestEvidence"
    ''' <summary>
    ''' Pass-through of the remission's RequestEvidence flag, with False for design mode and for a
    ''' missing remission.
    ''' </summary>
    <VSEditor("tblRemission", "RequestEvidence")>
    Public ReadOnly Property Remission_RequestEvidence As Boolean
        Get

            If Bootstrapper.IsDesignMode = True Then Return False
            Dim loRpnt = Remission_RemissionLK
            If loRpnt Is Nothing Then Return False

            Return loRpnt.RequestEvidence
        End Get
    End Property

    ''' <summary>
    ''' Label for RequestEvidence: the hook first, then the language string keyed "RequestEvidence".
    ''' </summary>
    Public ReadOnly Property Remission_RequestEvidence_Label As String
        Get

            Remission_RequestEvidence_Label = ""
            If Me.UserGetLabelDsc(NameOf(Remission_RequestEvidence), Remission_RequestEvidence_Label) = False Then
                Remission_RequestEvidence_Label = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
            End If

        End Get
    End Property

    ''' <summary>
    ''' The Visible case yields True whatever the view mode, so only the check result decides
    ''' visibility.
    ''' </summary>
    Public ReadOnly Property Remission_RequestEvidence_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility(NameOf(Remission_RequestEvidence))
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return ((ViewMode < TortenixCoreEnums.ViewModeEnum.Edit)) OrElse True
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "Remission.Funding"
    ''' <summary>
    ''' Nullable GUID read from the remission; callers must handle Nothing, which is returned both
    ''' when no remission is attached and when the remission's own value is empty.
    ''' </summary>
    <VSEditor("tblRemission", "Funding")>
    Public ReadOnly Property Remission_Funding As Guid?
        Get

            ' In design mode a fixed parsed GUID is returned, so Remission_Funding_Visible sees a
            ' non-Nothing value there.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim loRpnt = Remission_RemissionLK
            ' Nothing here is the empty nullable, which the visibility getter below treats as "no
            ' funding".
            If loRpnt Is Nothing Then Return Nothing

            Return loRpnt.Funding
        End Get
    End Property

    Public ReadOnly Property Remission_Funding_Label As String
        Get

            Remission_Funding_Label = ""
            If Me.UserGetLabelDsc(NameOf(Remission_Funding), Remission_Funding_Label) = False Then
                Remission_Funding_Label = XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If

        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean fields, this visibility depends on the data: in Normal view mode an unset
    ''' funding value hides the field.
    ''' </summary>
    Public ReadOnly Property Remission_Funding_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility(NameOf(Remission_Funding))
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ' Only Normal view mode applies the empty-value rule; every other mode falls
                    ' through to True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Re-reads Remission_Funding, which walks the remission lookup again
                        ' rather than using a stored value.
                        If Remission_Funding Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "Remission.ServiceTypeCategoryGroup"
    ''' <summary>
    ''' Integer bit set of service type category groups read from the remission; the Formatted
    ''' getter below decodes it flag by flag.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup As Integer
        Get

            ' Design mode returns 1, so the Formatted getter shows whichever groups that bit
            ' pattern matches.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim loRpnt = Remission_RemissionLK
            ' Returning Nothing from an Integer property yields 0, so a missing remission reads as
            ' "no groups set".
            If loRpnt Is Nothing Then Return Nothing

            Return loRpnt.ServiceTypeCategoryGroup
        End Get
    End Property

    ''' <summary>
    ''' Builds a readable list of every group flag present in Remission_ServiceTypeCategoryGroup,
    ''' joined with " And " in the fixed order of the checks below.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted As String
        Get

            Remission_ServiceTypeCategoryGroup_Formatted = ""
            ' The user hook can supply the whole formatted text; the flag decoding runs only when
            ' it returns False.
            If Me.UserGetFormattedValue(NameOf(Remission_ServiceTypeCategoryGroup), Remission_ServiceTypeCategoryGroup_Formatted) = False Then

                ' Bitwise And against the enum member gives a nonzero result when that flag is
                ' set, which VB treats as True; for example, a value with only the CentreTuition
                ' and Exams flags produces "Centre Tuition And Exams".
                If Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition Then
                    ' The separator is added only once something has already been written, so a
                    ' single flag gives just its name with no leading " And ".
                    If Remission_ServiceTypeCategoryGroup_Formatted <> "" Then Remission_ServiceTypeCategoryGroup_Formatted &= " And "
                    Remission_ServiceTypeCategoryGroup_Formatted &= "Centre Tuition"
                End If
                ' Each block re-reads the property, and so re-resolves the remission lookup, on
                ' every test.
                If Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Exams Then
                    If Remission_ServiceTypeCategoryGroup_Formatted <> "" Then Remission_ServiceTypeCategoryGroup_Formatted &= " And "
                    Remission_ServiceTypeCategoryGroup_Formatted &= "Exams"
                End If
                If Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.ResourceHire Then
                    If Remission_ServiceTypeCategoryGroup_Formatted <> "" Then Remission_ServiceTypeCategoryGroup_Formatted &= " And "
                    Remission_ServiceTypeCategoryGroup_Formatted &= "Resource Hire"
                End If
                ' Order of these blocks fixes the order of names in the output, independent of the
                ' flag values themselves.
                If Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.SchoolTuition Then
                    If Remission_ServiceTypeCategoryGroup_Formatted <> "" Then Remission_ServiceTypeCategoryGroup_Formatted &= " And "
                    Remission_ServiceTypeCategoryGroup_Formatted &= "School Tuition"
                End If
                If Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Studies Then
                    If Remission_ServiceTypeCategoryGroup_Formatted <> "" Then Remission_ServiceTypeCategoryGroup_Formatted &= " And "
                    Remission_ServiceTypeCategoryGroup_Formatted &= "Studies"
                End If
                If Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Auditions Then
                    If Remission_ServiceTypeCategoryGroup_Formatted <> "" Then Remission_ServiceTypeCategoryGroup_Formatted &= " And "
                    Remission_ServiceTypeCategoryGroup_Formatted &= "Auditions"
                End If
                If Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.HomeTuition Then
                    If Remission_ServiceTypeCategoryGroup_Formatted <> "" Then Remission_ServiceTypeCategoryGroup_Formatted &= " And "
                    Remission_ServiceTypeCategoryGroup_Formatted &= "HomeTuition"
                End If
                If Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Events Then
                    If Remission_ServiceTypeCategoryGroup_Formatted <> "" Then Remission_ServiceTypeCategoryGroup_Formatted &= " And "
                    Remission_ServiceTypeCategoryGroup_Formatted &= "Events"
                End If
                ' Last check; if no flag matched, including the value 0 from a missing remission,
                ' the result stays an empty string.
                If Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.GroupMembership Then
                    If Remission_ServiceTypeCategoryGroup_Formatted <> "" Then Remission_ServiceTypeCategoryGroup_Formatted &= " And "
                    Remission_ServiceTypeCategoryGroup_Formatted &= "Group Membership"
                End If

            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the category group field, with the hook taking precedence over the language
    ''' string.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Label As String
        Get

            Remission_ServiceTypeCategoryGroup_Label = ""
            If Me.UserGetLabelDsc(NameOf(Remission_ServiceTypeCategoryGroup), Remission_ServiceTypeCategoryGroup_Label) = False Then
                Remission_ServiceTypeCategoryGroup_Label = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
            End If

        End Get
    End Property

    ''' <summary>
    ''' Visibility for the whole group field; in Normal view mode it also hides when no flag is set.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility(NameOf(Remission_ServiceTypeCategoryGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Comparing an Integer with Nothing compares with 0, so a group value of
                        ' zero, including the value for a missing remission, hides the field in
                        ' Normal mode.
                        If Remission_ServiceTypeCategoryGroup = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Per-flag visibility used for the individual group options; each has its own hook key, and
    ''' unlike the value-based checks it shows the option in the Visible case regardless of view
    ''' mode or data.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same mapping as the Centre Tuition option, under the Exams key.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same mapping, under the ResourceHire key.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same mapping, under the SchoolTuition key.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same mapping, under the Studies key.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same mapping, under the Auditions key.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same mapping, under the HomeTuition key.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same mapping, under the Events key.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same mapping, under the GroupMembership key; the nine option getters match the nine flags
    ''' decoded by the Formatted getter.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "Remission.ServiceType"
    ''' <summary>
    ''' Nullable GUID of the service type stored on the remission, distinct from the line's own
    ''' ServiceType used by ServiceType_ServiceTypeLK below.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceType")>
    Public ReadOnly Property Remission_ServiceType As Guid?
        Get

            ' Fixed GUID in design mode, so the matching visibility getter shows the field there.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim loRpnt = Remission_RemissionLK
            If loRpnt Is Nothing Then Return Nothing

            Return loRpnt.ServiceType
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceType_Label As String
        Get

            Remission_ServiceType_Label = ""
            If Me.UserGetLabelDsc(NameOf(Remission_ServiceType), Remission_ServiceType_Label) = False Then
                Remission_ServiceType_Label = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

        End Get
    End Property

    ''' <summary>
    ''' In Normal view mode the field hides when the remission has no service type; other modes show
    ''' it.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceType_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility(NameOf(Remission_ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Remission_ServiceType Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "Remission.FromSchoolYear"
    ''' <summary>
    ''' Lower school year bound from the remission, returned as a Byte.
    ''' </summary>
    <VSEditor("tblRemission", "FromSchoolYear")>
    Public ReadOnly Property Remission_FromSchoolYear As Byte
        Get

            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim loRpnt = Remission_RemissionLK
            ' Nothing converts to 0 for a Byte, so a missing remission reads as year 0.
            If loRpnt Is Nothing Then Return Nothing

            Return loRpnt.FromSchoolYear
        End Get
    End Property

    Public ReadOnly Property Remission_FromSchoolYear_Label As String
        Get

            Remission_FromSchoolYear_Label = ""
            If Me.UserGetLabelDsc(NameOf(Remission_FromSchoolYear), Remission_FromSchoolYear_Label) = False Then
                Remission_FromSchoolYear_Label = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If

        End Get
    End Property

    ''' <summary>
    ''' The Visible case yields True in every view mode, so a zero year is still shown.
    ''' </summary>
    Public ReadOnly Property Remission_FromSchoolYear_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility(NameOf(Remission_FromSchoolYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return ((ViewMode < TortenixCoreEnums.ViewModeEnum.Edit)) OrElse True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "Remission.ToSchoolYear"
    ''' <summary>
    ''' Upper school year bound from the remission, with the same design-mode and missing-remission
    ''' results as FromSchoolYear.
    ''' </summary>
    <VSEditor("tblRemission", "ToSchoolYear")>
    Public ReadOnly Property Remission_ToSchoolYear As Byte
        Get

            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim loRpnt = Remission_RemissionLK
            If loRpnt Is Nothing Then Return Nothing

            Return loRpnt.ToSchoolYear
        End Get
    End Property

    Public ReadOnly Property Remission_ToSchoolYear_Label As String
        Get

            Remission_ToSchoolYear_Label = ""
            If Me.UserGetLabelDsc(NameOf(Remission_ToSchoolYear), Remission_ToSchoolYear_Label) = False Then
                Remission_ToSchoolYear_Label = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If

        End Get
    End Property

    Public ReadOnly Property Remission_ToSchoolYear_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility(NameOf(Remission_ToSchoolYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return ((ViewMode < TortenixCoreEnums.ViewModeEnum.Edit)) OrElse True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "Remission.Archive"
    ''' <summary>
    ''' Archive flag of the remission; reads False when no remission is attached.
    ''' </summary>
    <VSEditor("tblRemission", "Archive")>
    Public ReadOnly Property Remission_Archive As Boolean
        Get

            If Bootstrapper.IsDesignMode = True Then Return False
            Dim loRpnt = Remission_RemissionLK
            If loRpnt Is Nothing Then Return False

            Return loRpnt.Archive
        End Get
    End Property

    Public ReadOnly Property Remission_Archive_Label As String
        Get

            Remission_Archive_Label = ""
            If Me.UserGetLabelDsc(NameOf(Remission_Archive), Remission_Archive_Label) = False Then
                Remission_Archive_Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

        End Get
    End Property

    ''' <summary>
    ''' Visibility for Archive follows the same fixed mapping as the other Boolean remission fields.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility(NameOf(Remission_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return ((ViewMode < TortenixCoreEnums.ViewModeEnum.Edit)) OrElse True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#End Region

#End Region

#Region "ServiceType"
    ''' <summary>
    ''' Resolves the service type lookup object for this line's ServiceType ID; other ServiceType_
    ''' members all read through it.
    ''' </summary>
    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get

            ' When the parent view model is exactly a ServiceTypeViewModel, its own lookup is
            ' returned and the ID search and cache are bypassed; GetType Is compares exact types,
            ' so a derived type does not take this path.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ServiceTypeViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ServiceTypeLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso ServiceTypeLK Is Nothing Then
                Return Nothing
            End If

            ' The cached lookup is reused while its ID still equals ServiceType; a changed ID
            ' forces a fresh search.
            If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                ' The cache is cleared first, so if no entry matches, the getter returns Nothing
                ' rather than a stale lookup.
                m_ServiceType_ServiceTypeLK = Nothing
                ' The parent collection's list takes priority over the line's own list whenever a
                ' parent exists.
                If ParentCollection IsNot Nothing Then
                    ' Linear scan; the first entry with a matching ID wins, so duplicate IDs
                    ' resolve to the earliest one.
                    For Each loVar In ParentCollection.ServiceTypeLK
                        If loVar.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = loVar
                            Exit For
                        End If
                    Next
                Else
                    ' Same scan over the line's own lookup list when there is no parent
                    ' collection.
                    For Each loVar In ServiceTypeLK
                        If loVar.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = loVar
                            Exit For
                        End If
                    Next
                End If
            End If

            ' Returns the cached match, which may be Nothing if the search found no entry.
            Return m_ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Assigning Nothing only clears the cache and leaves ServiceType unchanged, so the
            ' next read searches again by the existing ID.
            m_ServiceType_ServiceTypeLK = value
            If m_ServiceType_ServiceTypeLK IsNot Nothing Then
                ' The ID is written and the modified flag raised only when the ID actually
                ' changes, so re-selecting the same service type does not mark the line as
                ' modified.
                If ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                    ServiceType = m_ServiceType_ServiceTypeLK.ID
                    ' An attached line reports its change through the parent collection's Modified
                    ' flag; a detached line sets its own.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cache for ServiceType_ServiceTypeLK, valid only while its ID matches ServiceType and written
    ''' directly by the setter.
    ''' </summary>
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel

#Region "DisplayText"
    ''' <summary>
    ''' Display name taken from the resolved service type lookup.
    ''' </summary>
    Public ReadOnly Property ServiceType_DisplayName As String
        Get


            ' Design mode returns a literal marker text instead of resolving the lookup.
            If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"

            Dim loRpnt = ServiceType_ServiceTypeLK
            ' Nothing when the line's ServiceType has no matching lookup entry or there is no list
            ' to search.
            If loRpnt Is Nothing Then Return Nothing
            Return loRpnt.DisplayName
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Short description of the service type; the attribute binds it to
    ''' tblServiceType.ServiceTypeDsc with a 100-character limit.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            ' Literal design-time text, returned before the lookup is resolved.
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeDsc Value)"
            Dim loRpnt = ServiceType_ServiceTypeLK
            If loRpnt Is Nothing Then Return Nothing
            Return loRpnt.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            ServiceType_ServiceTypeDsc_Label = ""
            ' Label for the description, keyed by the property name and falling back to the
            ' language key "ServiceTypeDsc".
            If UserGetLabelDsc(NameOf(ServiceType_ServiceTypeDsc), ServiceType_ServiceTypeDsc_Label) = False Then
                ServiceType_ServiceTypeDsc_Label = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the description; in Normal view mode an empty description hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ServiceTypeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' In VB, Nothing compares equal to "", so a missing lookup, which returns
                        ' Nothing, also hides the field in Normal mode.
                        If ServiceType_ServiceTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Category of the resolved service type as a Byte; the Formatted getter turns it into a name
    ''' from the category enum.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get

            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim loRpnt = ServiceType_ServiceTypeLK
            ' A missing lookup returns Nothing, which converts to 0 for a Byte.
            If loRpnt Is Nothing Then Return Nothing

            Return loRpnt.ServiceTypeCategory
        End Get
    End Property

    ''' <summary>
    ''' Formatted category text: the hook first, otherwise the name from the ServiceTypeCategoryEnum
    ''' list whose key equals the category byte.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            ServiceType_ServiceTypeCategory_Formatted = ""
            If UserGetFormattedValue(NameOf(ServiceType_ServiceTypeCategory), ServiceType_ServiceTypeCategory_Formatted) = False Then
                ' Enumerates the category enum as key/value entries through
                ' CoreFunctions.GetEnumList.
                Dim loList = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)
                ' The filter keeps entries whose key equals ServiceType_ServiceTypeCategory; after
                ' ordering by value, the first entry's Value becomes the text.
                ServiceType_ServiceTypeCategory_Formatted = (From x In loList Order By x.Value
                                                             Where x.Key = ServiceType_ServiceTypeCategory).FirstOrDefault.Value
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get

            ServiceType_ServiceTypeCategory_Label = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_ServiceTypeCategory), ServiceType_ServiceTypeCategory_Label) = False Then
                ServiceType_ServiceTypeCategory_Label = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If

        End Get
    End Property

    ''' <summary>
    ''' Category visibility: the Visible case yields True in every view mode, so a zero category is
    ''' still shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility(NameOf(ServiceType_ServiceTypeCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Handled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return ((ViewMode < TortenixCoreEnums.ViewModeEnum.Edit)) OrElse True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#Region "ServiceTypeFullDsc"
    ''' <summary>
    ''' Full description of the service type, bound to tblServiceType.ServiceTypeFullDsc with a
    ''' 4000-character limit; Nothing when no lookup is resolved, and a literal text in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeFullDsc Value)"
            Dim loRpnt = ServiceType_ServiceTypeLK
            If loRpnt Is Nothing Then Return Nothing
            Return loRpnt.ServiceTypeFullDsc
        End Get
    End Property

#End Region

#End Region

End Class
