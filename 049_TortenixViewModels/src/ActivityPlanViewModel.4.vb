' Exposes fields of the service-type lookup object in ServiceType_ServiceTypeLK as flat read-only
' properties of the activity-plan view model. Each field gets a value getter and a _Label getter,
' most get a _Visible getter, and BookingType adds a _Formatted getter. Value getters return a
' placeholder in design mode, the type's empty value when the lookup is Nothing, and otherwise the
' lookup's own field. Label and formatted text come first from a user hook and then from built-in
' text. Visibility turns the code from UserCodeCheckVisibility into a Boolean. Every getter
' rereads ServiceType_ServiceTypeLK on each call, so results follow the current lookup.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class ActivityPlanViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Related 1:many & many:* Collection Type Definitions"
#End Region

#Region "Lookup LK Object Declaration"
#End Region

#Region "Properties"


#Region "Properties: ServiceType_ServiceTypeLK.EmailTemplateApplicationForApprovalSucesss"

    ''' <summary>
    ''' Mirrors a template reference held on the lookup, with the column name spelled as it stands.
    ''' VSEditor tags the property with the table name "tblServiceType" and that column. The result
    ''' is a Nullable Guid, so a missing lookup can surface as Nothing rather than as a made-up
    ''' Guid.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationForApprovalSucesss")> _
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss As System.Nullable(Of System.Guid)
        Get
            ' This check runs before the lookup is touched, so a design surface gets a value even
            ' with no lookup loaded. Because the value is non-null, the Is Nothing test in the
            ' matching _Visible getter does not trip on it.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Without this guard the next line would dereference Nothing. In a Nullable(Of Guid)
            ' property, Return Nothing yields a Nullable with no value, which is exactly what the
            ' lookup-mode visibility test checks for.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            ' The value passes straight through from the lookup. This property has no setter, so
            ' the value cannot be changed through this view model property.
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateApplicationForApprovalSucesss
        End Get
    End Property

    ''' <summary>
    ''' The label resolves in two steps. A per-user override keyed by the full property name comes
    ''' first, then shared text keyed by the bare column name with an English default.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Label As String
        Get
            ' Starts empty. When UserGetLabelDsc returns True, whatever lbl then holds is returned
            ' as is and the fallback is skipped.
            Dim lbl As String = ""
            ' The two steps use different keys. Here the key is
            ' "ServiceType_EmailTemplateApplicationForApprovalSucesss"; on the next line it is the
            ' same name without the "ServiceType_" prefix.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationForApprovalSucesss", lbl) Then
                ' The second argument is the English wording handed to GetTextString alongside the
                ' key. Editing it changes only this fallback path, not any user override.
                lbl = EnsembleViewModel.GetTextString("EmailTemplateApplicationForApprovalSucesss", "Email Template Application For Approval Sucesss")
            End If
            ' Returns either the override or the fallback text. It is never Nothing unless one of
            ' the two calls supplies Nothing.
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Visibility depends only on the code UserCodeCheckVisibility returns for the full property
    ''' name, plus the view mode. Three codes are handled, and any other code hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Visible As Boolean
        Get
            ' The key passed here must match the property name exactly. A misspelt key would be
            ' looked up as a different field.
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationForApprovalSucesss")
                ' Forced off regardless of value or view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                ' Forced on regardless of value, even when the lookup is missing.
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                ' Conditional code: the field shows unless the view is in lookup mode and there is
                ' nothing to show.
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    ' Outside lookup view mode this case skips straight to Return True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' In lookup mode an absent template hides the field. For example, with
                        ' ServiceType_ServiceTypeLK set to Nothing the value getter returns
                        ' Nothing and this returns False.
                        If ServiceType_EmailTemplateApplicationForApprovalSucesss Is Nothing Then
                            Return False
                        End If
                    End If
                    ' Reached in every non-lookup view mode, and in lookup mode when a template
                    ' value exists.
                    Return True
                ' Any CheckVisibilityEnum member not listed above lands here. A new member
                ' therefore hides every field until a case is added for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.EmailTemplateApplicationForApprovalSucesss
#Region "Properties: ServiceType_ServiceTypeLK.EmailTemplateApplicationRejected"

    ''' <summary>
    ''' Rejection template reference, read from the lookup as a Nullable Guid. Null handling matches
    ''' the approval-success field above.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationRejected")> _
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected As System.Nullable(Of System.Guid)
        Get
            ' The design-time placeholder is parsed from a fixed literal on every call; nothing is
            ' stored between calls.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no lookup the result has no value, which lets _Visible hide the field in lookup
            ' view mode.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateApplicationRejected
        End Get
    End Property

    ''' <summary>
    ''' The label override is keyed by the prefixed property name, and the fallback by the bare
    ''' column name.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Label As String
        Get
            Dim lbl As String = ""
            ' UserGetLabelDsc gets first say. Its Boolean result alone decides whether
            ' GetTextString is consulted.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationRejected", lbl) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplateApplicationRejected", "Email Template Application Rejected")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Uses the same three-code mapping as every other _Visible getter in this class. Only the
    ''' emptiness test differs from field to field.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    ' Lookup-mode rule: the field is hidden when no rejection template is
                    ' reachable and shown otherwise.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        If ServiceType_EmailTemplateApplicationRejected Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                ' Unknown codes hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.EmailTemplateApplicationRejected
