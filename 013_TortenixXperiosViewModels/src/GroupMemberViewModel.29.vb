' Exposes, as read-only view-model fields, the details of the group a member belongs to (read
' through GroupID_GroupLK) and of the member record it progressed from (read through
' ProgressedFrom_GroupMemberLK). Each field follows one pattern. A value getter returns a fixed
' placeholder in design mode and otherwise reads the lookup with a null-conditional. A _Label
' getter lets the UserGetLabelDsc hook override the caption before falling back to
' XperiosLanguage. A _Visible getter lets UserCodeCheckVisibility decide first and otherwise
' applies a default based on ViewMode. Visibility getters call the value getters, so their
' browse-mode result depends on the lookup being loaded when the binding is read.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Net.Http.Json
Imports System.Text.Json
Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region " GroupID_Audience "

    '''<inheritdoc cref="LKGroupViewModel.Audience"/>
    Public ReadOnly Property GroupID_Audience_Label() As String
        Get
            ' The caption starts empty and is only filled by the hook; it is then returned as the
            ' hook left it.
            Dim str As String = ""
            ' A True result means the hook supplied the caption, which wins. Otherwise the
            ' language string keyed "Audience" is used, with "Audience" as the default text.
            If Me.UserGetLabelDsc("GroupID_Audience", str) = False Then
                str = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.Audience"/>
    Public ReadOnly Property GroupID_Audience_Visible() As Boolean
        Get
            ' User code is asked first. An explicit Hide or Show from UserCodeCheckVisibility
            ' overrides both the view mode and whether the field has a value.
            Select Case Me.UserCodeCheckVisibility("GroupID_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means no override, so the built-in default applies. In browse mode
                ' that default depends on content; in other modes it does not.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' In browse mode an empty field is hidden. VB string equality treats
                        ' Nothing as equal to "", so a group lookup that is not loaded also hides
                        ' the field.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'Only show in browse mode if populated
                            If Me.GroupID_Audience = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside browse mode the field shows even when it is empty.
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " GroupID_MinimumRequirements "

    '''<inheritdoc cref="LKGroupViewModel.MinimumRequirements"/>
    <VSEditor("tblGroup", "MinimumRequirements", MaxLength:=4000)>
    Public ReadOnly Property GroupID_MinimumRequirements() As String
        Get
            ' In design mode a non-empty placeholder is returned, so the browse-mode visibility
            ' test shows the field in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return "(MinimumRequirements Value)"
            Else
                ' The null-conditional yields Nothing when no group lookup is present, and
                ' GroupID_MinimumRequirements_Visible then treats it as empty.
                Return Me.GroupID_GroupLK?.MinimumRequirements
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.MinimumRequirements"/>
    Public ReadOnly Property GroupID_MinimumRequirements_Label() As String
        Get
            Dim str As String = ""
            ' The fallback key drops the GroupID_ prefix: "GroupID_MinimumRequirements" becomes
            ' key "MinimumRequirements", with the spaced default "Minimum Requirements".
            If Me.UserGetLabelDsc("GroupID_MinimumRequirements", str) = False Then
                str = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.MinimumRequirements"/>
    Public ReadOnly Property GroupID_MinimumRequirements_Visible() As Boolean
        Get
            ' The override key is the full property stem "GroupID_MinimumRequirements", not the
            ' bare language key used for the label.
            Select Case Me.UserCodeCheckVisibility("GroupID_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' Browse mode hides the requirements text when it is empty or Nothing,
                        ' following the same rule as every string field in this class.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'Only show in browse mode if populated
                            If Me.GroupID_MinimumRequirements = "" Then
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
#End Region

#Region " GroupID_Instructions "

    '''<inheritdoc cref="LKGroupViewModel.Instructions"/>
    <VSEditor("tblGroup", "Instructions", MaxLength:=4000)>
    Public ReadOnly Property GroupID_Instructions() As String
        Get
            ' The placeholder text "(Instructions Value)" appears only while Bootstrapper reports
            ' design mode.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Instructions Value)"
            Else
                ' The getter keeps nothing, so each read goes back to GroupID_GroupLK and reflects
                ' whatever lookup object is attached at that moment.
                Return Me.GroupID_GroupLK?.Instructions
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.Instructions"/>
    Public ReadOnly Property GroupID_Instructions_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("GroupID_Instructions", str) = False Then
                ' The key and the default text are both "Instructions"; the default is used only
                ' when no translation is found and the hook declines.
                str = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.Instructions"/>
    Public ReadOnly Property GroupID_Instructions_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' In browse mode a blank or missing instruction text is hidden.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'Only show in browse mode if populated
                            If Me.GroupID_Instructions = "" Then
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
#End Region

#Region " GroupID_ReportDiscipline "

    '''<inheritdoc cref="LKGroupViewModel.ReportDiscipline"/>
    <VSEditor("tblGroup", "ReportDiscipline")>
    Public ReadOnly Property GroupID_ReportDiscipline() As System.Guid?
        Get
            ' In design mode a parsed fixed GUID is returned. Because it has a value, the Is
            ' Nothing test in the visibility getter shows the field in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The result stays Nothing both when the group lookup is absent and when the
                ' lookup's ReportDiscipline has no value.
                Return Me.GroupID_GroupLK?.ReportDiscipline
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.ReportDiscipline"/>
    Public ReadOnly Property GroupID_ReportDiscipline_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("GroupID_ReportDiscipline", str) = False Then
                str = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.ReportDiscipline"/>
    Public ReadOnly Property GroupID_ReportDiscipline_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' Nullable GUID fields test Is Nothing instead of comparing with "". A
                        ' value is shown in browse mode whatever GUID it holds.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'Only show in browse mode if populated
                            If Me.GroupID_ReportDiscipline Is Nothing Then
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
#End Region

#Region " GroupID_Tags "

    '''<inheritdoc cref="LKGroupViewModel.Tags"/>
    <VSEditor("tblGroup", "Tags", MaxLength:=4000)>
    Public ReadOnly Property GroupID_Tags() As String
        Get
            ' The design-time placeholder for Tags is "(Tags Value)".
            If Bootstrapper.IsDesignMode = True Then
                Return "(Tags Value)"
            Else
                ' Tags is read as one string from the lookup; no splitting or parsing is done
                ' here.
                Return Me.GroupID_GroupLK?.Tags
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.Tags"/>
    Public ReadOnly Property GroupID_Tags_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("GroupID_Tags", str) = False Then
                str = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.Tags"/>
    Public ReadOnly Property GroupID_Tags_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' In browse mode a group without tags hides this field; the Tags label has
                        ' its own key and is not affected.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'Only show in browse mode if populated
                            If Me.GroupID_Tags = "" Then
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
#End Region

#Region " GroupID_EvidenceRequired "

    '''<inheritdoc cref="LKGroupViewModel.EvidenceRequired"/>
    <VSEditor("tblGroup", "EvidenceRequired")>
    Public ReadOnly Property GroupID_EvidenceRequired() As Integer
        Get
            ' In design mode this returns 0. GroupID_EvidenceRequired_Formatted then shows "Not
            ' Required", and the browse-mode visibility test hides the field.
            If Bootstrapper.IsDesignMode = True Then
                Return 0
            Else
                ' This code is turned into display text by GroupID_EvidenceRequired_Formatted
                ' below.
                Return Me.GroupID_GroupLK?.EvidenceRequired
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.EvidenceRequired"/>
    Public ReadOnly Property GroupID_EvidenceRequired_Formatted() As String
        Get
            ' UserGetFormattedValue may supply the whole display text. Only when it returns False
            ' are the built-in English texts chosen from the code.
            Dim str As String = ""
            If Me.UserGetFormattedValue("GroupID_EvidenceRequired", str) = False Then
                ' The code maps to text as follows: 0 gives "Not Required", 1 gives "With
                ' Application". These texts do not pass through XperiosLanguage, unlike the
                ' labels.
                Select Case Me.GroupID_EvidenceRequired
                    Case 0
                        Return "Not Required"
                    Case 1
                        Return "With Application"
                    ' Any other code, for example 2, formats as an empty string.
                    Case Else
                        Return ""
                End Select
            End If
            ' This line is reached only when the hook returned True, so str holds the hook's text.
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.EvidenceRequired"/>
    Public ReadOnly Property GroupID_EvidenceRequired_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("GroupID_EvidenceRequired", str) = False Then
                str = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.EvidenceRequired"/>
    Public ReadOnly Property GroupID_EvidenceRequired_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' For an Integer, Nothing equals 0. In browse mode, code 0 ("Not
                        ' Required") is therefore hidden just like a missing value, while code 1
                        ' shows.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'Only show in browse mode if populated
                            If Me.GroupID_EvidenceRequired = Nothing Then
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

    '''<inheritdoc cref="LKGroupViewModel.EvidenceRequired"/>
    Public ReadOnly Property GroupID_EvidenceRequired_No_Visible() As Boolean
        Get
            ' The visibility key carries the choice suffix "_No", so user code can hide the single
            ' "Not Required" choice without hiding the field.
            Select Case Me.UserCodeCheckVisibility("GroupID_EvidenceRequired_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Per-choice options show in every view mode unless user code overrides them;
                ' there is no ViewMode test here.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Behaviour for Boolean
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.EvidenceRequired"/>
    Public ReadOnly Property GroupID_EvidenceRequired_WithApplication_Visible() As Boolean
        Get
            ' The "_WithApplication" key governs the choice that matches code 1 in the formatted
            ' text above.
            Select Case Me.UserCodeCheckVisibility("GroupID_EvidenceRequired_WithApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Behaviour for Boolean
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " GroupID_EvidenceDsc "

    '''<inheritdoc cref="LKGroupViewModel.EvidenceDsc"/>
    <VSEditor("tblGroup", "EvidenceDsc", MaxLength:=4000)>
    Public ReadOnly Property GroupID_EvidenceDsc() As String
        Get
            ' The EvidenceDsc placeholder is non-empty, so the field shows in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return "(EvidenceDsc Value)"
            Else
                Return Me.GroupID_GroupLK?.EvidenceDsc
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.EvidenceDsc"/>
    Public ReadOnly Property GroupID_EvidenceDsc_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("GroupID_EvidenceDsc", str) = False Then
                ' The label default is "Evidence", not a spaced copy of the key "EvidenceDsc" as
                ' most other labels use.
                str = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.EvidenceDsc"/>
    Public ReadOnly Property GroupID_EvidenceDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' In browse mode an empty or Nothing evidence description hides the field.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'Only show in browse mode if populated
                            If Me.GroupID_EvidenceDsc = "" Then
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
#End Region

#Region " GroupID_RequestExperience "

    '''<inheritdoc cref="LKGroupViewModel.RequestExperience"/>
    <VSEditor("tblGroup", "RequestExperience")>
    Public ReadOnly Property GroupID_RequestExperience() As Boolean
        Get
            ' Boolean fields use False as their design-time value.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' The flag is read from the group lookup. Its value does not influence the
                ' visibility getter below.
                Return Me.GroupID_GroupLK?.RequestExperience
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.RequestExperience"/>
    Public ReadOnly Property GroupID_RequestExperience_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("GroupID_RequestExperience", str) = False Then
                str = XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.RequestExperience"/>
    Public ReadOnly Property GroupID_RequestExperience_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_RequestExperience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' Both branches return True and there is no emptiness test, so a Boolean
                        ' field with value False still shows in browse mode.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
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

#Region " GroupID_RequestReason "

    '''<inheritdoc cref="LKGroupViewModel.RequestReason"/>
    <VSEditor("tblGroup", "RequestReason")>
    Public ReadOnly Property GroupID_RequestReason() As Boolean
        Get
            ' RequestReason follows the same design-time and lookup pattern as RequestExperience.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return Me.GroupID_GroupLK?.RequestReason
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.RequestReason"/>
    Public ReadOnly Property GroupID_RequestReason_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("GroupID_RequestReason", str) = False Then
                ' The language key is "RequestReason", with default text "Request Reason".
                str = XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.RequestReason"/>
    Public ReadOnly Property GroupID_RequestReason_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_RequestReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' As with the other flags, browse mode does not hide RequestReason when it
                        ' is False.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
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

#Region " GroupID_Archive "

    '''<inheritdoc cref="LKGroupViewModel.Archive"/>
    Public ReadOnly Property GroupID_Archive_Label() As String
        Get
            ' The caption key is "Archive" and the override key is "GroupID_Archive".
            Dim str As String = ""
            If Me.UserGetLabelDsc("GroupID_Archive", str) = False Then
                str = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.Archive"/>
    Public ReadOnly Property GroupID_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Behaviour for Lookup
                    Select Case Me.ViewMode
                        ' With no override the Archive field shows in every view mode; the branch
                        ' on ViewMode returns True either way.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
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

#Region " GroupID_RequestShareContactInfo "

    '''<inheritdoc cref="LKGroupViewModel.RequestShareContactInfo"/>
    <VSEditor("tblGroup", "RequestShareContactInfo")>
    Public ReadOnly Property GroupID_RequestShareContactInfo() As Boolean
        Get
            ' In design mode this returns False, matching the other Boolean fields.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' The value comes from the group lookup's RequestShareContactInfo.
                Return Me.GroupID_GroupLK?.RequestShareContactInfo
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.RequestShareContactInfo"/>
    Public ReadOnly Property GroupID_RequestShareContactInfo_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("GroupID_RequestShareContactInfo", str) = False Then
                ' The fallback caption for this field is "Request Share Contact Info".
                str = XperiosLanguage.GetLanguageString("RequestShareContactInfo", "Request Share Contact Info")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.RequestShareContactInfo"/>
    Public ReadOnly Property GroupID_RequestShareContactInfo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_RequestShareContactInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' When no override is given the field is visible in every mode, whatever
                        ' the flag's value.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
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

#Region " GroupID_UsePartLevel "

    '''<inheritdoc cref="LKGroupViewModel.UsePartLevel"/>
    <VSEditor("tblGroup", "UsePartLevel")>
    Public ReadOnly Property GroupID_UsePartLevel() As Boolean
        Get
            ' UsePartLevel returns False in design mode.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' The flag is read from the lookup on each access.
                Return Me.GroupID_GroupLK?.UsePartLevel
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.UsePartLevel"/>
    Public ReadOnly Property GroupID_UsePartLevel_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("GroupID_UsePartLevel", str) = False Then
                str = XperiosLanguage.GetLanguageString("UsePartLevel", "Use Part Level")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.UsePartLevel"/>
    Public ReadOnly Property GroupID_UsePartLevel_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_UsePartLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' Without an override, UsePartLevel is visible in both browse and other
                        ' modes.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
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

#Region " GroupID_AdditionalInformationForm "

    '''<inheritdoc cref="LKGroupViewModel.AdditionalInformationForm"/>
    <VSEditor("tblGroup", "AdditionalInformationForm")>
    Public ReadOnly Property GroupID_AdditionalInformationForm() As System.Guid?
        Get
            ' In design mode a fixed GUID is returned; because it has a value, the field shows in
            ' browse mode.
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This is Nothing when the group has no additional information form or when no
                ' group lookup is attached.
                Return Me.GroupID_GroupLK?.AdditionalInformationForm
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.AdditionalInformationForm"/>
    Public ReadOnly Property GroupID_AdditionalInformationForm_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("GroupID_AdditionalInformationForm", str) = False Then
                str = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.AdditionalInformationForm"/>
    Public ReadOnly Property GroupID_AdditionalInformationForm_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' In browse mode the field is hidden when no form is linked, which is
                        ' tested through Is Nothing on the nullable GUID.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'Only show in browse mode if populated
                            If Me.GroupID_AdditionalInformationForm Is Nothing Then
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
#End Region

#Region " GroupID_Capacity "

    '''<inheritdoc cref="LKGroupViewModel.Capacity"/>
    <VSEditor("tblGroup", "Capacity")>
    Public ReadOnly Property GroupID_Capacity() As Integer
        Get
            ' The design-time value is 1. Being non-zero, it keeps the field visible in browse
            ' mode.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Capacity is read from the group lookup as a count.
                Return Me.GroupID_GroupLK?.Capacity
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.Capacity"/>
    Public ReadOnly Property GroupID_Capacity_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("GroupID_Capacity", str) = False Then
                str = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.Capacity"/>
    Public ReadOnly Property GroupID_Capacity_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_Capacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' For an Integer, Nothing equals 0. A capacity of 0 is therefore hidden in
                        ' browse mode, while 1 or more shows.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'Only show in browse mode if populated
                            If Me.GroupID_Capacity = Nothing Then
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
#End Region

#Region " GroupID_OverCapacityOption "

    '''<inheritdoc cref="LKGroupViewModel.OverCapacityOption"/>
    <VSEditor("tblGroup", "OverCapacityOption")>
    Public ReadOnly Property GroupID_OverCapacityOption() As Byte
        Get
            ' The design-time value is 1, so GroupID_OverCapacityOption_Formatted shows "Dont
            ' Allow" in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' The option is a Byte code, decoded by the Formatted getter below.
                Return Me.GroupID_GroupLK?.OverCapacityOption
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.OverCapacityOption"/>
    Public ReadOnly Property GroupID_OverCapacityOption_Formatted() As String
        Get
            Dim str As String = ""
            ' Unless the UserGetFormattedValue hook returns True with its own text, the code is
            ' mapped to fixed English text.
            If Me.UserGetFormattedValue("GroupID_OverCapacityOption", str) = False Then
                ' Worked mapping: 1 gives "Dont Allow", 2 gives "Allow", 3 gives "Add to waiting
                ' list". A value of 0, or 4 and above, gives "".
                Select Case Me.GroupID_OverCapacityOption
                    Case 1
                        Return "Dont Allow"
                    Case 2
                        Return "Allow"
                    Case 3
                        Return "Add to waiting list"
                    Case Else
                        Return ""
                End Select
            End If
            ' This line is reached only when the hook supplied the text in str.
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.OverCapacityOption"/>
    Public ReadOnly Property GroupID_OverCapacityOption_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("GroupID_OverCapacityOption", str) = False Then
                str = XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.OverCapacityOption"/>
    Public ReadOnly Property GroupID_OverCapacityOption_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_OverCapacityOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' The option field itself has no emptiness test, so it shows in every mode
                        ' unless user code hides it.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.OverCapacityOption"/>
    Public ReadOnly Property GroupID_OverCapacityOption_DontAllow_Visible() As Boolean
        Get
            ' Each of the three choices has its own visibility key. "_DontAllow", "_Allow" and
            ' "_AddToWaitingList" line up with codes 1, 2 and 3.
            Select Case Me.UserCodeCheckVisibility("GroupID_OverCapacityOption_DontAllow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Unless overridden, the "Dont Allow" choice is shown in every mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Behaviour for Boolean
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.OverCapacityOption"/>
    Public ReadOnly Property GroupID_OverCapacityOption_Allow_Visible() As Boolean
        Get
            ' The "_Allow" key covers code 2 only; hiding it leaves the other two choices
            ' untouched.
            Select Case Me.UserCodeCheckVisibility("GroupID_OverCapacityOption_Allow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Behaviour for Boolean
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<inheritdoc cref="LKGroupViewModel.OverCapacityOption"/>
    Public ReadOnly Property GroupID_OverCapacityOption_AddToWaitingList_Visible() As Boolean
        Get
            ' The waiting-list choice corresponds to code 3 in the formatted text.
            Select Case Me.UserCodeCheckVisibility("GroupID_OverCapacityOption_AddToWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Behaviour for Boolean
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " GroupID_ServiceTypeDsc "

    '''<inheritdoc cref="LKServiceTypeViewModel.ServiceTypeDsc"/>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property GroupID_ServiceTypeDsc() As String
        Get
            ' This field is described against tblServiceType, but the value is still read from the
            ' group lookup, GroupID_GroupLK.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ServiceTypeDsc Value)"
            Else
                ' The result is Nothing when no group lookup is attached, and browse mode then
                ' hides the field.
                Return Me.GroupID_GroupLK?.ServiceTypeDsc
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKServiceTypeViewModel.ServiceTypeDsc"/>
    Public ReadOnly Property GroupID_ServiceTypeDsc_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("GroupID_ServiceTypeDsc", str) = False Then
                ' The fallback caption is "Service Type", built from key "ServiceTypeDsc".
                str = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKServiceTypeViewModel.ServiceTypeDsc"/>
    Public ReadOnly Property GroupID_ServiceTypeDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' In browse mode a blank service type description is hidden.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'Only show in browse mode if populated
                            If Me.GroupID_ServiceTypeDsc = "" Then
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
#End Region

#Region " GroupID_InvoiceFrequency "

    '''<inheritdoc cref="LKServiceTypeViewModel.InvoiceFrequency"/>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property GroupID_InvoiceFrequency() As String
        Get
            ' InvoiceFrequency is a one-character code. Nothing in this class formats it, so it is
            ' shown as stored.
            If Bootstrapper.IsDesignMode = True Then
                Return "(InvoiceFrequency Value)"
            Else
                ' The code comes from the group lookup, like the other service-type field above.
                Return Me.GroupID_GroupLK?.InvoiceFrequency
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKServiceTypeViewModel.InvoiceFrequency"/>
    Public ReadOnly Property GroupID_InvoiceFrequency_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("GroupID_InvoiceFrequency", str) = False Then
                str = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKServiceTypeViewModel.InvoiceFrequency"/>
    Public ReadOnly Property GroupID_InvoiceFrequency_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' In browse mode an empty or Nothing frequency hides the field.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'Only show in browse mode if populated
                            If Me.GroupID_InvoiceFrequency = "" Then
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
#End Region

#Region " ProgressedFrom_GroupID "

    '''<inheritdoc cref="LKGroupMemberViewModel.GroupID"/>
    <VSEditor("tblGroupMember", "GroupID")>
    Public ReadOnly Property ProgressedFrom_GroupID() As System.Guid
        Get
            ' This value is a non-nullable GUID, unlike the nullable GUID fields of the group.
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' If() coalesces a missing progressed-from member to Guid.Empty, so the getter
                ' never returns Nothing.
                Return If(Me.ProgressedFrom_GroupMemberLK?.GroupID, Guid.Empty)
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKGroupMemberViewModel.GroupID"/>
    Public ReadOnly Property ProgressedFrom_GroupID_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("ProgressedFrom_GroupID", str) = False Then
                ' The fallback uses the plain key "GroupID", with no ProgressedFrom prefix, so it
                ' shares that caption and translation; only the override key is prefixed.
                str = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupMemberViewModel.GroupID"/>
    Public ReadOnly Property ProgressedFrom_GroupID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' There is no emptiness test, so the ProgressedFrom group ID shows in
                        ' every mode unless user code hides it.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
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

#Region " ProgressedFrom_PupilID "

    '''<inheritdoc cref="LKGroupMemberViewModel.PupilID"/>
    <VSEditor("tblGroupMember", "PupilID")>
    Public ReadOnly Property ProgressedFrom_PupilID() As System.Guid?
        Get
            ' PupilID stays nullable, so a missing progressed-from member gives Nothing rather
            ' than a default GUID.
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The value is read through ProgressedFrom_GroupMemberLK with a null-conditional,
                ' so an absent member yields Nothing.
                Return Me.ProgressedFrom_GroupMemberLK?.PupilID
            End If
        End Get
    End Property

    '''<inheritdoc cref="LKGroupMemberViewModel.PupilID"/>
    Public ReadOnly Property ProgressedFrom_PupilID_Label() As String
        Get
            Dim str As String = ""
            If Me.UserGetLabelDsc("ProgressedFrom_PupilID", str) = False Then
                ' The caption falls back to key "PupilID", with default text "Pupil ID".
                str = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return str
        End Get
    End Property

    '''<inheritdoc cref="LKGroupMemberViewModel.PupilID"/>
    Public ReadOnly Property ProgressedFrom_PupilID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour
                    Select Case Me.ViewMode
                        ' In browse mode the pupil field is hidden when no progressed-from member,
                        ' or no pupil, is present.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'Only show in browse mode if populated
                            If Me.ProgressedFrom_PupilID Is Nothing Then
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
#End Region

#Region " ProgressedFrom_Status "

    '''<inheritdoc cref="LKGroupMemberViewModel.Status"/>
    <VSEditor("tblGroupMember", "Status", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_Status() As String
        Get
            ' The design-time status is the single character "A", within the MaxLength of 1.
            If Bootstrapper.IsDesignMode = True Then
                Return "A"
            Else
                ' The status string is Nothing when the member did not progress from another
                ' record.
                Return Me.ProgressedFrom_GroupMemberLK?.Status
            End If
        End Get
    End Property
#End Region

End Class
