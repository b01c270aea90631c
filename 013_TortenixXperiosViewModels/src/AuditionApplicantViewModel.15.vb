' Exposes read-only display properties for the remission and subsidy records linked to an audition
' applicant, reading each value through Remission_RemissionLK or Subsidy_SubsidyLK with the ?.
' operator so a missing lookup yields Nothing, zero, False or Guid.Empty rather than an exception.
' Fields share one pattern: a value getter that returns a fixed constant when
' Bootstrapper.IsDesignMode is set, a _Label getter that asks UserGetLabelDsc before falling back
' to XperiosLanguage.GetLanguageString, and a _Visible getter that lets UserCodeCheckVisibility
' force Hide or Show. When that hook answers Notspecified, some fields are hidden in View mode
' while empty or zero, and every other mode shows them. _Formatted getters defer to
' UserGetFormattedValue in the same way, then decode bit flags or one-letter codes into text. No
' field is kept here, so every getter re-reads the lookup objects on each call.
Imports Tortenix.Xperios.Core

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel


#Region "Remission: TableBindingTable"
    ''' <summary>
    ''' Reads Funding from the remission lookup; the ?. operator makes the result Nothing when
    ''' Remission_RemissionLK is Nothing, so callers see a missing remission and a missing funding
    ''' value the same way.
    ''' </summary>
    <VSEditor("tblRemission", "Funding")>
    Public ReadOnly Property Remission_Funding As Guid?
        Get
            ' The design-mode branch returns before the lookup is touched, so designer previews
            ' never depend on a loaded remission.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Remission_RemissionLK?.Funding
        End Get
    End Property
    ''' <summary>
    ''' Label text comes from UserGetLabelDsc first; only when that returns False is
    ''' XperiosLanguage.GetLanguageString asked, keyed by the field name without its Remission_
    ''' prefix.
    ''' </summary>
    Public ReadOnly Property Remission_Funding_Label As String
        Get
            Dim sResult As String = ""
            ' When the hook returns True, whatever it left in sResult is returned unchanged, even
            ' if that is still the empty string it started as.
            If Me.UserGetLabelDsc("Remission_Funding", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("Funding", "Funding")
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two stages: an explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, and only Notspecified falls through to the mode-based rule below.
    ''' </summary>
    Public ReadOnly Property Remission_Funding_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' In View mode a remission with no Funding hides the field, which also covers
                    ' a Nothing lookup; any other mode shows it even when empty.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.Remission_Funding Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook answers with a value other than the three handled cases,
            ' and that hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Holds a bit set of service categories decoded by
    ''' Remission_ServiceTypeCategoryGroup_Formatted; If(..., 0) turns a missing lookup into 0,
    ''' which reads the same as a group with no bits set.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup As Integer
        Get
            ' Design mode returns 1, which the formatted property turns into "Centre Tuition", so
            ' the designer shows one decoded name.
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(Me.Remission_RemissionLK?.ServiceTypeCategoryGroup, 0)
        End Get
    End Property
    ''' <summary>
    ''' Builds the text by testing nine bit masks in a fixed order and joining each match with " And
    ''' ". The order of the checks, not the bit values, decides the output: 129 (1 + 128) gives
    ''' "Centre Tuition And Exams", 6 (2 + 4) gives "School Tuition And HomeTuition". 0 gives an
    ''' empty string, and bits outside the nine masks are ignored, so 512 alone also gives an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim sResult As String = ""
            ' A True result from UserGetFormattedValue skips all bit decoding, so a hook override
            ' fully replaces the built-in names.
            If Me.UserGetFormattedValue("Remission_ServiceTypeCategoryGroup", sResult) = False Then
                If (Me.Remission_ServiceTypeCategoryGroup And 1) <> 0 Then
                    ' The separator is added only once sResult already holds text, so a single set
                    ' bit yields just that name with no leading " And ".
                    If sResult <> "" Then sResult &= " And "
                    sResult &= "Centre Tuition"
                End If
                ' Exams is checked right after Centre Tuition, so with bits 128 and 2 set the text
                ' reads "Exams And School Tuition" even though 2 is the lower bit.
                If (Me.Remission_ServiceTypeCategoryGroup And 128) <> 0 Then
                    If sResult <> "" Then sResult &= " And "
                    sResult &= "Exams"
                End If
                If (Me.Remission_ServiceTypeCategoryGroup And 16) <> 0 Then
                    If sResult <> "" Then sResult &= " And "
                    sResult &= "Resource Hire"
                End If
                If (Me.Remission_ServiceTypeCategoryGroup And 2) <> 0 Then
                    If sResult <> "" Then sResult &= " And "
                    sResult &= "School Tuition"
                End If
                ' Bit 256 is the highest mask tested, yet Studies lands mid-list; for 288 (256 +
                ' 32) the text is "Studies And Auditions".
                If (Me.Remission_ServiceTypeCategoryGroup And 256) <> 0 Then
                    If sResult <> "" Then sResult &= " And "
                    sResult &= "Studies"
                End If
                If (Me.Remission_ServiceTypeCategoryGroup And 32) <> 0 Then
                    If sResult <> "" Then sResult &= " And "
                    sResult &= "Auditions"
                End If
                If (Me.Remission_ServiceTypeCategoryGroup And 4) <> 0 Then
                    If sResult <> "" Then sResult &= " And "
                    sResult &= "HomeTuition"
                End If
                If (Me.Remission_ServiceTypeCategoryGroup And 64) <> 0 Then
                    If sResult <> "" Then sResult &= " And "
                    sResult &= "Events"
                End If
                ' Bit 8 is tested last, so Group Membership always ends the list when present; all
                ' nine bits set (511) produces all nine names in the order of these checks.
                If (Me.Remission_ServiceTypeCategoryGroup And 8) <> 0 Then
                    If sResult <> "" Then sResult &= " And "
                    sResult &= "Group Membership"
                End If
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Label As String
        Get
            Dim sResult As String = ""
            ' The language key drops the Remission_ prefix, so the same key would serve any other
            ' field with this column name.
            If Me.UserGetLabelDsc("Remission_ServiceTypeCategoryGroup", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule as Remission_Funding_Visible, but the View-mode test compares against 0
    ''' because this value is a non-nullable Integer.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A missing lookup also yields 0, so in View mode an absent remission
                            ' and an empty category set both hide the field.
                            If Me.Remission_ServiceTypeCategoryGroup = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the field-level rule, option visibility ignores both ViewMode and whether bit 1 is
    ''' set: Notspecified always shows the Centre Tuition option, and only an explicit Hide removes
    ''' it.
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
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            ' The hook key is the field key plus the option name without spaces, so the Exams
            ' option (bit 128) can be hidden on its own.
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            ' Each option property passes its own key, so the hook can hide Resource Hire alone
            ' while the other options stay visible.
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            ' School Tuition corresponds to bit 2; its visibility is independent of whether that
            ' bit is set in the current value.
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            ' Auditions corresponds to bit 32 in the formatted text; the same
            ' Notspecified-means-visible rule applies.
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Group Membership is the ninth option property, one per mask tested in the formatted text; a
    ''' mask added there gets no option property unless one is added alongside these.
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
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid read through ?., so a missing remission or an unset service type both give
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceType")>
    Public ReadOnly Property Remission_ServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Remission_RemissionLK?.ServiceType
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceType_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("Remission_ServiceType", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' The View-mode test uses Is Nothing because Remission_ServiceType is nullable; any other mode
    ''' shows the field regardless.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.Remission_ServiceType Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' CByte(0) keeps both operands of If as Byte, so the result needs no narrowing conversion from
    ''' Integer; a missing lookup yields 0.
    ''' </summary>
    <VSEditor("tblRemission", "FromSchoolYear")>
    Public ReadOnly Property Remission_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(Me.Remission_RemissionLK?.FromSchoolYear, CByte(0))
        End Get
    End Property
    Public ReadOnly Property Remission_FromSchoolYear_Label As String
        Get
            Dim sResult As String = ""
            ' The key "FromSchoolYear" is also used by Subsidy_FromSchoolYear_Label, so one
            ' language entry labels both unless UserGetLabelDsc tells them apart by the prefixed
            ' names.
            If Me.UserGetLabelDsc("Remission_FromSchoolYear", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' Both ViewMode branches return True, so unlike Funding a school year of 0 stays visible in
    ''' View mode; only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property Remission_FromSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Read independently of Remission_FromSchoolYear; nothing here checks the two against each
    ''' other, and a missing lookup gives 0 for both.
    ''' </summary>
    <VSEditor("tblRemission", "ToSchoolYear")>
    Public ReadOnly Property Remission_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(Me.Remission_RemissionLK?.ToSchoolYear, CByte(0))
        End Get
    End Property
    Public ReadOnly Property Remission_ToSchoolYear_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("Remission_ToSchoolYear", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' Same always-visible rule as Remission_FromSchoolYear_Visible: with Notspecified the mode is
    ''' tested but both branches show the field.
    ''' </summary>
    Public ReadOnly Property Remission_ToSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Only a label and a visibility flag are defined for Archive in this region; the key passed to
    ''' the hook is "Remission_Archive".
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("Remission_Archive", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' No value is consulted, so visibility depends on the hook alone and Notspecified shows the
    ''' field in every mode.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Subsidy: TableBindingTable"
    ''' <summary>
    ''' The attribute carries MaxLength:=50 for this column; the getter returns Nothing when
    ''' Subsidy_SubsidyLK is Nothing.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property Subsidy_SubsidyDsc As String
        Get
            ' Design mode returns fixed text naming the column, so designer layouts show a
            ' non-empty string.
            If Bootstrapper.IsDesignMode Then Return "(SubsidyDsc Value)"
            Return Me.Subsidy_SubsidyLK?.SubsidyDsc
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyDsc_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyDsc", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule, with the View-mode test done as a string comparison.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In Visual Basic a Nothing string compares equal to "" with =, so
                            ' View mode hides the field both for an empty description and for a
                            ' missing Subsidy_SubsidyLK.
                            If Me.Subsidy_SubsidyDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Longer companion to Subsidy_SubsidyDsc, with MaxLength:=500 on the attribute; Nothing when
    ''' the lookup is missing.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public ReadOnly Property Subsidy_SubsidyFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyFullDsc Value)"
            Return Me.Subsidy_SubsidyLK?.SubsidyFullDsc
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyFullDsc_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyFullDsc", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' As with Subsidy_SubsidyDsc, the = "" test treats Nothing and the
                            ' empty string alike, so either hides the field in View mode.
                            If Me.Subsidy_SubsidyFullDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Returns a non-nullable Guid, so a missing lookup becomes Guid.Empty rather than Nothing,
    ''' unlike the nullable remission Guids above.
    ''' </summary>
    <VSEditor("tblSubsidy", "SchoolID")>
    Public ReadOnly Property Subsidy_SchoolID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(Me.Subsidy_SubsidyLK?.SchoolID, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property Subsidy_SchoolID_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("Subsidy_SchoolID", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' The View-mode branch does not test the value, so Subsidy_SchoolID is shown with Notspecified
    ''' even when the lookup is missing.
    ''' </summary>
    Public ReadOnly Property Subsidy_SchoolID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A one-character code (MaxLength:=1) decoded by Subsidy_SubsidyType_Formatted; design mode
    ''' returns "P", which formats as "Percentage Subsidy".
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property Subsidy_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "P"
            Return Me.Subsidy_SubsidyLK?.SubsidyType
        End Get
    End Property
    ''' <summary>
    ''' Maps "P" to "Percentage Subsidy" and "V" to "Value Subsidy"; any other code, and Nothing,
    ''' give an empty string, unless UserGetFormattedValue supplies the text first.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Formatted As String
        Get
            Dim sResult As String = ""
            If Me.UserGetFormattedValue("Subsidy_SubsidyType", sResult) = False Then
                ' The Nothing branch gives the same empty result as an unknown code, so callers
                ' cannot tell a missing subsidy from an unrecognised type by this text.
                If Me.Subsidy_SubsidyType Is Nothing Then
                    sResult = ""
                Else
                    Select Case Me.Subsidy_SubsidyType
                        Case "P"
                            sResult = "Percentage Subsidy"
                        Case "V"
                            sResult = "Value Subsidy"
                        Case Else
                            sResult = ""
                    End Select
                End If
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyType_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyType", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' The View-mode = "" test hides the field both for an empty code and for Nothing from a
    ''' missing lookup.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.Subsidy_SubsidyType = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Option visibility ignores the current SubsidyType, so the "P" option shows with Notspecified
    ''' even when the code is "V".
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
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Stored as Single; If(..., 0.0!) gives 0 for a missing lookup, and the ! suffix keeps the
    ''' fallback typed as Single.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property Subsidy_SubsidyValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.00!
            Return If(Me.Subsidy_SubsidyLK?.SubsidyValue, 0.0!)
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyValue_Formatted As String
        Get
            Dim sResult As String = ""
            ' Interpolation uses the current culture's default Single formatting, so 12.5 may
            ' appear as "12,5", and no percent sign or currency is added whether SubsidyType is
            ' "P" or "V".
            If Me.UserGetFormattedValue("Subsidy_SubsidyValue", sResult) = False Then sResult = $"{Me.Subsidy_SubsidyValue}"
            Return sResult
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyValue_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyValue", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule, with View mode testing the numeric value.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a value of 0 hides the field; a missing lookup also
                            ' yields 0, so both cases look the same.
                            If Me.Subsidy_SubsidyValue = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A missing lookup yields False, which is indistinguishable from a subsidy that does not cover
    ''' out-of-school activity.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(Me.Subsidy_SubsidyLK?.SubsidyCoversOutOfSchoolActivity, False)
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversOutOfSchoolActivity", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' Both ViewMode branches return True, so a False flag is still shown in View mode, unlike zero
    ''' or empty values elsewhere.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversOutOfSchoolActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same nullable-to-False fallback as Subsidy_SubsidyCoversOutOfSchoolActivity.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(Me.Subsidy_SubsidyLK?.SubsidyCoversTuition, False)
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversTuition", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same fallback: False both when hire is not covered and when Subsidy_SubsidyLK is Nothing.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public ReadOnly Property Subsidy_SubsidyCoversHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(Me.Subsidy_SubsidyLK?.SubsidyCoversHire, False)
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversHire", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' With Notspecified this flag is shown in every mode, whatever its value.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Mirrors Remission_FromSchoolYear but reads the subsidy lookup; CByte(0) keeps the result
    ''' Byte, and a missing lookup gives 0.
    ''' </summary>
    <VSEditor("tblSubsidy", "FromSchoolYear")>
    Public ReadOnly Property Subsidy_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(Me.Subsidy_SubsidyLK?.FromSchoolYear, CByte(0))
        End Get
    End Property
    Public ReadOnly Property Subsidy_FromSchoolYear_Label As String
        Get
            Dim sResult As String = ""
            ' Uses the same "FromSchoolYear" language key as the remission label, while the hook
            ' receives the distinct name "Subsidy_FromSchoolYear".
            If Me.UserGetLabelDsc("Subsidy_FromSchoolYear", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            Return sResult
        End Get
    End Property
#End Region
End Class