#Region "Properties: ServiceType_ServiceTypeLK.EmailTemplateWaitingList"

    ''' <summary>
    ''' Waiting-list template reference from the lookup. A missing lookup gives Nothing, and the
    ''' lookup-mode visibility check uses that to hide the field.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWaitingList")> _
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guard keeps the getter from throwing while the lookup is unset, for example before a
            ' service type has been assigned.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateWaitingList
        End Get
    End Property

    ''' <summary>
    ''' Fallback wording is "Email Template Waiting List", used only when no user label is supplied.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingList", lbl) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplateWaitingList", "Email Template Waiting List")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Visible As Boolean
        Get
            ' The result is re-evaluated on every read. A change in the lookup or the view mode
            ' shows up the next time a binding reads it.
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' Example: lookup mode with a lookup whose waiting-list template is
                        ' Nothing gives False. The same lookup in any other mode gives True.
                        If ServiceType_EmailTemplateWaitingList Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.EmailTemplateWaitingList
#Region "Properties: ServiceType_ServiceTypeLK.EmailTemplateWaitingListInvitation"

    ''' <summary>
    ''' Invitation template reference for the waiting list, handled like the other template Guids:
    ''' placeholder, Nothing, or the lookup's value.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWaitingListInvitation")> _
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returning Nothing here, instead of a default Guid, keeps "no lookup" distinguishable
            ' from a real key.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateWaitingListInvitation
        End Get
    End Property

    ''' <summary>
    ''' Follows the same override-then-fallback label order as the fields above.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingListInvitation", lbl) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplateWaitingListInvitation", "Email Template Waiting List Invitation")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Visible As Boolean
        Get
            ' Checked against the prefixed name "ServiceType_EmailTemplateWaitingListInvitation".
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingListInvitation")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' The Is Nothing test works on the Nullable result. A populated Guid of
                        ' any value counts as present.
                        If ServiceType_EmailTemplateWaitingListInvitation Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.EmailTemplateWaitingListInvitation
#Region "Properties: ServiceType_ServiceTypeLK.EmailTemplateStudyOffer"

    ''' <summary>
    ''' Study-offer template reference from the lookup, returned as a Nullable Guid.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateStudyOffer")> _
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Null lookup gives a Nullable with no value, not an exception.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateStudyOffer
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Label As String
        Get
            Dim lbl As String = ""
            ' If the override hook reports success, its text is used even when that text is empty.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateStudyOffer", lbl) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplateStudyOffer", "Email Template Study Offer")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Visible As Boolean
        Get
            ' Same mapping as the other template fields: forced values for ALWAYS_FALSE and
            ' ALWAYS_TRUE, and a value check only for FOR_VIEWMODE_LOOKUP.
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    ' The emptiness test applies only in lookup view mode. Edit-style views show
                    ' the field even when it is empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        If ServiceType_EmailTemplateStudyOffer Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.EmailTemplateStudyOffer
