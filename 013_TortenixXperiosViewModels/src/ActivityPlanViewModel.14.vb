' Exposes fields of the group linked to an activity plan, read through GroupID_GroupLK, as
' read-only bindable properties. Each field comes with a localized label and a visibility flag,
' and two coded fields are also turned into display text. Value getters return fixed values in
' design mode; otherwise they read the linked group with null-conditional access, so a missing
' group yields Nothing, 0 or False. Label, formatted and visibility getters first ask a per-field
' user hook keyed by the property name, and use built-in defaults only when the hook declines.
' Visibility getters call the value getters, so their results follow the current linked group and
' ViewMode on every read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModel

#Region "GroupID_Department"

#Region "Propertys To show and hide the GroupID_Department field binding object"

    ''' <summary>
    ''' Decides whether the department field shows. The user hook keyed "GroupID_Department" can
    ''' force Hide or Show. When the hook returns Notspecified, a CurrentItem view hides the field
    ''' while GroupID_Department is Nothing, and every other view mode shows it. A hook result
    ''' outside the three handled values hides the field.
    ''' </summary>
    Public ReadOnly Property GroupID_Department_Visible As Boolean
        Get
            ' ViewMode is captured before UserCodeCheckVisibility runs, so a mode change made
            ' during the hook call does not affect the branch taken below.
            Dim viewmodePublic As PropertyViewMode = ViewMode

            ' The hook receives the field name as a string literal, so renaming the property does
            ' not change the key the hook is asked about.
            Select Case UserCodeCheckVisibility("GroupID_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
                        If GroupID_Department Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
                ' Any hook result other than Hide, Show or Notspecified hides the field rather
                ' than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "GroupID_LedgerCode"

    ''' <summary>
    ''' The attribute arguments name table "tblGroup" and column "LedgerCode". The getter itself
    ''' reads only the linked group object.
    ''' </summary>
    <VSEditor("tblGroup", "LedgerCode")>
    Public ReadOnly Property GroupID_LedgerCode As Guid?
        Get
            ' In design mode the getter returns a fixed non-null Guid without touching
            ' GroupID_GroupLK. Because that value is not Nothing, GroupID_LedgerCode_Visible shows
            ' the field in CurrentItem mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The ?. operator yields Nothing when GroupID_GroupLK is Nothing, so having no linked
            ' group gives a Nothing Guid? rather than a NullReferenceException.
            Return GroupID_GroupLK?.LedgerCode
        End Get
    End Property

    ''' <summary>
    ''' The label comes from UserGetLabelDsc when it returns True, using whatever the hook wrote
    ''' into value. Otherwise the language lookup supplies it. The hook is asked with the prefixed
    ''' name "GroupID_LedgerCode", while the language lookup uses the bare key "LedgerCode" with
    ''' "Ledger Code" as the default text.
    ''' </summary>
    Public ReadOnly Property GroupID_LedgerCode_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_LedgerCode", value) Then
                value = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_LedgerCode field binding object"

    ''' <summary>
    ''' Follows the same decision as the department field, but the value tested is
    ''' GroupID_LedgerCode. That value is Nothing whenever no group is linked, so CurrentItem mode
    ''' hides the field in that case. In design mode the getter returns a non-null Guid, which keeps
    ''' the field shown.
    ''' </summary>
    Public ReadOnly Property GroupID_LedgerCode_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
                        If GroupID_LedgerCode Is Nothing Then
                            Return False
                        End If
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

#End Region

#Region "GroupID_ActivitySection"

    <VSEditor("tblGroup", "ActivitySection")>
    Public ReadOnly Property GroupID_ActivitySection As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' A Nothing result can mean there is no linked group. GroupID_ActivitySection_Visible
            ' treats that the same as an empty section and hides the field in CurrentItem mode.
            Return GroupID_GroupLK?.ActivitySection
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivitySection_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_ActivitySection", value) Then
                value = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_ActivitySection field binding object"

    ''' <summary>
    ''' Example: with the hook returning Notspecified, ViewMode set to CurrentItem, and a section
    ''' that reads back as Nothing, the getter returns False. The same data in any other ViewMode
    ''' returns True.
    ''' </summary>
    Public ReadOnly Property GroupID_ActivitySection_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
                        If GroupID_ActivitySection Is Nothing Then
                            Return False
                        End If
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

#End Region

#Region "GroupID_ActivityLevel"

    <VSEditor("tblGroup", "ActivityLevel")>
    Public ReadOnly Property GroupID_ActivityLevel As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Like the other Guid? fields here, the result is passed through unchanged from the
            ' linked group, with no lookup of what the Guid identifies.
            Return GroupID_GroupLK?.ActivityLevel
        End Get
    End Property

    ''' <summary>
    ''' The hook is consulted first on every read, so an override takes effect on the next binding
    ''' read. When the hook returns False, the label falls back to key "ActivityLevel" with default
    ''' "Activity Level".
    ''' </summary>
    Public ReadOnly Property GroupID_ActivityLevel_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_ActivityLevel", value) Then
                value = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_ActivityLevel field binding object"

    ''' <summary>
    ''' A non-Nothing level shows in CurrentItem mode and a Nothing level hides it. Hide, Show and
    ''' unhandled hook results are decided before ViewMode is considered.
    ''' </summary>
    Public ReadOnly Property GroupID_ActivityLevel_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
                        If GroupID_ActivityLevel Is Nothing Then
                            Return False
                        End If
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

#End Region

#Region "GroupID_AgeFrom"

    ''' <summary>
    ''' Typed as Byte, so the value exposed here is limited to 0 through 255. The design-mode branch
    ''' returns 1.
    ''' </summary>
    <VSEditor("tblGroup", "AgeFrom")>
    Public ReadOnly Property GroupID_AgeFrom As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' If(x, 0) substitutes 0 when GroupID_GroupLK is Nothing. A missing group and a stored
            ' age of 0 therefore both read as 0.
            Return If(GroupID_GroupLK?.AgeFrom, 0)
        End Get
    End Property

    Public ReadOnly Property GroupID_AgeFrom_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_AgeFrom", value) Then
                value = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_AgeFrom field binding object"

    ''' <summary>
    ''' Unlike the Guid and text fields, Notspecified returns True in both view modes. AgeFrom
    ''' therefore shows in CurrentItem mode even when it is 0 or no group is linked; only a Hide or
    ''' an unhandled hook result hides it.
    ''' </summary>
    Public ReadOnly Property GroupID_AgeFrom_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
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

#End Region

#Region "GroupID_AgeTo"

    <VSEditor("tblGroup", "AgeTo")>
    Public ReadOnly Property GroupID_AgeTo As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Uses the same coalescing as AgeFrom. With no linked group both bounds read 0, so
            ' AgeFrom = 0 and AgeTo = 0 can come from a missing group rather than from stored
            ' data.
            Return If(GroupID_GroupLK?.AgeTo, 0)
        End Get
    End Property

    Public ReadOnly Property GroupID_AgeTo_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_AgeTo", value) Then
                value = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_AgeTo field binding object"

    ''' <summary>
    ''' Shown by default in every view mode, matching GroupID_AgeFrom_Visible. The stored age plays
    ''' no part in the decision.
    ''' </summary>
    Public ReadOnly Property GroupID_AgeTo_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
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

#End Region

#Region "GroupID_FullDsc"

    ''' <summary>
    ''' MaxLength:=4000 is passed to the attribute for this text column. The getter itself does not
    ''' truncate what the group returns.
    ''' </summary>
    <VSEditor("tblGroup", "FullDsc", MaxLength:=4000)>
    Public ReadOnly Property GroupID_FullDsc As String
        Get
            ' Design mode returns a fixed literal. In that mode GroupID_FullDsc_Visible therefore
            ' sees a non-empty string and shows the field.
            If Bootstrapper.IsDesignMode Then
                Return "(FullDsc Value)"
            End If

            ' Returns Nothing, not an empty string, when no group is linked. Code that calls
            ' string members on the result must handle Nothing.
            Return GroupID_GroupLK?.FullDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_FullDsc_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_FullDsc", value) Then
                ' The language key is "FullDsc", but the default text passed is "Full". An
                ' untranslated label therefore reads Full, not Full Dsc.
                value = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_FullDsc field binding object"

    Public ReadOnly Property GroupID_FullDsc_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
                        ' In VB the = operator treats Nothing as equal to "". This test therefore
                        ' hides the field in CurrentItem mode both when the group's text is empty
                        ' and when no group is linked and the getter returned Nothing.
                        If GroupID_FullDsc = "" Then
                            Return False
                        End If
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

#End Region

#Region "GroupID_Audience"

    <VSEditor("tblGroup", "Audience", MaxLength:=4000)>
    Public ReadOnly Property GroupID_Audience As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            End If

            ' Passes the group's Audience through unchanged. Text is not trimmed, so
            ' whitespace-only text counts as non-empty in the visibility check.
            Return GroupID_GroupLK?.Audience
        End Get
    End Property

    Public ReadOnly Property GroupID_Audience_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_Audience", value) Then
                value = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_Audience field binding object"

    Public ReadOnly Property GroupID_Audience_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
                        ' Example: an Audience of a single space is not equal to "", so the field
                        ' shows in CurrentItem mode. Nothing or an empty string hides it.
                        If GroupID_Audience = "" Then
                            Return False
                        End If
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

#End Region

#Region "GroupID_MinimumRequirements"

    <VSEditor("tblGroup", "MinimumRequirements", MaxLength:=4000)>
    Public ReadOnly Property GroupID_MinimumRequirements As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            End If

            ' Nothing when there is no linked group; the value is otherwise returned exactly as
            ' the group holds it.
            Return GroupID_GroupLK?.MinimumRequirements
        End Get
    End Property

    Public ReadOnly Property GroupID_MinimumRequirements_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_MinimumRequirements", value) Then
                value = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_MinimumRequirements field binding object"

    ''' <summary>
    ''' Follows the text-field pattern: CurrentItem mode hides the field when the text is empty or
    ''' missing, and other view modes show it even when it is empty.
    ''' </summary>
    Public ReadOnly Property GroupID_MinimumRequirements_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
                        If GroupID_MinimumRequirements = "" Then
                            Return False
                        End If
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

#End Region

#Region "GroupID_Instructions"

    <VSEditor("tblGroup", "Instructions", MaxLength:=4000)>
    Public ReadOnly Property GroupID_Instructions As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Instructions Value)"
            End If

            ' Read fresh on each access with no caching, so a newly assigned GroupID_GroupLK is
            ' reflected on the next read of this value and of GroupID_Instructions_Visible.
            Return GroupID_GroupLK?.Instructions
        End Get
    End Property

    Public ReadOnly Property GroupID_Instructions_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_Instructions", value) Then
                value = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_Instructions field binding object"

    ''' <summary>
    ''' The hook key is "GroupID_Instructions". With Notspecified, visibility depends on the text
    ''' being non-empty only in CurrentItem mode.
    ''' </summary>
    Public ReadOnly Property GroupID_Instructions_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
                        If GroupID_Instructions = "" Then
                            Return False
                        End If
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

#End Region

#Region "GroupID_ReportDiscipline"

    <VSEditor("tblGroup", "ReportDiscipline")>
    Public ReadOnly Property GroupID_ReportDiscipline As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nothing both when no group is linked and when the group holds no discipline, and the
            ' visibility check below treats the two alike.
            Return GroupID_GroupLK?.ReportDiscipline
        End Get
    End Property

    Public ReadOnly Property GroupID_ReportDiscipline_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_ReportDiscipline", value) Then
                value = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_ReportDiscipline field binding object"

    ''' <summary>
    ''' Example: with Notspecified in CurrentItem mode, a group holding a discipline Guid gives
    ''' True, while no linked group gives False. In any other mode both give True.
    ''' </summary>
    Public ReadOnly Property GroupID_ReportDiscipline_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
                        If GroupID_ReportDiscipline Is Nothing Then
                            Return False
                        End If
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

#End Region

#Region "GroupID_Tags"

    <VSEditor("tblGroup", "Tags", MaxLength:=4000)>
    Public ReadOnly Property GroupID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If

            ' Returned as the single string the group holds; nothing here splits or normalizes it.
            Return GroupID_GroupLK?.Tags
        End Get
    End Property

    Public ReadOnly Property GroupID_Tags_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_Tags", value) Then
                value = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_Tags field binding object"

    Public ReadOnly Property GroupID_Tags_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
                        ' Tags that are Nothing or "" hide the field in CurrentItem mode, since VB
                        ' string equality treats the two as equal.
                        If GroupID_Tags = "" Then
                            Return False
                        End If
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

#End Region

#Region "GroupID_EvidenceRequired"

    <VSEditor("tblGroup", "EvidenceRequired")>
    Public ReadOnly Property GroupID_EvidenceRequired As Integer
        Get
            ' Design mode returns 0, the same as the no-group fallback, so this property cannot
            ' show whether a 0 came from design mode or from a missing group.
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If

            ' With no linked group this yields 0. The visibility check compares that against
            ' GroupModel.EvidenceRequiredEnum.No.
            Return If(GroupID_GroupLK?.EvidenceRequired, 0)
        End Get
    End Property

    ''' <summary>
    ''' Produces display text for the evidence setting. UserGetFormattedValue can supply the text by
    ''' returning True. Otherwise the numeric value is matched against
    ''' GroupModel.EvidenceRequiredEnum, and any value other than No or WithApplication renders as
    ''' an empty string.
    ''' </summary>
    Public ReadOnly Property GroupID_EvidenceRequired_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("GroupID_EvidenceRequired", value) Then
                ' The Integer is compared directly with the enum members, so a stored value is
                ' recognized only when it equals one of the two members exactly.
                Select Case GroupID_EvidenceRequired
                    Case GroupModel.EvidenceRequiredEnum.No
                        value = "Not Required"
                    Case GroupModel.EvidenceRequiredEnum.WithApplication
                        value = "With Application"
                    Case Else
                        value = ""
                End Select
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property GroupID_EvidenceRequired_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_EvidenceRequired", value) Then
                ' When the hook declines, the label uses key "EvidenceRequired" with default
                ' "Evidence Required".
                value = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_EvidenceRequired field binding object"

    ''' <summary>
    ''' Example: with Notspecified in CurrentItem mode, a stored WithApplication value returns True
    ''' and a stored No returns False. Outside CurrentItem mode both return True.
    ''' </summary>
    Public ReadOnly Property GroupID_EvidenceRequired_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
                        ' In CurrentItem mode the field is hidden when the value equals
                        ' GroupModel.EvidenceRequiredEnum.No. With no linked group the value tested is the
                        ' fallback 0.
                        If GroupID_EvidenceRequired = GroupModel.EvidenceRequiredEnum.No Then
                            Return False
                        End If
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
    ''' Controls visibility of the No option on its own, keyed "GroupID_EvidenceRequired_No". Unlike
    ''' the field-level check, it ignores ViewMode and the stored value, so a Notspecified hook
    ''' result shows it.
    ''' </summary>
    Public ReadOnly Property GroupID_EvidenceRequired_No_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_EvidenceRequired_No")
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
    ''' Applies the same rule to the WithApplication option: the hook can hide it, and without a
    ''' hook decision it stays visible regardless of which option is stored.
    ''' </summary>
    Public ReadOnly Property GroupID_EvidenceRequired_WithApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_EvidenceRequired_WithApplication")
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

#End Region

#End Region

#Region "GroupID_EvidenceDsc"

    <VSEditor("tblGroup", "EvidenceDsc", MaxLength:=4000)>
    Public ReadOnly Property GroupID_EvidenceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EvidenceDsc Value)"
            End If

            ' Nothing when no group is linked; GroupID_EvidenceDsc_Visible relies on VB comparing
            ' that equal to "".
            Return GroupID_GroupLK?.EvidenceDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_EvidenceDsc_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_EvidenceDsc", value) Then
                ' The default text passed for key "EvidenceDsc" is "Evidence".
                value = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_EvidenceDsc field binding object"

    ''' <summary>
    ''' In CurrentItem mode an empty or missing evidence description hides the field. In other view
    ''' modes it shows even when empty.
    ''' </summary>
    Public ReadOnly Property GroupID_EvidenceDsc_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
                        If GroupID_EvidenceDsc = "" Then
                            Return False
                        End If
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

