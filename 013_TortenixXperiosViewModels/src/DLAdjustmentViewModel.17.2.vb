Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel

#Region "Remission - LKRemission"
    ''' <summary>
    ''' The label comes from the user override when UserGetLabelDsc returns True. Otherwise it is
    ''' the language string for the field key, with the English text as the fallback.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionDsc_Label As String
        Get
            Dim strTmp As String = ""
            If UserGetLabelDsc("Remission_RemissionDsc", strTmp) = False Then
                strTmp = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return strTmp
        End Get
    End Property
    ''' <summary>
    ''' Visibility rule used by the fields below. Default and any unrecognised result hide the
    ''' field, and Visible always shows it. CHECK shows it, except in DB view mode when the value is
    ''' empty.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DB Then
                        ' Nothing compares equal to "" here, so a description with no linked
                        ' remission is hidden under CHECK in DB view mode.
                        If Me.Remission_RemissionDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Editor input for the full description is capped at 500 characters.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
    Public ReadOnly Property Remission_RemissionFullDsc As String
        Get
            ' Design mode returns placeholder text so the layout can be edited without a linked
            ' remission.
            If Bootstrapper.IsDesignMode Then Return "(RemissionFullDsc Value)"
            ' The ?. operator yields Nothing when no remission is linked, and the visibility check
            ' then treats the description as empty.
            Return Me.Remission_RemissionLK?.RemissionFullDsc
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionFullDsc_Label As String
        Get
            Dim strTmp As String = ""
            If UserGetLabelDsc("Remission_RemissionFullDsc", strTmp) = False Then
                strTmp = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            End If
            Return strTmp
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DB Then
                        If Me.Remission_RemissionFullDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The type is a one-character code, and the formatter below gives text only for P and V.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property Remission_RemissionType As String
        Get
            ' The design-mode code P makes the designer show "Percentage Remission".
            If Bootstrapper.IsDesignMode Then Return "P"
            Return Me.Remission_RemissionLK?.RemissionType
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Formatted As String
        Get
            Dim strTmp As String = ""
            ' A user-supplied format wins; the built-in code text is used only when none is given.
            If UserGetFormattedValue("Remission_RemissionType", strTmp) = False Then
                ' A missing type code, as when no remission is linked, returns an empty string
                ' before the Select is reached.
                If Me.Remission_RemissionType Is Nothing Then
                    Return ""
                End If
                ' Only the codes P and V have text; any other code, including a blank one, formats
                ' as an empty string.
                Select Case Me.Remission_RemissionType
                    Case "P" : Return "Percentage Remission"
                    Case "V" : Return "Value Remission"
                    Case Else
                        Return ""
                End Select
            End If
            Return strTmp
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionType_Label As String
        Get
            Dim strTmp As String = ""
            If UserGetLabelDsc("Remission_RemissionType", strTmp) = False Then
                strTmp = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return strTmp
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DB Then
                        ' In VB a Nothing string compares equal to "", so a missing lookup hides
                        ' the type in DB view mode just like a blank code.
                        If Me.Remission_RemissionType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The per-type options do not depend on the stored code, so CHECK shows them in every view
    ''' mode; only Default and unknown results hide them.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the percentage option, for the V code.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property Remission_RemissionValue As System.Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.Remission_RemissionLK?.RemissionValue
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Formatted As String
        Get
            Dim strTmp As String = ""
            ' A user-supplied format wins; the default number text is used only when none is
            ' given.
            If UserGetFormattedValue("Remission_RemissionValue", strTmp) = False Then
                ' The empty format after the colon gives the default Single text for the current
                ' culture, so 12.5 shows as "12.5" or "12,5" depending on culture. No percent sign
                ' or currency is added, whatever the remission type.
                strTmp = String.Format("{0:}", Me.Remission_RemissionValue)
            End If
            Return strTmp
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionValue_Label As String
        Get
            Dim strTmp As String = ""
            If UserGetLabelDsc("Remission_RemissionValue", strTmp) = False Then
                strTmp = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return strTmp
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DB Then
                        ' A value of 0 counts as empty, so in DB view mode a zero remission value
                        ' is hidden under CHECK.
                        If Me.Remission_RemissionValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblRemission", "AvailableOnline")>
    Public ReadOnly Property Remission_AvailableOnline As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.Remission_RemissionLK?.AvailableOnline
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableOnline_Label As String
        Get
            Dim strTmp As String = ""
            If UserGetLabelDsc("Remission_AvailableOnline", strTmp) = False Then
                strTmp = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            End If
            Return strTmp
        End Get
    End Property
    Public ReadOnly Property Remission_AvailableOnline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    ' A Boolean False is not treated as empty, so CHECK shows this flag in both
                    ' view modes.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DB Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRemission", "AvailableForSchoolsPortal")>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.Remission_RemissionLK?.AvailableForSchoolsPortal
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Label As String
        Get
            Dim strTmp As String = ""
            If UserGetLabelDsc("Remission_AvailableForSchoolsPortal", strTmp) = False Then
                strTmp = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
            End If
            Return strTmp
        End Get
    End Property
    ''' <summary>
    ''' As with AvailableOnline, a False flag still shows under CHECK.
    ''' </summary>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_AvailableForSchoolsPortal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DB Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRemission", "RequestEvidence")>
    Public ReadOnly Property Remission_RequestEvidence As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.Remission_RemissionLK?.RequestEvidence
        End Get
    End Property

    Public ReadOnly Property Remission_RequestEvidence_Label As String
        Get
            Dim strTmp As String = ""
            If UserGetLabelDsc("Remission_RequestEvidence", strTmp) = False Then
                strTmp = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
            End If
            Return strTmp
        End Get
    End Property
    ''' <summary>
    ''' As with AvailableOnline, a False flag still shows under CHECK.
    ''' </summary>
    Public ReadOnly Property Remission_RequestEvidence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RequestEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DB Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Funding is nullable, so when no remission is linked the result is Nothing rather than a
    ''' default value.
    ''' </summary>
    <VSEditor("tblRemission", "Funding")>
    Public ReadOnly Property Remission_Funding As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Remission_RemissionLK?.Funding
        End Get
    End Property
    Public ReadOnly Property Remission_Funding_Label As String
        Get
            Dim strTmp As String = ""
            If UserGetLabelDsc("Remission_Funding", strTmp) = False Then
                strTmp = XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If
            Return strTmp
        End Get
    End Property
    Public ReadOnly Property Remission_Funding_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DB Then
                        ' A Nothing funding reference hides the field under CHECK in DB view mode.
                        If Me.Remission_Funding Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The group value is an Int32 bit set; the formatter below maps each bit to a category name.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup As System.Int32
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.Remission_RemissionLK?.ServiceTypeCategoryGroup
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim strTmp As String = ""
            ' A user-supplied format is returned unchanged; the category text below is built only
            ' when none is given.
            If UserGetFormattedValue("Remission_ServiceTypeCategoryGroup", strTmp) = False Then
                ' Each bit of the group value selects one service category. The checks run in this
                ' fixed order rather than by bit value, so the text follows this order. For
                ' example, 131 (128 + 2 + 1) gives "Centre Tuition And Exams And School Tuition".
                ' VB treats any non-zero And result as True. Bits other than 1, 2, 4, 8, 16, 32,
                ' 64, 128 and 256 add no text, and 0 gives an empty string.
                If (Me.Remission_ServiceTypeCategoryGroup And 1) Then
                    ' The separator is added only once some text exists. This relies on strTmp
                    ' still being empty when the user formatter returns False, because any text
                    ' left in it would be prefixed to the list.
                    If strTmp <> "" Then strTmp &= " And "
                    strTmp &= "Centre Tuition"
                End If
                If (Me.Remission_ServiceTypeCategoryGroup And 128) Then
                    If strTmp <> "" Then strTmp &= " And "
                    strTmp &= "Exams"
                End If
                If (Me.Remission_ServiceTypeCategoryGroup And 16) Then
                    If strTmp <> "" Then strTmp &= " And "
                    strTmp &= "Resource Hire"
                End If
                If (Me.Remission_ServiceTypeCategoryGroup And 2) Then
                    If strTmp <> "" Then strTmp &= " And "
                    strTmp &= "School Tuition"
                End If
                If (Me.Remission_ServiceTypeCategoryGroup And 256) Then
                    If strTmp <> "" Then strTmp &= " And "
                    strTmp &= "Studies"
                End If
                If (Me.Remission_ServiceTypeCategoryGroup And 32) Then
                    If strTmp <> "" Then strTmp &= " And "
                    strTmp &= "Auditions"
                End If
                If (Me.Remission_ServiceTypeCategoryGroup And 4) Then
                    If strTmp <> "" Then strTmp &= " And "
                    strTmp &= "HomeTuition"
                End If
                If (Me.Remission_ServiceTypeCategoryGroup And 64) Then
                    If strTmp <> "" Then strTmp &= " And "
                    strTmp &= "Events"
                End If
                If (Me.Remission_ServiceTypeCategoryGroup And 8) Then
                    If strTmp <> "" Then strTmp &= " And "
                    strTmp &= "Group Membership"
                End If
            End If
            Return strTmp
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Label As String
        Get
            Dim strTmp As String = ""
            If UserGetLabelDsc("Remission_ServiceTypeCategoryGroup", strTmp) = False Then
                strTmp = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
            End If
            Return strTmp
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DB Then
                        ' A group value of 0 has no category bit set, so in DB view mode the field
                        ' is hidden as empty.
                        If Me.Remission_ServiceTypeCategoryGroup = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The per-category options do not depend on the stored bits, so CHECK shows them in every view
    ''' mode; only Default hides them. Centre Tuition is bit 1 in the formatted text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Exams is bit 128 in the formatted text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Resource Hire is bit 16 in the formatted text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' School Tuition is bit 2 in the formatted text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Studies is bit 256 in the formatted text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Auditions is bit 32 in the formatted text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' HomeTuition is bit 4, and it appears without a space in the formatted text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Events is bit 64 in the formatted text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Group Membership is bit 8 in the formatted text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ServiceType is nullable, so when no remission is linked the result is Nothing.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceType")>
    Public ReadOnly Property Remission_ServiceType As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Remission_RemissionLK?.ServiceType
        End Get
    End Property


    Public ReadOnly Property Remission_ServiceType_Label As String
        Get
            Dim strTmp As String = ""
            If UserGetLabelDsc("Remission_ServiceType", strTmp) = False Then
                strTmp = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return strTmp
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DB Then
                        ' A Nothing service type hides the field under CHECK in DB view mode.
                        If Me.Remission_ServiceType Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' School years are Byte values, so each holds 0 to 255.
    ''' </summary>
    <VSEditor("tblRemission", "FromSchoolYear")>
    Public ReadOnly Property Remission_FromSchoolYear As System.Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.Remission_RemissionLK?.FromSchoolYear
        End Get
    End Property

    Public ReadOnly Property Remission_FromSchoolYear_Label As String
        Get
            Dim strTmp As String = ""
            If UserGetLabelDsc("Remission_FromSchoolYear", strTmp) = False Then
                strTmp = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
            Return strTmp
        End Get
    End Property
    ''' <summary>
    ''' Unlike the value and group fields, a year of 0 is not treated as empty, so CHECK shows it in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property Remission_FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DB Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblRemission", "ToSchoolYear")>
    Public ReadOnly Property Remission_ToSchoolYear As System.Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.Remission_RemissionLK?.ToSchoolYear
        End Get
    End Property

    Public ReadOnly Property Remission_ToSchoolYear_Label As String
        Get
            Dim strTmp As String = ""
            If UserGetLabelDsc("Remission_ToSchoolYear", strTmp) = False Then
                strTmp = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If
            Return strTmp
        End Get
    End Property
    ''' <summary>
    ''' A To year of 0 is likewise shown under CHECK in every view mode.
    ''' </summary>
    Public ReadOnly Property Remission_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DB Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblRemission", "Archive")>
    Public ReadOnly Property Remission_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.Remission_RemissionLK?.Archive
        End Get
    End Property

    Public ReadOnly Property Remission_Archive_Label As String
        Get
            Dim strTmp As String = ""
            If UserGetLabelDsc("Remission_Archive", strTmp) = False Then
                strTmp = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strTmp
        End Get
    End Property
    ''' <summary>
    ''' A False archive flag still shows under CHECK in every view mode.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CHECK
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DB Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

End Class