#Region "Properties: ServiceType_ServiceTypeLK.EmailTemplateStudyAccepted"

    ''' <summary>
    ''' Study-accepted template reference from the lookup, a Nullable Guid like the other template
    ''' fields.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateStudyAccepted")> _
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The guard must stay ahead of the member access on the next line.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateStudyAccepted
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Label As String
        Get
            Dim lbl As String = ""
            ' The override key carries the "ServiceType_" prefix, and the fallback key does not.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateStudyAccepted", lbl) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplateStudyAccepted", "Email Template Study Accepted")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Visible As Boolean
        Get
            ' Unhandled codes fall to Case Else and hide the field.
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    ' Hidden in lookup mode only when the lookup is missing or its
                    ' accepted-template value is Nothing.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        If ServiceType_EmailTemplateStudyAccepted Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.EmailTemplateStudyAccepted
#Region "Properties: ServiceType_ServiceTypeLK.DaysEvaluationOffersOpen"

    ''' <summary>
    ''' Day count from the lookup, typed as Byte, so it ranges 0 to 255. A Byte cannot be Nothing,
    ''' so callers cannot tell "no lookup" apart from a stored 0.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysEvaluationOffersOpen")> _
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen As Byte
        Get
            ' Design mode shows 1, a nonzero sample value.
            If Bootstrapper.isDesignMode Then Return 1
            ' Return Nothing in a Byte property yields 0. For example, with no lookup this
            ' property reads 0, the same as a service type that stores 0 days.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            ' The lookup's value is returned as a Byte, the type this property declares.
            Return Me.ServiceType_ServiceTypeLK.DaysEvaluationOffersOpen
        End Get
    End Property

    ''' <summary>
    ''' Label fallback wording is "Days Evaluation Offers Open".
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType_DaysEvaluationOffersOpen", lbl) Then
                lbl = EnsembleViewModel.GetTextString("DaysEvaluationOffersOpen", "Days Evaluation Offers Open")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Same three-code mapping, but with no emptiness test for this numeric field.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysEvaluationOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                ' Both paths in this case return True, so for this field FOR_VIEWMODE_LOOKUP gives
                ' the same result as ALWAYS_TRUE in every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.DaysEvaluationOffersOpen
#Region "Properties: ServiceType_ServiceTypeLK.DaysWaitingListInvitesOpen"

    ''' <summary>
    ''' Second Byte day count from the lookup. Same range and the same zero-when-absent behaviour as
    ''' DaysEvaluationOffersOpen.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysWaitingListInvitesOpen")> _
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' Yields 0 when there is no lookup, because Nothing converts to a Byte's default
            ' value.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.DaysWaitingListInvitesOpen
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Label As String
        Get
            Dim lbl As String = ""
            ' The override key is "ServiceType_DaysWaitingListInvitesOpen"; the shared-text key
            ' drops the prefix.
            If Not UserGetLabelDsc("ServiceType_DaysWaitingListInvitesOpen", lbl) Then
                lbl = EnsembleViewModel.GetTextString("DaysWaitingListInvitesOpen", "Days Waiting List Invites Open")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Visible As Boolean
        Get
            ' Visibility never looks at the day count itself, so a value of 0 is still shown.
            Select Case UserCodeCheckVisibility("ServiceType_DaysWaitingListInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    ' In lookup mode this branch also returns True, so a 0 day count is not
                    ' hidden.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.DaysWaitingListInvitesOpen
#Region "Properties: ServiceType_ServiceTypeLK.InviteOpenPeriodText"

    ''' <summary>
    ''' Free text from the lookup. MaxLength:=200 is passed to VSEditor with the table and column
    ''' names, but this getter does not check or cut the length itself.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=200)> _
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            ' Design-time text names the column in parentheses, so it is easy to spot on a design
            ' surface.
            If Bootstrapper.isDesignMode Then Return "(InviteOpenPeriodText Value)"
            ' For a String property, Return Nothing gives a null reference, not an empty string.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.InviteOpenPeriodText
        End Get
    End Property

    ''' <summary>
    ''' Label resolution is the same two-step override and fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType_InviteOpenPeriodText", lbl) Then
                lbl = EnsembleViewModel.GetTextString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            ' Uses the full property name as the key, as every other _Visible getter does.
            Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' VB's = on strings treats Nothing as equal to "". The field is therefore
                        ' hidden in lookup mode both when the lookup is missing and when the text
                        ' is empty. Text holding only spaces is not equal to "" and stays visible.
                        If ServiceType_InviteOpenPeriodText = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.InviteOpenPeriodText