#End Region

#Region "GroupID_RequestExperience"

    <VSEditor("tblGroup", "RequestExperience")>
    Public ReadOnly Property GroupID_RequestExperience As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' If(..., False) turns a missing group into False, so an unchecked flag and no linked
            ' group look the same to bound controls.
            Return If(GroupID_GroupLK?.RequestExperience, False)
        End Get
    End Property


    Public ReadOnly Property GroupID_RequestExperience_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_RequestExperience", value) Then
                value = XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_RequestExperience field binding object"

    ''' <summary>
    ''' Boolean fields have no empty state to test here, so Notspecified shows the field in every
    ''' view mode, whether the flag is True or False.
    ''' </summary>
    Public ReadOnly Property GroupID_RequestExperience_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_RequestExperience")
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

#End Region

#End Region

#Region "GroupID_RequestReason"

    <VSEditor("tblGroup", "RequestReason")>
    Public ReadOnly Property GroupID_RequestReason As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' Reads False when no group is linked, matching the design-mode value returned above.
            Return If(GroupID_GroupLK?.RequestReason, False)
        End Get
    End Property


    Public ReadOnly Property GroupID_RequestReason_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_RequestReason", value) Then
                value = XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_RequestReason field binding object"

    ''' <summary>
    ''' Shown unless the hook returns Hide or a value outside the three handled cases; the flag's
    ''' own value is not consulted.
    ''' </summary>
    Public ReadOnly Property GroupID_RequestReason_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_RequestReason")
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

