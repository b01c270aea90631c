' Exposes read-only display fields for a pupil activity's linked event, interest source, leave
' reason and additional-information form, each read through a lookup view model such as
' EventID_EventLK or LeaveReason_LeaveReasonLK. Most fields come as a value getter, a _Label
' getter and a _Visible getter, and all of them are computed on each read with no cached state and
' no required call order. Value getters check Bootstrapper.IsDesignMode first, then read the
' lookup once, and fall back to Nothing, False or 0 when the lookup is Nothing. Labels take a
' user-defined text first and otherwise a language string. Visibility takes a user-code Hide or
' Show first and otherwise decides from ViewMode, sometimes by testing the field's own value.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region "EventID"

#Region "EventID_RequestReason"
    ''' <summary>
    ''' There is no value getter for RequestReason here, only visibility. A Hide or Show from
    ''' UserCodeCheckVisibility decides outright, and Notspecified shows the field in Edit and in
    ''' every other view mode.
    ''' </summary>
    Public ReadOnly Property EventID_RequestReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_RequestReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        ' Both inner branches return True, so with no user-code setting the result
                        ' never depends on ViewMode.
                        Case Else : Return True
                    End Select
            End Select

            ' This is reached only when UserCodeCheckVisibility returns none of Hide, Show or
            ' Notspecified. That result then hides the field.
            Return False
        End Get
    End Property
#End Region

#Region "EventID_ImageExists"
    ''' <summary>
    ''' Gets a value indicating whether the image exists.
    ''' </summary>
    ''' <value>Boolean</value>
    <VSEditor("tblEvent", "ImageExists")> Public ReadOnly Property EventID_ImageExists As Boolean
        Get
            ' In design mode this returns before the lookup is touched, so the designer needs no
            ' loaded event.
            If Bootstrapper.IsDesignMode = True Then Return False
            ' The lookup is read once into a local, so the null test and the property read below
            ' use the same instance even if EventID_EventLK is recomputed between reads.
            Dim lkViewModel As LKEventViewModel = Me.EventID_EventLK

            ' When EventID_EventLK yields Nothing the result is False. A caller cannot tell this
            ' apart from an event whose ImageExists is really False.
            If lkViewModel Is Nothing Then Return False

            Return lkViewModel.ImageExists
        End Get
    End Property

    Public ReadOnly Property EventID_ImageExists_Label As String
        Get
            Dim labelDsc As String = ""
            ' UserGetLabelDsc fills labelDsc by reference and returns True when a user label
            ' exists under the prefixed key "EventID_ImageExists". Otherwise the language string
            ' under the unprefixed key "ImageExists" is used, with "Image Exists" as its default
            ' text.
            If Me.UserGetLabelDsc("EventID_ImageExists", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
            Return labelDsc
        End Get

    End Property

    ''' <summary>
    ''' Here the Edit branch does not test the value, so an event whose ImageExists is False is
    ''' still shown when nothing is specified.
    ''' </summary>
    Public ReadOnly Property EventID_ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "EventID_ReportDiscipline"
    <VSEditor("tblEvent", "ReportDiscipline")> Public ReadOnly Property EventID_ReportDiscipline As System.Guid?
        Get
            ' In design mode a fixed Guid parsed from a literal is returned. Because HasValue is
            ' then True, the Edit-mode visibility check below shows the field in the designer.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lkViewModel As LKEventViewModel = Me.EventID_EventLK

            ' For a Guid? return type, Nothing gives an empty nullable whose HasValue is False.
            ' ReportDiscipline_Visible depends on this.
            If lkViewModel Is Nothing Then Return Nothing

            Return lkViewModel.ReportDiscipline
        End Get
    End Property

    Public ReadOnly Property EventID_ReportDiscipline_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("EventID_ReportDiscipline", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            Return labelDsc
        End Get

    End Property

    Public ReadOnly Property EventID_ReportDiscipline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        ' In Edit mode the field is shown only when a Guid is present. For
                        ' example, if EventID_EventLK is Nothing, the getter returns Nothing,
                        ' HasValue is False and the field is hidden. In any other view mode it is
                        ' shown even without a value.
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return EventID_ReportDiscipline.HasValue
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "EventID_ExperienceQuestion"
    ''' <summary>
    ''' Question asked to the user before registering to this event.
    ''' </summary>
    <VSEditor("tblEvent", "ExperienceQuestion", MaxLength:=256)> Public ReadOnly Property EventID_ExperienceQuestion As String
        Get
            ' The design-mode text is fixed, so designers always see a non-empty question and the
            ' Edit-mode check below shows it.
            If Bootstrapper.IsDesignMode = True Then Return "(ExperienceQuestion Value)"
            Dim lkViewModel As LKEventViewModel = Me.EventID_EventLK

            ' The result is Nothing rather than an empty string. The visibility check still treats
            ' the two alike.
            If lkViewModel Is Nothing Then Return Nothing

            Return lkViewModel.ExperienceQuestion
        End Get
    End Property

    Public ReadOnly Property EventID_ExperienceQuestion_Label As String
        Get
            Dim labelDsc As String = ""
            ' The user override is looked up under "EventID_ExperienceQuestion". The language
            ' fallback uses "ExperienceQuestion" with the default "Experience Question".
            If Me.UserGetLabelDsc("EventID_ExperienceQuestion", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("ExperienceQuestion", "Experience Question")
            Return labelDsc
        End Get

    End Property

    Public ReadOnly Property EventID_ExperienceQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ExperienceQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        ' VB string comparison treats Nothing as equal to "", so both a Nothing
                        ' lookup and an empty question give False here and hide the field in Edit
                        ' mode. A question of "How long?" gives True.
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return EventID_ExperienceQuestion <> ""
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "EventID_ReasonQuestion"
    ''' <summary>
    ''' Question asked to the user before registering to this event.
    ''' </summary>
    <VSEditor("tblEvent", "ReasonQuestion", MaxLength:=256)> Public ReadOnly Property EventID_ReasonQuestion As String
        Get
            ' The design-mode value is a fixed literal, so ReasonQuestion_Visible is True in Edit
            ' mode inside the designer.
            If Bootstrapper.IsDesignMode = True Then Return "(ReasonQuestion Value)"
            Dim lkViewModel As LKEventViewModel = Me.EventID_EventLK

            ' No lookup gives Nothing. The Edit-mode check treats that the same as an empty reason
            ' question.
            If lkViewModel Is Nothing Then Return Nothing

            Return lkViewModel.ReasonQuestion
        End Get
    End Property

    Public ReadOnly Property EventID_ReasonQuestion_Label As String
        Get
            Dim labelDsc As String = ""
            ' The label comes from the user override "EventID_ReasonQuestion" first, then from the
            ' language key "ReasonQuestion".
            If Me.UserGetLabelDsc("EventID_ReasonQuestion", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("ReasonQuestion", "Reason Question")
            Return labelDsc
        End Get

    End Property

    Public ReadOnly Property EventID_ReasonQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ReasonQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        ' The field is hidden in Edit mode when the reason question is Nothing or
                        ' "", and shown in every other mode whatever its value.
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return EventID_ReasonQuestion <> ""
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "EventID_Tags"

    <VSEditor("tblEvent", "Tags", MaxLength:=4000)> Public ReadOnly Property EventID_Tags As String
        Get
            ' Tags follows the same read path as the question fields: a fixed design-mode text,
            ' then the lookup's Tags, or Nothing when EventID_EventLK is Nothing.
            If Bootstrapper.IsDesignMode = True Then Return "(Tags Value)"
            Dim lkViewModel As LKEventViewModel = Me.EventID_EventLK

            If lkViewModel Is Nothing Then Return Nothing

            Return lkViewModel.Tags
        End Get
    End Property

    Public ReadOnly Property EventID_Tags_Label As String
        Get
            Dim labelDsc As String = ""
            ' The language key and the default text are both "Tags". Only the user-override key
            ' carries the "EventID_" prefix.
            If Me.UserGetLabelDsc("EventID_Tags", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            Return labelDsc
        End Get

    End Property

    Public ReadOnly Property EventID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        ' Under Notspecified, an empty or Nothing Tags string hides the field only
                        ' in Edit mode.
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return EventID_Tags <> ""
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "EventID_Archive"

    ''' <summary>
    ''' The user override is read under "EventID_Archive", but the language fallback key "Archive"
    ''' is shared with InterestSource_Archive_Label and LeaveReason_Archive_Label. Changing that one
    ''' language string changes all three labels, while their overrides stay separate.
    ''' </summary>
    Public ReadOnly Property EventID_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("EventID_Archive", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return labelDsc
        End Get

    End Property

    ''' <summary>
    ''' Archive has a label and a visibility getter but no value getter here. With no user-code
    ''' setting it is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property EventID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
#End Region


#End Region

#Region "InterestSource Properties"
#Region "InterestSourceID"
#Region "InterestSourceID_InterestSourceDsc"
    ''' <summary>
    ''' The interest source.
    ''' </summary>
    ''' <value>String</value>
    <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)> Public ReadOnly Property InterestSource_InterestSourceDsc As String
        Get
            ' This is the same pattern as the event fields, but read through
            ' InterestSource_InterestSourceLK. Design mode returns a fixed text without touching
            ' that lookup.
            If Bootstrapper.IsDesignMode = True Then Return "(InterestSourceDsc Value)"
            Dim lkViewModel As LKInterestSourceViewModel = Me.InterestSource_InterestSourceLK

            ' When InterestSource_InterestSourceLK is Nothing the description is Nothing, which
            ' the visibility check below treats as empty.
            If lkViewModel Is Nothing Then Return Nothing

            Return lkViewModel.InterestSourceDsc
        End Get
    End Property

    Public ReadOnly Property InterestSource_InterestSourceDsc_Label As String
        Get
            Dim labelDsc As String = ""
            ' The language key "InterestSourceDsc" is shown by default as "Interest Source",
            ' without the "Dsc" suffix.
            If Me.UserGetLabelDsc("InterestSource_InterestSourceDsc", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("InterestSourceDsc", "Interest Source")
            Return labelDsc
        End Get

    End Property

    Public ReadOnly Property InterestSource_InterestSourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        ' With no user-code setting, an interest source description of Nothing or
                        ' "" hides the field in Edit mode only.
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return InterestSource_InterestSourceDsc <> ""
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region
#End Region
#End Region

#Region "InterestSource Properties"
    ''' <summary>
    ''' The override key here is "InterestSource_Archive", while the language fallback is the shared
    ''' "Archive" string.
    ''' </summary>
    Public ReadOnly Property InterestSource_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("InterestSource_Archive", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return labelDsc
        End Get

    End Property

    ''' <summary>
    ''' This does not depend on any value. Only an explicit Hide from user code, or an unexpected
    ''' check result, hides it.
    ''' </summary>
    Public ReadOnly Property InterestSource_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "LeaveReason Properties"
#Region "LeaveReasonID"
#Region "LeaveReasonID_LeaveReasonDsc"
    ''' <summary>
    ''' The leave reason description (name). This in turn will form a separate list of reasons for when these contexts are required.
    ''' </summary>
    ''' <value>String</value>
    <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)> Public ReadOnly Property LeaveReason_LeaveReasonDsc As String
        Get
            ' Leave reason fields all read through LeaveReason_LeaveReasonLK, and each field reads
            ' it again on every get.
            If Bootstrapper.IsDesignMode = True Then Return "(LeaveReasonDsc Value)"
            Dim lkViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK

            ' No leave reason lookup gives Nothing, so LeaveReasonDsc_Visible hides the field in
            ' Edit mode.
            If lkViewModel Is Nothing Then Return Nothing

            Return lkViewModel.LeaveReasonDsc
        End Get
    End Property

    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label As String
        Get
            Dim labelDsc As String = ""
            ' The fallback label "Leave Reason" is used only when no user label exists under
            ' "LeaveReason_LeaveReasonDsc".
            If Me.UserGetLabelDsc("LeaveReason_LeaveReasonDsc", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
            Return labelDsc
        End Get

    End Property

    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        ' In Edit mode the leave reason description must be non-empty to be shown.
                        ' Nothing and "" compare equal in VB, so both hide it.
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return LeaveReason_LeaveReasonDsc <> ""
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "LeaveReasonID_ApplyToTuition"
    ''' <summary>
    ''' Determines whether this leave reason can be used in a pupil tuition.
    ''' </summary>
    ''' <value>Boolean</value>
    <VSEditor("tblLeaveReason", "ApplyToTuition")> Public ReadOnly Property LeaveReason_ApplyToTuition As Boolean
        Get
            ' The ApplyTo flags return False in design mode, which matches the value they give
            ' when no lookup is present.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK

            ' A Nothing lookup yields False, so "no leave reason" and "leave reason not applicable
            ' to tuition" look the same to callers.
            If lkViewModel Is Nothing Then Return False

            Return lkViewModel.ApplyToTuition
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToTuition_Label As String
        Get
            Dim labelDsc As String = ""
            ' The override key is "LeaveReason_ApplyToTuition". The language fallback is
            ' "ApplyToTuition" with the default "Apply To Tuition".
            If Me.UserGetLabelDsc("LeaveReason_ApplyToTuition", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
            Return labelDsc
        End Get

    End Property

    ''' <summary>
    ''' Unlike the text fields, the Edit branch does not test the flag, so a False ApplyToTuition
    ''' stays visible when user code specifies nothing.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "LeaveReasonID_ApplyToGroupMemberships"
    ''' <summary>
    ''' Determines whether this leave reason can be used in a pupil group membership.
    ''' </summary>
    ''' <value>Boolean</value>
    <VSEditor("tblLeaveReason", "ApplyToGroupMemberships")> Public ReadOnly Property LeaveReason_ApplyToGroupMemberships As Boolean
        Get
            ' This follows the ApplyToTuition pattern: False in design mode, then the lookup's
            ' ApplyToGroupMemberships, or False when there is no lookup.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK

            If lkViewModel Is Nothing Then Return False

            Return lkViewModel.ApplyToGroupMemberships
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Label As String
        Get
            Dim labelDsc As String = ""
            ' The user label is keyed "LeaveReason_ApplyToGroupMemberships", and the language
            ' fallback is keyed without the "LeaveReason_" prefix.
            If Me.UserGetLabelDsc("LeaveReason_ApplyToGroupMemberships", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
            Return labelDsc
        End Get

    End Property

    ''' <summary>
    ''' With no user-code setting the field is shown in all view modes, whatever the flag's value.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToGroupMemberships")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "LeaveReasonID_ApplyToHires"
    ''' <summary>
    ''' Determines whether this leave reason can be used in a pupil hire.
    ''' </summary>
    ''' <value>Boolean</value>
    <VSEditor("tblLeaveReason", "ApplyToHires")> Public ReadOnly Property LeaveReason_ApplyToHires As Boolean
        Get
            ' For hires the getter returns False both in design mode and when
            ' LeaveReason_LeaveReasonLK is Nothing. Otherwise it returns the lookup's
            ' ApplyToHires.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK

            If lkViewModel Is Nothing Then Return False

            Return lkViewModel.ApplyToHires
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToHires_Label As String
        Get
            Dim labelDsc As String = ""
            ' The default text "Apply To Hires" applies only when neither a user label nor a
            ' language entry overrides it.
            If Me.UserGetLabelDsc("LeaveReason_ApplyToHires", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
            Return labelDsc
        End Get

    End Property

    ''' <summary>
    ''' Only a Hide from UserCodeCheckVisibility, or a result outside the three listed values, hides
    ''' this flag.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToHires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToHires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "LeaveReasonID_ApplyToEvents"
    ''' <summary>
    ''' Determines whether this leave reason can be used in a pupil event.
    ''' </summary>
    ''' <value>Boolean</value>
    <VSEditor("tblLeaveReason", "ApplyToEvents")> Public ReadOnly Property LeaveReason_ApplyToEvents As Boolean
        Get
            ' ApplyToEvents is read fresh from the leave reason lookup on every get, with False
            ' for design mode or no lookup.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK

            If lkViewModel Is Nothing Then Return False

            Return lkViewModel.ApplyToEvents
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToEvents_Label As String
        Get
            Dim labelDsc As String = ""
            ' The label lookup order is the user override "LeaveReason_ApplyToEvents", then the
            ' language key "ApplyToEvents".
            If Me.UserGetLabelDsc("LeaveReason_ApplyToEvents", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
            Return labelDsc
        End Get

    End Property

    ''' <summary>
    ''' Visibility ignores the flag's value, so an ApplyToEvents of False is still shown in Edit
    ''' mode.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToEvents_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToEvents")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "LeaveReasonID_ApplyToAuditions"
    ''' <summary>
    ''' Determines whether this leave reason can be used in a pupil audition.
    ''' </summary>
    ''' <value>Boolean</value>
    <VSEditor("tblLeaveReason", "ApplyToAuditions")> Public ReadOnly Property LeaveReason_ApplyToAuditions As Boolean
        Get
            ' For auditions the getter returns False in design mode and when there is no lookup.
            ' Otherwise it returns the lookup's ApplyToAuditions.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK

            If lkViewModel Is Nothing Then Return False

            Return lkViewModel.ApplyToAuditions
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToAuditions_Label As String
        Get
            Dim labelDsc As String = ""
            ' The language key "ApplyToAuditions" is shared by any view model that asks for it.
            ' The prefixed override key is specific to this field.
            If Me.UserGetLabelDsc("LeaveReason_ApplyToAuditions", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
            Return labelDsc
        End Get

    End Property

    ''' <summary>
    ''' With nothing specified the field is shown in Edit and in every other view mode.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToAuditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "LeaveReasonID_ApplyToExams"
    ''' <summary>
    ''' Determines whether this leave reason can be used in a pupil exam.
    ''' </summary>
    ''' <value>Boolean</value>
    <VSEditor("tblLeaveReason", "ApplyToExams")> Public ReadOnly Property LeaveReason_ApplyToExams As Boolean
        Get
            ' The exams flag comes from LeaveReason_LeaveReasonLK. Design mode and a Nothing
            ' lookup both give False.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK

            If lkViewModel Is Nothing Then Return False

            Return lkViewModel.ApplyToExams
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToExams_Label As String
        Get
            Dim labelDsc As String = ""
            ' A user label under "LeaveReason_ApplyToExams" takes priority over the language
            ' string "ApplyToExams".
            If Me.UserGetLabelDsc("LeaveReason_ApplyToExams", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
            Return labelDsc
        End Get

    End Property

    ''' <summary>
    ''' The value is not consulted, so this is True unless user code says Hide or returns an
    ''' unlisted result.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToExams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToExams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "LeaveReasonID_ApplyToStudies"
    ''' <summary>
    ''' Determines whether this leave reason can be used in a pupil study.
    ''' </summary>
    ''' <value>Boolean</value>
    <VSEditor("tblLeaveReason", "ApplyToStudies")> Public ReadOnly Property LeaveReason_ApplyToStudies As Boolean
        Get
            ' The studies flag reads the same lookup as the other ApplyTo flags, so all of them
            ' change together when LeaveReason_LeaveReasonLK changes.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkViewModel As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK

            If lkViewModel Is Nothing Then Return False

            Return lkViewModel.ApplyToStudies
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToStudies_Label As String
        Get
            Dim labelDsc As String = ""
            ' The fallback text is "Apply To Studies", used when UserGetLabelDsc returns False.
            If Me.UserGetLabelDsc("LeaveReason_ApplyToStudies", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' This is the same rule as the other ApplyTo flags: Hide or Show decides, and otherwise the
    ''' field is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToStudies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToStudies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region
#End Region

#Region "LeaveReason Properties"
    ''' <summary>
    ''' The override is keyed "LeaveReason_Archive", and the fallback is the same "Archive" language
    ''' string as the other Archive labels.
    ''' </summary>
    Public ReadOnly Property LeaveReason_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("LeaveReason_Archive", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return labelDsc
        End Get

    End Property

    ''' <summary>
    ''' There is no value getter for this Archive field. With no user-code setting it is shown in
    ''' all view modes.
    ''' </summary>
    Public ReadOnly Property LeaveReason_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "AdditionalInformationForm Properties"
#Region "AdditionalInformationFormID"
#Region "AdditionalInformationFormID_TortenixFormDsc"
    ''' <summary>
    ''' The Tortenix form description association of this additional information question.
    ''' </summary>
    ''' <value>String</value>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)> Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            ' Form fields read through AdditionalInformationForm_TortenixFormLK. Design mode
            ' returns a fixed description without touching it.
            If Bootstrapper.IsDesignMode = True Then Return "(TortenixFormDsc Value)"
            Dim lkViewModel As LKTortenixFormViewModel = Me.AdditionalInformationForm_TortenixFormLK

            ' When the form lookup is Nothing the description is Nothing, which hides it in Edit
            ' mode through the check below.
            If lkViewModel Is Nothing Then Return Nothing

            Return lkViewModel.TortenixFormDsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim labelDsc As String = ""
            ' The language key "TortenixFormDsc" defaults to "Tortenix Form". The user override
            ' uses the "AdditionalInformationForm_" prefixed name.
            If Me.UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            Return labelDsc
        End Get

    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        ' In Edit mode the form description is shown only when it is non-empty.
                        ' Nothing and "" both count as empty in this VB comparison.
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return AdditionalInformationForm_TortenixFormDsc <> ""
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "AdditionalInformationFormID_TortenixFormType"
    ''' <summary>
    ''' The Tortenix form type that this additional information question belongs to.
    ''' </summary>
    ''' <remarks>This property contains an enumeration value.</remarks>
    ''' <value>Integer</value>
    <VSEditor("tblTortenixForm", "TortenixFormType")> Public ReadOnly Property AdditionalInformationForm_TortenixFormType As Integer
        Get
            ' Design mode returns 1, which is non-zero, so TortenixFormType_Visible shows the
            ' field in Edit mode in the designer.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim lkViewModel As LKTortenixFormViewModel = Me.AdditionalInformationForm_TortenixFormLK

            ' No form lookup gives 0, which the Edit-mode visibility check treats as "no value"
            ' and hides.
            If lkViewModel Is Nothing Then Return 0

            ' The lookup's TortenixFormType is returned as an Integer, and the _Formatted getter
            ' compares it against TortenixFormTypeEnum members.
            Return lkViewModel.TortenixFormType
        End Get
    End Property

    ''' <summary>
    ''' This turns the numeric form type into display text, letting user code take over entirely
    ''' before the built-in mapping is tried.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
        Get
            Dim responseText As String = ""
            ' UserGetFormattedValue fills responseText by reference. When it returns True, that
            ' text is used as-is, even if it is empty.
            Dim result As Boolean = Me.UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", responseText)

            If result = True Then Return responseText
            ' The built-in texts are fixed English strings and do not go through XperiosLanguage
            ' the way the labels do. InterestSource is displayed as "Note Of Interest", not by its
            ' member name.
            Select Case Me.AdditionalInformationForm_TortenixFormType
                Case TortenixCoreEnums.TortenixFormTypeEnum.AuditionApplication
                    Return "Audition Application"
                Case TortenixCoreEnums.TortenixFormTypeEnum.EventApplication
                    Return "Event Application"
                Case TortenixCoreEnums.TortenixFormTypeEnum.ExamApplication
                    Return "Exam Application"
                Case TortenixCoreEnums.TortenixFormTypeEnum.GroupApplication
                    Return "Group Application"
                Case TortenixCoreEnums.TortenixFormTypeEnum.TuitionApplication
                    Return "Tuition Application"
                Case TortenixCoreEnums.TortenixFormTypeEnum.HireApplication
                    Return "Hire Application"
                Case TortenixCoreEnums.TortenixFormTypeEnum.RecordCard
                    Return "Record Card"
                Case TortenixCoreEnums.TortenixFormTypeEnum.InterestSource
                    Return "Note Of Interest"
            End Select
            ' Any type value that matches none of the eight cases, such as the 0 returned when
            ' there is no lookup, formats as an empty string unless user code supplied text.
            Return ""
        End Get
    End Property

#Region "AdditionalInformationFormID_TortenixFormType_Enumerations"
    ''' <summary>
    ''' Per-member visibility keys append the enum member name to
    ''' "AdditionalInformationForm_TortenixFormType_". Unlike field visibility, Notspecified returns
    ''' True without consulting ViewMode.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            ' Reached only for a check result other than Hide, Show or Notspecified, which hides
            ' the AuditionApplication option.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is the EventApplication option's visibility. User code can hide it individually, and
    ''' otherwise it is shown in every mode.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The ExamApplication option uses the key
    ''' "AdditionalInformationForm_TortenixFormType_ExamApplication" and defaults to visible.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The GroupApplication option is visible unless UserCodeCheckVisibility returns Hide or an
    ''' unlisted value.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The TuitionApplication option follows the same key-suffix rule and does not depend on the
    ''' current form type value.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The HireApplication option is shown by default. Only user code can hide it.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The RecordCard option's visibility is keyed by the "RecordCard" suffix and defaults to shown
    ''' in every view mode.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            Dim labelDsc As String = ""
            ' A user-defined label under the prefixed name wins. Otherwise the language string
            ' TortenixFormType is used.
            If Me.UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            Return labelDsc
        End Get

    End Property

    ''' <summary>
    ''' This is visibility for the form type field itself, separate from the per-option properties
    ''' above.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Select Case ViewMode
                        ' In Edit mode a form type of 0 hides the field. For example, a Nothing
                        ' form lookup gives 0, so the field is hidden, while design mode's 1 shows
                        ' it. Other modes always show it.
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return AdditionalInformationForm_TortenixFormType <> 0
                        Case Else : Return True
                    End Select
            End Select

            ' Only a check result outside Hide, Show and Notspecified reaches this line, and it
            ' hides the field.
            Return False
        End Get
    End Property
#End Region
#End Region
#End Region

End Class