#Region "Properties: ServiceType_ServiceTypeLK.Manager"

    ''' <summary>
    ''' Manager reference from the lookup, kept as a Nullable Guid so an unset or unreachable
    ''' manager reads as Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")> _
    Public ReadOnly Property ServiceType_Manager As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No lookup gives Nothing, which hides the field in lookup view mode.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.Manager
        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim lbl As String = ""
            ' A user override for "ServiceType_Manager" replaces the shared "Manager" text.
            If Not UserGetLabelDsc("ServiceType_Manager", lbl) Then
                lbl = EnsembleViewModel.GetTextString("Manager", "Manager")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' A field-specific visibility code comes from UserCodeCheckVisibility and is mapped like every
    ''' other _Visible getter in this class.
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' Example: lookup mode with a lookup whose Manager is Nothing gives False.
                        ' Outside lookup mode the field shows either way.
                        If ServiceType_Manager Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.Manager
#Region "Properties: ServiceType_ServiceTypeLK.AssistantManager"

    ''' <summary>
    ''' Assistant-manager reference, handled exactly like Manager but read from its own column.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")> _
    Public ReadOnly Property ServiceType_AssistantManager As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same null guard; without it a missing lookup would throw on the next line.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.AssistantManager
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType_AssistantManager", lbl) Then
                ' Fallback label wording is "Assistant Manager".
                lbl = EnsembleViewModel.GetTextString("AssistantManager", "Assistant Manager")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Mapping is identical to ServiceType_Manager_Visible, but the code is checked under the key
    ''' "ServiceType_AssistantManager".
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' Hidden in lookup mode only when the value is Nothing.
                        If ServiceType_AssistantManager Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.AssistantManager
#Region "Properties: ServiceType_ServiceTypeLK.BookingType"

    ''' <summary>
    ''' Integer code from the lookup. Codes 0, 1 and 2 have display names in
    ''' ServiceType_BookingType_Formatted.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")> _
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            ' Design mode returns 0, which the formatted getter shows as "Individual".
            If Bootstrapper.isDesignMode Then Return 0
            ' Return Nothing in an Integer property yields 0, the same code as "Individual". A
            ' missing lookup therefore reads as that booking type.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.BookingType
        End Get
    End Property
    ''' <summary>
    ''' Display text for the code: a user formatting hook first, then a fixed mapping.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            ' Starts empty. It is replaced either by the hook or by the Select below.
            Dim txtval As String = ""
            ' When UserGetFormattedValue returns True, its text wins and the built-in mapping is
            ' skipped.
            If Not UserGetFormattedValue("ServiceType_BookingType", txtval) Then

                ' Worked values: 0 gives "Individual", 1 gives "Groups", 2 gives "List", and 7 or
                ' -1 gives "". This mapping is written in code here and does not go through
                ' GetTextString as the labels do.
                Select Case ServiceType_BookingType
                    Case 0
                        txtval = "Individual"
                    Case 1
                        txtval = "Groups"
                    Case 2
                        txtval = "List"
                    ' Unknown codes produce an empty string rather than the number.
                    Case Else
                        txtval = ""
                End Select
            End If
            ' Returns the hook's text or the mapped name.
            Return txtval
        End Get
    End Property

    ''' <summary>
    ''' The label covers the field name only; the value's text comes from _Formatted.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType_BookingType", lbl) Then
                ' Fallback label wording is "Booking Type".
                lbl = EnsembleViewModel.GetTextString("BookingType", "Booking Type")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Reads the raw Integer, not the formatted text, when deciding visibility.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' In lookup view mode, code 0 counts as empty and hides the field. This
                        ' applies both to a stored "Individual" and to a missing lookup, while
                        ' codes 1 and 2 stay visible.
                        If ServiceType_BookingType = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.BookingType