#End Region

#End Region

#Region "GroupID_Archive"

    Public ReadOnly Property GroupID_Archive_Label As String
        Get
            Dim value As String = ""
            ' The hook is asked with "GroupID_Archive". Only when it returns False is the language
            ' table asked with "Archive"; a True from the hook skips the language lookup.
            If Not UserGetLabelDsc("GroupID_Archive", value) Then
                value = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_Archive field binding object"

    ''' <summary>
    ''' Shown by default in every view mode; only a Hide or an unhandled hook result hides it.
    ''' </summary>
    Public ReadOnly Property GroupID_Archive_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_Archive")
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

#End Region

#End Region

#Region "GroupID_RequestShareContactInfo"

    <VSEditor("tblGroup", "RequestShareContactInfo")>
    Public ReadOnly Property GroupID_RequestShareContactInfo As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' A missing group reads as False, the same as an unchecked flag on a linked group.
            Return If(GroupID_GroupLK?.RequestShareContactInfo, False)
        End Get
    End Property


    Public ReadOnly Property GroupID_RequestShareContactInfo_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_RequestShareContactInfo", value) Then
                value = XperiosLanguage.GetLanguageString("RequestShareContactInfo", "Request Share Contact Info")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_RequestShareContactInfo field binding object"

    ''' <summary>
    ''' The decision rests entirely on the hook result for "GroupID_RequestShareContactInfo", with
    ''' Notspecified treated as Show.
    ''' </summary>
    Public ReadOnly Property GroupID_RequestShareContactInfo_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_RequestShareContactInfo")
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

#End Region

#End Region

#Region "GroupID_UsePartLevel"

    <VSEditor("tblGroup", "UsePartLevel")>
    Public ReadOnly Property GroupID_UsePartLevel As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' Coalesces to False when GroupID_GroupLK is Nothing.
            Return If(GroupID_GroupLK?.UsePartLevel, False)
        End Get
    End Property


    Public ReadOnly Property GroupID_UsePartLevel_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_UsePartLevel", value) Then
                value = XperiosLanguage.GetLanguageString("UsePartLevel", "Use Part Level")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_UsePartLevel field binding object"

    ''' <summary>
    ''' Always shown under Notspecified, regardless of ViewMode or whether the flag is set.
    ''' </summary>
    Public ReadOnly Property GroupID_UsePartLevel_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_UsePartLevel")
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

