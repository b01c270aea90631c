' Exposes read-only display properties for one remission record and one subsidy record, read from
' the objects held in Remission_RemissionLK and Subsidy_SubsidyLK. Most fields come as a set: a
' value getter, a _Label getter and a _Visible getter, and a few also have a _Formatted getter.
' Each value getter returns a fixed sample value in design mode and otherwise reads the lookup
' object, falling back to Nothing when that object is missing. Labels, formatting and visibility
' each ask a hook first (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and only
' apply the built-in rule when the hook does not decide. Some default visibility rules read
' ViewMode and call the value getter, so in Viewing mode an empty or zero value can hide its
' field.
Imports Tortenix.Xperios.Core

''' <summary>
''' Adds remission and subsidy fields to the members inherited from PupilActivityViewModel. All of
''' these properties are read-only and are computed on every get, so nothing here is cached or
''' stored.
''' </summary>
Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region "Remission Properties"

    ''' <summary>
    ''' When Remission_RemissionLK is Nothing, the Nothing branch of If converts to False for a
    ''' Boolean result. A missing remission therefore reads the same as a remission whose flag is
    ''' False.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableForSchoolsPortal")>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False 'USERCODE
            Return If(Me.Remission_RemissionLK Is Nothing, Nothing, Me.Remission_RemissionLK.AvailableForSchoolsPortal)
        End Get

    End Property

    ''' <summary>
    ''' The label comes from UserGetLabelDsc if that hook returns True. Otherwise it comes from
    ''' XperiosLanguage, keyed by the enum member name, with the English text as the fallback. The
    ''' other _Label properties follow the same steps.
    ''' </summary>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Label As String
        Get

            Dim _retVal As String = ""
            ' NameOf keeps the hook key equal to the property name, so renaming the property also
            ' renames the key. When the hook returns True, whatever _retVal holds after the call
            ' is returned, which is "" if the hook wrote nothing.
            If Not Me.UserGetLabelDsc(NameOf(Me.Remission_AvailableForSchoolsPortal), _retVal) Then
                _retVal = XperiosLanguage.GetLanguageString(NameOf(LanguageModuleVariableEnum.AvailableForSchoolsPortal), "Available For Schools Portal")
            End If
            Return _retVal

        End Get
    End Property

    ''' <summary>
    ''' Visibility has three outcomes. An explicit Hide or Show from UserCodeCheckVisibility wins.
    ''' Notspecified falls through to this field's default rule. Any other enum value hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Remission_AvailableForSchoolsPortal))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' For this field the default is visible in every ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ERDataEntryMode.Viewing Then
                    End If
                    Return True
                    'USERCODE
                Case Else
                    ' Hiding on any unlisted enum value means a new CheckVisibilityEnum member
                    ' hides the field until it is handled here.
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same pattern as Remission_AvailableForSchoolsPortal: design mode gives False, and a missing
    ''' remission also yields False.
    ''' </summary>
    <VSEditor("tblRemission", "RequestEvidence")>
    Public ReadOnly Property Remission_RequestEvidence As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False 'USERCODE
            Return If(Me.Remission_RemissionLK Is Nothing, Nothing, Me.Remission_RemissionLK.RequestEvidence)
        End Get

    End Property

    ''' <summary>
    ''' The text comes from the hook first, then XperiosLanguage keyed on RequestEvidence, then the
    ''' English default.
    ''' </summary>
    Public ReadOnly Property Remission_RequestEvidence_Label As String
        Get

            Dim _retVal As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Remission_RequestEvidence), _retVal) Then
                _retVal = XperiosLanguage.GetLanguageString(NameOf(LanguageModuleVariableEnum.RequestEvidence), "Request Evidence")
            End If
            Return _retVal

        End Get
    End Property

    ''' <summary>
    ''' With Notspecified, this field is visible in both editing and viewing modes.
    ''' </summary>
    Public ReadOnly Property Remission_RequestEvidence_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Remission_RequestEvidence))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ERDataEntryMode.Viewing Then
                    End If
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The result is a nullable Guid. In design mode the getter parses a constant instead of
    ''' touching the lookup, and with no remission it returns Nothing.
    ''' </summary>
    <VSEditor("tblRemission", "Funding")>
    Public ReadOnly Property Remission_Funding As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'USERCODE
            Return If(Me.Remission_RemissionLK Is Nothing, Nothing, Me.Remission_RemissionLK.Funding)
        End Get

    End Property

    Public ReadOnly Property Remission_Funding_Label As String
        Get

            Dim _retVal As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Remission_Funding), _retVal) Then
                _retVal = XperiosLanguage.GetLanguageString(NameOf(LanguageModuleVariableEnum.Funding), "Funding")
            End If
            Return _retVal

        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean fields, this one has a value-dependent default.
    ''' </summary>
    Public ReadOnly Property Remission_Funding_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Remission_Funding))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ERDataEntryMode.Viewing Then
                        ' In Viewing mode the field is hidden when Remission_Funding has no value,
                        ' which includes the case where Remission_RemissionLK is Nothing.
                        Return Remission_Funding.HasValue()
                    End If
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The value is an Integer bit mask that Remission_ServiceTypeCategoryGroup_Formatted breaks
    ''' into category names. The design-mode value 1 formats as "Centre Tuition". A missing
    ''' remission converts Nothing to 0, which formats as "" and hides the field in Viewing mode.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1 'USERCODE
            Return If(Me.Remission_RemissionLK Is Nothing, Nothing, Me.Remission_RemissionLK.ServiceTypeCategoryGroup)
        End Get

    End Property

    ''' <summary>
    ''' Unless UserGetFormattedValue supplies the text, each set bit appends its category name,
    ''' joined by " And ". Names appear in the order the bits are tested (1, 128, 16, 2, 256, 32, 4,
    ''' 64, 8), not in numeric order. For example, 130 (128 + 2) gives "Exams And School Tuition",
    ''' and 0 gives "". Bits not listed here add nothing.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted As String
        Get

            Dim _retval As String = ""
            ' The getter reads Remission_ServiceTypeCategoryGroup again for every bit test. That
            ' re-reads the lookup each time rather than using one captured value.
            If Not Me.UserGetFormattedValue(NameOf(Me.Remission_ServiceTypeCategoryGroup), _retval) Then
                ' The And yields the masked Integer, and any nonzero result converts to True. For
                ' example, 3 And 1 = 1 means the bit is set, while 2 And 1 = 0 means it is not.
                If (Remission_ServiceTypeCategoryGroup And 1) Then
                    ' The separator is only added once some name is already present, so the text
                    ' never starts or ends with " And ".
                    If _retval <> "" Then
                        _retval = _retval & " And "
                    End If
                    _retval = _retval & "Centre Tuition"
                End If
                ' The 128 bit is tested second, so "Exams" comes before every name except "Centre
                ' Tuition" whatever the numeric order.
                If (Remission_ServiceTypeCategoryGroup And 128) Then
                    If _retval <> "" Then
                        _retval = _retval & " And "
                    End If
                    _retval = _retval & "Exams"
                End If
                If (Remission_ServiceTypeCategoryGroup And 16) Then
                    If _retval <> "" Then
                        _retval = _retval & " And "
                    End If
                    _retval = _retval & "Resource Hire"
                End If
                If (Remission_ServiceTypeCategoryGroup And 2) Then
                    If _retval <> "" Then
                        _retval = _retval & " And "
                    End If
                    _retval = _retval & "School Tuition"
                End If
                ' With 256 and 1 set (value 257), this step turns "Centre Tuition" into "Centre
                ' Tuition And Studies".
                If (Remission_ServiceTypeCategoryGroup And 256) Then
                    If _retval <> "" Then
                        _retval = _retval & " And "
                    End If
                    _retval = _retval & "Studies"
                End If
                If (Remission_ServiceTypeCategoryGroup And 32) Then
                    If _retval <> "" Then
                        _retval = _retval & " And "
                    End If
                    _retval = _retval & "Auditions"
                End If
                If (Remission_ServiceTypeCategoryGroup And 4) Then
                    If _retval <> "" Then
                        _retval = _retval & " And "
                    End If
                    ' The text here is "HomeTuition" with no space, unlike the other names.
                    _retval = _retval & "HomeTuition"
                End If
                If (Remission_ServiceTypeCategoryGroup And 64) Then
                    If _retval <> "" Then
                        _retval = _retval & " And "
                    End If
                    _retval = _retval & "Events"
                End If
                ' The 8 bit is tested last, so "Group Membership" always ends the joined text when
                ' it is set.
                If (Remission_ServiceTypeCategoryGroup And 8) Then
                    If _retval <> "" Then
                        _retval = _retval & " And "
                    End If
                    _retval = _retval & "Group Membership"
                End If
            End If
            ' When the hook handled formatting, its text is returned unchanged and none of the bit
            ' tests run.
            Return _retval

        End Get
    End Property

    ''' <summary>
    ''' This label key comes from LanguageTableVariableEnum, while the other labels here use
    ''' LanguageModuleVariableEnum.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Label As String
        Get

            Dim _retVal As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Remission_ServiceTypeCategoryGroup), _retVal) Then
                _retVal = XperiosLanguage.GetLanguageString(NameOf(LanguageTableVariableEnum.ServiceTypeCategoryGroup), "Service Type Category Group")
            End If
            Return _retVal

        End Get
    End Property

    ''' <summary>
    ''' The default rule depends on the mask value in Viewing mode.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Remission_ServiceTypeCategoryGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ERDataEntryMode.Viewing Then
                        ' A mask of 0 means no category is set, and that includes a missing
                        ' remission. It hides the field only while viewing; editing modes still
                        ' show it.
                        If Remission_ServiceTypeCategoryGroup = 0 Then Return False
                    End If
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Each per-category visibility is keyed by a literal string, since no property has that name.
    ''' With Notspecified it is always visible, whatever bits are set and whatever the ViewMode.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The same rule applies to the Exams flag (bit 128): only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The same rule applies to the Resource Hire flag (bit 16).
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The same rule applies to the School Tuition flag (bit 2).
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The same rule applies to the Studies flag (bit 256).
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The same rule applies to the Auditions flag (bit 32).
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The same rule applies to the Home Tuition flag (bit 4).
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The same rule applies to the Events flag (bit 64).
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The same rule applies to the Group Membership flag (bit 8).
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This is a nullable Guid like Remission_Funding. It returns Nothing when there is no
    ''' remission, and a parsed constant in design mode.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceType")>
    Public ReadOnly Property Remission_ServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'USERCODE
            Return If(Me.Remission_RemissionLK Is Nothing, Nothing, Me.Remission_RemissionLK.ServiceType)
        End Get

    End Property

    Public ReadOnly Property Remission_ServiceType_Label As String
        Get

            Dim _retVal As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Remission_ServiceType), _retVal) Then
                _retVal = XperiosLanguage.GetLanguageString(NameOf(LanguageModuleVariableEnum.ServiceType), "Service Type")
            End If
            Return _retVal

        End Get
    End Property

    ''' <summary>
    ''' While viewing, the field is hidden when Remission_ServiceType has no value. Otherwise the
    ''' Notspecified default is visible.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceType_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Remission_ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ERDataEntryMode.Viewing Then
                        Return Remission_ServiceType.HasValue()
                    End If
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The value is a Byte. Design mode returns 1, and a missing remission converts Nothing to 0.
    ''' The visibility rule does not test for 0, so the field stays visible either way.
    ''' </summary>
    <VSEditor("tblRemission", "FromSchoolYear")>
    Public ReadOnly Property Remission_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1 'USERCODE
            Return If(Me.Remission_RemissionLK Is Nothing, Nothing, Me.Remission_RemissionLK.FromSchoolYear)
        End Get

    End Property

    Public ReadOnly Property Remission_FromSchoolYear_Label As String
        Get

            Dim _retVal As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Remission_FromSchoolYear), _retVal) Then
                _retVal = XperiosLanguage.GetLanguageString(NameOf(LanguageModuleVariableEnum.FromSchoolYear), "From School Year")
            End If
            Return _retVal

        End Get
    End Property

    ''' <summary>
    ''' The field is visible for Notspecified in every ViewMode.
    ''' </summary>
    Public ReadOnly Property Remission_FromSchoolYear_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Remission_FromSchoolYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ERDataEntryMode.Viewing Then
                    End If
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This mirrors Remission_FromSchoolYear: a Byte that is 1 in design mode and 0 when the
    ''' remission is missing. Nothing here checks how it compares with the From value.
    ''' </summary>
    <VSEditor("tblRemission", "ToSchoolYear")>
    Public ReadOnly Property Remission_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1 'USERCODE
            Return If(Me.Remission_RemissionLK Is Nothing, Nothing, Me.Remission_RemissionLK.ToSchoolYear)
        End Get

    End Property

    Public ReadOnly Property Remission_ToSchoolYear_Label As String
        Get

            Dim _retVal As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Remission_ToSchoolYear), _retVal) Then
                _retVal = XperiosLanguage.GetLanguageString(NameOf(LanguageModuleVariableEnum.ToSchoolYear), "To School Year")
            End If
            Return _retVal

        End Get
    End Property

    ''' <summary>
    ''' The field is visible for Notspecified in every ViewMode.
    ''' </summary>
    Public ReadOnly Property Remission_ToSchoolYear_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Remission_ToSchoolYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ERDataEntryMode.Viewing Then
                    End If
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' There is no value getter for Archive, so the hook key is the literal "Remission_Archive"
    ''' rather than a NameOf result. Renaming this property will not change that key.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Label As String
        Get

            Dim _retVal As String = ""
            If Not Me.UserGetLabelDsc("Remission_Archive", _retVal) Then
                _retVal = XperiosLanguage.GetLanguageString(NameOf(LanguageModuleVariableEnum.Archive), "Archive")
            End If
            Return _retVal

        End Get
    End Property

    ''' <summary>
    ''' The hook key is the same literal, and the field is visible whenever the hook does not
    ''' decide.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Remission_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ERDataEntryMode.Viewing Then
                    End If
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'Properties

    ''' <summary>
    ''' This is a String, so when Subsidy_SubsidyLK is Nothing the getter returns Nothing rather
    ''' than "". The MaxLength of 50 is only declared on the attribute and is not enforced by this
    ''' getter.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property Subsidy_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyDsc Value)" 'USERCODE
            Return If(Me.Subsidy_SubsidyLK Is Nothing, Nothing, Me.Subsidy_SubsidyLK.SubsidyDsc)
        End Get

    End Property

    Public ReadOnly Property Subsidy_SubsidyDsc_Label As String
        Get

            Dim _retVal As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Subsidy_SubsidyDsc), _retVal) Then
                _retVal = XperiosLanguage.GetLanguageString(NameOf(LanguageModuleVariableEnum.SubsidyDsc), "Subsidy")
            End If
            Return _retVal

        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyDsc_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_SubsidyDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ERDataEntryMode.Viewing Then
                        ' VB string = treats Nothing as equal to "". A missing subsidy and an
                        ' empty description are therefore both hidden while viewing.
                        If Me.Subsidy_SubsidyDsc = "" Then Return False
                    End If
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This has the same behaviour as Subsidy_SubsidyDsc, with an attribute MaxLength of 500. It
    ''' yields Nothing when there is no subsidy.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public ReadOnly Property Subsidy_SubsidyFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyFullDsc Value)" 'USERCODE
            Return If(Me.Subsidy_SubsidyLK Is Nothing, Nothing, Me.Subsidy_SubsidyLK.SubsidyFullDsc)
        End Get

    End Property

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Label As String
        Get

            Dim _retVal As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Subsidy_SubsidyFullDsc), _retVal) Then
                _retVal = XperiosLanguage.GetLanguageString(NameOf(LanguageModuleVariableEnum.SubsidyFullDsc), "Subsidy Full")
            End If
            Return _retVal

        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_SubsidyFullDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ERDataEntryMode.Viewing Then
                        ' Nothing or "" hides the field while viewing, as for Subsidy_SubsidyDsc.
                        If Me.Subsidy_SubsidyFullDsc = "" Then Return False
                    End If
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The result is a non-nullable Guid. With no subsidy, Nothing converts to the Guid default
    ''' rather than to a null value, and the visibility rule never inspects it.
    ''' </summary>
    <VSEditor("tblSubsidy", "SchoolID")>
    Public ReadOnly Property Subsidy_SchoolID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'USERCODE
            Return If(Me.Subsidy_SubsidyLK Is Nothing, Nothing, Me.Subsidy_SubsidyLK.SchoolID)
        End Get

    End Property

    Public ReadOnly Property Subsidy_SchoolID_Label As String
        Get

            Dim _retVal As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Subsidy_SchoolID), _retVal) Then
                _retVal = XperiosLanguage.GetLanguageString(NameOf(LanguageModuleVariableEnum.SchoolID), "School ID")
            End If
            Return _retVal

        End Get
    End Property

    ''' <summary>
    ''' The field is visible for Notspecified in every ViewMode.
    ''' </summary>
    Public ReadOnly Property Subsidy_SchoolID_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_SchoolID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ERDataEntryMode.Viewing Then
                    End If
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The value is a one-character code that Subsidy_SubsidyType_Formatted maps to text. Design
    ''' mode returns "P", and a missing subsidy returns Nothing.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property Subsidy_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "P" 'USERCODE
            Return If(Me.Subsidy_SubsidyLK Is Nothing, Nothing, Me.Subsidy_SubsidyLK.SubsidyType)
        End Get

    End Property

    ''' <summary>
    ''' Unless UserGetFormattedValue supplies the text, "P" becomes "Percentage Subsidy" and "V"
    ''' becomes "Value Subsidy". Nothing and any other code become "".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Formatted As String
        Get

            Dim _retval As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Me.Subsidy_SubsidyType), _retval) Then
                ' Nothing is handled before the Select, so the Case list only ever sees a real
                ' string.
                If Me.Subsidy_SubsidyType Is Nothing Then
                    _retval = ""
                Else
                    Select Case Me.Subsidy_SubsidyType
                        Case "P"
                            _retval = "Percentage Subsidy"
                        Case "V"
                            _retval = "Value Subsidy"
                        ' An unknown code does not raise an error. It is shown as an empty string.
                        Case Else
                            _retval = ""
                    End Select
                End If
            End If
            Return _retval

        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_Label As String
        Get

            Dim _retVal As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Subsidy_SubsidyType), _retVal) Then
                _retVal = XperiosLanguage.GetLanguageString(NameOf(LanguageModuleVariableEnum.SubsidyType), "Subsidy Type")
            End If
            Return _retVal

        End Get
    End Property

    ''' <summary>
    ''' Hidden while viewing when the code is Nothing or "", because VB = treats both as equal. An
    ''' unknown non-empty code is still shown, even though its formatted text is "".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_SubsidyType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ERDataEntryMode.Viewing Then
                        If Me.Subsidy_SubsidyType = "" Then Return False
                    End If
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The Percentage Subsidy option is keyed by a literal string. It ignores the current code and
    ''' ViewMode and is visible unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_PercentageSubsidy_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType_PercentageSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The Value Subsidy option follows the same rule as the percentage option: only the hook can
    ''' hide it.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The value is a Single. Design mode returns 1, and a missing subsidy converts Nothing to 0.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property Subsidy_SubsidyValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1 'USERCODE
            Return If(Me.Subsidy_SubsidyLK Is Nothing, Nothing, Me.Subsidy_SubsidyLK.SubsidyValue)
        End Get

    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Formatted As String
        Get

            Dim _retval As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Me.Subsidy_SubsidyValue), _retval) Then
                ' String interpolation formats the Single with the current culture. For example,
                ' 12.5 may appear as "12.5" or "12,5", and no percent sign or currency symbol is
                ' added for either subsidy type.
                _retval = $"{Me.Subsidy_SubsidyValue}"
            End If
            Return _retval

        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Label As String
        Get

            Dim _retVal As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Subsidy_SubsidyValue), _retVal) Then
                _retVal = XperiosLanguage.GetLanguageString(NameOf(LanguageModuleVariableEnum.SubsidyValue), "Subsidy Value")
            End If
            Return _retVal

        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_SubsidyValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ERDataEntryMode.Viewing Then
                        ' In Viewing mode a value of exactly 0 hides the field, and that includes
                        ' a missing subsidy. A negative value still shows.
                        If Me.Subsidy_SubsidyValue = 0 Then Return False
                    End If
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Design mode returns False, and a missing subsidy also gives False.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False 'USERCODE
            Return If(Me.Subsidy_SubsidyLK Is Nothing, Nothing, Me.Subsidy_SubsidyLK.SubsidyCoversOutOfSchoolActivity)
        End Get

    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label As String
        Get

            Dim _retVal As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Subsidy_SubsidyCoversOutOfSchoolActivity), _retVal) Then
                _retVal = XperiosLanguage.GetLanguageString(NameOf(LanguageModuleVariableEnum.SubsidyCoversOutOfSchoolActivity), "Subsidy Covers Out Of School Activity")
            End If
            Return _retVal

        End Get
    End Property

    ''' <summary>
    ''' The field is visible for Notspecified in every ViewMode.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_SubsidyCoversOutOfSchoolActivity))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ERDataEntryMode.Viewing Then
                    End If
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Design mode returns False, and a missing subsidy also reads as False.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False 'USERCODE
            Return If(Me.Subsidy_SubsidyLK Is Nothing, Nothing, Me.Subsidy_SubsidyLK.SubsidyCoversTuition)
        End Get

    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label As String
        Get

            Dim _retVal As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Subsidy_SubsidyCoversTuition), _retVal) Then
                _retVal = XperiosLanguage.GetLanguageString(NameOf(LanguageModuleVariableEnum.SubsidyCoversTuition), "Subsidy Covers Tuition")
            End If
            Return _retVal

        End Get
    End Property

    ''' <summary>
    ''' With Notspecified, this is the last field's default and it is visible in both editing and
    ''' viewing modes.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_SubsidyCoversTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ERDataEntryMode.Viewing Then
                    End If
                    Return True
                    'USERCODE
                Case Else
                    Return False
            End Select

        End Get
    End Property

End Class