#Region "Properties: ServiceType_ServiceTypeLK.RequestMedicalNotes"

    ''' <summary>
    ''' Boolean flag from the lookup. False is also what callers see when there is no lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestMedicalNotes")> _
    Public ReadOnly Property ServiceType_RequestMedicalNotes As Boolean
        Get
            ' Design mode returns False, the same as a missing lookup, so the design surface shows
            ' the unset state.
            If Bootstrapper.isDesignMode Then Return False
            ' Return Nothing in a Boolean property yields False.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.RequestMedicalNotes
        End Get
    End Property

    ''' <summary>
    ''' Label only. A checkbox-style view can pair it with the Boolean value.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestMedicalNotes_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestMedicalNotes", lbl) Then
                lbl = EnsembleViewModel.GetTextString("RequestMedicalNotes", "Request Medical Notes")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' The flag's own value never affects visibility.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestMedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestMedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    ' Both paths return True, so a False flag stays visible in lookup mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.RequestMedicalNotes
#Region "Properties: ServiceType_ServiceTypeLK.RequestSpecialAccess"

    ''' <summary>
    ''' Another Boolean request flag, read like RequestMedicalNotes: False in design mode or with no
    ''' lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestSpecialAccess")> _
    Public ReadOnly Property ServiceType_RequestSpecialAccess As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' Gives False when ServiceType_ServiceTypeLK is Nothing.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.RequestSpecialAccess
        End Get
    End Property

    ''' <summary>
    ''' Override key "ServiceType_RequestSpecialAccess"; fallback wording "Request Special Access".
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestSpecialAccess_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestSpecialAccess", lbl) Then
                lbl = EnsembleViewModel.GetTextString("RequestSpecialAccess", "Request Special Access")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Uses the same mapping as the other Boolean flags, with no per-value hiding.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestSpecialAccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestSpecialAccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    ' Lookup mode makes no difference for this flag.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.RequestSpecialAccess
#Region "Properties: ServiceType_ServiceTypeLK.RequestPupilConsents"

    ''' <summary>
    ''' Boolean flag from the lookup, with the same design-mode and missing-lookup result of False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestPupilConsents")> _
    Public ReadOnly Property ServiceType_RequestPupilConsents As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' The guard keeps the getter from throwing before a lookup is assigned.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.RequestPupilConsents
        End Get
    End Property

    ''' <summary>
    ''' Label text follows the standard override-then-fallback order.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestPupilConsents_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestPupilConsents", lbl) Then
                lbl = EnsembleViewModel.GetTextString("RequestPupilConsents", "Request Pupil Consents")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided by the returned code alone, because this case has no value test.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestPupilConsents_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestPupilConsents")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    ' Returns True here as well, so FOR_VIEWMODE_LOOKUP equals ALWAYS_TRUE for
                    ' this flag.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.RequestPupilConsents
#Region "Properties: ServiceType_ServiceTypeLK.RequestShareInfo"

    ''' <summary>
    ''' Boolean flag RequestShareInfo from the lookup. A caller cannot tell "flag off" from "no
    ''' lookup".
    ''' </summary>
    <VSEditor("tblServiceType", "RequestShareInfo")> _
    Public ReadOnly Property ServiceType_RequestShareInfo As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' Nothing becomes False for this Boolean property.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.RequestShareInfo
        End Get
    End Property

    ''' <summary>
    ''' Keys used: "ServiceType_RequestShareInfo" for the override and "RequestShareInfo" for the
    ''' shared text.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestShareInfo_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestShareInfo", lbl) Then
                lbl = EnsembleViewModel.GetTextString("RequestShareInfo", "Request Share Info")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Unhandled codes still hide the flag through Case Else.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestShareInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestShareInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    ' No emptiness rule applies, because a Boolean has no empty state here.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.RequestShareInfo
