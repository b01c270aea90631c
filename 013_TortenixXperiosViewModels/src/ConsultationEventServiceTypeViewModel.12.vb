' Supplies read-only display data for a consultation event's service type. Group and service type
' columns come through GroupID_GroupLK, and school and contact columns come through
' SchoolID_SchoolLK. Each column has a value getter plus a _Label getter, which asks
' UserGetLabelDsc and then XperiosLanguage. It also has a _Visible getter, which asks
' UserCodeCheckVisibility and then ViewMode, and coded columns add a _Formatted getter, which asks
' UserGetFormattedValue and then a fixed code table. _Visible and _Formatted call the value
' getter, so their result follows the loaded lookup, or the placeholder returned when
' Bootstrapper.IsDesignMode is set. No getter stores a result, so every read asks the lookups and
' user settings again.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TypeDescriptors
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Libraries
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeViewModel

#Region "Properties"

#Region "GroupID - Group"


#Region "Tblgroup.Instructions"

    ''' <summary>
    ''' Each field here follows one pattern: a read-only value taken from the group or school
    ''' lookup, plus a _Label, a _Visible rule and, for coded fields, a _Formatted text. Nothing in
    ''' this class writes back to the lookups.
    ''' </summary>
    <VSEditor("tblGroup", "Instructions", MaxLength:=4000)>
    Public ReadOnly Property GroupID_Instructions As String
        Get
            ' In design mode a fixed placeholder is returned, so the designer can render the field
            ' without a loaded group.
            If Bootstrapper.IsDesignMode Then Return "(Instructions Value)"
            ' The null-conditional gives Nothing when no group lookup is loaded.
            Return GroupID_GroupLK?.Instructions
        End Get
    End Property

    ''' <summary>
    ''' Resolved again on every read. The user-setting key keeps the GroupID_ prefix, so renaming
    ''' that string cuts the label off from the settings saved under the old key.
    ''' </summary>
    Public ReadOnly Property GroupID_Instructions_Label As String
        Get
            ' Starts empty so the variable holds a value before the call. It is read only when
            ' UserGetLabelDsc returns True.
            Dim labeldsc As String = ""
            ' UserGetLabelDsc fills labeldsc only when a user setting exists for this key.
            ' Otherwise the localized string for the column name is used, with the English text as
            ' the fallback.
            If Not UserGetLabelDsc("GroupID_Instructions", labeldsc) Then Return XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            ' Reached only when UserGetLabelDsc returned True. The user's text goes out as it is,
            ' without passing through XperiosLanguage, so a user label is not translated.
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' Example: with no user setting in view mode, a group whose Instructions is Nothing gives
    ''' False. The same group in edit mode gives True.
    ''' </summary>
    Public ReadOnly Property GroupID_Instructions_Visible As Boolean
        Get
            ' A user setting of Show or Hide always wins over the default rule below. The key is
            ' the property name without the _Visible suffix.
            Select Case UserCodeCheckVisibility("GroupID_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' This is the only case that reads the field value, through GroupID_Instructions.
                ' In design mode that getter returns its placeholder text, which is not empty, so
                ' a view-mode preview keeps the field visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, an empty field is hidden only in view mode. In edit
                    ' and create mode it is always shown.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In Visual Basic, Nothing = "" is True, so a group with no instructions,
                        ' or no loaded group at all, also hides the field here.
                        If Me.GroupID_Instructions = "" Then Return False
                    End If
                    ' Reached in edit mode, in create mode, in any other mode, and in view mode
                    ' when the text is not empty. A text of a single space is not equal to "" and
                    ' so stays visible.
                    Return True
            End Select
            ' Reached only for an enum value other than Show, Hide and Notspecified, and such
            ' values hide the field.
            Return False
        End Get
    End Property

#End Region

#Region "Tblgroup.ReportDiscipline"

    ''' <summary>
    ''' The attribute names the table and column. A Guid column carries no MaxLength, unlike the
    ''' text columns in this class.
    ''' </summary>
    <VSEditor("tblGroup", "ReportDiscipline")>
    Public ReadOnly Property GroupID_ReportDiscipline As Guid?
        Get
            ' Design mode returns a parsed fixed Guid. It is a value and not Nothing, so the
            ' view-mode rule below keeps the field visible in a preview.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no group lookup loaded, the null-conditional gives Nothing for the nullable
            ' Guid instead of a Guid value.
            Return GroupID_GroupLK?.ReportDiscipline
        End Get
    End Property

    ''' <summary>
    ''' The language key is the bare column name, ReportDiscipline, while the user-setting key keeps
    ''' the GroupID_ prefix.
    ''' </summary>
    Public ReadOnly Property GroupID_ReportDiscipline_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("GroupID_ReportDiscipline", labeldsc) Then Return XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' Example: in view mode with no user setting and no group loaded, GroupID_ReportDiscipline is
    ''' Nothing and this gives False. Create mode gives True for the same state.
    ''' </summary>
    Public ReadOnly Property GroupID_ReportDiscipline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Guid fields test for Nothing rather than an empty string, so a missing
                        ' discipline hides the field in view mode.
                        If Me.GroupID_ReportDiscipline Is Nothing Then Return False
                    End If
                    Return True
            End Select
            ' Covers an enum value outside the three handled cases, as in the Instructions rule.
            Return False
        End Get
    End Property

#End Region

#Region "Tblgroup.Tags"

    ''' <summary>
    ''' MaxLength is declared as 4000 on the attribute, and the getter itself returns the text as
    ''' the lookup holds it.
    ''' </summary>
    <VSEditor("tblGroup", "Tags", MaxLength:=4000)>
    Public ReadOnly Property GroupID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            ' Tags is returned as one stored string. Nothing in this class splits or parses it.
            Return GroupID_GroupLK?.Tags
        End Get
    End Property

    Public ReadOnly Property GroupID_Tags_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("GroupID_Tags", labeldsc) Then Return XperiosLanguage.GetLanguageString("Tags", "Tags")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property GroupID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Same rule as Instructions: a Nothing or empty Tags value hides the field
                        ' in view mode only.
                        If Me.GroupID_Tags = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Tblgroup.EvidenceRequired"

    <VSEditor("tblGroup", "EvidenceRequired")>
    Public ReadOnly Property GroupID_EvidenceRequired As Integer
        Get
            ' Design mode returns 0, which formats as "Not Required" and, in view mode, hides the
            ' field.
            If Bootstrapper.IsDesignMode Then Return 0
            ' If(..., 0) turns a missing lookup into 0. With no group, _Formatted therefore reads
            ' "Not Required" and the view-mode rule hides the field, exactly as for a group that
            ' stores 0.
            Return If(GroupID_GroupLK?.EvidenceRequired, 0)
        End Get
    End Property

    Public ReadOnly Property GroupID_EvidenceRequired_Formatted As String
        Get
            ' Starts empty and is returned only when UserGetFormattedValue returns True.
            Dim formattedval As String = ""
            ' A user formatted value replaces the built-in code-to-text mapping entirely.
            If Not UserGetFormattedValue("GroupID_EvidenceRequired", formattedval) Then
                ' Codes map as 0 to "Not Required" and 1 to "With Application". Any other number
                ' gives an empty string, not the raw value.
                Select Case Me.GroupID_EvidenceRequired
                    Case 0 : Return "Not Required"
                    Case 1 : Return "With Application"
                End Select
                ' Example: a stored 2 matches neither case and reaches this line, so the formatted
                ' text is empty. The field itself stays visible in view mode because 2 is not 0.
                Return ""
            End If
            Return formattedval
        End Get
    End Property

    Public ReadOnly Property GroupID_EvidenceRequired_Label As String
        Get
            Dim labeldsc As String = ""
            ' The language key EvidenceRequired has no space, while the English fallback does.
            If Not UserGetLabelDsc("GroupID_EvidenceRequired", labeldsc) Then Return XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property GroupID_EvidenceRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Zero means Not Required, so in view mode a group with no evidence
                        ' requirement hides the field instead of showing "Not Required". A value
                        ' of 1 stays visible.
                        If Me.GroupID_EvidenceRequired = 0 Then Return False
                    End If
                    Return True
            End Select
            ' Hides the field for an enum value outside the three handled cases.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the "No" choice for this field, under its own key. It has no view-mode rule:
    ''' with no user setting it is always shown, and an unrecognised setting hides it.
    ''' </summary>
    Public ReadOnly Property GroupID_EvidenceRequired_No_Visible As Boolean
        Get
            ' The key adds _No to the field key, so this choice has its own user setting. Hiding
            ' the whole field does not change this value, and hiding this choice does not hide the
            ' field.
            Select Case UserCodeCheckVisibility("GroupID_EvidenceRequired_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Returns False directly, where the field-level rules reach the same result
                ' through the line after End Select.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the "No" choice, keyed on the WithApplication option.
    ''' </summary>
    Public ReadOnly Property GroupID_EvidenceRequired_WithApplication_Visible As Boolean
        Get
            ' Hiding this choice does not change GroupID_EvidenceRequired_Formatted, which still
            ' maps 1 to "With Application".
            Select Case UserCodeCheckVisibility("GroupID_EvidenceRequired_WithApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Tblgroup.EvidenceDsc"

    <VSEditor("tblGroup", "EvidenceDsc", MaxLength:=4000)>
    Public ReadOnly Property GroupID_EvidenceDsc As String
        Get
            ' The design placeholder is not empty, so a view-mode preview shows the field.
            If Bootstrapper.IsDesignMode Then Return "(EvidenceDsc Value)"
            Return GroupID_GroupLK?.EvidenceDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_EvidenceDsc_Label As String
        Get
            Dim labeldsc As String = ""
            ' The language key is EvidenceDsc, but the English fallback is just "Evidence".
            If Not UserGetLabelDsc("GroupID_EvidenceDsc", labeldsc) Then Return XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property GroupID_EvidenceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' A group whose EvidenceDsc is Nothing or empty hides the field in view
                        ' mode, independent of GroupID_EvidenceRequired.
                        If Me.GroupID_EvidenceDsc = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Tblgroup.RequestExperience"

    <VSEditor("tblGroup", "RequestExperience")>
    Public ReadOnly Property GroupID_RequestExperience As Boolean
        Get
            ' Design mode returns False. With no user setting, Boolean flags are always visible,
            ' so the preview still shows the field.
            If Bootstrapper.IsDesignMode Then Return False
            ' Boolean flags have no empty state, so their visibility never depends on the value.
            Return If(GroupID_GroupLK?.RequestExperience, False)
        End Get
    End Property

    Public ReadOnly Property GroupID_RequestExperience_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("GroupID_RequestExperience", labeldsc) Then Return XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property GroupID_RequestExperience_Visible As Boolean
        Get
            ' The key is the property name without _Visible, matching the label key above.
            Select Case UserCodeCheckVisibility("GroupID_RequestExperience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' All three view modes return True, and so does any other mode through the
                    ' line after this block. Without a user setting the flag is always visible,
                    ' even when it is False.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.CreateMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Tblgroup.RequestReason"

    <VSEditor("tblGroup", "RequestReason")>
    Public ReadOnly Property GroupID_RequestReason As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing group gives False through If(..., False), so a group that stores False and
            ' no group at all read the same here.
            Return If(GroupID_GroupLK?.RequestReason, False)
        End Get
    End Property

    Public ReadOnly Property GroupID_RequestReason_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("GroupID_RequestReason", labeldsc) Then Return XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property GroupID_RequestReason_Visible As Boolean
        Get
            ' Same always-visible default as RequestExperience: only a Hide setting removes the
            ' flag.
            Select Case UserCodeCheckVisibility("GroupID_RequestReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.CreateMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            Return True
                    End Select
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled ones, and that hides the flag.
            Return False
        End Get
    End Property
#End Region

#Region "Tblgroup.Archive"


    ''' <summary>
    ''' Archive visibility follows the same always-shown default as the Boolean flags above.
    ''' </summary>
    Public ReadOnly Property GroupID_Archive_Label As String
        Get
            Dim labeldsc As String = ""
            ' Language key and English fallback are both "Archive".
            If Not UserGetLabelDsc("GroupID_Archive", labeldsc) Then Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property GroupID_Archive_Visible As Boolean
        Get
            ' This rule reads no field value, only the user setting and the view mode, so the
            ' lookup does not affect it.
            Select Case UserCodeCheckVisibility("GroupID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.CreateMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            Return True
                    End Select
                    Return True
            End Select
            ' Hides the field for any enum value outside the three handled cases.
            Return False
        End Get
    End Property
#End Region

#Region "Tblgroup.RequestShareContactInfo"

    <VSEditor("tblGroup", "RequestShareContactInfo")>
    Public ReadOnly Property GroupID_RequestShareContactInfo As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing group gives False, the same as a stored False.
            Return If(GroupID_GroupLK?.RequestShareContactInfo, False)
        End Get
    End Property

    Public ReadOnly Property GroupID_RequestShareContactInfo_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("GroupID_RequestShareContactInfo", labeldsc) Then Return XperiosLanguage.GetLanguageString("RequestShareContactInfo", "Request Share Contact Info")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property GroupID_RequestShareContactInfo_Visible As Boolean
        Get
            ' The value is never read here, so a False flag stays visible in every mode unless a
            ' Hide setting applies.
            Select Case UserCodeCheckVisibility("GroupID_RequestShareContactInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.CreateMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Tblgroup.UsePartLevel"

    <VSEditor("tblGroup", "UsePartLevel")>
    Public ReadOnly Property GroupID_UsePartLevel As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing group gives False, the same as a stored False.
            Return If(GroupID_GroupLK?.UsePartLevel, False)
        End Get
    End Property

    Public ReadOnly Property GroupID_UsePartLevel_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("GroupID_UsePartLevel", labeldsc) Then Return XperiosLanguage.GetLanguageString("UsePartLevel", "Use Part Level")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property GroupID_UsePartLevel_Visible As Boolean
        Get
            ' Same always-visible default as the other Boolean flags.
            Select Case UserCodeCheckVisibility("GroupID_UsePartLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.CreateMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Tblgroup.AdditionalInformationForm"

    <VSEditor("tblGroup", "AdditionalInformationForm")>
    Public ReadOnly Property GroupID_AdditionalInformationForm As Guid?
        Get
            ' The fixed design Guid is not Nothing, so a view-mode preview keeps the field
            ' visible.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no group lookup is loaded or when the group has no form.
            Return GroupID_GroupLK?.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property GroupID_AdditionalInformationForm_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("GroupID_AdditionalInformationForm", labeldsc) Then Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property GroupID_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Example: in view mode with no user setting, a group with no form gives
                        ' False. In edit mode it gives True.
                        If Me.GroupID_AdditionalInformationForm Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Tblgroup.Capacity"

    <VSEditor("tblGroup", "Capacity")>
    Public ReadOnly Property GroupID_Capacity As Integer
        Get
            ' Design mode returns 1. A value of 0 here would hide the field in a view-mode
            ' preview.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing group gives 0. In view mode that hides the field just like a stored
            ' capacity of 0, and this code cannot tell the two apart.
            Return If(GroupID_GroupLK?.Capacity, 0)
        End Get
    End Property

    Public ReadOnly Property GroupID_Capacity_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("GroupID_Capacity", labeldsc) Then Return XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property GroupID_Capacity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Capacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' A capacity of 0 hides the field in view mode, the same way an empty text
                        ' field is hidden.
                        If Me.GroupID_Capacity = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Tblgroup.OverCapacityOption"

    <VSEditor("tblGroup", "OverCapacityOption")>
    Public ReadOnly Property GroupID_OverCapacityOption As Byte
        Get
            ' Design mode returns 1, which formats as "Dont Allow".
            If Bootstrapper.IsDesignMode Then Return 1
            ' If(..., 0) gives 0 for a missing group. 0 is outside the mapped codes 1 to 3, so
            ' _Formatted returns empty text for it.
            Return If(GroupID_GroupLK?.OverCapacityOption, 0)
        End Get
    End Property

    Public ReadOnly Property GroupID_OverCapacityOption_Formatted As String
        Get
            Dim formattedval As String = ""
            ' A user formatted value, when present, is returned without looking at the stored
            ' code.
            If Not UserGetFormattedValue("GroupID_OverCapacityOption", formattedval) Then
                ' Codes map as 1 to "Dont Allow", 2 to "Allow" and 3 to "Add to waiting list". A
                ' value of 0, or anything from 4 to 255, gives an empty string.
                Select Case Me.GroupID_OverCapacityOption
                    Case 1 : Return "Dont Allow"
                    Case 2 : Return "Allow"
                    Case 3 : Return "Add to waiting list"
                End Select
                Return ""
            End If
            Return formattedval
        End Get
    End Property

    Public ReadOnly Property GroupID_OverCapacityOption_Label As String
        Get
            Dim labeldsc As String = ""
            ' The English fallback splits the column name into words, while the language key keeps
            ' the bare column name.
            If Not UserGetLabelDsc("GroupID_OverCapacityOption", labeldsc) Then Return XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property GroupID_OverCapacityOption_Visible As Boolean
        Get
            ' Unlike Capacity, this option has no empty-value rule and shows in every mode unless
            ' a user setting hides it. For example, a stored 0 stays visible with empty formatted
            ' text.
            Select Case UserCodeCheckVisibility("GroupID_OverCapacityOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.CreateMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            Return True
                    End Select
                    Return True
            End Select
            ' Hides the field for any enum value outside the three handled cases.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Each of the three over-capacity choices has its own visibility key and ignores the view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_DontAllow_Visible As Boolean
        Get
            ' Each choice key adds its own suffix to the field key, so hiding one choice leaves
            ' the field and the other choices as they are.
            Select Case UserCodeCheckVisibility("GroupID_OverCapacityOption_DontAllow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupID_OverCapacityOption_Allow_Visible As Boolean
        Get
            ' Example: a Hide setting under GroupID_OverCapacityOption_Allow gives False here,
            ' while _Formatted still shows "Allow" for a stored 2.
            Select Case UserCodeCheckVisibility("GroupID_OverCapacityOption_Allow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupID_OverCapacityOption_AddToWaitingList_Visible As Boolean
        Get
            ' The key is AddToWaitingList without spaces, although the formatted text for code 3
            ' is "Add to waiting list".
            Select Case UserCodeCheckVisibility("GroupID_OverCapacityOption_AddToWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region

#Region "GroupID - ServiceType"


#Region "tblServiceType.ServiceTypeDsc"

    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property GroupID_ServiceTypeDsc As String
        Get
            ' The design placeholder is not empty, so a view-mode preview shows the field.
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            ' Service type fields are read through the group lookup, so they are Nothing whenever
            ' the group lookup is.
            Return GroupID_GroupLK?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_ServiceTypeDsc_Label As String
        Get
            Dim labeldsc As String = ""
            ' The English fallback is "Service Type", without the Dsc suffix of the column name.
            If Not UserGetLabelDsc("GroupID_ServiceTypeDsc", labeldsc) Then Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property GroupID_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' A missing group lookup makes this Nothing, which equals "" and hides the
                        ' field in view mode.
                        If Me.GroupID_ServiceTypeDsc = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "tblServiceType.InvoiceFrequency"

    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property GroupID_InvoiceFrequency As String
        Get
            ' The design placeholder is longer than the single character declared as MaxLength.
            ' Because it is not empty, a view-mode preview shows the field.
            If Bootstrapper.IsDesignMode Then Return "(InvoiceFrequency Value)"
            ' The single-character code is returned as stored, and nothing in this class maps it
            ' to text.
            Return GroupID_GroupLK?.InvoiceFrequency
        End Get
    End Property

    Public ReadOnly Property GroupID_InvoiceFrequency_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("GroupID_InvoiceFrequency", labeldsc) Then Return XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property GroupID_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' A one-character code, even a space, is not equal to "" and keeps the
                        ' field visible.
                        If Me.GroupID_InvoiceFrequency = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region


#End Region

#Region "SchoolID - Contact"


#Region "tblContact.ContactName"

    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property SchoolID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            ' School fields read the school lookup. With none loaded they return Nothing and are
            ' hidden in view mode.
            Return SchoolID_SchoolLK?.ContactName
        End Get
    End Property

    Public ReadOnly Property SchoolID_ContactName_Label As String
        Get
            Dim labeldsc As String = ""
            ' The user-setting key keeps the SchoolID_ prefix, and the language key is the bare
            ' column name.
            If Not UserGetLabelDsc("SchoolID_ContactName", labeldsc) Then Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property SchoolID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Example: in view mode with no school loaded, SchoolID_ContactName is
                        ' Nothing and the field is hidden. In edit mode it shows.
                        If Me.SchoolID_ContactName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "SchoolID - School"


#Region "tblSchool.DFENumber"

    <VSEditor("tblSchool", "DFENumber", MaxLength:=20)>
    Public ReadOnly Property SchoolID_DFENumber As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DFENumber Value)"
            ' Nothing when no school lookup is loaded.
            Return SchoolID_SchoolLK?.DFENumber
        End Get
    End Property

    Public ReadOnly Property SchoolID_DFENumber_Label As String
        Get
            Dim labeldsc As String = ""
            ' The language key and the English fallback are both DFENumber, so without a
            ' translation the label shows the column name as written.
            If Not UserGetLabelDsc("SchoolID_DFENumber", labeldsc) Then Return XperiosLanguage.GetLanguageString("DFENumber", "DFENumber")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property SchoolID_DFENumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_DFENumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' A school with no DFENumber, or no school loaded, hides the field in view
                        ' mode.
                        If Me.SchoolID_DFENumber = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "tblSchool.BillingMethod"

    <VSEditor("tblSchool", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property SchoolID_BillingMethod As String
        Get
            ' Design mode returns "E", so the preview shows "Invoiced".
            If Bootstrapper.IsDesignMode Then Return "E"
            ' Nothing when no school lookup is loaded, which _Formatted turns into empty text.
            Return SchoolID_SchoolLK?.BillingMethod
        End Get
    End Property

    Public ReadOnly Property SchoolID_BillingMethod_Formatted As String
        Get
            ' Starts empty and is returned only when UserGetFormattedValue returns True.
            Dim formattedval As String = ""
            If Not UserGetFormattedValue("SchoolID_BillingMethod", formattedval) Then
                ' Nothing and unknown codes both give an empty string. Only "E" (Invoiced) and "I"
                ' (Internal) are mapped.
                If Me.SchoolID_BillingMethod Is Nothing Then Return ""
                Select Case Me.SchoolID_BillingMethod
                    Case "E" : Return "Invoiced"
                    Case "I" : Return "Internal"
                    ' Any other code, such as "X", gives empty text, while the field stays visible
                    ' in view mode.
                    Case Else : Return ""
                End Select
            End If
            Return formattedval
        End Get
    End Property

    Public ReadOnly Property SchoolID_BillingMethod_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("SchoolID_BillingMethod", labeldsc) Then Return XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property SchoolID_BillingMethod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_BillingMethod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Nothing counts as "" here, so a school with no billing method is hidden
                        ' in view mode. A code such as "X" stays visible even though _Formatted
                        ' shows empty text for it.
                        If Me.SchoolID_BillingMethod = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The Invoiced and Internal choices each have their own visibility key. With no user setting
    ''' both are shown in every mode.
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Invoiced_Visible As Boolean
        Get
            ' The choice key adds Invoiced to the field key. A Hide setting here removes only this
            ' choice.
            Select Case UserCodeCheckVisibility("SchoolID_BillingMethod_Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolID_BillingMethod_Internal_Visible As Boolean
        Get
            ' Same rule as Invoiced, under the Internal key. An enum value outside the three
            ' handled cases hides it.
            Select Case UserCodeCheckVisibility("SchoolID_BillingMethod_Internal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#End Region
#End Region

End Class