#End Region

#End Region

#Region "GroupID_AdditionalInformationForm"

    <VSEditor("tblGroup", "AdditionalInformationForm")>
    Public ReadOnly Property GroupID_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Only the Guid is exposed; nothing here resolves what it identifies. It is Nothing
            ' when no group is linked.
            Return GroupID_GroupLK?.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property GroupID_AdditionalInformationForm_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_AdditionalInformationForm", value) Then
                value = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_AdditionalInformationForm field binding object"

    ''' <summary>
    ''' In CurrentItem mode the field is hidden unless the group holds a Guid here. Other view modes
    ''' show it regardless.
    ''' </summary>
    Public ReadOnly Property GroupID_AdditionalInformationForm_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
                        If GroupID_AdditionalInformationForm Is Nothing Then
                            Return False
                        End If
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

#End Region

#Region "GroupID_Capacity"

    <VSEditor("tblGroup", "Capacity")>
    Public ReadOnly Property GroupID_Capacity As Integer
        Get
            ' Design mode returns 1, which is non-zero, so GroupID_Capacity_Visible shows the
            ' field in CurrentItem mode at design time.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' A missing group coalesces to 0, the same value that hides the field in CurrentItem
            ' mode.
            Return If(GroupID_GroupLK?.Capacity, 0)
        End Get
    End Property

    Public ReadOnly Property GroupID_Capacity_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("GroupID_Capacity", value) Then
                value = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If

            Return value
        End Get
    End Property

