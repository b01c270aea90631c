' Exposes fields of the remission record linked to an event delegate as read-only view-model
' properties, each read through the Remission_RemissionLK lookup. Most fields come as a group: a
' value getter, a _Label getter that asks user code for a caption before falling back to the
' language table, and a _Visible getter that asks user code for a visibility mode. Under AutoHide
' the Funding, ServiceType and ServiceTypeCategoryGroup fields hide in Details view when empty,
' while the other fields stay shown. The category field is an integer bit mask, and its _Formatted
' getter turns the mask into a readable list of names. Every getter works its value out again on
' each read, and nothing here stores state.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class EventDelegateViewModel




    ''' <summary>
    ''' Read-only flag taken from the remission lookup through a null-conditional read. The
    ''' design-mode check below returns first, so the lookup is never touched at design time.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableForSchoolsPortal")>
    Public Overridable ReadOnly Property Remission_AvailableForSchoolsPortal As Boolean
        Get
            ' At design time the getter returns a fixed value without reading
            ' Remission_RemissionLK. The value getters for the other fields here begin with the
            ' same check.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Remission_RemissionLK?.AvailableForSchoolsPortal
        End Get
    End Property

    '// Label String
    Public Overridable ReadOnly Property Remission_AvailableForSchoolsPortal_Label As String
        Get
            'Label String Enable Desc
            Dim sDesc As String = ""
            ' The language lookup runs only when UserGetLabelDsc returns False. When it returns
            ' True, the text left in sDesc is returned as is, even if it is empty. The user-code
            ' key carries the "Remission_" prefix, while the language key is the bare field name.
            If Not UserGetLabelDsc("Remission_AvailableForSchoolsPortal", sDesc) Then
                'If not set String Default
                sDesc = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
            End If
            Return sDesc
        End Get

    End Property

    '// Show Property
    Public Overridable ReadOnly Property Remission_AvailableForSchoolsPortal_Visible As Boolean
        Get

            ' User code decides first. HideForce and VisableForce settle the result outright, and
            ' only AutoHide leaves the choice to this getter.
            Select Case UserCodeCheckVisibility("Remission_AvailableForSchoolsPortal")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    ' As with the other flags, AutoHide shows the field in every view mode whether
                    ' the value is True or False.
                    Dim vm = Me.ViewMode


                    Return True
            End Select
            ' Any result not matched above, meaning any value other than the three cases, ends up
            ' hidden.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as AvailableForSchoolsPortal: design time gives False, and otherwise the flag
    ''' is read from the lookup.
    ''' </summary>
    <VSEditor("tblRemission", "RequestEvidence")>
    Public Overridable ReadOnly Property Remission_RequestEvidence As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Remission_RemissionLK?.RequestEvidence
        End Get
    End Property

    '// Label String
    Public Overridable ReadOnly Property Remission_RequestEvidence_Label As String
        Get
            'Label String Enable Desc
            Dim sDesc As String = ""
            ' Caption key "Remission_RequestEvidence" for user code, with "RequestEvidence" and
            ' its English default as the fallback.
            If Not UserGetLabelDsc("Remission_RequestEvidence", sDesc) Then
                'If not set String Default
                sDesc = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
            End If
            Return sDesc
        End Get

    End Property

    '// Show Property
    Public Overridable ReadOnly Property Remission_RequestEvidence_Visible As Boolean
        Get

            ' Under AutoHide this flag is shown in every view mode, whatever its value.
            Select Case UserCodeCheckVisibility("Remission_RequestEvidence")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    Dim vm = Me.ViewMode


                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid, so a lookup that is Nothing comes through as Nothing and not as an error.
    ''' </summary>
    <VSEditor("tblRemission", "Funding")>
    Public Overridable ReadOnly Property Remission_Funding As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The parsed Guid has a value, so at design time the Details AutoHide check in
                ' Remission_Funding_Visible keeps the field shown.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' When there is no lookup record this returns Nothing. Funding visibility in Details
            ' depends on that.
            Return Remission_RemissionLK?.Funding
        End Get
    End Property
    Public Overridable ReadOnly Property Remission_Funding_Label As String
        Get
            'Label String Enable Desc
            Dim sDesc As String = ""
            ' The language key and the default text are both "Funding".
            If Not UserGetLabelDsc("Remission_Funding", sDesc) Then
                'If not set String Default
                sDesc = XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If
            Return sDesc
        End Get
    End Property
    Public Overridable ReadOnly Property Remission_Funding_Visible As Boolean
        Get
            ' Unlike the Boolean fields, this getter returns from every branch, with unmatched
            ' results handled by Case Else.
            Select Case UserCodeCheckVisibility("Remission_Funding")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    ' Only Details view looks at the value. In any other view mode AutoHide shows
                    ' the field even when Funding is Nothing.
                    If ViewMode = ViewModeEnum.Details Then
                        ' A missing Funding reference hides the field in Details. Other view modes
                        ' still show it.
                        If Not Remission_Funding.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The category mask is an Integer, and the Formatted getter below tests its bits one by one.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public Overridable ReadOnly Property Remission_ServiceTypeCategoryGroup As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' At design time the mask is 1. Formatted then gives "Centre Tuition", and the
                ' field stays visible in Details.
                Return 1
            End If
            Return Remission_RemissionLK?.ServiceTypeCategoryGroup
        End Get
    End Property
    Public Overridable ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted As String
        Get
            ' userValue is both the output of UserGetFormattedValue and the buffer the names are
            ' built in.
            Dim userValue As String = ""

            ' When user code supplies the text, the category mask is not decoded at all.
            If UserGetFormattedValue("Remission_ServiceTypeCategoryGroup", userValue) Then
                Return userValue
            Else
                ' Each test checks one bit of the category mask, and any nonzero result counts as
                ' True. Names are added in this fixed order, not in bit order, and joined with "
                ' And ". Example: 129 (1 + 128) gives "Centre Tuition And Exams", and 18 (16 + 2)
                ' gives "Resource Hire And School Tuition". Bits not tested here, such as 512, add
                ' nothing, and a mask of 0 gives an empty string.
                If (Remission_ServiceTypeCategoryGroup And 1) Then
                    ' The separator is added only after some text has been written. This relies on
                    ' userValue still being empty after UserGetFormattedValue returned False.
                    If userValue <> "" Then userValue &= " And "
                    userValue &= "Centre Tuition"
                End If
                ' Bit 128 is tested second. For example, 384 (128 + 256) gives "Exams And
                ' Studies".
                If (Remission_ServiceTypeCategoryGroup And 128) Then
                    If userValue <> "" Then userValue &= " And "
                    userValue &= "Exams"
                End If
                ' Each test reads Remission_ServiceTypeCategoryGroup again, so the lookup is read
                ' once per bit.
                If (Remission_ServiceTypeCategoryGroup And 16) Then
                    If userValue <> "" Then userValue &= " And "
                    userValue &= "Resource Hire"
                End If
                If (Remission_ServiceTypeCategoryGroup And 2) Then
                    If userValue <> "" Then userValue &= " And "
                    userValue &= "School Tuition"
                End If
                ' 256 is the highest bit tested. A negative mask such as -1 has every tested bit
                ' set and lists all nine names.
                If (Remission_ServiceTypeCategoryGroup And 256) Then
                    If userValue <> "" Then userValue &= " And "
                    userValue &= "Studies"
                End If
                If (Remission_ServiceTypeCategoryGroup And 32) Then
                    If userValue <> "" Then userValue &= " And "
                    userValue &= "Auditions"
                End If
                ' A mask of 4 alone gives the single name with no separator, because userValue is
                ' still empty when this test runs.
                If (Remission_ServiceTypeCategoryGroup And 4) Then
                    If userValue <> "" Then userValue &= " And "
                    userValue &= "HomeTuition"
                End If
                If (Remission_ServiceTypeCategoryGroup And 64) Then
                    If userValue <> "" Then userValue &= " And "
                    userValue &= "Events"
                End If
                ' The last of nine tests. Mask 511, the sum of all tested bits, lists every name
                ' in test order, from "Centre Tuition" through "Group Membership".
                If (Remission_ServiceTypeCategoryGroup And 8) Then
                    If userValue <> "" Then userValue &= " And "
                    userValue &= "Group Membership"
                End If
            End If
            ' Returns either the user-supplied text or the list just built, which is empty when no
            ' tested bit is set.
            Return userValue
        End Get  '// return value string
    End Property
    Public Overridable ReadOnly Property Remission_ServiceTypeCategoryGroup_Label As String
        Get
            'Label String Enable Desc
            Dim sDesc As String = ""
            ' Caption key "Remission_ServiceTypeCategoryGroup". The fallback uses the language key
            ' "ServiceTypeCategoryGroup".
            If Not UserGetLabelDsc("Remission_ServiceTypeCategoryGroup", sDesc) Then
                'If not set String Default
                sDesc = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
            End If
            Return sDesc
        End Get
    End Property
    Public Overridable ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible As Boolean
        Get
            ' Same three-way user-code check as the other fields. HideForce and VisableForce
            ' override the mask check below.
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    ' Only Details view hides an empty mask. A negative mask is nonzero and stays
                    ' shown. A mask of 512 also stays shown, even though Formatted gives an empty
                    ' string for it.
                    If ViewMode = ViewModeEnum.Details Then
                        ' With no category bits set the mask is 0, and the field is hidden in
                        ' Details.
                        If Remission_ServiceTypeCategoryGroup = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Each category option entry is shown under AutoHide whether or not its bit is set in the
    ''' mask.
    ''' </summary>
    Public Overridable ReadOnly Property Remission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            ' Each option key is the group key plus "_" and the option name. User code can hide or
            ' force each option separately from the group field.
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_CentreTuition")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public Overridable ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            ' Exams option: visible unless user code returns HideForce or a value outside the
            ' three cases.
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public Overridable ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            ' Resource Hire option. It does not read the mask, so bit 16 has no effect on it.
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public Overridable ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            ' School Tuition option, decided only by the user-code result for its key.
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public Overridable ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            ' Studies option, with the same rules as the other options.
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public Overridable ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            ' Auditions option. Visibility and the bit-32 test in Formatted are independent of
            ' each other.
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public Overridable ReadOnly Property Remission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            ' Home Tuition option, keyed as "Remission_ServiceTypeCategoryGroup_HomeTuition".
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_HomeTuition")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public Overridable ReadOnly Property Remission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            ' Events option, with the same three-way check.
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Events")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public Overridable ReadOnly Property Remission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            ' Group Membership option, the last of the nine. Each option here has a matching bit
            ' test in Formatted.
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_GroupMembership")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid, like Funding. A missing lookup or reference comes through as Nothing.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceType")>
    Public Overridable ReadOnly Property Remission_ServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time Guid has a value, so Remission_ServiceType_Visible shows the
                ' field in Details at design time.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' When there is no lookup record this returns Nothing. The Visible check below depends
            ' on that.
            Return Remission_RemissionLK?.ServiceType
        End Get
    End Property
    Public Overridable ReadOnly Property Remission_ServiceType_Label As String
        Get
            'Label String Enable Desc
            Dim sDesc As String = ""
            ' Caption key "Remission_ServiceType", with "ServiceType" and "Service Type" as the
            ' language fallback.
            If Not UserGetLabelDsc("Remission_ServiceType", sDesc) Then
                'If not set String Default
                sDesc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return sDesc
        End Get
    End Property
    Public Overridable ReadOnly Property Remission_ServiceType_Visible As Boolean
        Get
            ' User code first, then the AutoHide rule below. Case Else hides the field for any
            ' other result.
            Select Case UserCodeCheckVisibility("Remission_ServiceType")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    ' In view modes other than Details the field is shown even when no ServiceType
                    ' is set.
                    If ViewMode = ViewModeEnum.Details Then
                        ' A missing ServiceType reference hides the field in Details. Other view
                        ' modes still show it.
                        If Not Remission_ServiceType.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The Byte type limits both ends of the school-year range to 0 through 255.
    ''' </summary>
    <VSEditor("tblRemission", "FromSchoolYear")>
    Public Overridable ReadOnly Property Remission_FromSchoolYear As Byte
        Get
            ' At design time the getter returns 1 without reading the lookup.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Read from the remission lookup and returned as a Byte.
            Return Remission_RemissionLK?.FromSchoolYear
        End Get
    End Property

    '// Label String
    Public Overridable ReadOnly Property Remission_FromSchoolYear_Label As String
        Get
            'Label String Enable Desc
            Dim sDesc As String = ""
            ' Caption key "Remission_FromSchoolYear", with "FromSchoolYear" as the language key.
            If Not UserGetLabelDsc("Remission_FromSchoolYear", sDesc) Then
                'If not set String Default
                sDesc = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
            Return sDesc
        End Get

    End Property

    '// Show Property
    Public Overridable ReadOnly Property Remission_FromSchoolYear_Visible As Boolean
        Get

            ' HideForce and VisableForce decide first. AutoHide shows the field, and any other
            ' result hides it at the final Return.
            Select Case UserCodeCheckVisibility("Remission_FromSchoolYear")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    Dim vm = Me.ViewMode


                    ' AutoHide shows the start of the school-year range in every view mode,
                    ' including when it is 0.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' End of the school-year range, read the same way as FromSchoolYear.
    ''' </summary>
    <VSEditor("tblRemission", "ToSchoolYear")>
    Public Overridable ReadOnly Property Remission_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Same design-time value as FromSchoolYear, so at design time the range runs from
                ' 1 to 1.
                Return 1
            End If
            Return Remission_RemissionLK?.ToSchoolYear
        End Get
    End Property

    '// Label String
    Public Overridable ReadOnly Property Remission_ToSchoolYear_Label As String
        Get
            'Label String Enable Desc
            Dim sDesc As String = ""
            ' Caption key "Remission_ToSchoolYear", with "To School Year" as the English default.
            If Not UserGetLabelDsc("Remission_ToSchoolYear", sDesc) Then
                'If not set String Default
                sDesc = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If
            Return sDesc
        End Get

    End Property

    '// Show Property
    Public Overridable ReadOnly Property Remission_ToSchoolYear_Visible As Boolean
        Get

            ' Same visibility rules as FromSchoolYear, so user code can hide either end of the
            ' range on its own.
            Select Case UserCodeCheckVisibility("Remission_ToSchoolYear")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    Dim vm = Me.ViewMode


                    ' AutoHide shows the end of the school-year range in every view mode. Nothing
                    ' here checks that it is not below the start year.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Archive flag of the remission lookup. At design time it is False.
    ''' </summary>
    <VSEditor("tblRemission", "Archive")>
    Public Overridable ReadOnly Property Remission_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Read through the same null-conditional lookup as the other flags.
            Return Remission_RemissionLK?.Archive
        End Get
    End Property

    '// Label String
    Public Overridable ReadOnly Property Remission_Archive_Label As String
        Get
            'Label String Enable Desc
            Dim sDesc As String = ""
            ' The language key and the default text are both "Archive".
            If Not UserGetLabelDsc("Remission_Archive", sDesc) Then
                'If not set String Default
                sDesc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sDesc
        End Get

    End Property

    '// Show Property
    Public Overridable ReadOnly Property Remission_Archive_Visible As Boolean
        Get

            ' Only HideForce, or a result outside the three cases, hides the Archive flag.
            Select Case UserCodeCheckVisibility("Remission_Archive")
                Case CheckVisibilityEnum.HideForce
                    Return False
                Case CheckVisibilityEnum.VisableForce
                    Return True
                Case CheckVisibilityEnum.AutoHide
                    Dim vm = Me.ViewMode


                    ' Under AutoHide the Archive flag is shown for archived and active remissions
                    ' alike.
                    Return True
            End Select
            ' Reached only when user code returns a value that none of the three cases match.
            Return False
        End Get
    End Property

End Class