#Region "Properties: ServiceType_ServiceTypeLK.RequestEthnicity"

    ''' <summary>
    ''' Boolean flag RequestEthnicity from the lookup, read like the other request flags.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestEthnicity")> _
    Public ReadOnly Property ServiceType_RequestEthnicity As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' With no lookup the result is False.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.RequestEthnicity
        End Get
    End Property

    ''' <summary>
    ''' Fallback wording is "Request Ethnicity".
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestEthnicity_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestEthnicity", lbl) Then
                lbl = EnsembleViewModel.GetTextString("RequestEthnicity", "Request Ethnicity")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Shares the Boolean-flag visibility mapping: only ALWAYS_FALSE and unknown codes hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestEthnicity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestEthnicity")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    ' Shown in lookup mode whatever the flag's value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.RequestEthnicity
#Region "Properties: ServiceType_ServiceTypeLK.RequestFSM"

    ''' <summary>
    ''' Boolean flag RequestFSM from the lookup; the name is used as it stands.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestFSM")> _
    Public ReadOnly Property ServiceType_RequestFSM As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' Null guard: False when there is no lookup.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.RequestFSM
        End Get
    End Property

    ''' <summary>
    ''' The label is resolved on every read and is not stored.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestFSM_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestFSM", lbl) Then
                ' The shared-text key is "RequestFSM", with "Request FSM" as the default wording.
                lbl = EnsembleViewModel.GetTextString("RequestFSM", "Request FSM")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Keyed "ServiceType_RequestFSM" in UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestFSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestFSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    ' Returns True, so lookup mode does not hide this flag.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.RequestFSM
#Region "Properties: ServiceType_ServiceTypeLK.RequestLAC"

    ''' <summary>
    ''' Boolean flag RequestLAC from the lookup; the name is used as it stands.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestLAC")> _
    Public ReadOnly Property ServiceType_RequestLAC As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' Gives False when the lookup is Nothing, matching the design-mode value.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.RequestLAC
        End Get
    End Property

    ''' <summary>
    ''' Override first, then shared text with "Request LAC" as the default.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestLAC_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestLAC", lbl) Then
                lbl = EnsembleViewModel.GetTextString("RequestLAC", "Request LAC")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Same mapping as the other request flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestLAC_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestLAC")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_FALSE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_TRUE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FOR_VIEWMODE_LOOKUP
                    ' Visible in lookup mode even when False.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.RequestLAC
#Region "Properties: ServiceType_ServiceTypeLK.RequestSEN"

    ''' <summary>
    ''' Boolean flag RequestSEN from the lookup: False in design mode and when the lookup is
    ''' Nothing, otherwise the lookup's value.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestSEN")> _
    Public ReadOnly Property ServiceType_RequestSEN As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' Nothing converts to False for this Boolean property.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.RequestSEN
        End Get
    End Property

    ''' <summary>
    ''' The label is keyed by the prefixed property name for user overrides.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestSEN_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestSEN", lbl) Then
                ' Fallback key "RequestSEN", with default wording "Request SEN".
                lbl = EnsembleViewModel.GetTextString("RequestSEN", "Request SEN")
            End If
            Return lbl
        End Get
    End Property

#End Region 'Properties: ServiceType_ServiceTypeLK.RequestSEN

#End Region


End Class