#Region "Propertys To show and hide the GroupID_Capacity field binding object"

    Public ReadOnly Property GroupID_Capacity_Visible As Boolean
        Get
            Dim viewmodePublic As PropertyViewMode = ViewMode

            Select Case UserCodeCheckVisibility("GroupID_Capacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If viewmodePublic = PropertyViewMode.CurrentItem Then
                        ' Example: a Capacity of 25 shows the field in CurrentItem mode. A stored
                        ' 0 and a missing group both read as 0 and hide it. Other view modes show
                        ' the field either way.
                        If GroupID_Capacity = 0 Then
                            Return False
                        End If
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

#End Region

#Region "GroupID_OverCapacityOption"

    <VSEditor("tblGroup", "OverCapacityOption")>
    Public ReadOnly Property GroupID_OverCapacityOption As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' A missing group yields 0, which the formatted property renders only if it equals one
            ' of the enum members.
            Return If(GroupID_GroupLK?.OverCapacityOption, 0)
        End Get
    End Property


    ''' <summary>
    ''' Maps the over-capacity option to text. The hook can supply it by returning True; otherwise
    ''' the three members of GroupModel.OverCapacityOptionEnum are checked. Any other value renders
    ''' as an empty string.
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("GroupID_OverCapacityOption", value) Then
                ' The Byte is compared with each enum member in turn. Design mode's value of 1 is
                ' rendered by whichever member equals 1, if any.
                Select Case GroupID_OverCapacityOption
                    Case GroupModel.OverCapacityOptionEnum.DontAllow
                        value = "Dont Allow"
                    Case GroupModel.OverCapacityOptionEnum.Allow
                        value = "Allow"
                    Case GroupModel.OverCapacityOptionEnum.AddToWaitingList
                        value = "Add to waiting list"
                    Case Else
                        value = ""
                End Select
            End If

            Return value
        End Get
    End Property

#End Region

End Class
